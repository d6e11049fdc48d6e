/*
 * Holds the method's parameter tables as public fields and saves and restores them through .NET
 * ISerializable serialization. Most tables are jagged float arrays or arrays of point structs, and
 * a few are typed lists. GetObjectData stores a version number (50002) and then nearly every
 * field, under a key that is the field's own name. Lists are first turned into arrays. The
 * protected serialization constructor reads the fields back and uses the stored version so that
 * later-added fields are read only from streams new enough to hold them. Lists arrive in private
 * companion arrays, which OnDeserialized then copies into the lists before clearing the
 * companions.
 */
using System;
using System.Collections.Generic;
using System.Collections.Concurrent;
using System.Linq;
using System.Text;
using System.Runtime.InteropServices;
using System.Xml.Serialization;
using System.Runtime.Serialization.Formatters.Soap;
using DIN18599DataModel;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using static DIN18599DataModel.DIN18599MethodParameters.P2HeatingCooling.P2Structures;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;

namespace DIN18599DataModel.DIN18599MethodParameters
{
    /// <summary>
    /// This class defines all data tables, parameters and structures.
    /// In particular, here the tables defined in the appendix or provided as csv, excel, or odf tables are saved in a structured and machine-readable way.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual), ComVisible(true)]
    public class DataTablesAndStructures : System.Runtime.Serialization.ISerializable
    {
        #region public variables //containing DIN18599 standard data

        /// <summary>
        /// Generic lists cannot be exposed through COM, so this list and the other lists are marked
        /// ComVisible(false). This list starts as an empty list, so an object built by either
        /// public constructor never holds null here. It is not serialized directly: GetObjectData
        /// stores a ToArray copy under the companion array's key, and OnDeserialized rebuilds the
        /// list from that array.
        /// </summary>
        [ComVisible(false)]
        public List<P1EnergySource> m_P1_EnergySources = new List<P1EnergySource>();
        /// <summary>
        /// Companion array that holds the deserialized energy sources only between the
        /// serialization constructor and OnDeserialized. Its value is non-null only when the stream
        /// version is at least 50001 and the stored array was not null. OnDeserialized sets it back
        /// to null once the list is rebuilt.
        /// </summary>
        private P1EnergySource[] m_P1_EnergySourcesForSerialization;
        /// <summary>
        /// Created by its field initializer in every constructor, including the serialization
        /// constructor. It is replaced only when the stream version is at least 50002. A stream of
        /// version 50001 therefore leaves this default instance in place. GetObjectData writes this
        /// object as a single value, not as an array.
        /// </summary>
        public P1Navigator.P1StandardEnergySources theStandardEnergySources = new P1Navigator.P1StandardEnergySources();  //18599-1 Appendix B1

        /// <summary>
        /// part 2 -heating and cooling
        /// </summary>
        public float[] m_arfn_50; //18599-2 Tab16
        /// <summary>
        /// This table and m_arfn_50 stay null after either public constructor until a loader fills
        /// them. The serialization constructor reads both without a version check, so every stream
        /// must contain both keys.
        /// </summary>
        public float[] m_arfq_50; //18599-2 Tab16

        /// <summary>
        /// Unlike the energy source list, the P2 table lists have no initializer. They are null
        /// after public construction and also after reading a stream older than 50001, because
        /// OnDeserialized rebuilds a list only from a non-null companion array.
        /// </summary>
        [ComVisible(false)]
        /// <summary>
        /// part 2 -heating and cooling
        /// </summary>
        public List<P2Table3> m_P2Table3;
        /// <summary>
        /// Same companion pattern as the energy sources: it is filled by the serialization
        /// constructor for versions of 50001 and above, copied into m_P2Table3 by OnDeserialized,
        /// and then set to null.
        /// </summary>
        private P2Table3[] m_P2Table3ForSerialization;

        /// <summary>
        /// Tables A1 to A5 share the element type P2TablesAppendix, but each has its own list,
        /// companion array and serialization key. A table stored under the wrong key is restored
        /// into the wrong list without any error.
        /// </summary>
        [ComVisible(false)]
        /// <summary>
        /// part 2 -heating and cooling
        /// </summary>
        public List<P2TablesAppendix> m_P2TableA1;
        /// <summary>
        /// The companion arrays for A1 to A5 follow one rule: set from the stream for versions of
        /// 50001 and above, turned into a list only if non-null, then cleared.
        /// </summary>
        private P2TablesAppendix[] m_P2TableA1ForSerialization;

        [ComVisible(false)]
        /// <summary>
        /// part 2 -heating and cooling
        /// </summary>
        public List<P2TablesAppendix> m_P2TableA2;
        private P2TablesAppendix[] m_P2TableA2ForSerialization;

        [ComVisible(false)]
        /// <summary>
        /// part 2 -heating and cooling
        /// </summary>
        public List<P2TablesAppendix> m_P2TableA3;
        private P2TablesAppendix[] m_P2TableA3ForSerialization;

        [ComVisible(false)]
        /// <summary>
        /// part 2 -heating and cooling
        /// </summary>
        public List<P2TablesAppendix> m_P2TableA4;
        private P2TablesAppendix[] m_P2TableA4ForSerialization;

        /// <summary>
        /// part 2 -heating and cooling
        /// </summary>
        [ComVisible(false)]
        public List<P2TablesAppendix> m_P2TableA5;
        /// <summary>
        /// Last of the P2 appendix companions. As with the others, a null list at save time is
        /// stored as null and comes back as a null list, because no initializer supplies an empty
        /// one.
        /// </summary>
        private P2TablesAppendix[] m_P2TableA5ForSerialization;
                
        /// <summary>
        /// The four Part 3 temperature tables are jagged float arrays hidden from COM. They are
        /// read without a version check and must exist under their exact names in any stream this
        /// class reads.
        /// </summary>
        [ComVisible(false)]
        public float[][] m_Part3_theta_V_mech_m_HeatingOnly_12hd; //18599 part 3 table 3
        [ComVisible(false)]
        public float[][] m_Part3_theta_V_mech_m_HeatingOnly_24hd; //18599 part 3 table 3
        [ComVisible(false)]
        public float[][] m_Part3_theta_V_mech_m_NoHeatingCooling_12hd; //18599 part 3 table 3
        [ComVisible(false)]
        public float[][] m_Part3_theta_V_mech_m_NoHeatingCooling_24hd; //18599 part 3 table 3
        /// <summary>
        /// Starts as an empty list. If a stream older than 50001 is read, or if the stored array is
        /// null, OnDeserialized leaves this empty list in place. Missing data therefore shows up as
        /// zero entries, not as null.
        /// </summary>
        [ComVisible(false)]
        public List<P3AirConditioning.P3ACDefaultConfiguration> m_Part3_ACDefaultSystems = new List<P3AirConditioning.P3ACDefaultConfiguration>();
        /// <summary>
        /// Filled only by the 50001 gate in the serialization constructor. OnDeserialized consumes
        /// it and then sets it to null.
        /// </summary>
        private P3AirConditioning.P3ACDefaultConfiguration[] m_Part3_ACDefaultSystemsForSerialization;

        /// <summary>
        /// The outdoor air design values are single objects, not arrays. The winter and summer
        /// instances are stored and read separately, each under its own field name.
        /// </summary>
        public DesignDimensionValuesAC m_Part3_DesignValuesOutdoorAirACWinter; // Tab A 13.1 Outdoor air flow, for air temperature -5°C and more 
        public DesignDimensionValuesAC m_Part3_DesignValuesOutdoorAirACSummer; // Tab A 13.2 Outdoor air flow, for air temperature 5°C and less
        /// <summary>
        /// Normal construction sets both extract air fields to arrays of length three whose
        /// elements are the type's default value. The serialization constructor overwrites them
        /// with the stored arrays, so after a read their length is whatever was saved. That could
        /// be null if null was saved.
        /// </summary>
        public DesignDimensionValuesAC[] m_Part3_DesignValuesExtractAirACWinter = new DesignDimensionValuesAC[3]; // Table A14.1 Extract air flow, for air temperature -5°C and more 
        public DesignDimensionValuesAC[] m_Part3_DesignValuesExtractAirACSummer = new DesignDimensionValuesAC[3]; // Table A14.2 Extract air flow, for air temperature 5°C and less
        /// <summary>
        /// Table A15 and the three tables after it start null and are read without a version check.
        /// </summary>
        public ReductionFactorsForSorptionBasedAC[] m_Part3_TableA15_ReductionFactorHeatDemandForSorptionBasedAC; //abgleichen Appendix D, no explicit formulae which would define f_WR_l in h
        public ReductionFactorsForSorptionBasedAC[] m_Part3_TableA16_ReductionFactorCoolingDemandForSorptionBasedAC; //abgleichen Appendix D, no explicit formulae which would define f_WR_c in h
        public ReductionFactorsForRelativeComponentOperatingTimeIndirectEvavorativeChiller[] m_Part3_TableB3_ReductionFactorsForRelativeComponentOperatingTimeIndirectEvavorativeChiller; //abgleichen Appendix G the formulae are used
        public RelativeOperatingTimeSorptionBasedAC[] m_Part3_TableB4_RelativeOperatingTimeSorptionBasedAC; //abgleichen Appendix D, no explicit formulae which would define f_WR_h in h

        #endregion

        #region public variables //related to user defined variables

        #endregion

        #region public variables //global variables of data tables
        /// <summary>
        /// Serialization version stamp. The serialization constructor never assigns this field, so
        /// it keeps 50002 from its initializer even after an older stream is read. Re-saving an
        /// object read from a 49919 stream therefore writes 50002, and fields that were absent are
        /// stored as null. A new field needs two changes: a read gated at a higher number, and this
        /// constant raised to that number.
        /// </summary>
        private int m_SerVersion = 50002;
        /// <summary>
        /// The ID and name start as empty strings. The serialization constructor replaces them with
        /// the stored values, which are null if null was saved.
        /// </summary>
        public string m_strDatabaseID = ""; 
        public string m_strDatabaseName = "";

        #endregion

        #region public variables //holds data tables of data models (sets of data tables)
        #endregion

        #region public variables //data tables according to part 4


        /// <summary>
        /// Part 4 tables start null. All are read without a version check except
        /// m_Part4_arfp_lx2018, which is read only for streams of version 49972 or newer.
        /// </summary>
        public float[] m_Part4_arfp_lx; //18599-4 Chapter 4.2.3.1 page 6 (12.23)
        /// <summary>
        /// Jagged array of s2DPoint arrays, hidden from COM. Streams older than 49972 leave it null
        /// after reading.
        /// </summary>
        [ComVisible(false)]
        public s2DPoint[][] m_Part4_arfp_lx2018; //18599-4_2018 Chapter 5.12.3.2 page 6 (38)
        public float[] m_Part4_arfk_L;
        public s2DPoint[] m_Part4_arfD_a;
        [ComVisible(false)]
        public s2DPoint[][] m_Part4_arfk_R;
        [ComVisible(false)]
        public s2DPoint[][] m_Part4_arfeta_R;
        /// <summary>
        /// These Part 4 tables are four-level jagged arrays of s2DPoint. Each level is a separate
        /// array object, so inner arrays may differ in length or be null, and callers must check
        /// each level.
        /// </summary>
        [ComVisible(false)]
        public s2DPoint[][][][] m_Part4_arC_TL_Vers_SNA;
        [ComVisible(false)]
        public s2DPoint[][][][] m_Part4_arC_TL_Vers_RL;
        [ComVisible(false)]
        public s2DPoint[][][][] m_Part4_arfeta_R_LB;
        [ComVisible(false)]
        public s2DPoint[][][][] m_Part4_arfeta_R_SD;
        /// <summary>
        /// The one-dimensional Part 4 float tables that follow stay COM-visible, because they carry
        /// no ComVisible(false) attribute.
        /// </summary>
        public float[] m_Part4_arC_TL_Vers_SA;
        public float[] m_Part4_arft_rel_TL_SNA;
        public float[] m_Part4_arft_rel_TL_SA;
        public float[] m_Part4_arftau_D65_SNA;
        public float[] m_Part4_arfa_1;
        public float[] m_Part4_arfa_2;
        public float[] m_Part4_arfa_3;
        /// <summary>
        /// Three-level jagged float table. Its element type and rank must match between the writer
        /// and the reader, because the serialization constructor casts the stored value to
        /// float[][][].
        /// </summary>
        [ComVisible(false)]
        public float[][][] m_Part4_arC_TL_kon;
        [ComVisible(false)]
        public float[][] m_Part4_arny_mth;
        public float[] m_Part4_fC_Prae_kon;
        public float[] m_Part4_fk_BG;


        #endregion

        #region public variables //data tables according to part 5

        /// <summary>
        /// The Part 5 radiator tables combine float arrays with arrays of s21DPoint. The s21DPoint
        /// arrays are restored by a cast to s21DPoint[], so the stored type must match.
        /// </summary>
        public float[] m_Part5_eta_C_Radiator; //18599-5 Tab3
        public s21DPoint[] m_Part5_eta_L1_Radiator; //18599-5 13.3.3.2 Eq(11), Table5
        public s21DPoint[] m_Part5_eta_L1_Radiator_SinglePipeSystems; //DIN18599-5 Chapter 10.3.2
        public float[] m_Part5_eta_L2_Radiator;  //18599-5 13.3.3.2 Eq(12), Table5

        [ComVisible(false)]
        public float[][] m_Part5_eta_C_Panel;
        public float[] m_Part5_eta_L_Panel;
        public float[] m_Part5_eta_B1_Panel;
        public float[] m_Part5_eta_B2_Panel;
        /// <summary>
        /// Electric and air heat emission tables are three-level jagged float arrays, hidden from
        /// COM.
        /// </summary>
        [ComVisible(false)]
        public float[][][] m_Part5_eta_h_ce_Electric;
        [ComVisible(false)]
        public float[][][] m_Part5_eta_h_ce_Air;
        public float[] m_Part5_eta_C_Hall;
        /// <summary>
        /// Four-level jagged array of s21DPoint, read and written as a single value under its field
        /// name.
        /// </summary>
        [ComVisible(false)]
        public s21DPoint[][][][] m_Part5_eta_L_Hall;
        [ComVisible(false)]
        public float[][] m_Part5_eta_B_Hall;
        public float[] m_Part5_P_C;
        public float[] m_Part5_P_V;
        public float[] m_Part5_P_h_aux_HallAir;
        public float[] m_Part5_P_h_aux_HallRadiant;
        public float[] m_Part5_P_h_ce_aux_HallAir;
        /// <summary>
        /// Insulated pipe U values form a three-level table, while the uninsulated and outer-wall
        /// variants below are flat arrays.
        /// </summary>
        [ComVisible(false)]
        public float[][][] m_Part5_U_Pipe_Insulated;
        public float[] m_Part5_U_Pipe_UnIsulated;
        public float[] m_Part5_U_Pipe_OuterWall;
        public float[] m_Part5_U_Pipe_OuterWall_Usable; // 1599-5 Table A12; Radiator-Panel-Heating-System-adjacent
        
        #region public variables //Tap water 
        /// <summary>
        /// The tap water tables start here. Like the rest, they remain null until a loader or the
        /// serialization constructor assigns them.
        /// </summary>
        [ComVisible(false)]
        public float[][] m_Part5_C_P_P5;
        [ComVisible(false)]
        public float[][] m_Part5_C_P_P8;
        public float[] m_Part5_f_M_P5;
        public float[] m_Part5_f_M_P8;

        /// <summary>
        /// The two f_NA tables and the two tables after them use s22DPoint elements, a separate
        /// point type from s21DPoint. Swapping one type for the other would make the cast in the
        /// serialization constructor fail on existing streams.
        /// </summary>
        public s22DPoint[] m_Part5_f_NA_P5; //Table 49 18599-5 page39

        public s22DPoint[] m_Part5_f_NA_P8; //Table 49 18599-5 page39

        public s22DPoint[] m_Part5_f_slr;

        public s22DPoint[] m_Part5_f_h_T;
        [ComVisible(false)]
        public float[][][] m_Part5_P8SolarGeneralData;
        public float[] m_Part5_P8GeneralData;
        public float[] m_Part5_L_decentral; // 18599-5 T52
        public float[] m_Part5_theta_g_test_100;
        public float[] m_Part5_theta_g_test_pl;
        [ComVisible(false)]
        public float[][] m_Part5_Factor_G;
        [ComVisible(false)]
        public float[][] m_Part5_Factor_H;
        /// <summary>
        /// Each index in the four levels is one less than the value it stands for. For example,
        /// cluster type 2, condensing flag 1 and theta_sa_hss 3 select [1][0][2], with the last
        /// level holding the parameters.
        /// </summary>
        [ComVisible(false)]
        public s21DPoint[][][][] m_Part5_BoilerStandardBoundary; //[boiler.cluster_type-1][boiler.condensing-1][theta_sa_hss-1][paras]
        /// <summary>
        /// Indexed by construction type, as the trailing note says. The array length must cover
        /// every construction type a caller passes.
        /// </summary>
        public float[] m_Part5_f_HallHeating; //[construction_type]

        #endregion
        /// <summary>
        /// The three DS tables are stored as two flat float arrays and one jagged array, each under
        /// its own name.
        /// </summary>
        public float[] m_Part5_theta_prim_DS; //18599-5 T17
        public float[] m_Part5_D_DS; //18599-5 T17
        [ComVisible(false)]
        public float[][] m_Part5_B_DS; //18599-5 T17

        #region public variables //11 heat pumps
        /// <summary>
        /// The heat pump tables begin here. Class limits and operating point classes are parallel
        /// float arrays, so an entry at one index in each array belongs together.
        /// </summary>
        public float[] m_Part5_theta_e_1k; //18599-5 T22
        [ComVisible(false)]
        public float[][] m_Part5_n_theta_1k; //18599-5 T22
        public float[] m_Part5_OperatingPointClass; //18599-5 T35
        public float[] m_Part5_LowerClassLimit; //18599-5 T35
        public float[] m_Part5_UpperClassLimit; //18599-5 T35
        [ComVisible(false)]
        public float[][] m_Part5_n_theta_Classes; //18599-5 T36
        /// <summary>
        /// The brine and ground water source temperatures versus outside air are s21DPoint arrays
        /// hidden from COM.
        /// </summary>
        [ComVisible(false)]
        public s21DPoint[] m_Part5_theta_Brine_OutsideAir; //18599-5 ?
        [ComVisible(false)]
        public s21DPoint[] m_Part5_theta_GroundWater_OutsideAir; //18599-5 ?
        /// <summary>
        /// The four monthly temperature arrays are flat float arrays. If they hold one value per
        /// month, each has length twelve, but nothing in this class checks that.
        /// </summary>
        public float[] m_Part5_theta_e_Monthly; //18599-5 T39
        public float[] m_Part5_theta_Brine_Monthly; //18599-5 T39
        public float[] m_Part5_theta_Brine_Downhole_Monthly; //18599-5 T39
        public float[] m_Part5_theta_GroundWater_Monthly; //18599-5 T39
        public s22DPoint[] m_Part5_f_deltatheta; //18599-5 T37
        public s21DPoint[] m_Part5_Phi_g_i_AirToWater35; //18599-5 T41
        public s21DPoint[] m_Part5_Phi_g_i_AirToWater50; //18599-5 T42
        public s21DPoint[] m_Part5_Phi_g_i_BrineToWater35; //18599-5 T41
        public s21DPoint[] m_Part5_Phi_g_i_BrineToWater50; //18599-5 T42
        public s21DPoint[] m_Part5_Phi_g_i_WaterToWater35; //18599-5 T41
        public s21DPoint[] m_Part5_Phi_g_i_WaterToWater50; //18599-5 T42
        /// <summary>
        /// The electric heat pump COP tables use s2xDPoint, a third point type. The Phi_g_i power
        /// tables above them use s21DPoint.
        /// </summary>
        public s2xDPoint[] m_Part5_COP_i_AirToWater35; //18599-5 T43
        public s2xDPoint[] m_Part5_COP_i_AirToWater50; //18599-5 T44
        public s2xDPoint[] m_Part5_COP_i_BrineToWater35; //18599-5 T43
        public s2xDPoint[] m_Part5_COP_i_BrineToWater50; //18599-5 T44
        public s2xDPoint[] m_Part5_COP_i_WaterToWater35; //18599-5 T43
        public s2xDPoint[] m_Part5_COP_i_WaterToWater50; //18599-5 T44
        /// <summary>
        /// The gas and sorption heat pump power and COP tables that follow all use s21DPoint
        /// arrays, one field per source, sink and temperature variant.
        /// </summary>
        public s21DPoint[] m_Part5_Phi_g_i_AirToWaterGas40; //18599-5 T46
        public s21DPoint[] m_Part5_Phi_g_i_AirToWaterGas50; //18599-5 T47
        public s21DPoint[] m_Part5_Phi_g_i_AirToWaterGas55; //18599-5 T48
        public s21DPoint[] m_Part5_Phi_g_i_AirToAirGas20; //18599-5 T49
        public s21DPoint[] m_Part5_COP_i_AirToWaterGas40; //18599-5 T51
        public s21DPoint[] m_Part5_COP_i_AirToWaterGas50; //18599-5 T52
        public s21DPoint[] m_Part5_COP_i_AirToWaterGas55; //18599-5 T53
        public s21DPoint[] m_Part5_COP_i_AirToAirGas20; //18599-5 T54
        public s21DPoint[] m_Part5_Phi_g_i_NH3ToH2O40; //18599-5 T55
        public s21DPoint[] m_Part5_Phi_g_i_NH3ToH2O45; //18599-5 T56
        public s21DPoint[] m_Part5_Phi_g_i_NH3ToH2O55; //18599-5 T57
        public s21DPoint[] m_Part5_Phi_g_i_H2OToLiBr30; //18599-5 T58
        public s21DPoint[] m_Part5_Phi_g_i_H2OToLiBr34; //18599-5 T59
        public s21DPoint[] m_Part5_Phi_g_i_H2OToLiBr37; //18599-5 T60
        public s21DPoint[] m_Part5_COP_i_NH3ToH2O40; //18599-5 T61
        public s21DPoint[] m_Part5_COP_i_NH3ToH2O45; //18599-5 T62
        public s21DPoint[] m_Part5_COP_i_NH3ToH2O55; //18599-5 T63
        public s21DPoint[] m_Part5_COP_i_H2OToLiBr30; //18599-5 T64
        public s21DPoint[] m_Part5_COP_i_H2OToLiBr34; //18599-5 T65
        public s21DPoint[] m_Part5_COP_i_H2OToLiBr37; //18599-5 T66
        /// <summary>
        /// Part-load factors: a flat s22DPoint array for fan coil and radiator systems, and a
        /// jagged s22DPoint table for floor heating.
        /// </summary>
        public s22DPoint[] m_Part5_f_pl_FanCoilRadiator; //18599-5 T67
        [ComVisible(false)]
        public s22DPoint[][] m_Part5_f_pl_FloorHeating; //18599-5 T68

        /// <summary>
        /// absolute air humidity difference [g/kg], defines fX in equation D.14, D.15 - true DIN18599: 6.5 K / false SOLRETEC18599: 5 K
        /// </summary>
        public s21DPoint[] m_Part5_C_dt_Absorption; // u_Abs_LT_2007-08-06 introduced

        /// <summary>
        /// The two 2018 f_pint tables are jagged s21DPoint arrays, one for air and one for water.
        /// </summary>
        [ComVisible(false)]
        public s21DPoint[][] m_Part5_f_pint_2018_Air; //18599-5 Table 63
        [ComVisible(false)]
        public s21DPoint[][] m_Part5_f_pint_2018_Water; //18599-5 Table 62

        #endregion

        #endregion

        #region public variables //data tables according to part 6

        /// <summary>
        /// Serialization keys are the field names, so fields grouped under this region heading are
        /// stored under their Part5 names regardless of the heading.
        /// </summary>
        public float[] m_Part5_f_hydr;
        public float[] m_Part5_eta_h_ce_TABS;





        /// <summary>
        /// Hall temperature and efficiency tables: one three-level and three two-level jagged float
        /// arrays.
        /// </summary>
        [ComVisible(false)]
        public float[][][] m_Part5_Theta_L_Hall_WarmAir;
        [ComVisible(false)]
        public float[][] m_Part5_Theta_L_Hall_Radiation;
        [ComVisible(false)]
        public float[][] m_Part5_eta_b_Hall_Radiation;
        [ComVisible(false)]
        public float[][] m_Part5_eta_b_Hall_Floor;

        #endregion

        #region public variables //data tables according to part 8

        /// <summary>
        /// Four flat Part 5 factor arrays, COM-visible and read without a version check.
        /// </summary>
        public float[] m_Part5_R_F;
        public float[] m_Part5_f_Radiant;
        public float[] m_Part5_f_h_ce_aux_Decentral;
        public float[] m_Part5_f_h_ce_aux_Central;
        /// <summary>
        /// The c1 to c3 tables under the Part5 prefix are three-level jagged floats. They are
        /// separate from the four-level m_Part8_c1 to c4 tables below, and each set has its own
        /// keys.
        /// </summary>
        [ComVisible(false)]
        public float[][][] m_Part5_c1;
        [ComVisible(false)]
        public float[][][] m_Part5_c2;
        [ComVisible(false)]
        public float[][][] m_Part5_c3;
        [ComVisible(false)]
        public float[][] m_Part5_eta_h_gen;
        [ComVisible(false)]
        public s21DPoint[][] m_Part5_f_pl_DirectEvaporation;



        /// <summary>
        /// The four Part 8 hourly tables share one layout, a four-level jagged float array. They
        /// are read and written as a group without a version check.
        /// </summary>
        [ComVisible(false)]
        /// <summary>
        /// Hourly air refresh rates for zone types
        /// </summary>
        public float[][][][] m_Part8_c1; //18599-8 Section 4.5.5-4.6 page 22-32 (60) to (95) c1 air refresh rates

        [ComVisible(false)]
        /// <summary>
        /// Hourly infiltration air refresh rates for zone types
        /// </summary>
        public float[][][][] m_Part8_c2; //18599-8 Section 4.5.5-4.6 page 22-32 (60) to (95) c2 infiltration ventilation

        [ComVisible(false)]
        /// <summary>
        /// Hourly mechanical ventilation rates for zone types
        /// </summary>
        public float[][][][] m_Part8_c3; //18599-8 Section 4.5.5-4.6 page 22-32 (60) to (95) c3 mechanical ventilation

        [ComVisible(false)]
        /// <summary>
        /// Hourly added mechanical ventilation rates for zone types in addition to air conditioning (if airconditioning, it is assumed, that the ventilation mode is used, if zone is not in use class setback air humdity --> mash with mechanical circa 10%)
        /// </summary>
        public float[][][][] m_Part8_c4; //18599-8 Section 4.5.5-4.6 page 22-32 (60) to (95) c4 retrolft or ACVentillation(not as in specs!)

        #endregion

        #region public variables //data tables according to part 9

        /// <summary>
        /// Five-level jagged float table, the deepest rank in the class. The reader casts to
        /// float[][][][][], so the saved value must have exactly this shape.
        /// </summary>
        [ComVisible(false)]
        public float[][][][][] m_Part5_COP_Phi;
        [ComVisible(false)]
        public float[][][] m_Part5_COP_Sinks;
        [ComVisible(false)]
        public float[][][] m_Part5_COP_Sources;
        /// <summary>
        /// The four sorption heat pump tables are s21DPoint arrays that stay COM-visible.
        /// </summary>
        public s21DPoint[] m_Part5_eta_h_SorptionHeatPump;
        public s21DPoint[] m_Part5_Paux_av_SorptionHeatPump;
        public s21DPoint[] m_Part5_Paux_av_Air_SorptionHeatPump;
        public s21DPoint[] m_Part5_Paux_P0_SorptionHeatPump;

        /// <summary>
        /// The three WUET factor arrays and the tables that follow keep their Part6 names as keys,
        /// whatever region they sit in.
        /// </summary>
        public float[] m_Part6_f_v_WUET_Frost; //18599-6 Table 22
        public float[] m_Part6_f_v_WUET_Waerme; //18599-6 Table 22
        public float[] m_Part6_f_v_WUET_Dicht; //18599-6 Table 22
        [ComVisible(false)]
        public float[][] m_Part6_eta_rv_ce_aboveInternalTemperature; //18599-6 Table 23
        public float[] m_Part6_eta_rv_ce_belowInternalTemperature; //18599-6 Table 23
        [ComVisible(false)]
        public float[][] m_Part6_U_pipe_rv; //18599-2 Table A.12
        [ComVisible(false)]
        public float[][] m_Part6_f_ce; //18599-6 Table 24
        [ComVisible(false)]
        public float[][] m_Part6_p_el_Vent; //18599-2 Table A.13
        /// <summary>
        /// Unlike the other Part 6 tables, this one is read only from streams of version 49971 or
        /// newer. Older streams leave it null.
        /// </summary>
        [ComVisible(false)]
        public float[] m_Part6_DeltaThetaRV; //18599-3:2007 Table 7/DIN18599-3:2011-12 Tabelle 9
        [ComVisible(false)]
        public float[][] m_Part6_F_Gt_Vorw; //18599-2 Table A.13
        public float[] m_Part6_f_T; //18599-6 Table 25
        public float[] m_Part6_f_theta; //18599-6 Table 26
        public float[] m_Part6_f_V; //18599-6 Table 27
        [ComVisible(false)]
        public float[][] m_Part6_t_on_h_max_i; //18599-6 Table 28
        public float[] m_Part6_theta_source_i; //18599-6 Table 29

        #endregion

        #region public variables //data tables according to part 10
        /// <summary>
        /// Heat pump power and efficiency tables for Part 6, each a jagged float array hidden from
        /// COM.
        /// </summary>
        [ComVisible(false)]
        public float[][] m_Part6_p_el_h_WP; //18599-6 Table 30
        [ComVisible(false)]
        public float[][] m_Part6_epsilon_el_h_WP; //18599-6 Table 30
        public float[] m_Part6_theta_source_h_WP; //18599-6 Table 31
        [ComVisible(false)]
        public float[][][] m_Part6_eta_rc_ce; //18599-2 Table A.25
        public float[] m_Part6_eta_rc_ce_theta_cw; //18599-6 Table 32
        [ComVisible(false)]
        public float[][] m_Part6_EER; //18599-6 Table 33
        [ComVisible(false)]
        public float[][][] m_Part6_PLVAV; //18599-6 Table 33
        /// <summary>
        /// Four-level zeta table. The three flat ThetaHeat, ThetaCool and ThetaCold arrays are
        /// stored separately beside it.
        /// </summary>
        [ComVisible(false)]
        public float[][][][] m_Part6_zeta; //18599-6 Table 35
        public float[] m_Part6_zeta_ThetaHeat; //18599-6 Table 36
        public float[] m_Part6_zeta_ThetaCool; //18599-6 Table 36
        public float[] m_Part6_zeta_ThetaCold; //18599-6 Table 36
        [ComVisible(false)]
        public float[][] m_Part6_f_c_limit_g; //18599-6 Table 37
        [ComVisible(false)]
        public float[][] m_Part6_f_c_limit_ced; //18599-6 Table 37
        /// <summary>
        /// The only integer table in the class. It is cast to int[][][] on read, so changing it to
        /// float would break streams saved before the change.
        /// </summary>
        [ComVisible(false)]
        public int[][][] m_Part6_WP_H_DH; //18599-5 Table 1

        #endregion

        #region public variables //data tables according to part 11
        /// <summary>
        /// The six Part 7 cooling efficiency tables use s20DPoint. They are read without a version
        /// check, after the 49919 gate in the constructor.
        /// </summary>
        [ComVisible(false)]
        public s20DPoint[][][] m_Part7_eta_c_ac_ce_sens; //18599-2 Chapter A.3.9 Table A.20 //sensitive energy efficiency
        [ComVisible(false)]
        public s20DPoint[][] m_Part7_eta_c_ac_ce; //18599-7 Table 13 aktuatically 18599-2 A.26 //total energy efficiency
        [ComVisible(false)]
        public s20DPoint[][][] m_Part7_eta_c_ac_d; //18599-7 Table 13 //distribution efficiency
        [ComVisible(false)]
        public s20DPoint[][] m_Part7_eta_c_ce_sens; //18599-7 Table 14  18599-2 A.26//sensitive energy efficiency
        [ComVisible(false)]
        public s20DPoint[][] m_Part7_eta_c_ce; //18599-7 Table 14 //total energy efficiency
        [ComVisible(false)]
        public s20DPoint[][] m_Part7_eta_c_d; //18599-7 Table 14 //distribution energy efficiency
        [ComVisible(false)]
        public s20DPoint[][] m_Part7_f_c_ce_aux_ColdWater; //18599-7 Table 15
        /// <summary>
        /// Flat Part 7 float arrays, COM-visible, each stored under its own field name.
        /// </summary>
        public float[] m_Part7_f_c_ce_aux_DirectEvaporation;
        public float[] m_Part7_StandardBoundary;
        public float[] m_Part7_C_P1;
        public float[] m_Part7_C_P2;
        public float[] m_Part7_P_el_av_rot;
        [ComVisible(false)]
        public float[][][] m_Part7_P_el_mh; //18599-2 Table A27
        [ComVisible(false)]
        public float[][][] m_Part7_f_mh; //18599-2 Table A28
        /// <summary>
        /// The four EER tables use s20DPoint in four or three levels. The room EER variant is a
        /// plain float array.
        /// </summary>
        [ComVisible(false)]
        /// <summary>
        /// EER for indirectly-coooled chilled water based process chillers, water to water - modell dependent
        /// </summary>
        public s20DPoint[][][][] m_Part7_EER_water_indirect; // 7 Tableµ21
        /// <summary>
        /// EER for directly-coooled chilled water based process chillers - modell dependent
        /// </summary>
        [ComVisible(false)]
        public s20DPoint[][][][] m_Part7_EER_water_direct; // Table 22
        /// <summary>
        /// EER for indirectly-coooled, air for air based chillers - modell dependent
        /// </summary>
        [ComVisible(false)]
        public s20DPoint[][][] m_Part7_EER_air_indirect; //Table 23
        /// <summary>
        /// EER for directly-coooled, air for air based chillers - modell dependent
        /// </summary>
        [ComVisible(false)]
        public s20DPoint[][][] m_Part7_EER_air_direct; // Table 24
        /// <summary>
        /// EER for room cooling units or split chillers, air for air based chillers - NO modell dependent, only type dependent
        /// </summary>
        [ComVisible(false)]
        public float[] m_Part7_EER_room;
        [ComVisible(false)]
        public s20DPoint[][][][] m_Part7_zeta;
        [ComVisible(false)]
        public float[][][] m_Part7_q_R_elektr;
        [ComVisible(false)]
        public float[] m_Part7_f_m_ac_f;
        [ComVisible(false)]
        public float[][] m_Part7_PLV_AV_and_f_R_AV;
        [ComVisible(false)]
        public float[] m_Part7_eta_C_s;
        [ComVisible(false)]
        public float[][] m_Part7_f_SP;
        [ComVisible(false)]
        public float[][] m_Part7_ff_SeqPar;
        [ComVisible(false)]
        public s20DPoint[][] m_Part7_EER_GW;
        /// <summary>
        /// Five-level jagged float table, read back with a cast to float[][][][][].
        /// </summary>
        [ComVisible(false)]
        public float[][][][][] m_Part7_EER_GS;
        [ComVisible(false)]
        public float[][][][] m_Part7_q_ES;
        [ComVisible(false)]
        public float[] m_Part7_GS_lt_ES;
        public float[] m_Part7_GS_ES_i;
        [ComVisible(false)]
        public float[][] m_Part7_PLV_AV_AC;
        [ComVisible(false)]
        public float[][] m_Part7_fZ_SimplDist;
        public float[] m_Part7_fTheta_for_f_FC;
        /// <summary>
        /// The free cooling factor tables for water, parallel water and air are all four-level
        /// jagged float arrays.
        /// </summary>
        [ComVisible(false)]
        public float[][][][] m_Part7_f_FC_Water;
        [ComVisible(false)]
        public float[][][][] m_Part7_f_R_FC_Water;
        [ComVisible(false)]
        public float[][][][] m_Part7_f_FC_Water_Parallel;
        [ComVisible(false)]
        public float[][][][] m_Part7_f_R_FC_Water_Parallel;
        [ComVisible(false)]
        public float[][][][] m_Part7_f_FC_Air;
        [ComVisible(false)]
        public float[][][] m_Part7_PLV_AV_Ground;
        [ComVisible(false)]
        public float[][][][] m_Part7_PLV_AV_Air;
        [ComVisible(false)]
        public float[][][][] m_Part7_PLV_AV_Water;
        /// <summary>
        /// Read as float[][][][], distinct from the s20DPoint-based m_Part7_zeta above. The two
        /// must not be swapped.
        /// </summary>
        [ComVisible(false)]
        public float[][][][] m_Part7_zeta_2011; //18599-2 Tab A.22
        [ComVisible(false)]
        public float[] m_Part7_zeta_ThetaHeat;
        public float[] m_Part7_zeta_ThetaCool;
        public float[] m_Part7_zeta_ThetaCold;
        [ComVisible(false)]
        public float[][] m_Part7_t_j;
        [ComVisible(false)]
        public float[][] m_Part7_GroundCombinedChiller;
        /// <summary>
        /// The 2018 efficiency table is a float[][], paired with a bool[] flag array. The flag
        /// array is the only bool table in the class.
        /// </summary>
        [ComVisible(false)]
        public float[][] m_Part7_eta_c_2018; //18599-2_2018 Table 15
        public bool[] m_Part7_eta_c_ventilation_2018;

        #endregion

        #region public variables //data tables according to part 13
        /// <summary>
        /// The Part 9 tables start here. All are read without a version check, including
        /// m_Part9_t_d_ESP, which GetObjectData writes in a different position than the reader
        /// reads it. SerializationInfo looks values up by name, so that order does not matter.
        /// </summary>
        public float[] m_Part9_K_pk;
        [ComVisible(false)]
        public float[][] m_Part9_f_perf;
        [ComVisible(false)]
        public float[][] m_Part9_MicroCHP;
        [ComVisible(false)]
        public float[][] m_Part9_K_pk_age;
        [ComVisible(false)]
        public float[][] m_Part9_Battery;
        public float[] m_Part9_t_d_HP;
        public float[] m_Part9_t_d_ESP;
        /// <summary>
        /// Has no initializer, so it remains null after public construction and after reading a
        /// stream older than 50001. GetObjectData stores a ToArray copy under the companion's key.
        /// </summary>
        [ComVisible(false)]
        public List<P58HeatGeneratorHeatPumpDataSet14825> m_Part5_TablesC_HeatpumpDefaults;
        /// <summary>
        /// Companion array set by the 50001 gate, copied into the list by OnDeserialized and then
        /// cleared.
        /// </summary>
        private P58HeatGeneratorHeatPumpDataSet14825[] m_Part5_TablesC_HeatpumpDefaultsForSerialization;

        #endregion

        #region public variables //data tables according to part 10 (2018)

        /// <summary>
        /// The three Part 10 lists start as empty lists. A stream older than 50001, or a null
        /// stored array, leaves them empty rather than null.
        /// </summary>
        [ComVisible(false)]
        public List<P10UserProfile> m_Part10_UserProfiles = new List<P10UserProfile>();
        /// <summary>
        /// The Part 10 companion arrays follow the shared rule: read under the 50001 gate, rebuilt
        /// into lists in OnDeserialized if non-null, then nulled.
        /// </summary>
        private P10UserProfile[] m_Part10_UserProfilesForSerialization;
        [ComVisible(false)]
        public List<P10ApproximateDHWDemandParameter> m_Part10_ApproxDHWDemand = new List<P10ApproximateDHWDemandParameter>();
        private P10ApproximateDHWDemandParameter[] m_Part10_ApproxDHWDemandForSerialization;
        [ComVisible(false)]
        public List<P10ClimaticZone> m_Part10_ClimaticZones = new List<P10ClimaticZone>();
        private P10ClimaticZone[] m_Part10_ClimaticZonesForSerialization;

        #endregion

        #region public variables //other variables used for quotation
        // umbrella method variables: 

        [ComVisible(false)]
        public float[][] m_ENEV09_arRefValsForCeTypes;
        /// <summary>
        /// The two reference value tables are jagged float arrays read near the end of the
        /// unconditional block.
        /// </summary>
        [ComVisible(false)]
        public float[][] m_ENEV09_arRefValsForFsTypes;
        /// <summary>
        /// This table and the next three are still written and read on every save and load, so
        /// removing any of them would break reading existing streams.
        /// </summary>
        [ComVisible(false)]
        public float[][][] m_Part5_deltaTheta_hydr; //fixes überholt!
        [ComVisible(false)]
        public float[][] m_Part5_deltaTheta_ctr_Radiant; //fixes überholt!
        [ComVisible(false)]
        public float[][][] m_Part5_deltaTheta_ctr_Panel; //fixes überholt!
        [ComVisible(false)]
        public float[][] m_Part5_eta_ctr_Hall;  //fixes überholt!
        /// <summary>
        /// The solar tables are two-level, except m_Part5_f_HN_solar, which is three-level.
        /// </summary>
        [ComVisible(false)]
        public float[][] m_Part5_q_sol_horiz;
        [ComVisible(false)]
        public float[][] m_Part5_q_sol_s45;
        [ComVisible(false)]
        public float[][] m_Part5_thetaDiff_solar;
        [ComVisible(false)]
        public float[][][] m_Part5_f_HN_solar;
        /// <summary>
        /// Three-level jagged float table, read without a version check just before the 49919 gate.
        /// </summary>
        [ComVisible(false)]
        public float[][][] m_arfG_w_13370;
        /// <summary>
        /// These four Part 1 correction tables are read only from streams of version 49919 or
        /// newer. After reading an older stream they stay null.
        /// </summary>
        public s21DPoint[] m_Part1_fPV_korr;  //no fPV_korr correction is applied
        public float[] m_Part1_ft_IG_day; //[12]
        public s21DPoint[] m_Part1_fWEA_korr_2_ref; //[3][20] fWEA_korr_2 [jm3], ref; Refers to NLF according DIN18008 or approaches air change rate achievees from window ventilation
        public s22DPoint[] m_Part1_fWEA_korr_2_NZNNZ; //[3][20] fWEA_korr_2 [jm3], NZNNZ; Night cooling form outside, nozero return, assuming window ventialtion calculations

        /// <summary>
        /// Stored under the key m_MonthlyFXValuesToUnheated, not under this field's name. The
        /// writer and reader must keep using that key, or existing streams lose this table on read.
        /// </summary>
        public P2HeatingCooling.P2Structures.MonthlyFXValues[] m_MonthlyFXValuesToUnconditionedZone;
        /// <summary>
        /// Read together with the Part 1 corrections under the 49919 gate.
        /// </summary>
        public P2HeatingCooling.P2Structures.MonthlyFXValues[] m_MonthlyFXValuesToGround;

        #endregion

        #region public variables //variables dealing with retrofit tasks

        #endregion

        #region Construtors //Constructors
        /// <summary>
        /// Runs only the field initializers: empty energy source, AC default and Part 10 lists,
        /// length-three extract air arrays, empty ID and name strings, and a default standard
        /// energy sources object. All other tables stay null until assigned.
        /// </summary>
        public DataTablesAndStructures()
        {

        }

        /// <summary>
        /// Same initial state as the parameterless constructor, plus the given ID and name stored
        /// as passed. Null is accepted without a check.
        /// </summary>
        public DataTablesAndStructures(string pDatabaseID, string pDatabaseName)
        {
            m_strDatabaseID = pDatabaseID;
            m_strDatabaseName = pDatabaseName;
        }
        #endregion

        #region public properties //public properties 

        /// <summary>
        /// Reads and writes m_strDatabaseID directly with no validation. The field stays public, so
        /// both paths alter the same value.
        /// </summary>
        public string strDatabaseID
        {
            get { return m_strDatabaseID; }
            set { m_strDatabaseID = value; }
        }
        /// <summary>
        /// Reads and writes m_strDatabaseName directly, like strDatabaseID.
        /// </summary>
        public string strDatabaseName
        {
            get { return m_strDatabaseName; }
            set { m_strDatabaseName = value; }
        }
        #endregion

        #region protected methods to read parameters and tables from xml struture to enable serialisation
        /// <summary>
        /// Called by the formatter when an instance is read. Field initializers run first, and then
        /// each stored value overwrites its field. Reads with no version check require the key to
        /// be present: SerializationInfo.GetValue throws SerializationException for a missing name.
        /// Only the gated reads tolerate older streams. Lists are not rebuilt here; that happens in
        /// OnDeserialized.
        /// </summary>
        protected DataTablesAndStructures(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
        {
            // The version must be read first, because the gates below compare against it. A stream
            // without this key fails here before any table is read.
            int SerVerId = info.GetInt32("m_SerVersionDataTablesAndStructures");
            this.m_strDatabaseID = info.GetString("m_strDatabaseID");
            // GetString returns the stored value as-is, so a saved null name comes back null.
            this.m_strDatabaseName = info.GetString("m_strDatabaseName");

            #region part 2
            // Every read from here to the 49919 gate is unconditional. Each cast must match the
            // exact array type GetObjectData stored for that key.
            this.m_arfn_50 = (float[])info.GetValue("m_arfn_50", typeof(float[])); //18599-2 Tab16
            this.m_arfq_50 = (float[])info.GetValue("m_arfq_50", typeof(float[])); //18599-2 Tab16
            this.m_Part3_theta_V_mech_m_HeatingOnly_12hd = (float[][])info.GetValue("m_Part3_theta_V_mech_m_HeatingOnly_12hd", typeof(float[][])); //18599-3 Tab3
            this.m_Part3_theta_V_mech_m_HeatingOnly_24hd = (float[][])info.GetValue("m_Part3_theta_V_mech_m_HeatingOnly_24hd", typeof(float[][])); //18599-3 Tab3
            this.m_Part3_theta_V_mech_m_NoHeatingCooling_12hd = (float[][])info.GetValue("m_Part3_theta_V_mech_m_NoHeatingCooling_12hd", typeof(float[][])); //18599-3 Tab3
            this.m_Part3_theta_V_mech_m_NoHeatingCooling_24hd = (float[][])info.GetValue("m_Part3_theta_V_mech_m_NoHeatingCooling_24hd", typeof(float[][]));
            // Replaces the single outdoor air object. The extract air arrays below replace the
            // length-three arrays created by the initializers.
            this.m_Part3_DesignValuesOutdoorAirACWinter = (DesignDimensionValuesAC)info.GetValue("m_Part3_DesignValuesOutdoorAirACWinter", typeof(DesignDimensionValuesAC));
            this.m_Part3_DesignValuesOutdoorAirACSummer = (DesignDimensionValuesAC)info.GetValue("m_Part3_DesignValuesOutdoorAirACSummer", typeof(DesignDimensionValuesAC));
            this.m_Part3_DesignValuesExtractAirACWinter = (DesignDimensionValuesAC[])info.GetValue("m_Part3_DesignValuesExtractAirACWinter", typeof(DesignDimensionValuesAC[]));
            this.m_Part3_DesignValuesExtractAirACSummer = (DesignDimensionValuesAC[])info.GetValue("m_Part3_DesignValuesExtractAirACSummer", typeof(DesignDimensionValuesAC[]));
            this.m_Part3_TableA15_ReductionFactorHeatDemandForSorptionBasedAC = (ReductionFactorsForSorptionBasedAC[])info.GetValue("m_Part3_TableA15_ReductionFactorHeatDemandForSorptionBasedAC", typeof(ReductionFactorsForSorptionBasedAC[]));
            this.m_Part3_TableA16_ReductionFactorCoolingDemandForSorptionBasedAC = (ReductionFactorsForSorptionBasedAC[])info.GetValue("m_Part3_TableA16_ReductionFactorCoolingDemandForSorptionBasedAC", typeof(ReductionFactorsForSorptionBasedAC[]));
            this.m_Part3_TableB3_ReductionFactorsForRelativeComponentOperatingTimeIndirectEvavorativeChiller = (ReductionFactorsForRelativeComponentOperatingTimeIndirectEvavorativeChiller[])info.GetValue("m_Part3_TableB3_ReductionFactorsForRelativeComponentOperatingTimeIndirectEvavorativeChiller", typeof(ReductionFactorsForRelativeComponentOperatingTimeIndirectEvavorativeChiller[]));
            this.m_Part3_TableB4_RelativeOperatingTimeSorptionBasedAC = (RelativeOperatingTimeSorptionBasedAC[])info.GetValue("m_Part3_TableB4_RelativeOperatingTimeSorptionBasedAC", typeof(RelativeOperatingTimeSorptionBasedAC[]));

            #endregion

            #region part 4
            // Part 4 block: nineteen unconditional reads. m_Part4_arfp_lx2018 is deferred to its
            // own version gate further down.
            this.m_Part4_arfp_lx = (float[])info.GetValue("m_Part4_arfp_lx", typeof(float[])); //18599-4 Chapter 4.2.3.1 page 6 (12.23)
            this.m_Part4_arfk_L = (float[])info.GetValue("m_Part4_arfk_L", typeof(float[]));
            this.m_Part4_arfD_a = (s2DPoint[])info.GetValue("m_Part4_arfD_a", typeof(s2DPoint[]));
            this.m_Part4_arfk_R = (s2DPoint[][])info.GetValue("m_Part4_arfk_R", typeof(s2DPoint[][]));
            this.m_Part4_arfeta_R = (s2DPoint[][])info.GetValue("m_Part4_arfeta_R", typeof(s2DPoint[][]));
            this.m_Part4_arC_TL_Vers_SNA = (s2DPoint[][][][])info.GetValue("m_Part4_arC_TL_Vers_SNA", typeof(s2DPoint[][][][]));
            this.m_Part4_arC_TL_Vers_RL = (s2DPoint[][][][])info.GetValue("m_Part4_arC_TL_Vers_RL", typeof(s2DPoint[][][][]));
            this.m_Part4_arfeta_R_LB = (s2DPoint[][][][])info.GetValue("m_Part4_arfeta_R_LB", typeof(s2DPoint[][][][]));
            this.m_Part4_arfeta_R_SD = (s2DPoint[][][][])info.GetValue("m_Part4_arfeta_R_SD", typeof(s2DPoint[][][][]));
            this.m_Part4_arC_TL_Vers_SA = (float[])info.GetValue("m_Part4_arC_TL_Vers_SA", typeof(float[]));
            this.m_Part4_arft_rel_TL_SNA = (float[])info.GetValue("m_Part4_arft_rel_TL_SNA", typeof(float[]));
            this.m_Part4_arft_rel_TL_SA = (float[])info.GetValue("m_Part4_arft_rel_TL_SA", typeof(float[]));
            this.m_Part4_arftau_D65_SNA = (float[])info.GetValue("m_Part4_arftau_D65_SNA", typeof(float[]));
            this.m_Part4_arfa_1 = (float[])info.GetValue("m_Part4_arfa_1", typeof(float[]));
            this.m_Part4_arfa_2 = (float[])info.GetValue("m_Part4_arfa_2", typeof(float[]));
            this.m_Part4_arfa_3 = (float[])info.GetValue("m_Part4_arfa_3", typeof(float[]));
            this.m_Part4_arC_TL_kon = (float[][][])info.GetValue("m_Part4_arC_TL_kon", typeof(float[][][]));
            this.m_Part4_arny_mth = (float[][])info.GetValue("m_Part4_arny_mth", typeof(float[][]));
            this.m_Part4_fC_Prae_kon = (float[])info.GetValue("m_Part4_fC_Prae_kon", typeof(float[]));
            this.m_Part4_fk_BG = (float[])info.GetValue("m_Part4_fk_BG", typeof(float[]));
            #endregion

            #region part 5
            // Part 5 block: each key matches the field name written by GetObjectData, so renaming
            // a field without keeping its key breaks older streams.
            this.m_Part5_eta_C_Radiator = (float[])info.GetValue("m_Part5_eta_C_Radiator", typeof(float[])); //18599-5 Tab3
            this.m_Part5_eta_L1_Radiator = (s21DPoint[])info.GetValue("m_Part5_eta_L1_Radiator", typeof(s21DPoint[])); //18599-5 11.3.2.2 Eq.26
            this.m_Part5_eta_L1_Radiator_SinglePipeSystems = (s21DPoint[])info.GetValue("m_Part5_eta_L1_Radiator_SinglePipeSystems", typeof(s21DPoint[])); //18599-5 11.3.2.2 Eq (27-28)
            this.m_Part5_eta_L2_Radiator = (float[])info.GetValue("m_Part5_eta_L2_Radiator", typeof(float[]));  //18599-5 11.3.2.2 Tab 39

            this.m_Part5_eta_C_Panel = (float[][])info.GetValue("m_Part5_eta_C_Panel", typeof(float[][]));
            this.m_Part5_eta_L_Panel = (float[])info.GetValue("m_Part5_eta_L_Panel", typeof(float[]));
            this.m_Part5_eta_B1_Panel = (float[])info.GetValue("m_Part5_eta_B1_Panel", typeof(float[]));
            this.m_Part5_eta_B2_Panel = (float[])info.GetValue("m_Part5_eta_B2_Panel", typeof(float[]));
            this.m_Part5_eta_h_ce_Electric = (float[][][])info.GetValue("m_Part5_eta_h_ce_Electric", typeof(float[][][]));
            this.m_Part5_eta_h_ce_Air = (float[][][])info.GetValue("m_Part5_eta_h_ce_Air", typeof(float[][][]));

            this.m_Part5_eta_C_Hall = (float[])info.GetValue("m_Part5_eta_C_Hall", typeof(float[]));
            this.m_Part5_eta_L_Hall = (s21DPoint[][][][])info.GetValue("m_Part5_eta_L_Hall", typeof(s21DPoint[][][][]));
            this.m_Part5_eta_B_Hall = (float[][])info.GetValue("m_Part5_eta_B_Hall", typeof(float[][]));
            this.m_Part5_P_C = (float[])info.GetValue("m_Part5_P_C", typeof(float[]));
            this.m_Part5_P_V = (float[])info.GetValue("m_Part5_P_V", typeof(float[]));
            this.m_Part5_P_h_aux_HallAir = (float[])info.GetValue("m_Part5_P_h_aux_HallAir", typeof(float[]));
            this.m_Part5_P_h_aux_HallRadiant = (float[])info.GetValue("m_Part5_P_h_aux_HallRadiant", typeof(float[]));
            this.m_Part5_P_h_ce_aux_HallAir = (float[])info.GetValue("m_Part5_P_h_ce_aux_HallAir", typeof(float[]));



            // Pipe U value tables: one three-level and three flat arrays, all required in the
            // stream.
            this.m_Part5_U_Pipe_Insulated = (float[][][])info.GetValue("m_Part5_U_Pipe_Insulated", typeof(float[][][]));
            this.m_Part5_U_Pipe_UnIsulated = (float[])info.GetValue("m_Part5_U_Pipe_UnIsulated", typeof(float[]));
            this.m_Part5_U_Pipe_OuterWall = (float[])info.GetValue("m_Part5_U_Pipe_OuterWall", typeof(float[]));
            this.m_Part5_U_Pipe_OuterWall_Usable = (float[])info.GetValue("m_Part5_U_Pipe_OuterWall_Usable", typeof(float[]));

            #region Tap Water
            // Tap water group, read in the same order as the fields are declared. Only the key
            // names matter for SerializationInfo, not the order.
            this.m_Part5_C_P_P5 = (float[][])info.GetValue("m_Part5_C_P_P5", typeof(float[][])); //18599-5
            this.m_Part5_C_P_P8 = (float[][])info.GetValue("m_Part5_C_P_P8", typeof(float[][])); //18599-5

            this.m_Part5_f_M_P5 = (float[])info.GetValue("m_Part5_f_M_P5", typeof(float[])); //1st dim- 5 yearly hd and over temperature distribution to cater dec and central systems
            this.m_Part5_f_M_P8 = (float[])info.GetValue("m_Part5_f_M_P8", typeof(float[])); //1st dim- 5 yearly hd and over temperature distribution to cater dec and central systems &
            this.m_Part5_f_NA_P5 = (s22DPoint[])info.GetValue("m_Part5_f_NA_P5", typeof(s22DPoint[])); //Table 49 18599-5 page39
            this.m_Part5_f_NA_P8 = (s22DPoint[])info.GetValue("m_Part5_f_NA_P8", typeof(s22DPoint[])); //Table 49 18599-5 page39
            this.m_Part5_f_slr = (s22DPoint[])info.GetValue("m_Part5_f_slr", typeof(s22DPoint[]));
            this.m_Part5_f_h_T = (s22DPoint[])info.GetValue("m_Part5_f_h_T", typeof(s22DPoint[]));
            this.m_Part5_P8SolarGeneralData = (float[][][])info.GetValue("m_Part5_P8SolarGeneralData", typeof(float[][][])); //2nd dim - 0-location 0 or 1; 1-no of collectors 0,1 or2; 2- sol data
            this.m_Part5_P8GeneralData = (float[])info.GetValue("m_Part5_P8GeneralData", typeof(float[])); //preferable elec, 1 and 2 for boilers, comb heat power,total fe no of pumps, fp el pumps, f speicher, f sol
            this.m_Part5_L_decentral = (float[])info.GetValue("m_Part5_L_decentral", typeof(float[]));
            this.m_Part5_theta_g_test_100 = (float[])info.GetValue("m_Part5_theta_g_test_100", typeof(float[])); //to account for baseline performance from DIN4701 99
            this.m_Part5_theta_g_test_pl = (float[])info.GetValue("m_Part5_theta_g_test_pl", typeof(float[]));  //to account for baseline performance from DIN4701 99
            this.m_Part5_Factor_G = (float[][])info.GetValue("m_Part5_Factor_G", typeof(float[][])); //const, const of dependents, average slope and f dom slope
            this.m_Part5_Factor_H = (float[][])info.GetValue("m_Part5_Factor_H", typeof(float[][])); //const, const of dependents, average slope and f dom slope
            // Restores the four-level boiler table whose index levels are offset by one from the
            // values they stand for.
            this.m_Part5_BoilerStandardBoundary = (s21DPoint[][][][])info.GetValue("m_Part5_BoilerStandardBoundary", typeof(s21DPoint[][][][])); //[boiler.cluster_type-1][boiler.condensing-1][theta_sa_hss-1][paras]
            this.m_Part5_f_HallHeating = (float[])info.GetValue("m_Part5_f_HallHeating", typeof(float[])); //[construction_type]
            #endregion

            this.m_Part5_theta_prim_DS = (float[])info.GetValue("m_Part5_theta_prim_DS", typeof(float[]));
            this.m_Part5_D_DS = (float[])info.GetValue("m_Part5_D_DS", typeof(float[]));
            this.m_Part5_B_DS = (float[][])info.GetValue("m_Part5_B_DS", typeof(float[][]));

            #region Heat Pumps
            // Heat pump group, roughly fifty reads covering source temperatures, power, COP and
            // part-load tables. None is version-gated.
            this.m_Part5_theta_e_1k = (float[])info.GetValue("m_Part5_theta_e_1k", typeof(float[])); //T31
            this.m_Part5_n_theta_1k = (float[][])info.GetValue("m_Part5_n_theta_1k", typeof(float[][])); //T31
            this.m_Part5_OperatingPointClass = (float[])info.GetValue("m_Part5_OperatingPointClass", typeof(float[])); //T41
            this.m_Part5_LowerClassLimit = (float[])info.GetValue("m_Part5_LowerClassLimit", typeof(float[])); //T41
            this.m_Part5_UpperClassLimit = (float[])info.GetValue("m_Part5_UpperClassLimit", typeof(float[])); //T41
            this.m_Part5_n_theta_Classes = (float[][])info.GetValue("m_Part5_n_theta_Classes", typeof(float[][])); //T41
            this.m_Part5_theta_Brine_OutsideAir = (s21DPoint[])info.GetValue("m_Part5_theta_Brine_OutsideAir", typeof(s21DPoint[])); //T40
            this.m_Part5_theta_GroundWater_OutsideAir = (s21DPoint[])info.GetValue("m_Part5_theta_GroundWater_OutsideAir", typeof(s21DPoint[])); //T40
            this.m_Part5_theta_e_Monthly = (float[])info.GetValue("m_Part5_theta_e_Monthly", typeof(float[])); //T38
            this.m_Part5_theta_Brine_Monthly = (float[])info.GetValue("m_Part5_theta_Brine_Monthly", typeof(float[])); //T38
            this.m_Part5_theta_Brine_Downhole_Monthly = (float[])info.GetValue("m_Part5_theta_Brine_Downhole_Monthly", typeof(float[])); //38
            this.m_Part5_theta_GroundWater_Monthly = (float[])info.GetValue("m_Part5_theta_GroundWater_Monthly", typeof(float[])); //T38
            this.m_Part5_f_deltatheta = (s22DPoint[])info.GetValue("m_Part5_f_deltatheta", typeof(s22DPoint[])); //Formula 120 page 94 f_delta_theta
            this.m_Part5_Phi_g_i_AirToWater35 = (s21DPoint[])info.GetValue("m_Part5_Phi_g_i_AirToWater35", typeof(s21DPoint[])); //T43 Eq115 page 94
            this.m_Part5_Phi_g_i_AirToWater50 = (s21DPoint[])info.GetValue("m_Part5_Phi_g_i_AirToWater50", typeof(s21DPoint[])); //T44 Eq115 page 94
            this.m_Part5_Phi_g_i_BrineToWater35 = (s21DPoint[])info.GetValue("m_Part5_Phi_g_i_BrineToWater35", typeof(s21DPoint[])); //T43 Eq 117 page96
            this.m_Part5_Phi_g_i_BrineToWater50 = (s21DPoint[])info.GetValue("m_Part5_Phi_g_i_BrineToWater50", typeof(s21DPoint[])); //T44 Eq 117 page96
            this.m_Part5_Phi_g_i_WaterToWater35 = (s21DPoint[])info.GetValue("m_Part5_Phi_g_i_WaterToWater35", typeof(s21DPoint[])); //T244 Eq 115 page 94
            this.m_Part5_Phi_g_i_WaterToWater50 = (s21DPoint[])info.GetValue("m_Part5_Phi_g_i_WaterToWater50", typeof(s21DPoint[])); //T43 Eq 117 page96
            this.m_Part5_COP_i_AirToWater35 = (s2xDPoint[])info.GetValue("m_Part5_COP_i_AirToWater35", typeof(s2xDPoint[])); //T45 Eq 115 page 94
            this.m_Part5_COP_i_AirToWater50 = (s2xDPoint[])info.GetValue("m_Part5_COP_i_AirToWater50", typeof(s2xDPoint[])); //T46 Eq 115 page 94
            this.m_Part5_COP_i_BrineToWater35 = (s2xDPoint[])info.GetValue("m_Part5_COP_i_BrineToWater35", typeof(s2xDPoint[])); //T45 Eq 117 page96
            this.m_Part5_COP_i_BrineToWater50 = (s2xDPoint[])info.GetValue("m_Part5_COP_i_BrineToWater50", typeof(s2xDPoint[])); //T46 Eq 117 page96
            this.m_Part5_COP_i_WaterToWater35 = (s2xDPoint[])info.GetValue("m_Part5_COP_i_WaterToWater35", typeof(s2xDPoint[])); //T45 Eq 115 page 94
            this.m_Part5_COP_i_WaterToWater50 = (s2xDPoint[])info.GetValue("m_Part5_COP_i_WaterToWater50", typeof(s2xDPoint[])); //T46 Eq 117 page96
            this.m_Part5_Phi_g_i_AirToWaterGas40 = (s21DPoint[])info.GetValue("m_Part5_Phi_g_i_AirToWaterGas40", typeof(s21DPoint[])); //T48
            this.m_Part5_Phi_g_i_AirToWaterGas50 = (s21DPoint[])info.GetValue("m_Part5_Phi_g_i_AirToWaterGas50", typeof(s21DPoint[])); //T49
            this.m_Part5_Phi_g_i_AirToWaterGas55 = (s21DPoint[])info.GetValue("m_Part5_Phi_g_i_AirToWaterGas55", typeof(s21DPoint[])); //T450
            this.m_Part5_Phi_g_i_AirToAirGas20 = (s21DPoint[])info.GetValue("m_Part5_Phi_g_i_AirToAirGas20", typeof(s21DPoint[])); //T51
            this.m_Part5_COP_i_AirToWaterGas40 = (s21DPoint[])info.GetValue("m_Part5_COP_i_AirToWaterGas40", typeof(s21DPoint[])); //T53
            this.m_Part5_COP_i_AirToWaterGas50 = (s21DPoint[])info.GetValue("m_Part5_COP_i_AirToWaterGas50", typeof(s21DPoint[])); //T54
            this.m_Part5_COP_i_AirToWaterGas55 = (s21DPoint[])info.GetValue("m_Part5_COP_i_AirToWaterGas55", typeof(s21DPoint[])); //T55
            this.m_Part5_COP_i_AirToAirGas20 = (s21DPoint[])info.GetValue("m_Part5_COP_i_AirToAirGas20", typeof(s21DPoint[]));
            this.m_Part5_Phi_g_i_NH3ToH2O40 = (s21DPoint[])info.GetValue("m_Part5_Phi_g_i_NH3ToH2O40", typeof(s21DPoint[])); //T56
            this.m_Part5_Phi_g_i_NH3ToH2O45 = (s21DPoint[])info.GetValue("m_Part5_Phi_g_i_NH3ToH2O45", typeof(s21DPoint[])); //TT56
            this.m_Part5_Phi_g_i_NH3ToH2O55 = (s21DPoint[])info.GetValue("m_Part5_Phi_g_i_NH3ToH2O55", typeof(s21DPoint[])); //T57
            this.m_Part5_Phi_g_i_H2OToLiBr30 = (s21DPoint[])info.GetValue("m_Part5_Phi_g_i_H2OToLiBr30", typeof(s21DPoint[])); //T59
            this.m_Part5_Phi_g_i_H2OToLiBr34 = (s21DPoint[])info.GetValue("m_Part5_Phi_g_i_H2OToLiBr34", typeof(s21DPoint[])); //T560
            this.m_Part5_Phi_g_i_H2OToLiBr37 = (s21DPoint[])info.GetValue("m_Part5_Phi_g_i_H2OToLiBr37", typeof(s21DPoint[])); //T561
            this.m_Part5_COP_i_NH3ToH2O40 = (s21DPoint[])info.GetValue("m_Part5_COP_i_NH3ToH2O40", typeof(s21DPoint[])); //T562
            this.m_Part5_COP_i_NH3ToH2O45 = (s21DPoint[])info.GetValue("m_Part5_COP_i_NH3ToH2O45", typeof(s21DPoint[])); //T563
            this.m_Part5_COP_i_NH3ToH2O55 = (s21DPoint[])info.GetValue("m_Part5_COP_i_NH3ToH2O55", typeof(s21DPoint[])); //T564
            this.m_Part5_COP_i_H2OToLiBr30 = (s21DPoint[])info.GetValue("m_Part5_COP_i_H2OToLiBr30", typeof(s21DPoint[])); //T65
            this.m_Part5_COP_i_H2OToLiBr34 = (s21DPoint[])info.GetValue("m_Part5_COP_i_H2OToLiBr34", typeof(s21DPoint[])); //T66
            this.m_Part5_COP_i_H2OToLiBr37 = (s21DPoint[])info.GetValue("m_Part5_COP_i_H2OToLiBr37", typeof(s21DPoint[])); //T867
            this.m_Part5_f_pl_FanCoilRadiator = (s22DPoint[])info.GetValue("m_Part5_f_pl_FanCoilRadiator", typeof(s22DPoint[])); //T67
            this.m_Part5_f_pl_FloorHeating = (s22DPoint[][])info.GetValue("m_Part5_f_pl_FloorHeating", typeof(s22DPoint[][])); //T68

            // The two 2018 f_pint tables are read without a gate, so every stream read must
            // already contain them.
            this.m_Part5_f_pint_2018_Air = (s21DPoint[][])info.GetValue("m_Part5_f_pint_2018_Air", typeof(s21DPoint[][])); //T68
            this.m_Part5_f_pint_2018_Water = (s21DPoint[][])info.GetValue("m_Part5_f_pint_2018_Water", typeof(s21DPoint[][])); //T68

            #endregion

            // Read outside the heat pump region, but required like the others.
            this.m_Part5_C_dt_Absorption = (s21DPoint[])info.GetValue("m_Part5_C_dt_Absorption", typeof(s21DPoint[]));// u_Abs_LT_2007-08-06 introduced
            this.m_Part5_f_hydr = (float[])info.GetValue("m_Part5_f_hydr", typeof(float[]));
            this.m_Part5_eta_h_ce_TABS = (float[])info.GetValue("m_Part5_eta_h_ce_TABS", typeof(float[]));


            this.m_Part5_Theta_L_Hall_WarmAir = (float[][][])info.GetValue("m_Part5_Theta_L_Hall_WarmAir", typeof(float[][][]));
            this.m_Part5_Theta_L_Hall_Radiation = (float[][])info.GetValue("m_Part5_Theta_L_Hall_Radiation", typeof(float[][]));
            this.m_Part5_eta_b_Hall_Radiation = (float[][])info.GetValue("m_Part5_eta_b_Hall_Radiation", typeof(float[][]));
            this.m_Part5_eta_b_Hall_Floor = (float[][])info.GetValue("m_Part5_eta_b_Hall_Floor", typeof(float[][]));

            this.m_Part5_R_F = (float[])info.GetValue("m_Part5_R_F", typeof(float[]));
            this.m_Part5_f_Radiant = (float[])info.GetValue("m_Part5_f_Radiant", typeof(float[]));
            this.m_Part5_f_h_ce_aux_Decentral = (float[])info.GetValue("m_Part5_f_h_ce_aux_Decentral", typeof(float[]));
            this.m_Part5_f_h_ce_aux_Central = (float[])info.GetValue("m_Part5_f_h_ce_aux_Central", typeof(float[]));


            this.m_Part5_c1 = (float[][][])info.GetValue("m_Part5_c1", typeof(float[][][]));
            this.m_Part5_c2 = (float[][][])info.GetValue("m_Part5_c2", typeof(float[][][]));
            this.m_Part5_c3 = (float[][][])info.GetValue("m_Part5_c3", typeof(float[][][]));



            this.m_Part5_eta_h_gen = (float[][])info.GetValue("m_Part5_eta_h_gen", typeof(float[][]));
            this.m_Part5_f_pl_DirectEvaporation = (s21DPoint[][])info.GetValue("m_Part5_f_pl_DirectEvaporation", typeof(s21DPoint[][]));
            #endregion



            #region DIN18599 Part 8
            // The four Part 8 hourly tables, each cast to float[][][][].
            this.m_Part8_c1 = (float[][][][])info.GetValue("m_Part8_c1", typeof(float[][][][])); //18599-8 Section 4.5.5-4.6 page 22-32 (60) to (95) c1 air refresh rates
            this.m_Part8_c2 = (float[][][][])info.GetValue("m_Part8_c2", typeof(float[][][][])); //18599-8 Section 4.5.5-4.6 page 22-32 (60) to (95) c2 infiltration ventilation
            this.m_Part8_c3 = (float[][][][])info.GetValue("m_Part8_c3", typeof(float[][][][])); //18599-8 Section 4.5.5-4.6 page 22-32 (60) to (95) c3 mechanical ventilation
            this.m_Part8_c4 = (float[][][][])info.GetValue("m_Part8_c4", typeof(float[][][][])); //18599-8 Section 4.5.5-4.6 page 22-32 (60) to (95) c4 retrolft or ACVentillation(not as in specs!)
            #endregion

            #region part 9


            // Sorption heat pump and COP tables, followed by the older delta-theta and solar
            // tables. All are required in the stream.
            this.m_Part5_COP_Phi = (float[][][][][])info.GetValue("m_Part5_COP_Phi", typeof(float[][][][][]));
            this.m_Part5_COP_Sinks = (float[][][])info.GetValue("m_Part5_COP_Sinks", typeof(float[][][]));
            this.m_Part5_COP_Sources = (float[][][])info.GetValue("m_Part5_COP_Sources", typeof(float[][][]));
            this.m_Part5_eta_h_SorptionHeatPump = (s21DPoint[])info.GetValue("m_Part5_eta_h_SorptionHeatPump", typeof(s21DPoint[]));
            this.m_Part5_Paux_av_SorptionHeatPump = (s21DPoint[])info.GetValue("m_Part5_Paux_av_SorptionHeatPump", typeof(s21DPoint[]));
            this.m_Part5_Paux_av_Air_SorptionHeatPump = (s21DPoint[])info.GetValue("m_Part5_Paux_av_Air_SorptionHeatPump", typeof(s21DPoint[]));
            this.m_Part5_Paux_P0_SorptionHeatPump = (s21DPoint[])info.GetValue("m_Part5_Paux_P0_SorptionHeatPump", typeof(s21DPoint[]));

            this.m_Part5_deltaTheta_hydr = (float[][][])info.GetValue("m_Part5_deltaTheta_hydr", typeof(float[][][]));
            this.m_Part5_deltaTheta_ctr_Radiant = (float[][])info.GetValue("m_Part5_deltaTheta_ctr_Radiant", typeof(float[][]));
            this.m_Part5_deltaTheta_ctr_Panel = (float[][][])info.GetValue("m_Part5_deltaTheta_ctr_Panel", typeof(float[][][]));
            this.m_Part5_eta_ctr_Hall = (float[][])info.GetValue("m_Part5_eta_ctr_Hall", typeof(float[][]));


            this.m_Part5_q_sol_horiz = (float[][])info.GetValue("m_Part5_q_sol_horiz", typeof(float[][]));
            this.m_Part5_q_sol_s45 = (float[][])info.GetValue("m_Part5_q_sol_s45", typeof(float[][]));
            this.m_Part5_thetaDiff_solar = (float[][])info.GetValue("m_Part5_thetaDiff_solar", typeof(float[][]));
            this.m_Part5_f_HN_solar = (float[][][])info.GetValue("m_Part5_f_HN_solar", typeof(float[][][]));

            // Part 6 ventilation and heat recovery tables. m_Part6_DeltaThetaRV is left out here
            // and read later under the 49971 gate.
            this.m_Part6_f_v_WUET_Frost = (float[])info.GetValue("m_Part6_f_v_WUET_Frost", typeof(float[])); //18599-6 Table 22
            this.m_Part6_f_v_WUET_Waerme = (float[])info.GetValue("m_Part6_f_v_WUET_Waerme", typeof(float[])); //18599-6 Table 22
            this.m_Part6_f_v_WUET_Dicht = (float[])info.GetValue("m_Part6_f_v_WUET_Dicht", typeof(float[])); //18599-6 Table 22
            this.m_Part6_eta_rv_ce_aboveInternalTemperature = (float[][])info.GetValue("m_Part6_eta_rv_ce_aboveInternalTemperature", typeof(float[][])); //18599-6 Table 23
            this.m_Part6_eta_rv_ce_belowInternalTemperature = (float[])info.GetValue("m_Part6_eta_rv_ce_belowInternalTemperature", typeof(float[])); //18599-6 Table 23
            this.m_Part6_U_pipe_rv = (float[][])info.GetValue("m_Part6_U_pipe_rv", typeof(float[][])); //18599-2 Table A.12
            this.m_Part6_f_ce = (float[][])info.GetValue("m_Part6_f_ce", typeof(float[][])); //18599-6 Table 24
            this.m_Part6_p_el_Vent = (float[][])info.GetValue("m_Part6_p_el_Vent", typeof(float[][])); //18599-2 Table A.13
            this.m_Part6_F_Gt_Vorw = (float[][])info.GetValue("m_Part6_F_Gt_Vorw", typeof(float[][])); //18599-2 Table A.13
            this.m_Part6_f_T = (float[])info.GetValue("m_Part6_f_T", typeof(float[])); //18599-6 Table 25
            this.m_Part6_f_theta = (float[])info.GetValue("m_Part6_f_theta", typeof(float[])); //18599-6 Table 26
            this.m_Part6_f_V = (float[])info.GetValue("m_Part6_f_V", typeof(float[])); //18599-6 Table 27
            this.m_Part6_t_on_h_max_i = (float[][])info.GetValue("m_Part6_t_on_h_max_i", typeof(float[][])); //18599-6 Table 28
            this.m_Part6_theta_source_i = (float[])info.GetValue("m_Part6_theta_source_i", typeof(float[])); //18599-6 Table 29
            this.m_Part6_p_el_h_WP = (float[][])info.GetValue("m_Part6_p_el_h_WP", typeof(float[][])); //18599-6 Table 30
            this.m_Part6_epsilon_el_h_WP = (float[][])info.GetValue("m_Part6_epsilon_el_h_WP", typeof(float[][])); //18599-6 Table 30
            this.m_Part6_theta_source_h_WP = (float[])info.GetValue("m_Part6_theta_source_h_WP", typeof(float[])); //18599-6 Table 31
            this.m_Part6_eta_rc_ce = (float[][][])info.GetValue("m_Part6_eta_rc_ce", typeof(float[][][])); //18599-2 Table A.25
            this.m_Part6_eta_rc_ce_theta_cw = (float[])info.GetValue("m_Part6_eta_rc_ce_theta_cw", typeof(float[])); //18599-6 Table 32
            this.m_Part6_EER = (float[][])info.GetValue("m_Part6_EER", typeof(float[][])); //18599-6 Table 33
            this.m_Part6_PLVAV = (float[][][])info.GetValue("m_Part6_PLVAV", typeof(float[][][])); //18599-6 Table 33

            // The zeta table and its three temperature arrays are read as separate values.
            this.m_Part6_zeta = (float[][][][])info.GetValue("m_Part6_zeta", typeof(float[][][][])); //18599-6 Table 35
            this.m_Part6_zeta_ThetaHeat = (float[])info.GetValue("m_Part6_zeta_ThetaHeat", typeof(float[]));
            this.m_Part6_zeta_ThetaCool = (float[])info.GetValue("m_Part6_zeta_ThetaCool", typeof(float[]));
            this.m_Part6_zeta_ThetaCold = (float[])info.GetValue("m_Part6_zeta_ThetaCold", typeof(float[]));

            this.m_Part6_f_c_limit_g = (float[][])info.GetValue("m_Part6_f_c_limit_g", typeof(float[][])); //18599-6 Table 37
            this.m_Part6_f_c_limit_ced = (float[][])info.GetValue("m_Part6_f_c_limit_ced", typeof(float[][])); //18599-6 Table 37
            // Restored as int[][][]. A stream storing another element type would fail this cast.
            this.m_Part6_WP_H_DH = (int[][][])info.GetValue("m_Part6_WP_H_DH", typeof(int[][][]));

            #endregion

            #region part 10
            // Part 7 cooling tables, then the Part 9 tables and the two reference value tables,
            // all unconditional.
            this.m_Part7_f_c_ce_aux_ColdWater = (s20DPoint[][])info.GetValue("m_Part7_f_c_ce_aux_ColdWater", typeof(s20DPoint[][])); //18599-7 Table 15
            this.m_Part7_f_c_ce_aux_DirectEvaporation = (float[])info.GetValue("m_Part7_f_c_ce_aux_DirectEvaporation", typeof(float[]));
            this.m_Part7_StandardBoundary = (float[])info.GetValue("m_Part7_StandardBoundary", typeof(float[]));
            this.m_Part7_C_P1 = (float[])info.GetValue("m_Part7_C_P1", typeof(float[]));
            this.m_Part7_C_P2 = (float[])info.GetValue("m_Part7_C_P2", typeof(float[]));
            this.m_Part7_P_el_av_rot = (float[])info.GetValue("m_Part7_P_el_av_rot", typeof(float[])); //18599-2 Table A27
            this.m_Part7_P_el_mh = (float[][][])info.GetValue("m_Part7_P_el_mh", typeof(float[][][])); //18599-2 Table A27
            this.m_Part7_f_mh = (float[][][])info.GetValue("m_Part7_f_mh", typeof(float[][][])); //18599-2 Table A28

            // The EER tables are restored with the same ranks they are declared with: four levels
            // for water and three for air.
            this.m_Part7_EER_water_indirect = (s20DPoint[][][][])info.GetValue("m_Part7_EER_water_indirect", typeof(s20DPoint[][][][])); // Table 21
            this.m_Part7_EER_water_direct = (s20DPoint[][][][])info.GetValue("m_Part7_EER_water_direct", typeof(s20DPoint[][][][])); // Table 22
            this.m_Part7_EER_air_indirect = (s20DPoint[][][])info.GetValue("m_Part7_EER_air_indirect", typeof(s20DPoint[][][])); //Table 23
            this.m_Part7_EER_air_direct = (s20DPoint[][][])info.GetValue("m_Part7_EER_air_direct", typeof(s20DPoint[][][])); // Table 24
            this.m_Part7_EER_room = (float[])info.GetValue("m_Part7_EER_room", typeof(float[]));
            this.m_Part7_zeta = (s20DPoint[][][][])info.GetValue("m_Part7_zeta", typeof(s20DPoint[][][][]));
            this.m_Part7_q_R_elektr = (float[][][])info.GetValue("m_Part7_q_R_elektr", typeof(float[][][])); //Part 7 Tab.19
            this.m_Part7_f_m_ac_f = (float[])info.GetValue("m_Part7_f_m_ac_f", typeof(float[]));

            this.m_Part7_PLV_AV_and_f_R_AV = (float[][])info.GetValue("m_Part7_PLV_AV_and_f_R_AV", typeof(float[][]));
            this.m_Part7_eta_C_s = (float[])info.GetValue("m_Part7_eta_C_s", typeof(float[]));
            this.m_Part7_f_SP = (float[][])info.GetValue("m_Part7_f_SP", typeof(float[][]));
            this.m_Part7_ff_SeqPar = (float[][])info.GetValue("m_Part7_ff_SeqPar", typeof(float[][]));
            this.m_Part7_EER_GW = (s20DPoint[][])info.GetValue("m_Part7_EER_GW", typeof(s20DPoint[][]));
            // Five-level EER table, restored with a cast to float[][][][][].
            this.m_Part7_EER_GS = (float[][][][][])info.GetValue("m_Part7_EER_GS", typeof(float[][][][][]));
            this.m_Part7_q_ES = (float[][][][])info.GetValue("m_Part7_q_ES", typeof(float[][][][])); //18599- 2 Table A26
            this.m_Part7_GS_lt_ES = (float[])info.GetValue("m_Part7_GS_lt_ES", typeof(float[]));
            this.m_Part7_GS_ES_i = (float[])info.GetValue("m_Part7_GS_ES_i", typeof(float[]));
            this.m_Part7_PLV_AV_AC = (float[][])info.GetValue("m_Part7_PLV_AV_AC", typeof(float[][]));
            this.m_Part7_fZ_SimplDist = (float[][])info.GetValue("m_Part7_fZ_SimplDist", typeof(float[][]));
            this.m_Part7_fTheta_for_f_FC = (float[])info.GetValue("m_Part7_fTheta_for_f_FC", typeof(float[]));
            this.m_Part7_f_FC_Water = (float[][][][])info.GetValue("m_Part7_f_FC_Water", typeof(float[][][][]));
            this.m_Part7_f_R_FC_Water = (float[][][][])info.GetValue("m_Part7_f_R_FC_Water", typeof(float[][][][]));
            this.m_Part7_f_FC_Water_Parallel = (float[][][][])info.GetValue("m_Part7_f_FC_Water_Parallel", typeof(float[][][][]));
            this.m_Part7_f_R_FC_Water_Parallel = (float[][][][])info.GetValue("m_Part7_f_R_FC_Water_Parallel", typeof(float[][][][]));
            this.m_Part7_f_FC_Air = (float[][][][])info.GetValue("m_Part7_f_FC_Air", typeof(float[][][][]));
            this.m_Part7_PLV_AV_Ground = (float[][][])info.GetValue("m_Part7_PLV_AV_Ground", typeof(float[][][]));
            this.m_Part7_PLV_AV_Air = (float[][][][])info.GetValue("m_Part7_PLV_AV_Air", typeof(float[][][][]));
            this.m_Part7_PLV_AV_Water = (float[][][][])info.GetValue("m_Part7_PLV_AV_Water", typeof(float[][][][]));
            this.m_Part7_zeta_2011 = (float[][][][])info.GetValue("m_Part7_zeta_2011", typeof(float[][][][])); //18599-2 Tab A.22
            this.m_Part7_zeta_ThetaHeat = (float[])info.GetValue("m_Part7_zeta_ThetaHeat", typeof(float[]));
            this.m_Part7_zeta_ThetaCool = (float[])info.GetValue("m_Part7_zeta_ThetaCool", typeof(float[]));
            this.m_Part7_zeta_ThetaCold = (float[])info.GetValue("m_Part7_zeta_ThetaCold", typeof(float[]));
            this.m_Part7_t_j = (float[][])info.GetValue("m_Part7_t_j", typeof(float[][]));
            // The Part 9 tables are read here in one block, though GetObjectData writes
            // m_Part9_t_d_ESP in a different spot. Lookup is by name, so this still works.
            this.m_Part9_K_pk = (float[])info.GetValue("m_Part9_K_pk", typeof(float[])); //Table: Freie Kühlung T17
            this.m_Part9_f_perf = (float[][])info.GetValue("m_Part9_f_perf", typeof(float[][])); //Part 9 Tab.?
            this.m_Part9_MicroCHP = (float[][])info.GetValue("m_Part9_MicroCHP", typeof(float[][])); //Part 9 Tab.?
            this.m_Part9_K_pk_age = (float[][])info.GetValue("m_Part9_K_pk_age", typeof(float[][])); //Part 9 Tab.?
            this.m_Part9_Battery = (float[][])info.GetValue("m_Part9_Battery", typeof(float[][])); //Part 9 Tab.?
            this.m_Part9_t_d_HP = (float[])info.GetValue("m_Part9_t_d_HP", typeof(float[])); //Part 9 Tab.?
            this.m_Part9_t_d_ESP = (float[])info.GetValue("m_Part9_t_d_ESP", typeof(float[])); //Part 9 Tab.?
            this.m_ENEV09_arRefValsForCeTypes = (float[][])info.GetValue("m_ENEV09_arRefValsForCeTypes", typeof(float[][]));
            this.m_ENEV09_arRefValsForFsTypes = (float[][])info.GetValue("m_ENEV09_arRefValsForFsTypes", typeof(float[][]));
            #endregion

            // The last two unconditional reads before the first version gate.
            this.m_arfG_w_13370 = (float[][][])info.GetValue("m_arfG_w_13370", typeof(float[][][]));
            this.m_Part7_GroundCombinedChiller = (float[][])info.GetValue("m_Part7_GroundCombinedChiller", typeof(float[][]));

            // First version gate. A stream stamped 49919 or higher supplies the four Part 1
            // correction tables and the two monthly FX arrays. For 49918 or lower these six fields
            // stay null.
            if (SerVerId >= 49919)
            {
                this.m_Part1_fPV_korr = (s21DPoint[])info.GetValue("m_Part1_fPV_korr", typeof(s21DPoint[]));
                this.m_Part1_ft_IG_day = (float[])info.GetValue("m_Part1_ft_IG_day", typeof(float[]));
                this.m_Part1_fWEA_korr_2_ref = (s21DPoint[])info.GetValue("m_Part1_fWEA_korr_2_ref", typeof(s21DPoint[]));
                this.m_Part1_fWEA_korr_2_NZNNZ = (s22DPoint[])info.GetValue("m_Part1_fWEA_korr_2_NZNNZ", typeof(s22DPoint[]));
                // Reads key m_MonthlyFXValuesToUnheated into the UnconditionedZone field, matching
                // the key GetObjectData writes.
                this.m_MonthlyFXValuesToUnconditionedZone = (P2HeatingCooling.P2Structures.MonthlyFXValues[])info.GetValue("m_MonthlyFXValuesToUnheated", typeof(P2HeatingCooling.P2Structures.MonthlyFXValues[]));
                this.m_MonthlyFXValuesToGround = (P2HeatingCooling.P2Structures.MonthlyFXValues[])info.GetValue("m_MonthlyFXValuesToGround", typeof(P2HeatingCooling.P2Structures.MonthlyFXValues[]));
            }

            // These eight reads come after the 49919 gate but are not inside it. Every stream
            // read, whatever its version, must contain the 2018 tables and the six s20DPoint
            // efficiency tables.
            this.m_Part7_eta_c_2018 = (float[][])info.GetValue("m_Part7_eta_c_2018", typeof(float[][])); //18599-2_2018  Table 15
            this.m_Part7_eta_c_ventilation_2018 = (bool[])info.GetValue("m_Part7_eta_c_ventilation_2018", typeof(bool[])); //18599-2_2018  Table 15
            this.m_Part7_eta_c_ac_ce_sens = (s20DPoint[][][])info.GetValue("m_Part7_eta_c_ac_ce_sens", typeof(s20DPoint[][][])); //18599-2 Chapter A.3.9 Table A.20 //sensitive energy efficiency
            this.m_Part7_eta_c_ac_ce = (s20DPoint[][])info.GetValue("m_Part7_eta_c_ac_ce", typeof(s20DPoint[][]));  //18599-7 Table 13 aktuatically 18599-2 A.26 //total energy efficiency
            this.m_Part7_eta_c_ac_d = (s20DPoint[][][])info.GetValue("m_Part7_eta_c_ac_d", typeof(s20DPoint[][][])); //18599-7 Table 13 //distribution efficiency
            this.m_Part7_eta_c_ce_sens = (s20DPoint[][])info.GetValue("m_Part7_eta_c_ce_sens", typeof(s20DPoint[][])); //18599-7 Table 14  18599-2 A.26//sensitive energy efficiency
            this.m_Part7_eta_c_ce = (s20DPoint[][])info.GetValue("m_Part7_eta_c_ce", typeof(s20DPoint[][])); //18599-7 Table 14 //total energy efficiency
            this.m_Part7_eta_c_d = (s20DPoint[][])info.GetValue("m_Part7_eta_c_d", typeof(s20DPoint[][])); //18599-7 Table 14 //distribution energy efficiency

            // Example: a stream stamped 49971 passes this gate and the 49919 gate but not 49972,
            // so m_Part4_arfp_lx2018 stays null while m_Part6_DeltaThetaRV is filled.
            if (SerVerId >= 49971)
            {
                this.m_Part6_DeltaThetaRV = (float[])info.GetValue("m_Part6_DeltaThetaRV", typeof(float[])); //18599-3:2007 Table 7/DIN18599-3:2011-12 Tabelle 9
            }

            // Streams below 49972 leave the 2018 Part 4 table null.
            if (SerVerId >= 49972)
            {
                this.m_Part4_arfp_lx2018 = (s2DPoint[][])info.GetValue("m_Part4_arfp_lx2018", typeof(s2DPoint[][])); //18599-2 Table A.14
            }


            // Streams of 50001 and newer carry the list-backed tables as arrays. These reads fill
            // only the companion arrays; the public lists keep their initializer values until
            // OnDeserialized runs.
            if (SerVerId >= 50001)
            {
                // A null stored array leaves the companion null, and OnDeserialized then keeps the
                // initial empty energy source list.
                this.m_P1_EnergySourcesForSerialization = (P1EnergySource[])info.GetValue("m_P1_EnergySourcesForSerialization", typeof(P1EnergySource[]));

                this.m_P2Table3ForSerialization = (P2Table3[])info.GetValue("m_P2Table3ForSerialization", typeof(P2Table3[]));
                this.m_P2TableA1ForSerialization = (P2TablesAppendix[])info.GetValue("m_P2TableA1ForSerialization", typeof(P2TablesAppendix[]));
                this.m_P2TableA2ForSerialization = (P2TablesAppendix[])info.GetValue("m_P2TableA2ForSerialization", typeof(P2TablesAppendix[]));
                this.m_P2TableA3ForSerialization = (P2TablesAppendix[])info.GetValue("m_P2TableA3ForSerialization", typeof(P2TablesAppendix[]));
                this.m_P2TableA4ForSerialization = (P2TablesAppendix[])info.GetValue("m_P2TableA4ForSerialization", typeof(P2TablesAppendix[]));
                this.m_P2TableA5ForSerialization = (P2TablesAppendix[])info.GetValue("m_P2TableA5ForSerialization", typeof(P2TablesAppendix[]));
                this.m_Part3_ACDefaultSystemsForSerialization = (P3AirConditioning.P3ACDefaultConfiguration[])info.GetValue("m_Part3_ACDefaultSystemsForSerialization", typeof(P3AirConditioning.P3ACDefaultConfiguration[]));

                // Heat pump default sets come in as an array and are turned into a list later.
                this.m_Part5_TablesC_HeatpumpDefaultsForSerialization = (P58HeatGeneratorHeatPumpDataSet14825[])info.GetValue("m_Part5_TablesC_HeatpumpDefaultsForSerialization", typeof(P58HeatGeneratorHeatPumpDataSet14825[]));

                // The three Part 10 arrays, which OnDeserialized converts into their lists.
                this.m_Part10_UserProfilesForSerialization = (P10UserProfile[])info.GetValue("m_Part10_UserProfilesForSerialization", typeof(P10UserProfile[]));
                this.m_Part10_ApproxDHWDemandForSerialization = (P10ApproximateDHWDemandParameter[])info.GetValue("m_Part10_ApproxDHWDemandForSerialization", typeof(P10ApproximateDHWDemandParameter[]));
                this.m_Part10_ClimaticZonesForSerialization = (P10ClimaticZone[])info.GetValue("m_Part10_ClimaticZonesForSerialization", typeof(P10ClimaticZone[]));
            }
            // Only streams of 50002 or newer replace the default standard energy sources object
            // created by the field initializer.
            if (SerVerId >= 50002)
            {
                this.theStandardEnergySources = (P1Navigator.P1StandardEnergySources)info.GetValue("theStandardEnergySources", typeof(P1Navigator.P1StandardEnergySources));
            }
        }
        #endregion

        #region public methods for serialization
        /// <summary>
        /// Writes the version stamp, the ID and name, and then every table, regardless of which
        /// constructor built the object. SerializationInfo is keyed by name, so write order need
        /// not follow read order. Each list is stored as a ToArray snapshot, and a null list as
        /// null. The method is virtual, so a derived class can override it and add its own values
        /// alongside these.
        /// </summary>
        public virtual void GetObjectData(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
        {
            //necessary to retrieve correct version
            info.AddValue("m_SerVersionDataTablesAndStructures", m_SerVersion);
            //
            info.AddValue("m_strDatabaseID", this.m_strDatabaseID);
            // Null ID or name values are stored as null and come back null.
            info.AddValue("m_strDatabaseName", this.m_strDatabaseName);

            #region part 2
            // Part 2 block: fourteen values, each stored under its own field name.
            info.AddValue("m_arfn_50", this.m_arfn_50); //Part 2 Tab.16
            info.AddValue("m_arfq_50", this.m_arfq_50); //18599-2 Tab16
            info.AddValue("m_Part3_theta_V_mech_m_HeatingOnly_12hd", this.m_Part3_theta_V_mech_m_HeatingOnly_12hd); 
            info.AddValue("m_Part3_theta_V_mech_m_HeatingOnly_24hd", this.m_Part3_theta_V_mech_m_HeatingOnly_24hd); 
            info.AddValue("m_Part3_theta_V_mech_m_NoHeatingCooling_12hd", this.m_Part3_theta_V_mech_m_NoHeatingCooling_12hd); 
            info.AddValue("m_Part3_theta_V_mech_m_NoHeatingCooling_24hd", this.m_Part3_theta_V_mech_m_NoHeatingCooling_24hd); 
            info.AddValue("m_Part3_DesignValuesOutdoorAirACWinter", this.m_Part3_DesignValuesOutdoorAirACWinter); 
            info.AddValue("m_Part3_DesignValuesOutdoorAirACSummer", this.m_Part3_DesignValuesOutdoorAirACSummer); 
            info.AddValue("m_Part3_DesignValuesExtractAirACWinter", this.m_Part3_DesignValuesExtractAirACWinter); 
            info.AddValue("m_Part3_DesignValuesExtractAirACSummer", this.m_Part3_DesignValuesExtractAirACSummer); 
            info.AddValue("m_Part3_TableA15_ReductionFactorHeatDemandForSorptionBasedAC", this.m_Part3_TableA15_ReductionFactorHeatDemandForSorptionBasedAC); 
            info.AddValue("m_Part3_TableA16_ReductionFactorCoolingDemandForSorptionBasedAC", this.m_Part3_TableA16_ReductionFactorCoolingDemandForSorptionBasedAC); 
            info.AddValue("m_Part3_TableB3_ReductionFactorsForRelativeComponentOperatingTimeIndirectEvavorativeChiller", this.m_Part3_TableB3_ReductionFactorsForRelativeComponentOperatingTimeIndirectEvavorativeChiller); 
            info.AddValue("m_Part3_TableB4_RelativeOperatingTimeSorptionBasedAC", this.m_Part3_TableB4_RelativeOperatingTimeSorptionBasedAC); 
             
            #endregion

            #region part 4
            // Part 4 block. Null tables are stored as null and restored as null.
            info.AddValue("m_Part4_arfp_lx", this.m_Part4_arfp_lx);
            info.AddValue("m_Part4_arfk_L", this.m_Part4_arfk_L);
            info.AddValue("m_Part4_arfD_a", this.m_Part4_arfD_a);
            info.AddValue("m_Part4_arfk_R", this.m_Part4_arfk_R);
            info.AddValue("m_Part4_arfeta_R", this.m_Part4_arfeta_R);
            info.AddValue("m_Part4_arC_TL_Vers_SNA", this.m_Part4_arC_TL_Vers_SNA);
            info.AddValue("m_Part4_arC_TL_Vers_RL", this.m_Part4_arC_TL_Vers_RL);
            info.AddValue("m_Part4_arfeta_R_LB", this.m_Part4_arfeta_R_LB);
            info.AddValue("m_Part4_arfeta_R_SD", this.m_Part4_arfeta_R_SD);
            info.AddValue("m_Part4_arC_TL_Vers_SA", this.m_Part4_arC_TL_Vers_SA);
            info.AddValue("m_Part4_arft_rel_TL_SNA", this.m_Part4_arft_rel_TL_SNA);
            info.AddValue("m_Part4_arft_rel_TL_SA", this.m_Part4_arft_rel_TL_SA);
            info.AddValue("m_Part4_arftau_D65_SNA", this.m_Part4_arftau_D65_SNA);
            info.AddValue("m_Part4_arfa_1", this.m_Part4_arfa_1);
            info.AddValue("m_Part4_arfa_2", this.m_Part4_arfa_2);
            info.AddValue("m_Part4_arfa_3", this.m_Part4_arfa_3);
            info.AddValue("m_Part4_arC_TL_kon", this.m_Part4_arC_TL_kon);
            info.AddValue("m_Part4_arny_mth", this.m_Part4_arny_mth);
            info.AddValue("m_Part4_fC_Prae_kon", this.m_Part4_fC_Prae_kon);
            info.AddValue("m_Part4_fk_BG", this.m_Part4_fk_BG);
            #endregion

            #region part 5
            // Part 5 heating and emission tables begin here.
            info.AddValue("m_Part5_eta_C_Radiator", this.m_Part5_eta_C_Radiator); //Part 5 Tab.3.1.?
            info.AddValue("m_Part5_eta_L1_Radiator", this.m_Part5_eta_L1_Radiator); //Part 5 Eq. 17 DIN18599-5 8.3.2.2 and~p47 dist of heating systems
            info.AddValue("m_Part5_eta_L1_Radiator_SinglePipeSystems", this.m_Part5_eta_L1_Radiator_SinglePipeSystems); //DIN18599-5 Chapter 10.3.2
            info.AddValue("m_Part5_eta_L2_Radiator", this.m_Part5_eta_L2_Radiator); //DIN18599-5 Eq. 49 over distribution (read loss factors from Table 4 and 5 and 11.3.2.4 when running pumps in on/off mode)

            info.AddValue("m_Part5_eta_C_Panel", this.m_Part5_eta_C_Panel); //Part 5 Tab.3.1.?
            info.AddValue("m_Part5_eta_L_Panel", this.m_Part5_eta_L_Panel); //Part 5 Tab.3.1.?
            info.AddValue("m_Part5_eta_B1_Panel", this.m_Part5_eta_B1_Panel); //Part 5 Tab.3.1.?
            info.AddValue("m_Part5_eta_B2_Panel", this.m_Part5_eta_B2_Panel); //Part 5 Tab.3.1.?
            info.AddValue("m_Part5_eta_h_ce_Electric", this.m_Part5_eta_h_ce_Electric); //Part 5 Tab.3.1.?
            info.AddValue("m_Part5_eta_h_ce_Air", this.m_Part5_eta_h_ce_Air); //Part 5 Tab.3.1.?


            info.AddValue("m_Part5_eta_C_Hall", this.m_Part5_eta_C_Hall);
            info.AddValue("m_Part5_eta_L_Hall", this.m_Part5_eta_L_Hall); //Part 5 Tab.19/20?
            info.AddValue("m_Part5_eta_B_Hall", this.m_Part5_eta_B_Hall); //Part 5 Tab.19/20?
            info.AddValue("m_Part5_P_C", this.m_Part5_P_C); //Part 5 Tab.19/20?
            info.AddValue("m_Part5_P_V", this.m_Part5_P_V); //Part 5 Tab.19/20?
            info.AddValue("m_Part5_P_h_aux_HallAir", this.m_Part5_P_h_aux_HallAir); //Part 5 Tab.19/20?
            info.AddValue("m_Part5_P_h_aux_HallRadiant", this.m_Part5_P_h_aux_HallRadiant); //Part 5 Tab.19/20?
            info.AddValue("m_Part5_P_h_ce_aux_HallAir", this.m_Part5_P_h_ce_aux_HallAir); //Part 5 Tab.19/20?

            // Pipe U value tables, matching the four unconditional reads in the constructor.
            info.AddValue("m_Part5_U_Pipe_Insulated", this.m_Part5_U_Pipe_Insulated);
            info.AddValue("m_Part5_U_Pipe_UnIsulated", this.m_Part5_U_Pipe_UnIsulated);
            info.AddValue("m_Part5_U_Pipe_OuterWall", this.m_Part5_U_Pipe_OuterWall);
            info.AddValue("m_Part5_U_Pipe_OuterWall_Usable", this.m_Part5_U_Pipe_OuterWall_Usable);


            #region Warm Water Supply
            // Tap water group. Each value must be serializable by the formatter in use, which
            // holds for float arrays and for the point struct arrays as long as those types are
            // serializable.
            info.AddValue("m_Part5_C_P_P5", this.m_Part5_C_P_P5); //Part 5 Tab.13.1.35
            info.AddValue("m_Part5_C_P_P8", this.m_Part5_C_P_P8); //Part 5 Tab.13.1.36
            info.AddValue("m_Part5_f_M_P5", this.m_Part5_f_M_P5); //Part 5 Tab.10/12?
            info.AddValue("m_Part5_f_M_P8", this.m_Part5_f_M_P8); //Part 5 Tab.11/12?
            info.AddValue("m_Part5_f_NA_P5", this.m_Part5_f_NA_P5); //Part 5 Tab.13.1.42
            info.AddValue("m_Part5_f_NA_P8", this.m_Part5_f_NA_P8); //Part 5 Tab.13.1.43
            info.AddValue("m_Part5_f_slr", this.m_Part5_f_slr); //Part 9 G.1.2.10
            info.AddValue("m_Part5_f_h_T", this.m_Part5_f_h_T); //Part 9 G.1.2.11
            info.AddValue("m_Part5_P8SolarGeneralData", this.m_Part5_P8SolarGeneralData); //Part 5 Tab.4 general P8 data
            info.AddValue("m_Part5_P8GeneralData", this.m_Part5_P8GeneralData); //Part 5 Tab.3 general P8 data
            info.AddValue("m_Part5_L_decentral", this.m_Part5_L_decentral); //Part 5 Tab.13.1.40
            info.AddValue("m_Part5_theta_g_test_100", this.m_Part5_theta_g_test_100); //Part 5 Tab.44	
            info.AddValue("m_Part5_theta_g_test_pl", this.m_Part5_theta_g_test_pl); //Part 5 Tab.44	
            info.AddValue("m_Part5_Factor_G", this.m_Part5_Factor_G); //Part 5 Tab.44
            info.AddValue("m_Part5_Factor_H", this.m_Part5_Factor_H); //Part 5 Tab.44
            // Four-level boiler table, stored as one value.
            info.AddValue("m_Part5_BoilerStandardBoundary", this.m_Part5_BoilerStandardBoundary); //[boiler.cluster_type-1][boiler.condensing-1][theta_sa_hss-1][paras]
            info.AddValue("m_Part5_f_HallHeating", this.m_Part5_f_HallHeating);
            #endregion

            // The three DS tables.
            info.AddValue("m_Part5_theta_prim_DS", this.m_Part5_theta_prim_DS); //Part 5 Tab.17
            info.AddValue("m_Part5_D_DS", this.m_Part5_D_DS); //Part 5 Tab.17
            info.AddValue("m_Part5_B_DS", this.m_Part5_B_DS); //Part 5 Tab.17

            #region Heat pumps
            // Heat pump group, mirroring the reads in the constructor key for key.
            info.AddValue("m_Part5_theta_e_1k", this.m_Part5_theta_e_1k); //T31
            info.AddValue("m_Part5_n_theta_1k", this.m_Part5_n_theta_1k); //T31
            info.AddValue("m_Part5_OperatingPointClass", this.m_Part5_OperatingPointClass); //T41
            info.AddValue("m_Part5_LowerClassLimit", this.m_Part5_LowerClassLimit); //T41
            info.AddValue("m_Part5_UpperClassLimit", this.m_Part5_UpperClassLimit); //T41
            info.AddValue("m_Part5_n_theta_Classes", this.m_Part5_n_theta_Classes); //T41
            info.AddValue("m_Part5_theta_Brine_OutsideAir", this.m_Part5_theta_Brine_OutsideAir); //T40
            info.AddValue("m_Part5_theta_GroundWater_OutsideAir", this.m_Part5_theta_GroundWater_OutsideAir); //T40
            info.AddValue("m_Part5_theta_e_Monthly", this.m_Part5_theta_e_Monthly); //T38
            info.AddValue("m_Part5_theta_Brine_Monthly", this.m_Part5_theta_Brine_Monthly); //T38
            info.AddValue("m_Part5_theta_Brine_Downhole_Monthly", this.m_Part5_theta_Brine_Downhole_Monthly); //T38
            info.AddValue("m_Part5_theta_GroundWater_Monthly", this.m_Part5_theta_GroundWater_Monthly); //T38
            info.AddValue("m_Part5_f_deltatheta", this.m_Part5_f_deltatheta); //Formula 120 page 94 f_delta_theta
            info.AddValue("m_Part5_Phi_g_i_AirToWater35", this.m_Part5_Phi_g_i_AirToWater35); //T43 Eq115 page 94
            info.AddValue("m_Part5_Phi_g_i_AirToWater50", this.m_Part5_Phi_g_i_AirToWater50); //T44 Eq115 page 94
            info.AddValue("m_Part5_Phi_g_i_BrineToWater35", this.m_Part5_Phi_g_i_BrineToWater35); //T43 Eq 117 page96
            info.AddValue("m_Part5_Phi_g_i_BrineToWater50", this.m_Part5_Phi_g_i_BrineToWater50); //T44 Eq 117 page96
            info.AddValue("m_Part5_Phi_g_i_WaterToWater35", this.m_Part5_Phi_g_i_WaterToWater35); //T244 Eq 115 page 94
            info.AddValue("m_Part5_Phi_g_i_WaterToWater50", this.m_Part5_Phi_g_i_WaterToWater50); //T43 Eq 117 page96
            info.AddValue("m_Part5_COP_i_AirToWater35", this.m_Part5_COP_i_AirToWater35); //T45 Eq 115 page 94
            info.AddValue("m_Part5_COP_i_AirToWater50", this.m_Part5_COP_i_AirToWater50); //T46 Eq 115 page 94
            info.AddValue("m_Part5_COP_i_BrineToWater35", this.m_Part5_COP_i_BrineToWater35); //T45 Eq 117 page96
            info.AddValue("m_Part5_COP_i_BrineToWater50", this.m_Part5_COP_i_BrineToWater50); //T46 Eq 117 page96
            info.AddValue("m_Part5_COP_i_WaterToWater35", this.m_Part5_COP_i_WaterToWater35); //T45 Eq 115 page 94
            info.AddValue("m_Part5_COP_i_WaterToWater50", this.m_Part5_COP_i_WaterToWater50); //T46 Eq 117 page96
            info.AddValue("m_Part5_Phi_g_i_AirToWaterGas40", this.m_Part5_Phi_g_i_AirToWaterGas40); //T48
            info.AddValue("m_Part5_Phi_g_i_AirToWaterGas50", this.m_Part5_Phi_g_i_AirToWaterGas50); //T49
            info.AddValue("m_Part5_Phi_g_i_AirToWaterGas55", this.m_Part5_Phi_g_i_AirToWaterGas55); //T450
            info.AddValue("m_Part5_Phi_g_i_AirToAirGas20", this.m_Part5_Phi_g_i_AirToAirGas20); //T51
            info.AddValue("m_Part5_COP_i_AirToWaterGas40", this.m_Part5_COP_i_AirToWaterGas40); //T53
            info.AddValue("m_Part5_COP_i_AirToWaterGas50", this.m_Part5_COP_i_AirToWaterGas50); //T54
            info.AddValue("m_Part5_COP_i_AirToWaterGas55", this.m_Part5_COP_i_AirToWaterGas55); //T55
            info.AddValue("m_Part5_COP_i_AirToAirGas20", this.m_Part5_COP_i_AirToAirGas20);
            info.AddValue("m_Part5_Phi_g_i_NH3ToH2O40", this.m_Part5_Phi_g_i_NH3ToH2O40); //T56
            info.AddValue("m_Part5_Phi_g_i_NH3ToH2O45", this.m_Part5_Phi_g_i_NH3ToH2O45); //TT56
            info.AddValue("m_Part5_Phi_g_i_NH3ToH2O55", this.m_Part5_Phi_g_i_NH3ToH2O55); //T57
            info.AddValue("m_Part5_Phi_g_i_H2OToLiBr30", this.m_Part5_Phi_g_i_H2OToLiBr30); //T59
            info.AddValue("m_Part5_Phi_g_i_H2OToLiBr34", this.m_Part5_Phi_g_i_H2OToLiBr34); //T560
            info.AddValue("m_Part5_Phi_g_i_H2OToLiBr37", this.m_Part5_Phi_g_i_H2OToLiBr37); //T561
            info.AddValue("m_Part5_COP_i_NH3ToH2O40", this.m_Part5_COP_i_NH3ToH2O40); //T562
            info.AddValue("m_Part5_COP_i_NH3ToH2O45", this.m_Part5_COP_i_NH3ToH2O45); //T563
            info.AddValue("m_Part5_COP_i_NH3ToH2O55", this.m_Part5_COP_i_NH3ToH2O55); //T564
            info.AddValue("m_Part5_COP_i_H2OToLiBr30", this.m_Part5_COP_i_H2OToLiBr30); //T65
            info.AddValue("m_Part5_COP_i_H2OToLiBr34", this.m_Part5_COP_i_H2OToLiBr34); //T66
            info.AddValue("m_Part5_COP_i_H2OToLiBr37", this.m_Part5_COP_i_H2OToLiBr37); //T867
            info.AddValue("m_Part5_f_pl_FanCoilRadiator", this.m_Part5_f_pl_FanCoilRadiator); //T67
            info.AddValue("m_Part5_f_pl_FloorHeating", this.m_Part5_f_pl_FloorHeating); //T68
            info.AddValue("m_Part5_f_pint_2018_Air", this.m_Part5_f_pint_2018_Air); //T68
            info.AddValue("m_Part5_f_pint_2018_Water", this.m_Part5_f_pint_2018_Water); //T68

            #endregion

            // Stored separately from the heat pump region, under its field name.
            info.AddValue("m_Part5_C_dt_Absorption", this.m_Part5_C_dt_Absorption); // u_Abs_LT_2007-08-06 introduced

            info.AddValue("m_Part5_f_hydr", this.m_Part5_f_hydr); //Part 5 Tab.3.1.?
            info.AddValue("m_Part5_eta_h_ce_TABS", this.m_Part5_eta_h_ce_TABS); //Part 9 G.1.4.14

            // Hall tables, then the factor arrays and the three-level c1 to c3 tables.
            info.AddValue("m_Part5_Theta_L_Hall_WarmAir", this.m_Part5_Theta_L_Hall_WarmAir); //Part 5 Tab.16.1.?&Tab.2?
            info.AddValue("m_Part5_Theta_L_Hall_Radiation", this.m_Part5_Theta_L_Hall_Radiation); //Part 5 Tab.16.1.?&Tab.2?
            info.AddValue("m_Part5_eta_b_Hall_Radiation", this.m_Part5_eta_b_Hall_Radiation); //Part 5 Tab.16.1.?&Tab.2?
            info.AddValue("m_Part5_eta_b_Hall_Floor", this.m_Part5_eta_b_Hall_Floor); //Part 5 Tab.16.1.?&Tab.2?

            info.AddValue("m_Part5_R_F", this.m_Part5_R_F); //Part 5 Tab.16.1.?&Tab.2?
            info.AddValue("m_Part5_f_Radiant", this.m_Part5_f_Radiant); //Part 5 Tab.16.1.?&Tab.2?
            info.AddValue("m_Part5_f_h_ce_aux_Decentral", this.m_Part5_f_h_ce_aux_Decentral); //Part 5 Tab.16.1.?&Tab.2?
            info.AddValue("m_Part5_f_h_ce_aux_Central", this.m_Part5_f_h_ce_aux_Central); //Part 5 Tab.16.1.?&Tab.2?

            info.AddValue("m_Part5_c1", this.m_Part5_c1);
            info.AddValue("m_Part5_c2", this.m_Part5_c2);
            info.AddValue("m_Part5_c3", this.m_Part5_c3);

            
            info.AddValue("m_Part5_eta_h_gen", this.m_Part5_eta_h_gen); //Part 9 G.1.4.12
            info.AddValue("m_Part5_f_pl_DirectEvaporation", this.m_Part5_f_pl_DirectEvaporation); //Part 9 G.1.5.16
            #endregion

            #region DIN18599 Part 8
            // Part 8 hourly tables, four-level float arrays.
            info.AddValue("m_Part8_c1", this.m_Part8_c1); //18599-8 Section 4.5.5-4.6 page 22-32 (60) to (95) c1 air refresh rates
            info.AddValue("m_Part8_c2", this.m_Part8_c2); //18599-8 Section 4.5.5-4.6 page 22-32 (60) to (95) c2 infiltration ventilation
            info.AddValue("m_Part8_c3", this.m_Part8_c3); //18599-8 Section 4.5.5-4.6 page 22-32 (60) to (95) c3 mechanical ventilation
            info.AddValue("m_Part8_c4", this.m_Part8_c4); //18599-8 Section 4.5.5-4.6 page 22-32 (60) to (95) c4 retrolft or ACVentillation(not as in specs!)
            #endregion


            #region part 9
            // COP tables and sorption heat pump point arrays.
            info.AddValue("m_Part5_COP_Phi", this.m_Part5_COP_Phi); //Part 5 Tab.?
            info.AddValue("m_Part5_COP_Sinks", this.m_Part5_COP_Sinks); //Part 5 Tab.?
            info.AddValue("m_Part5_COP_Sources", this.m_Part5_COP_Sources); //Part 5 Tab.?
            info.AddValue("m_Part5_eta_h_SorptionHeatPump", this.m_Part5_eta_h_SorptionHeatPump); //Part 5 Tab.?
            info.AddValue("m_Part5_Paux_av_SorptionHeatPump", this.m_Part5_Paux_av_SorptionHeatPump); //Part 5 Tab.?
            info.AddValue("m_Part5_Paux_av_Air_SorptionHeatPump", this.m_Part5_Paux_av_Air_SorptionHeatPump); //Part 5 Tab.?
            info.AddValue("m_Part5_Paux_P0_SorptionHeatPump", this.m_Part5_Paux_P0_SorptionHeatPump);  //Part 5 Tab.?

            // The four delta-theta and eta tables and the solar tables are still written, so the
            // reader can keep finding their keys.
            info.AddValue("m_Part5_deltaTheta_hydr", this.m_Part5_deltaTheta_hydr); //Part 9 G.1.4.19
            info.AddValue("m_Part5_deltaTheta_ctr_Radiant", this.m_Part5_deltaTheta_ctr_Radiant); //faulty abgeglichen
            info.AddValue("m_Part5_deltaTheta_ctr_Panel", this.m_Part5_deltaTheta_ctr_Panel); //faulty abgeglichen
            info.AddValue("m_Part5_eta_ctr_Hall", this.m_Part5_eta_ctr_Hall); //faulty abgeglichen  
            info.AddValue("m_Part5_q_sol_horiz", this.m_Part5_q_sol_horiz); //faulty abgeglichen
            info.AddValue("m_Part5_q_sol_s45", this.m_Part5_q_sol_s45); //faulty abgeglichen
            info.AddValue("m_Part5_thetaDiff_solar", this.m_Part5_thetaDiff_solar); //faulty abgeglichen
            info.AddValue("m_Part5_f_HN_solar", this.m_Part5_f_HN_solar); // faulty abgeglichen
            // Part 6 tables. m_Part6_DeltaThetaRV is written further down but read under the 49971
            // gate.
            info.AddValue("m_Part6_f_v_WUET_Frost", this.m_Part6_f_v_WUET_Frost); //Part 9 G.1.2.4 & G.1.2.5
            info.AddValue("m_Part6_f_v_WUET_Waerme", this.m_Part6_f_v_WUET_Waerme); //Part 9 G.1.2.5
            info.AddValue("m_Part6_f_v_WUET_Dicht", this.m_Part6_f_v_WUET_Dicht); //Part 9 G.1.2.5
            info.AddValue("m_Part6_eta_rv_ce_aboveInternalTemperature", this.m_Part6_eta_rv_ce_aboveInternalTemperature); //Part 9 G.1.2.11
            info.AddValue("m_Part6_eta_rv_ce_belowInternalTemperature", this.m_Part6_eta_rv_ce_belowInternalTemperature); //Part 9 G.1.2.11
            info.AddValue("m_Part6_U_pipe_rv", this.m_Part6_U_pipe_rv); //Part 9 G.1.2.12
            info.AddValue("m_Part6_f_ce", this.m_Part6_f_ce); //Part 9 G.1.2.13
            info.AddValue("m_Part6_p_el_Vent", this.m_Part6_p_el_Vent); //Part 9 G.1.2.14
            info.AddValue("m_Part6_F_Gt_Vorw", this.m_Part6_F_Gt_Vorw); //Part 9 G.1.2.15
            info.AddValue("m_Part6_f_T", this.m_Part6_f_T); //Part 9 G.2.2.7
            info.AddValue("m_Part6_f_theta", this.m_Part6_f_theta); //Part 9 G.2.2.7
            info.AddValue("m_Part6_f_V", this.m_Part6_f_V); //Part 9 G.2.2.7
            info.AddValue("m_Part6_t_on_h_max_i", this.m_Part6_t_on_h_max_i); //Part 9 G.2.2.8
            info.AddValue("m_Part6_theta_source_i", this.m_Part6_theta_source_i); //Part 9 G.2.2.8
            info.AddValue("m_Part6_p_el_h_WP", this.m_Part6_p_el_h_WP); //Part 9 G.2.2.16
            info.AddValue("m_Part6_epsilon_el_h_WP", this.m_Part6_epsilon_el_h_WP); //Part 9 G.2.2.16
            info.AddValue("m_Part6_theta_source_h_WP", this.m_Part6_theta_source_h_WP); //Part 9 G.2.2.8
            info.AddValue("m_Part6_eta_rc_ce", this.m_Part6_eta_rc_ce); //Part 9 G.2.3.10
            info.AddValue("m_Part6_eta_rc_ce_theta_cw", this.m_Part6_eta_rc_ce_theta_cw); //Part 9 G.2.3.10
            info.AddValue("m_Part6_EER", this.m_Part6_EER); //Part 9 G.2.3.12
            info.AddValue("m_Part6_PLVAV", this.m_Part6_PLVAV); //Part 9 G.2.3.12
            info.AddValue("m_Part6_zeta", this.m_Part6_zeta); //Part 9 G.2.3.13
            info.AddValue("m_Part6_zeta_ThetaHeat", this.m_Part6_zeta_ThetaHeat);
            info.AddValue("m_Part6_zeta_ThetaCool", this.m_Part6_zeta_ThetaCool);
            info.AddValue("m_Part6_zeta_ThetaCold", this.m_Part6_zeta_ThetaCold);
            info.AddValue("m_Part6_f_c_limit_g", this.m_Part6_f_c_limit_g); //Part 9 G.2.3.13
            info.AddValue("m_Part6_f_c_limit_ced", this.m_Part6_f_c_limit_ced); //Part 9 G.2.3.13
            // The integer table, stored as int[][][].
            info.AddValue("m_Part6_WP_H_DH", this.m_Part6_WP_H_DH); //Part 9 G.2.3.13
            #endregion

            #region part 10
            // Part 7 tables, mirroring the unconditional Part 7 reads.
            info.AddValue("m_Part7_f_c_ce_aux_ColdWater", this.m_Part7_f_c_ce_aux_ColdWater); //18599-2 Tab A.20
            info.AddValue("m_Part7_f_c_ce_aux_DirectEvaporation", this.m_Part7_f_c_ce_aux_DirectEvaporation);
            info.AddValue("m_Part7_StandardBoundary", this.m_Part7_StandardBoundary);
            info.AddValue("m_Part7_C_P1", this.m_Part7_C_P1);
            info.AddValue("m_Part7_C_P2", this.m_Part7_C_P2);
            info.AddValue("m_Part7_P_el_av_rot", this.m_Part7_P_el_av_rot); //18599-2 Tab A.26
            info.AddValue("m_Part7_P_el_mh", this.m_Part7_P_el_mh); //18599-2 Tab A.26
            info.AddValue("m_Part7_f_mh", this.m_Part7_f_mh); //18599-2 Tab A.27

            // The four EER point tables and the flat room EER array.
            info.AddValue("m_Part7_EER_water_indirect", this.m_Part7_EER_water_indirect); // Table 21
            info.AddValue("m_Part7_EER_water_direct", this.m_Part7_EER_water_direct); // Table 22
            info.AddValue("m_Part7_EER_air_indirect", this.m_Part7_EER_air_indirect); //Table 23
            info.AddValue("m_Part7_EER_air_direct", this.m_Part7_EER_air_direct); // Table 24
            info.AddValue("m_Part7_EER_room", this.m_Part7_EER_room); //Table 25

            info.AddValue("m_Part7_zeta", this.m_Part7_zeta); //18599-2 Tab A.22
            info.AddValue("m_Part7_q_R_elektr", this.m_Part7_q_R_elektr); //Part 7 Tab.19
            info.AddValue("m_Part7_f_m_ac_f", this.m_Part7_f_m_ac_f);

            info.AddValue("m_Part7_PLV_AV_and_f_R_AV", this.m_Part7_PLV_AV_and_f_R_AV);
            info.AddValue("m_Part7_eta_C_s", this.m_Part7_eta_C_s);
            info.AddValue("m_Part7_f_SP", this.m_Part7_f_SP);
            info.AddValue("m_Part7_ff_SeqPar", this.m_Part7_ff_SeqPar);
            info.AddValue("m_Part7_EER_GW", this.m_Part7_EER_GW); //Part 11 Tab.12
            info.AddValue("m_Part7_EER_GS", this.m_Part7_EER_GS); //Part 11 Tab.12
            info.AddValue("m_Part7_q_ES", this.m_Part7_q_ES); // 18599-2 Tab A.21
            info.AddValue("m_Part7_GS_lt_ES", this.m_Part7_GS_lt_ES);
            info.AddValue("m_Part7_GS_ES_i", this.m_Part7_GS_ES_i);
            info.AddValue("m_Part7_PLV_AV_AC", this.m_Part7_PLV_AV_AC);
            info.AddValue("m_Part7_fZ_SimplDist", this.m_Part7_fZ_SimplDist);
            info.AddValue("m_Part7_fTheta_for_f_FC", this.m_Part7_fTheta_for_f_FC);
            info.AddValue("m_Part7_f_FC_Water", this.m_Part7_f_FC_Water);
            info.AddValue("m_Part7_f_R_FC_Water", this.m_Part7_f_R_FC_Water);
            info.AddValue("m_Part7_f_FC_Water_Parallel", this.m_Part7_f_FC_Water_Parallel);
            info.AddValue("m_Part7_f_R_FC_Water_Parallel", this.m_Part7_f_R_FC_Water_Parallel);
            info.AddValue("m_Part7_f_FC_Air", this.m_Part7_f_FC_Air);
            info.AddValue("m_Part7_PLV_AV_Ground", this.m_Part7_PLV_AV_Ground);
            info.AddValue("m_Part7_PLV_AV_Air", this.m_Part7_PLV_AV_Air);
            info.AddValue("m_Part7_PLV_AV_Water", this.m_Part7_PLV_AV_Water);
            info.AddValue("m_Part7_zeta_2011", this.m_Part7_zeta_2011); //18599-2 Tab A.22
            info.AddValue("m_Part7_zeta_ThetaHeat", this.m_Part7_zeta_ThetaHeat);
            info.AddValue("m_Part7_zeta_ThetaCool", this.m_Part7_zeta_ThetaCool);
            info.AddValue("m_Part7_zeta_ThetaCold", this.m_Part7_zeta_ThetaCold);
            info.AddValue("m_Part7_t_j", this.m_Part7_t_j);
            info.AddValue("m_Part7_GroundCombinedChiller", this.m_Part7_GroundCombinedChiller);
            // Part 9 tables. m_Part9_t_d_ESP follows a few entries later, after the reference
            // value tables.
            info.AddValue("m_Part9_K_pk", this.m_Part9_K_pk); //Table: Freie Kühlung T17
            info.AddValue("m_Part9_f_perf", this.m_Part9_f_perf); //Part 9 Tab.68ff
            info.AddValue("m_Part9_MicroCHP", this.m_Part9_MicroCHP); //Part 9 Tab.68ff
            info.AddValue("m_Part9_K_pk_age", this.m_Part9_K_pk_age); //Part 9 Tab.68ff
            info.AddValue("m_Part9_Battery", this.m_Part9_Battery); //Part 9 Tab.68ff
            info.AddValue("m_Part9_t_d_HP", this.m_Part9_t_d_HP); //Part 9 Tab.68ff
            #endregion

            // Order relative to the Part 9 entries differs from the reader, which is harmless
            // because lookups are by name.
            info.AddValue("m_ENEV09_arRefValsForCeTypes", this.m_ENEV09_arRefValsForCeTypes); //For 2009 
            info.AddValue("m_ENEV09_arRefValsForFsTypes", this.m_ENEV09_arRefValsForFsTypes); //For 2009 
            info.AddValue("m_Part9_t_d_ESP", this.m_Part9_t_d_ESP); //Part 9 Tab.68ff
            // Last of the tables the reader expects before the version gates.
            info.AddValue("m_arfG_w_13370", this.m_arfG_w_13370); //Condensity water production
            // ToArray takes a snapshot, so changes to the list after this call do not affect the
            // saved data. A list of four entries is saved as an array of length four and rebuilt
            // into four entries in the same order. A null list is stored as null.
            info.AddValue("m_Part5_TablesC_HeatpumpDefaultsForSerialization", this.m_Part5_TablesC_HeatpumpDefaults != null ? this.m_Part5_TablesC_HeatpumpDefaults.ToArray() : null);
            // Stored under the companion's key, which the reader reads only for versions of 50001
            // and above. Since the stamp written is 50002, that gate passes.
            info.AddValue("m_P1_EnergySourcesForSerialization", this.m_P1_EnergySources != null ? this.m_P1_EnergySources.ToArray() : null);
            // Part 1 correction tables, read back under the 49919 gate.
            info.AddValue("m_Part1_fPV_korr", this.m_Part1_fPV_korr);
            info.AddValue("m_Part1_ft_IG_day", this.m_Part1_ft_IG_day);
            info.AddValue("m_Part1_fWEA_korr_2_ref", this.m_Part1_fWEA_korr_2_ref);
            info.AddValue("m_Part1_fWEA_korr_2_NZNNZ", this.m_Part1_fWEA_korr_2_NZNNZ);

            // The P2 tables are snapshotted the same way. A null list stays null on the way back,
            // because these lists have no initializer.
            info.AddValue("m_P2Table3ForSerialization", this.m_P2Table3 != null ? this.m_P2Table3.ToArray() : null);
            info.AddValue("m_P2TableA1ForSerialization", this.m_P2TableA1 != null ? this.m_P2TableA1.ToArray() : null);
            info.AddValue("m_P2TableA2ForSerialization", this.m_P2TableA2 != null ? this.m_P2TableA2.ToArray() : null);
            info.AddValue("m_P2TableA3ForSerialization", this.m_P2TableA3 != null ? this.m_P2TableA3.ToArray() : null);
            info.AddValue("m_P2TableA4ForSerialization", this.m_P2TableA4 != null ? this.m_P2TableA4.ToArray() : null);
            info.AddValue("m_P2TableA5ForSerialization", this.m_P2TableA5 != null ? this.m_P2TableA5.ToArray() : null);
            // AC default systems, snapshotted as an array. When the stored value is null, reading
            // leaves the initial empty list.
            info.AddValue("m_Part3_ACDefaultSystemsForSerialization", this.m_Part3_ACDefaultSystems != null ? this.m_Part3_ACDefaultSystems.ToArray() : null);

            // Written under the key m_MonthlyFXValuesToUnheated, the name the reader uses for
            // m_MonthlyFXValuesToUnconditionedZone.
            info.AddValue("m_MonthlyFXValuesToUnheated", this.m_MonthlyFXValuesToUnconditionedZone);
            info.AddValue("m_MonthlyFXValuesToGround", this.m_MonthlyFXValuesToGround);
            // The 2018 tables and the six efficiency tables, which the reader expects in every
            // stream.
            info.AddValue("m_Part7_eta_c_2018", this.m_Part7_eta_c_2018); //18599-2_2018  Table 15
            info.AddValue("m_Part7_eta_c_ventilation_2018", this.m_Part7_eta_c_ventilation_2018); //18599-2_2018  Table 15
            info.AddValue("m_Part7_eta_c_ac_ce_sens", this.m_Part7_eta_c_ac_ce_sens); //18599-2 Chapter A.3.9 Table A.20 //sensitive energy efficiency
            info.AddValue("m_Part7_eta_c_ac_ce", this.m_Part7_eta_c_ac_ce);  //18599-7 Table 13 aktuatically 18599-2 A.26 //total energy efficiency
            info.AddValue("m_Part7_eta_c_ac_d", this.m_Part7_eta_c_ac_d); //18599-7 Table 13 //distribution efficiency
            info.AddValue("m_Part7_eta_c_ce_sens", this.m_Part7_eta_c_ce_sens); //18599-7 Table 14  18599-2 A.26//sensitive energy efficiency
            info.AddValue("m_Part7_eta_c_ce", this.m_Part7_eta_c_ce); //18599-7 Table 14 //total energy efficiency
            info.AddValue("m_Part7_eta_c_d", this.m_Part7_eta_c_d); //18599-7 Table 14 //distribution energy efficiency

            // The reader reads this only for versions of 49971 and above.
            info.AddValue("m_Part6_DeltaThetaRV", this.m_Part6_DeltaThetaRV); //18599-3:2007 Table 7/DIN18599-3:2011-12 Tabelle 9

            // The reader reads this only for versions of 49972 and above.
            info.AddValue("m_Part4_arfp_lx2018", this.m_Part4_arfp_lx2018); //18599-2 Table A.14

            // The Part 10 lists, snapshotted as arrays. A null stored array leaves the initial
            // empty lists after reading.
            info.AddValue("m_Part10_UserProfilesForSerialization", this.m_Part10_UserProfiles != null ? this.m_Part10_UserProfiles.ToArray() : null);
            info.AddValue("m_Part10_ApproxDHWDemandForSerialization", this.m_Part10_ApproxDHWDemand != null ? this.m_Part10_ApproxDHWDemand.ToArray() : null);
            info.AddValue("m_Part10_ClimaticZonesForSerialization", this.m_Part10_ClimaticZones != null ? this.m_Part10_ClimaticZones.ToArray() : null);

            // Stored as a whole object, so its type must be serializable by the formatter. It is
            // read back only under the 50002 gate.
            info.AddValue("theStandardEnergySources", this.theStandardEnergySources);
        }

        // Rebuild the lists from the deserialized arrays and release the arrays afterwards.
        [System.Runtime.Serialization.OnDeserialized()]
        internal void OnDeserialized(System.Runtime.Serialization.StreamingContext context)
        {
            // Runs after the serialization constructor, once the formatter has finished the object
            // graph. Each list is replaced only when its companion array is non-null. Otherwise
            // the list keeps its initializer value: empty for the energy sources, AC defaults and
            // Part 10 lists, and null for the P2 tables and heat pump defaults.
            if (this.m_P1_EnergySourcesForSerialization != null)
            {
                // Copies the array elements into a new list, so later additions to the list do not
                // touch the companion array.
                this.m_P1_EnergySources = new List<P1EnergySource>((P1EnergySource[])this.m_P1_EnergySourcesForSerialization);
            }

            // The P2 tables are handled one by one. Each list whose array is null stays null.
            if (this.m_P2Table3ForSerialization != null)
            {
                this.m_P2Table3 = new List<P2Table3>((P2Table3[])this.m_P2Table3ForSerialization);
            }
            if (this.m_P2TableA1ForSerialization != null)
            {
                this.m_P2TableA1 = new List<P2TablesAppendix>((P2TablesAppendix[])this.m_P2TableA1ForSerialization);
            }
            if (this.m_P2TableA2ForSerialization != null)
            {
                this.m_P2TableA2 = new List<P2TablesAppendix>((P2TablesAppendix[])this.m_P2TableA2ForSerialization);
            }
            if (this.m_P2TableA3ForSerialization != null)
            {
                this.m_P2TableA3 = new List<P2TablesAppendix>((P2TablesAppendix[])this.m_P2TableA3ForSerialization);
            }
            if (this.m_P2TableA4ForSerialization != null)
            {
                this.m_P2TableA4 = new List<P2TablesAppendix>((P2TablesAppendix[])this.m_P2TableA4ForSerialization);
            }
            if (this.m_P2TableA5ForSerialization != null)
            {
                this.m_P2TableA5 = new List<P2TablesAppendix>((P2TablesAppendix[])this.m_P2TableA5ForSerialization);
            }
            
            // A stream older than 50001 never sets this array, so the empty list from the
            // initializer survives.
            if (this.m_Part3_ACDefaultSystemsForSerialization != null)
            {
                this.m_Part3_ACDefaultSystems = new List<P3AirConditioning.P3ACDefaultConfiguration>((P3AirConditioning.P3ACDefaultConfiguration[])this.m_Part3_ACDefaultSystemsForSerialization);
            }
            // Heat pump defaults stay null when the array is null, because this list has no
            // initializer.
            if (this.m_Part5_TablesC_HeatpumpDefaultsForSerialization != null)
            {
                this.m_Part5_TablesC_HeatpumpDefaults = new List<P58HeatGeneratorHeatPumpDataSet14825>((P58HeatGeneratorHeatPumpDataSet14825[])this.m_Part5_TablesC_HeatpumpDefaultsForSerialization);
            }

            // The three Part 10 lists are rebuilt only from non-null arrays.
            if (this.m_Part10_UserProfilesForSerialization != null)
            {
                this.m_Part10_UserProfiles = new List<P10UserProfile>((P10UserProfile[])this.m_Part10_UserProfilesForSerialization);
            }
            if (this.m_Part10_ApproxDHWDemandForSerialization != null)
            {
                this.m_Part10_ApproxDHWDemand = new List<P10ApproximateDHWDemandParameter>((P10ApproximateDHWDemandParameter[])this.m_Part10_ApproxDHWDemandForSerialization);
            }
            if (m_Part10_ClimaticZonesForSerialization != null)
            {
                this.m_Part10_ClimaticZones = new List<P10ClimaticZone>((P10ClimaticZone[])this.m_Part10_ClimaticZonesForSerialization);
            }
            
            // Clears every companion array after the lists are rebuilt, so only the lists hold the
            // data. The next GetObjectData builds fresh arrays from the lists anyway.
            this.m_P1_EnergySourcesForSerialization = null;

            this.m_P2Table3ForSerialization = null;
            this.m_P2TableA1ForSerialization = null;
            this.m_P2TableA2ForSerialization = null;
            this.m_P2TableA3ForSerialization = null;
            this.m_P2TableA4ForSerialization = null;
            this.m_P2TableA5ForSerialization = null;
            
            this.m_Part3_ACDefaultSystemsForSerialization = null;
            // Cleared along with the others, whether or not a list was rebuilt from it.
            this.m_Part5_TablesC_HeatpumpDefaultsForSerialization = null;

            this.m_Part10_UserProfilesForSerialization = null;
            this.m_Part10_ApproxDHWDemandForSerialization = null;
            // After this, every companion array is null. That is the same state as after public
            // construction, so a deserialized object and a newly built one differ only in their
            // table contents.
            this.m_Part10_ClimaticZonesForSerialization = null;
        }
        #endregion
    }
}
