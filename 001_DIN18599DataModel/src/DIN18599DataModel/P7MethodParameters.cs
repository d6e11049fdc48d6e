/*
 * Answers parameter queries for the Part 7 cooling calculations. It reads tables held in a
 * DataTablesAndStructures object and, for many quantities, interpolates along curves built from
 * those tables. The object is built with an AdditionalInterfaces instance and must then receive
 * its data object through SetDataTablesAndStructuresObject before any table-reading method is
 * called, because m_Data stays null until then. Most getters turn short enumeration values into
 * array indices and then either read one cell, or copy a row of s20DPoint into a fresh array for
 * Interpolation.InterpolateNonAequidistantArray, or assemble an s22DPoint/s21DPoint grid for
 * Interpolation.Get_2DInterpolation. Private helpers flatten system type, circuit, inlet and
 * recooling options into row and column indices for the part-load tables, and string switches map
 * user-profile IDs to category numbers; many unmatched options fall back to index 0 or to a fixed
 * return value instead of raising an error.
 */
using System;
using System.Runtime.InteropServices;
using System.Reflection;
using BeldeRen;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599Utilities;
using static DIN18599DataModel.DIN18599Enumerations.P0Enums;
using static DIN18599DataModel.DIN18599Enumerations.P3Enums;
using static DIN18599DataModel.DIN18599Enumerations.P7Enums;


namespace DIN18599DataModel
{
    namespace DIN18599MethodParameters
    {
        namespace P7Cooling
        {
            /// <summary>
            /// P7_CoolingMethodParameters  
            /// is the class that contains all methods in Part 7 for cooling systems parameter selection.
            /// </summary>
            [ClassInterface(ClassInterfaceType.AutoDual)]
            [ComVisible(true)]
            public class P7MethodParameters : IP7MethodParameters
            {
                /// <summary>
                /// Set once by the constructor. In this class it is read only in Get_f_c_ce_aux,
                /// where its theEvents member, when not null, receives an error report for an
                /// emission type beyond the cold-water table.
                /// </summary>
                internal AdditionalInterfaces m_AdditionalInterfaces;

                /// <summary>
                /// Object containing the data access functions
                /// </summary>
                public DataTablesAndStructures m_Data;

                #region Constructor() Method


                /// <summary>
                /// Constructor 
                /// </summary>
                /// <param name="pAdditionalInterfaces"> Additional interfaces object</param>
                public P7MethodParameters(AdditionalInterfaces pAdditionalInterfaces)
                {
                    // Only the interfaces object is stored here; m_Data stays null until
                    // SetDataTablesAndStructuresObject runs, so calling any table-reading getter
                    // straight after construction dereferences null.
                    this.m_AdditionalInterfaces = pAdditionalInterfaces;
                } // endmethod public P7_CoolingMethodParameters() 

                #endregion

                /// <summary>
                ///  SetData TablesAndStructures Object here we set the properties of the intenal Obejects for the dataaccess
                ///  this is different then in P1-P6 because P0 is called before the Part data objects are instanciated
                /// </summary>
                /// <param name="pData"></param>
                public void SetDataTablesAndStructuresObject(DataTablesAndStructures pData)
                {
                    // Every later lookup goes through this reference, so replacing it switches all
                    // getters to the new tables at once. Passing null puts the object back into
                    // its unusable state.
                    m_Data = pData;
                } // endmethod public void SetDataTablesAndStructuresObject(DataTablesAndStructures p1Data)


                #region properties

                // TableA2_toA15_PLV_AV
                [ComVisible(false)]
                public float[][] P7_TableA2toA15_PLV_AV_and_f_R_AV
                {
                    // Both accessors forward to the same field on m_Data. Writing through this
                    // property therefore changes the table that Get_PLV_AV and Get_f_R_AV index,
                    // and both accessors need m_Data to be set first.
                    set { m_Data.m_Part7_PLV_AV_and_f_R_AV = value; }
                    get { return m_Data.m_Part7_PLV_AV_and_f_R_AV; }
                }

                #endregion

                #region P7 externally accessible methods

                /// <summary>
                /// Radiant and convective coolant emitter system operation factor
                /// </summary>
                /// <param name="pSystemType">P7_emission_typecooling</param>
                /// <param name="pHumidificationRequirement">P7_humidification_requirement_for_sensitive_emission</param>
                /// <param name="ptheta_VL"> Constant water supply temperature during emitter operation </param>
                /// <returns>eta_c_ac_ce_sens</returns>
                public float Get_eta_c_ac_ce_sens(short pSystemType, short pHumidificationRequirement, float ptheta_VL)
                {
                    // The point count comes from the first system type's first humidification row,
                    // so every [pSystemType][pHumidificationRequirement] row is expected to hold
                    // that many points. A shorter selected row throws IndexOutOfRangeException in
                    // the loop, and a longer one has its extra points ignored.
                    int n = m_Data.m_Part7_eta_c_ac_ce_sens[0][0].Length;
                    s20DPoint[] inter = new s20DPoint[n];
                    for (int i = 0; i < n; i++)
                    {
                        // The first two indices pick one curve out of the three-level table; the
                        // loop copies its points into a fresh array so the interpolation gets a
                        // plain one-dimensional s20DPoint array.
                        inter[i] = m_Data.m_Part7_eta_c_ac_ce_sens[pSystemType][pHumidificationRequirement][i];
                    }
                    // The curve is evaluated at the supply temperature ptheta_VL; the x values of
                    // the copied points form the abscissa and their y values the result.
                    return Interpolation.InterpolateNonAequidistantArray(inter, ptheta_VL);
                } // end public  float P7_Get_eta_c_ac_ce_sens

                /// <summary>
                /// Operation factor for air flow along a room facade and a room reaction
                /// </summary>
                /// <param name="pSystemType">P7_emission_typecooling</param>
                /// <param name="ptheta_VL"> Constant water supply temperature during emitter operation </param>
                /// <returns>eta_c_ac_ce</returns>
                public float Get_eta_c_ac_ce(short pSystemType, float ptheta_VL)
                {
                    // Same pattern as Get_eta_c_ac_ce_sens, with one index fewer. The length of
                    // row 0 sets n, and pSystemType selects the row that is copied and
                    // interpolated at ptheta_VL.
                    int n = m_Data.m_Part7_eta_c_ac_ce[0].Length;
                    s20DPoint[] inter = new s20DPoint[n];
                    for (int i = 0; i < n; i++)
                    {
                        inter[i] = m_Data.m_Part7_eta_c_ac_ce[pSystemType][i];
                    }
                    return Interpolation.InterpolateNonAequidistantArray(inter, ptheta_VL);
                } // end public float P7_Get_eta_c_ac_ce

                /// <summary>
                ///  Operation factor for all-air systems and induction systems with nozzles
                /// </summary>
                /// <param name="pSystemType">P7_emission_cooling_all_air_typecooling</param>
                /// <param name="pPipePlacement">P7_operating_factor_all_air_system_duct_placement</param>
                /// <param name="ptheta_VL">Constant water supply temperature during emitter operation</param>
                /// <returns>eta_c_ac_d</returns>
                public float Get_eta_c_ac_d(short pSystemType, short pPipePlacement, float ptheta_VL) 
                {
                    // The three-level table is indexed as [pSystemType][pPipePlacement][point],
                    // and the point count is taken from [0][0]. Every placement row of every
                    // system type needs at least that many points.
                    int n = m_Data.m_Part7_eta_c_ac_d[0][0].Length;
                    s20DPoint[] inter = new s20DPoint[n];
                    for (int i = 0; i < n; i++)
                    {
                        inter[i] = m_Data.m_Part7_eta_c_ac_d[pSystemType][pPipePlacement][i];
                    }
                    return Interpolation.InterpolateNonAequidistantArray(inter, ptheta_VL);
                } // end public float P7_Get_eta_c_ac_d

                /// <summary>
                /// Operation factor for radiant and sensitive convective coolant emitter systems
                /// </summary>
                /// <param name="pSystemType">P7_emission_cooling_without_humidity_regulation_typecooling</param>
                /// <param name="ptheta_VL">Constant water supply temperature during emitter operation</param>
                /// <returns>eta_c_ce_sens</returns>
                public float Get_eta_c_ce_sens(short pSystemType, float ptheta_VL)
                {
                    // A two-level table indexed [pSystemType][point]. The curve for the chosen
                    // system type is copied and interpolated at ptheta_VL in the same way as the
                    // other emitter factors.
                    int n = m_Data.m_Part7_eta_c_ce_sens[0].Length;
                    s20DPoint[] inter = new s20DPoint[n];
                    for (int i = 0; i < n; i++)
                    {
                        inter[i] = m_Data.m_Part7_eta_c_ce_sens[pSystemType][i];
                    }
                    return Interpolation.InterpolateNonAequidistantArray(inter, ptheta_VL);
                } // end public float P7_Get_eta_c_ce_sens

                /// <summary>
                /// operation factor for radiant and convective coolant emitter system
                /// </summary>
                /// <param name="pSystemType">P7_emission_typecooling</param>
                /// <param name="ptheta_VL">Constant water supply temperature during emitter operation</param>
                /// <returns>eta_c_ce</returns>
                public float Get_eta_c_ce(short pSystemType, float ptheta_VL)
                {
                    // Reads m_Part7_eta_c_ce rather than the _sens table. Otherwise it follows the
                    // same copy-then-interpolate steps, so both tables must have rows at least as
                    // long as their row 0.
                    int n = m_Data.m_Part7_eta_c_ce[0].Length;
                    s20DPoint[] inter = new s20DPoint[n];
                    for (int i = 0; i < n; i++)
                    {
                        inter[i] = m_Data.m_Part7_eta_c_ce[pSystemType][i];
                    }
                    return Interpolation.InterpolateNonAequidistantArray(inter, ptheta_VL);
                } // end public float P7_Get_eta_c_ce

                /// <summary>
                /// Operation factor for all-air systems and induction systems with nozzles
                /// </summary>
                /// <param name="pSystemType">P7_emission_cooling_all_air_and_active_beams_typecooling</param>
                /// <param name="ptheta_VL">Constant water supply temperature during emitter operation</param>
                /// <returns>eta_c_d</returns>
                public float Get_eta_c_d(short pSystemType, float ptheta_VL) 
                {
                    // Interpolates the chosen system type's curve in m_Part7_eta_c_d at ptheta_VL.
                    // Row 0 sets how many points are copied.
                    int n = m_Data.m_Part7_eta_c_d[0].Length;
                    s20DPoint[] inter = new s20DPoint[n];
                    for (int i = 0; i < n; i++)
                    {
                        inter[i] = m_Data.m_Part7_eta_c_d[pSystemType][i];
                    }
                    return Interpolation.InterpolateNonAequidistantArray(inter, ptheta_VL);
                } // end public float P7_Get_eta_c_d

                /// <summary>
                /// Auxiliary power factor for heat emission on water-side for model year 2018
                /// </summary>
                /// <returns>f_c_ce_aux</returns>
                public float Get_f_c_ce_aux_2018()
                {
                    // A fixed value that does not depend on m_Data, so this is one of the few
                    // getters that works before SetDataTablesAndStructuresObject has been called.
                    return 0.04f;

                }   // Get_f_c_ce_aux_2018

                /// <summary>
                /// Auxiliary power factor for heat emission
                /// </summary>
                /// <param name="pSystemType"> P7_heat_distribution_system_with_water_or_direct_evaporationcooling</param>
                /// <param name="pEmissionType"> P7_emission_typecooling </param>
                /// <param name="ptheta_VL"> Constant water supply temperature during emitter operation degC</param>
                /// <returns>f_c_ce_aux</returns>
                public float Get_f_c_ce_aux(short pSystemType, short pEmissionType, float ptheta_VL)
                {
                    // The cooling system type picks the source. Cold water interpolates a
                    // temperature curve, direct evaporation reads one value per emission type and
                    // ignores ptheta_VL, and any other value returns 0.
                    switch (pSystemType)
                    {
                        case (int)CoolingSystem.ColdWater:
                            // The curve length comes from emission row 0 of the cold-water table,
                            // so each emission row is assumed to be at least that long.
                            int n = m_Data.m_Part7_f_c_ce_aux_ColdWater[0].Length;
                            // The emission type is compared against the number of rows in the
                            // cold-water table. The report goes out only when an event sink is
                            // attached, and the code then carries on to the copy loop below.
                            if ( pEmissionType >= m_Data.m_Part7_f_c_ce_aux_ColdWater.Length && m_AdditionalInterfaces.theEvents != null ) 
                                m_AdditionalInterfaces.theEvents.TriggerError( 15, "P7_DataModel_Error_0010", true );
                            s20DPoint[] inter = new s20DPoint[n];
                            for (int i = 0; i < n; i++)
                            {
                                inter[i] = m_Data.m_Part7_f_c_ce_aux_ColdWater[pEmissionType][i];
                            }
                            // Example: with pEmissionType 2 the loop copies row 2 of
                            // m_Part7_f_c_ce_aux_ColdWater, and the result is that curve's value
                            // at ptheta_VL.
                            return Interpolation.InterpolateNonAequidistantArray(inter, ptheta_VL);
                            
                        case (int)CoolingSystem.DirectEvaporation:
                            // A one-dimensional table indexed directly by emission type. An index
                            // past its end throws IndexOutOfRangeException.
                            return m_Data.m_Part7_f_c_ce_aux_DirectEvaporation[pEmissionType];
                        default: 
                            // System types that are neither cold water nor direct evaporation get
                            // no auxiliary factor.
                            return (float)0.0;
                    } // endswitch 
                } // endmethod public float P7_Get_f_c_ce_aux


                /// <summary>
                /// Share of thermal recovery to be considered in boundary pressure loss
                /// </summary>
                /// <returns>m_Part7_StandardBoundary_R</returns>
                public float Get_Standard_R()
                {
                    // m_Part7_StandardBoundary is a flat array whose fixed slots are shared by the
                    // Get_Standard_* methods: slot 0 here, slot 1 for z, typed groups starting at
                    // offsets 1, 4, 9 and 13, and single slots 7, 8 and 9.
                    return m_Data.m_Part7_StandardBoundary[0];
                } // endmethod public float  P7_Get_Standard_R


                /// <summary>
                /// Share of section with close meter or variable pressure difference
                /// </summary>
                /// <returns>m_Part7_StandardBoundary_C</returns>
                public float Get_Standard_z()
                {
                    return m_Data.m_Part7_StandardBoundary[1];
                } // endmethod public float P7_Get_Standard_z

                /// <summary>
                /// Pressure loss of a thermal discharge and a brine-water-isotherm furnace
                /// To be used in sections 7.5.3.2.4, 7.8.3.2 and in section 7.9.3.2.3
                /// </summary>
                /// <param name="p type">	IntegerType </param>
                /// <returns>m_Part7_StandardBoundary_WUeE_type</returns>
                public float Get_Standard_deltap_WUeE(short pType)
                {
                    // pType is added to 1, so pType 2 reads slot 3. pType 0 would read slot 1, the
                    // slot that Get_Standard_z returns.
                    return m_Data.m_Part7_StandardBoundary[1 + pType];
                } // endmethod public float P7_Get_Standard_deltap_WUeE

                /// <summary>
                /// Pressure loss of a condenser
                /// </summary>
                /// <param name="p type"> Type </param>
                /// <returns>m_Part7_StandardBoundary_KT_type</returns>
                public float Get_Standard_deltap_KT(short pType)
                {
                    // Offset 4 plus pType, for example pType 1 reads slot 5. Typed groups sit next
                    // to each other, so a pType past the end of this group reads the next group's
                    // slot.
                    return m_Data.m_Part7_StandardBoundary[4 + pType];
                } //public float P7_Get_Standard_deltap_KT

                /// <summary>
                /// Pressure loss of free-cool heat exchanger and variable refrigerant flow air-to-air system
                /// </summary>
                /// <returns>m_Part7_StandardBoundary_WUe</returns>
                public float Get_Standard_deltap_WUe()
                {
                    // Fixed slot 7. This method and the two that follow read single slots with no
                    // type argument.
                    return m_Data.m_Part7_StandardBoundary[7];
                } // endmethod public float P7_Get_Standard_deltap_WUe

                /// <summary>
                /// Pressure loss of a dry cooler
                /// </summary>
                /// <returns>m_Part7_StandardBoundary_UeG</returns>
                public float Get_Standard_deltap_UeG()
                {
                    return m_Data.m_Part7_StandardBoundary[8];
                } // endmethod public float P7_Get_Standard_deltap_UeG

                /// <summary>
                /// Pressure loss of an adiabatic cooler when operating in a closed cooling water circuit without refrigeration unit
                /// </summary>
                /// <returns>m_Part7_StandardBoundary_RSV</returns>
                public float Get_Standard_deltap_RSV()
                {
                    // Slot 9 is also what Get_Standard_deltap_WUeV returns for pType 0, because
                    // that method uses the offset 9 + pType.
                    return m_Data.m_Part7_StandardBoundary[9];
                } // endmethod public float P7_Get_Standard_deltap_RSV

                /// <summary>
                /// Pressure loss of a wet-running cooling tower
                /// </summary>
                /// <param name="type"> Type </param>
                /// <returns>m_Part7_StandardBoundary_WUeV_type</returns>
                public float Get_Standard_deltap_WUeV(short pType)
                {
                    // Offset 9 plus pType, for example pType 2 reads slot 11.
                    return m_Data.m_Part7_StandardBoundary[9 + pType];
                } // endmethod  public float P7_Get_Standard_deltap_WUeV

                /// <summary>
                /// Pressure loss of cooling water valve
                /// </summary>
                /// <returns>m_Part7_StandardBoundary_RV</returns>
                public float Get_Standard_deltap_RV(short pType)
                {
                    // Offset 13 plus pType, for example pType 1 reads slot 14. The array must be
                    // long enough for the largest pType a caller passes.
                    return m_Data.m_Part7_StandardBoundary[13 + pType];
                } // endmenmethod public float P7_Get_Standard_deltap_RV

                /// <summary>
                /// Constant load ratio of the forward and return flow pump heat recovery grid
                /// </summary>
                /// <param name="b pump control"> Pump control. If no pump control, the main pump of the heat recovery cycle does not work permanently at nominal efficiency in the test point of power absorption</param>
                /// <returns>m_Part7_C_P1</returns>
                public float Get_C_P1(bool pPumpControled)
                {
                    // The flag picks one of two slots: 1 when the pump is controlled, 0 otherwise.
                    if(pPumpControled==true) return m_Data.m_Part7_C_P1[1];
                    return m_Data.m_Part7_C_P1[0];
                } // endmethod  public float P7_Get_C_P1

                /// <summary>
                /// Constant load ratio of the heat recovery flow pump
                /// </summary>
                /// <param name="b pump control">If no pump control, the heat recovering flow main pump does not work permanently at nominal efficiency in the test point of power absorption</param>
                /// <returns>m_Part7_C_P2</returns>
                public float Get_C_P2(bool pPumpControled)
                {
                    // Same two-slot rule as Get_C_P1, applied to m_Part7_C_P2.
                    if (pPumpControled == true) return m_Data.m_Part7_C_P2[1];
                    return m_Data.m_Part7_C_P2[0];
                } // endmethod public float P7_Get_C_P2

                /// <summary>
                /// Storage efficiency of a fresh cooling system
                /// </summary>
                /// <param name="p storage type"></param>
                /// <returns>m_Part7_eta_C_s</returns>
                public float Get_eta_C_s(short pStorageType)
                {
                    // Direct index by storage type. There is no range check, so an unknown type
                    // throws instead of falling back.
                    return m_Data.m_Part7_eta_C_s[(int)pStorageType];
                } // endmethod public float P7_Get_eta_c_av

                /// <summary>
                /// Factor for fan power of supply air at exhaust air heat recovery
                /// </summary>
                /// <param name="heat recovery">P7_type_heat_thermal_recovery</param>
                /// <param name="P_Aussenluft">f_Aussenluft m or f_Aussenluft m3 /h ? </param>
                /// <returns></returns>
                public float Get_P_el_av(short pHeatRecovery, float pVAussenluft)
                {
                    // Plate and counter-flow recovery scale linearly with the air flow, rotary
                    // recovery reads a table row by flow band, and any other recovery type returns
                    // 0.
                    switch (pHeatRecovery)
                    {
                        case (int)DIN18599DataModel.DIN18599Enumerations.P7Enums.P7_type_heat_thermal_recovery.Plates:
                            // Example: pVAussenluft 2000 gives 0.030 × 2000 = 60.
                            return (float)0.030 * pVAussenluft;
                        case (int)DIN18599DataModel.DIN18599Enumerations.P7Enums.P7_type_heat_thermal_recovery.Counter:
                            // Example: pVAussenluft 2000 gives 0.015 × 2000 = 30, half the plate
                            // result for the same flow.
                            return (float)0.015 * pVAussenluft;
                        case (int)DIN18599DataModel.DIN18599Enumerations.P7Enums.P7_type_heat_thermal_recovery.Rotary:
                            int pHeatSize;
                            // Bands: 0 to 7500 gives 0, above 7500 up to 25000 gives 1, above
                            // 25000 up to 65000 gives 2, and above 65000 gives 3. Negative flows
                            // and NaN fail every test and reach the final else, band 0. Example:
                            // 10000 falls in band 1.
                            if (pVAussenluft >= 0 && pVAussenluft <= 7500) pHeatSize = 0;
                            else if (pVAussenluft > 7500 && pVAussenluft <= 25000) pHeatSize = 1;
                            else if (pVAussenluft > 25000 && pVAussenluft <= 65000) pHeatSize = 2;
                            else if (pVAussenluft > 65000) pHeatSize = 3;
                            else pHeatSize = 0;
                            // The band index selects one of four entries, so m_Part7_P_el_av_rot
                            // needs at least four elements.
                            return m_Data.m_Part7_P_el_av_rot[pHeatSize];
                        default: 
                            return (float)0.0;
                    } // endswitch
                } // endmethod public float P7_Get_P_el_av

                /// <summary>
                /// Auxiliary power of humidifier for direct humidification
                /// </summary>
                /// <param name="type water moistener"></param>
                /// <param name="p type control">P7_humidifier_modulation</param>
                /// <returns></returns>
                public float Get_P_el_mh(short pTypeWaterMoistener, short pTypeControl)
                {
                    // The third index is fixed, so only the first column is read here; the other
                    // column is not used by this method.
                    return m_Data.m_Part7_P_el_mh[pTypeWaterMoistener][pTypeControl][0]; // 0 auxiliary power, 1 humidificationloss
                } // endmethod public float P7_Get_P_el_mh

                /// <summary>
                /// Factor for humidification losses for direct humidification
                /// </summary>
                /// <param name="type water moistener">P7_humidifier_for_DirectHumidifiaction</param>
                /// <param name="p type control">P7_humidifier_modulation</param>
                /// <param name="pSetpointMoisture">P7_reference_point_humiditylevel</param>
                /// <returns></returns>
                public float Get_f_mh( short pTypeWaterMoistener, short pTypeControl, short pSetpointMoisture)
                {
                    // A direct three-level lookup [moistener][control][set point] with no range
                    // checks or fallback.
                    return m_Data.m_Part7_f_mh[pTypeWaterMoistener][pTypeControl][pSetpointMoisture];
                } // endmethod public float P7_Get_f_mh

                /// <summary>
                ///
                /// 	This method return the EER values for the entered chiller
                /// 	It is distinguished between a "simple" calculation for the coefficent of performance (EER)
                /// 	(not depending on the covered cooling load)
                /// 	and a "normal" calculation (depending on the covered cooling load)
                ///
                /// </summary>
                /// <param name="pSystemType">SystemType</param>
                /// <param name="pRefrigerantMedium">P7_type_of_refrigerantcooling</param>
                /// <param name="pRecooling">P7_type_of_heat_rejectioncooling</param>
                /// <param name="pCompressor">P7_type_of_CCcooling</param>
                /// <param name="pSystem">P7_water_system_for_EER_Level</param>
                /// <param name="pWaterOutletTemperature">Water outlet temperature for calculation of EERaKKW degC</param>
                /// <param name="pEvaporationTemperature">Evaporation temperature for calculation of EERaKKD degC</param>
                /// <param name="pRoomSystem">P7_type_of_refrigerant_circuitcooling</param>
                /// <returns>EERaKK</returns>
                public float Get_EER(short pSystemType,
                                    short pRefrigerantMedium, short pRecooling, short pCompressor,
                                    short pSystem, float pWaterOutletTemperature, float pEvaporationTemperature, short pRoomSystem)
                {
                    int n;
                    s20DPoint[] inter1;
                    s20DPoint[] inter2;
                    // Three groups of chiller types are handled: water-cooled compression
                    // interpolates a curve, air-cooled compression interpolates a curve from a
                    // different table shape, and room AC reads one value. Any other type,
                    // including absorption, returns 0.
                    switch (pSystemType)
                    {
                        case (int)SystemType.CompressionWaterScrollCompressorTwoStepSychronized_1:
                        case (int)SystemType.CompressionWaterScrollCompressorMultistageOperation_2:
                        case (int)SystemType.CompressionWaterScrollCompressorCylinderCutoff_3:
                        case (int)SystemType.CompressionWaterScrollCompressorHotGasBypass_4:
                        case (int)SystemType.CompressionWaterScrewCompressor_5:
                        case (int)SystemType.CompressionWaterTurboCompressor_6:
                        case (int)SystemType.CompressionWaterInverterControlledScrewCompressor_7:
                        case (int)SystemType.CompressionWaterInverterControlledTurboCompressor_8:
                            // The water tables are four-level
                            // [refrigerant][recooling][point][compressor]. n comes from the point
                            // count of refrigerant 0 and recooling 0.
                            n = m_Data.m_Part7_EER_water_indirect[0][0].Length;
                            inter1 = new s20DPoint[n];
                            inter2 = new s20DPoint[n];

                            for (int i = 0; i < n; i++)
                            {
                                inter1[i] = new s20DPoint();
                                // For each point index, the compressor column is picked out of
                                // both the indirect and the direct table, so two curves over the
                                // same points are assembled before pSystem decides which one is
                                // interpolated.
                                inter1[i] = m_Data.m_Part7_EER_water_indirect[pRefrigerantMedium][pRecooling][i][pCompressor];

                                //initialisation of direct value
                                inter2[i] = new s20DPoint();
                                inter2[i] = m_Data.m_Part7_EER_water_direct[pRefrigerantMedium][pRecooling][i][pCompressor];
                            }
                            // Indirect cooling interpolates over water outlet temperature, direct
                            // evaporation over evaporation temperature. Any other pSystem value
                            // returns 0 even though both curves were built.
                            switch (pSystem)
                            {
                                //indirect, return inter1
                                case (int)ChillerSystem.IndirectCooling:
                                    return Interpolation.InterpolateNonAequidistantArray(inter1, pWaterOutletTemperature);
                                //direct, return inter2
                                case (int)ChillerSystem.DirectEvaporation:
                                    return Interpolation.InterpolateNonAequidistantArray(inter2, pEvaporationTemperature);

                                //in case of bad controlling, return 0.0 
                                default: return (float)0.0;
                            }// endswitch 

                        case (int)SystemType.CompressionAirScrollCompressorTwoStepSychronized_A:
                        case (int)SystemType.CompressionAirScrollCompressorMultistageOperation_B:
                        case (int)SystemType.CompressionAirScrewCompressor_C:
                        case (int)SystemType.CompressionAirScrewCompressorWithInverter_D:
                        case (int)SystemType.CompressionAirTurboCompressorWithInverter_E:
                        case (int)SystemType.CompressionAirDigitalScrollCompressor_F:
                            // The air tables have no recooling level,
                            // [refrigerant][point][compressor], so pRecooling is ignored for
                            // air-cooled chillers, and n is the point count of refrigerant 0.
                            n = m_Data.m_Part7_EER_air_indirect[0].Length;
                            inter1 = new s20DPoint[n];
                            inter2 = new s20DPoint[n];

                            for (int i = 0; i < n; i++)
                            {
                                inter1[i] = new s20DPoint();
                                // Example: pRefrigerantMedium 1 and pCompressor 2 copy
                                // m_Part7_EER_air_indirect[1][i][2] for every point i.
                                inter1[i] = m_Data.m_Part7_EER_air_indirect[pRefrigerantMedium][i][pCompressor];

                                //initialisation of direct value
                                inter2[i] = new s20DPoint();
                                inter2[i] = m_Data.m_Part7_EER_air_direct[pRefrigerantMedium][i][pCompressor];
                            }
                            switch (pSystem)
                            {
                                //indirect, return inter1
                                case (int)ChillerSystem.IndirectCooling:
                                    return Interpolation.InterpolateNonAequidistantArray(inter1, pWaterOutletTemperature);
                                //direct, return inter2
                                case (int)ChillerSystem.DirectEvaporation:
                                    return Interpolation.InterpolateNonAequidistantArray(inter2, pEvaporationTemperature);

                                //in case of bad controlling, return 0.0 
                                default: return (float)0.0;
                            }// endswitch
                            
                        case (int)SystemType.RoomACSystemTwoStepSychronizedOneZone_D:
                        case (int)SystemType.RoomACSystemTwoStepSychronizedMultiZone_E:
                        case (int)SystemType.RoomACSystemContinousOneZone_F:
                        case (int)SystemType.RoomACSystemContinousMultiZone_G:
                            // Room AC systems ignore both temperatures and every other index; the
                            // value is read straight from m_Part7_EER_room by pRoomSystem.
                            return m_Data.m_Part7_EER_room[pRoomSystem];

                        //in case of bad controlling, return 0.0 
                        default: return (float)0.0;
                    }// endswitch
                } // endmethod public float P7_Get_EER

                public float Get_EER2025(short pSystemType, short pRefrigerantMedium, short pRecooling, short pCompressor,
                                    short pSystem, float pWaterOutletTemperature, float pEvaporationTemperature, short pRoomSystem, short psYearOfConstruction, float fQdot_c_x_max)
                {
                    int n;
                    s20DPoint[] inter1;
                    s20DPoint[] inter2;
                    // The two compression groups repeat Get_EER step for step. Only the room-AC
                    // branch differs: it ignores m_Data and returns constants chosen by
                    // construction year and maximum cooling capacity.
                    switch (pSystemType)
                    {
                        case (int)SystemType.CompressionWaterScrollCompressorTwoStepSychronized_1:
                        case (int)SystemType.CompressionWaterScrollCompressorMultistageOperation_2:
                        case (int)SystemType.CompressionWaterScrollCompressorCylinderCutoff_3:
                        case (int)SystemType.CompressionWaterScrollCompressorHotGasBypass_4:
                        case (int)SystemType.CompressionWaterScrewCompressor_5:
                        case (int)SystemType.CompressionWaterTurboCompressor_6:
                        case (int)SystemType.CompressionWaterInverterControlledScrewCompressor_7:
                        case (int)SystemType.CompressionWaterInverterControlledTurboCompressor_8:
                            n = m_Data.m_Part7_EER_water_indirect[0][0].Length;
                            inter1 = new s20DPoint[n];
                            inter2 = new s20DPoint[n];

                            for (int i = 0; i < n; i++)
                            {
                                inter1[i] = new s20DPoint();
                                inter1[i] = m_Data.m_Part7_EER_water_indirect[pRefrigerantMedium][pRecooling][i][pCompressor];

                                //initialisation of direct value
                                inter2[i] = new s20DPoint();
                                inter2[i] = m_Data.m_Part7_EER_water_direct[pRefrigerantMedium][pRecooling][i][pCompressor];
                            }
                            switch (pSystem)
                            {
                                //indirect, return inter1
                                case (int)ChillerSystem.IndirectCooling:
                                    return Interpolation.InterpolateNonAequidistantArray(inter1, pWaterOutletTemperature);
                                //direct, return inter2
                                case (int)ChillerSystem.DirectEvaporation:
                                    return Interpolation.InterpolateNonAequidistantArray(inter2, pEvaporationTemperature);

                                //in case of bad controlling, return 0.0 
                                default: return (float)0.0;
                            }// endswitch 

                        case (int)SystemType.CompressionAirScrollCompressorTwoStepSychronized_A:
                        case (int)SystemType.CompressionAirScrollCompressorMultistageOperation_B:
                        case (int)SystemType.CompressionAirScrewCompressor_C:
                        case (int)SystemType.CompressionAirScrewCompressorWithInverter_D:
                        case (int)SystemType.CompressionAirTurboCompressorWithInverter_E:
                        case (int)SystemType.CompressionAirDigitalScrollCompressor_F:
                            n = m_Data.m_Part7_EER_air_indirect[0].Length;
                            inter1 = new s20DPoint[n];
                            inter2 = new s20DPoint[n];

                            for (int i = 0; i < n; i++)
                            {
                                inter1[i] = new s20DPoint();
                                inter1[i] = m_Data.m_Part7_EER_air_indirect[pRefrigerantMedium][i][pCompressor];

                                //initialisation of direct value
                                inter2[i] = new s20DPoint();
                                inter2[i] = m_Data.m_Part7_EER_air_direct[pRefrigerantMedium][i][pCompressor];
                            }
                            switch (pSystem)
                            {
                                //indirect, return inter1
                                case (int)ChillerSystem.IndirectCooling:
                                    return Interpolation.InterpolateNonAequidistantArray(inter1, pWaterOutletTemperature);
                                //direct, return inter2
                                case (int)ChillerSystem.DirectEvaporation:
                                    return Interpolation.InterpolateNonAequidistantArray(inter2, pEvaporationTemperature);

                                //in case of bad controlling, return 0.0 
                                default: return (float)0.0;
                            }// endswitch

                        case (int)SystemType.RoomACSystemTwoStepSychronizedOneZone_D:
                        case (int)SystemType.RoomACSystemTwoStepSychronizedMultiZone_E:
                        case (int)SystemType.RoomACSystemContinousOneZone_F:
                        case (int)SystemType.RoomACSystemContinousMultiZone_G:
                            // Strict comparison: a year of 2012 counts as before 2013 and 2013
                            // does not. The capacity test is inclusive, so exactly 12 takes the
                            // small-unit branch.
                            bool IsBefore2013 = (psYearOfConstruction < 2013);
                            bool IsQLessThan12kW = (fQdot_c_x_max <= 12);

                            // Small units: pRoomSystem 0, 1 and 2 return different values for
                            // older and newer construction, while 3 and 4 return -100. Example:
                            // pRoomSystem 1, year 2010, capacity 8 returns 2.6; the same unit
                            // built in 2015 returns 3.3.
                            if (IsQLessThan12kW)
                            {
                                switch (pRoomSystem)
                                {
                                    case 0:
                                        if (IsBefore2013)
                                        {
                                            return 2.5f;
                                        }
                                        else
                                        {
                                            return 3.3f;
                                        }
                                    
                                    case 1:
                                        if (IsBefore2013)
                                        {
                                            return 2.6f;
                                        }
                                        else
                                        {
                                            return 3.3f;
                                        }

                                    case 2:
                                        if (IsBefore2013)
                                        {
                                            return 2.8f;
                                        }
                                        else
                                        {
                                            return 3.8f;
                                        }

                                    case 3:
                                        // For small units, pRoomSystem 3 and 4 return -100, a
                                        // value no positive ratio can take, so callers can tell
                                        // these combinations apart from a real result.
                                        return -100f;
                                    case 4:
                                        return -100f;
                                }
                            }
                            else
                            {
                                // Large units ignore the construction year: 0 and 1 return -100, 2
                                // and 3 return 3.4, and 4 returns 2.6.
                                switch (pRoomSystem)
                                {
                                    case 0:
                                        return -100f;
                                    case 1:
                                        return -100f;
                                    case 2:
                                        return 3.4f;
                                    case 3:
                                        return 3.4f;
                                    case 4:
                                        return 2.6f;
                                }
                            }
                            // A pRoomSystem outside 0 to 4 matches no inner case in either branch
                            // and arrives here, leaving the switch for the final return.
                            break;

                        //in case of bad controlling, return 0.0 
                        default: return (float)0.0;
                    }// endswitch
                    // Reached only through the break above, so an unlisted room-AC pRoomSystem
                    // yields 0, the same result as an unknown system type.
                    return (float)0.0;
                } // endmethod public float P7_Get_EER

                public float Get_zeta(float pHeatWaterInletTemperature, short pRecooling, float pWaterOutletTemperature)
                {
                    // m_Part7_zeta is indexed [heat curve][recooling][point][column]. The point
                    // count is taken from heat curve 0 and recooling 0, and the code reads four
                    // heat curves, so the first level needs at least four entries.
                    int n = m_Data.m_Part7_zeta[0][0].Length;

                    s20DPoint[] tmp = new s20DPoint[4];
                    s20DPoint[] inter1 = new s20DPoint[n];
                    s20DPoint[] inter2 = new s20DPoint[n];
                    s20DPoint[] inter3 = new s20DPoint[n];
                    s20DPoint[] inter4 = new s20DPoint[n];

                    for (int i = 0; i < n; i++)
                    {
                        inter1[i] = new s20DPoint();
                        // Only column 0 of the last level is read. Each of inter1 to inter4 holds
                        // one heat curve for the chosen recooling type, over the same point
                        // indices.
                        inter1[i] = m_Data.m_Part7_zeta[0][pRecooling][i][0];

                        inter2[i] = new s20DPoint();
                        inter2[i] = m_Data.m_Part7_zeta[1][pRecooling][i][0];

                        inter3[i] = new s20DPoint();
                        inter3[i] = m_Data.m_Part7_zeta[2][pRecooling][i][0];

                        inter4[i] = new s20DPoint();
                        inter4[i] = m_Data.m_Part7_zeta[3][pRecooling][i][0];
                    }

                    tmp[0] = new s20DPoint();
                    tmp[0].fx = 80;
                    // First stage: each of the four curves is evaluated at the water outlet
                    // temperature, giving one y value per heat-side abscissa 80, 90, 110 and 130.
                    tmp[0].fy = Interpolation.InterpolateNonAequidistantArray(inter1, pWaterOutletTemperature);

                    tmp[1] = new s20DPoint();
                    tmp[1].fx = 90;
                    tmp[1].fy = Interpolation.InterpolateNonAequidistantArray(inter2, pWaterOutletTemperature);

                    tmp[2] = new s20DPoint();
                    tmp[2].fx = 110;
                    tmp[2].fy = Interpolation.InterpolateNonAequidistantArray(inter3, pWaterOutletTemperature);

                    tmp[3] = new s20DPoint();
                    tmp[3].fx = 130;
                    tmp[3].fy = Interpolation.InterpolateNonAequidistantArray(inter4, pWaterOutletTemperature);
                    
                    // Second stage: the four results form a new curve over those fixed abscissae,
                    // evaluated at the heat-water inlet temperature. The result is a two-step
                    // interpolation in outlet temperature first, then inlet temperature.
                    return Interpolation.InterpolateNonAequidistantArray(tmp, pHeatWaterInletTemperature);
                } // endmethod public float P7_Get_zeta

                /// <summary>
                /// 
                /// </summary>
                /// <param name="pHeatWaterInletTemperature"></param>
                /// <param name="pRecooling"> P7_type_of_heat_rejectioncooling </param>
                /// <param name="pWaterOutletTemperature"></param>
                /// <param name="pRefrigerantMedium"> P7_type_of_refrigerantcooling </param>
                /// <returns></returns>
                public float Get_zeta_2011(float pHeatWaterInletTemperature, short pRecooling, float pWaterOutletTemperature,
                                            short pRefrigerantMedium)
                {
                    // n is one less than the number of ThetaHeat entries, so both passes below
                    // skip the last ThetaHeat value. inter1 and m2_mem hold five slots, which
                    // bounds n at 5.
                    int n = m_Data.m_Part7_zeta_ThetaHeat.Length - 1;
                    int m1 = 0;
                    int m2 = 0;
                    s22DPoint[] inter1 = new s22DPoint[5];
                    // m2_mem keeps, for each heat row, how many cold-side entries passed the
                    // sentinel test, so the second pass can size each reduced row exactly.
                    int[] m2_mem = new int[5];
                    s22DPoint[] inter2;

                    // Ermittlung der Anzahl der unterschiedlichen Thetaheat-Kriterien
                    for (int i = 0; i < n; i++)
                    {
                        inter1[i] = new s22DPoint();
                        inter1[i].fx = m_Data.m_Part7_zeta_ThetaHeat[i];
                        inter1[i].fy = new s21DPoint[3];

                        m2 = 0;
                        for (int j = 0; j < m_Data.m_Part7_zeta_ThetaCold.Length; j++)
                        {
                            // Table entries of -99 or below mark missing data for this heat row,
                            // recooling type and refrigerant, and are left out of the grid.
                            if (m_Data.m_Part7_zeta_2011[i][pRecooling][j][pRefrigerantMedium] > -99.0f)
                            {
                                inter1[i].fy[j] = new s21DPoint();
                                inter1[i].fy[j].fx = m_Data.m_Part7_zeta_ThetaCold[j];
                                inter1[i].fy[j].fy = m_Data.m_Part7_zeta_2011[i][pRecooling][j][pRefrigerantMedium];
                                m2++;
                            }
                        }
                        // m1 counts heat rows that kept at least one cold-side point; rows with
                        // none are dropped from the grid.
                        if (m2 > 0) m1++;
                        m2_mem[i] = m2;
                    }
                    // With no usable entry for this recooling type and refrigerant, the sentinel
                    // -99 itself is returned instead of an interpolated value.
                    if (m1 == 0) return -99.0f;
                    // The reduced grid holds only the surviving heat rows, so Get_2DInterpolation
                    // never sees a sentinel value. Example: if heat rows 0 and 2 have data and row
                    // 1 has none, inter2 holds two rows whose fx values are ThetaHeat[0] and
                    // ThetaHeat[2].
                    inter2 = new s22DPoint[m1];

                    // Erstellung eines reduzierten interpolationsarray
                    m1 = 0;
                    for (int i = 0; i < n; i++)
                    {
                        if (m2_mem[i] > 0)
                        {
                            inter2[m1] = new s22DPoint();
                            inter2[m1].fx = m_Data.m_Part7_zeta_ThetaHeat[i];
                            // The same filter runs a second time, so the number of points written
                            // per row matches the count saved in m2_mem[i].
                            inter2[m1].fy = new s21DPoint[m2_mem[i]];
                            m2 = 0;
                            for (int j = 0; j < m_Data.m_Part7_zeta_ThetaCold.Length; j++)
                            {
                                if (m_Data.m_Part7_zeta_2011[i][pRecooling][j][pRefrigerantMedium] > -99.0f)
                                {
                                    inter2[m1].fy[m2] = new s21DPoint();
                                    inter2[m1].fy[m2].fx = m_Data.m_Part7_zeta_ThetaCold[j];
                                    inter2[m1].fy[m2].fy = m_Data.m_Part7_zeta_2011[i][pRecooling][j][pRefrigerantMedium];
                                    m2++;
                                }
                            }
                            m1++;
                        }
                    }

                    // 2D interpolation
                    return Interpolation.Get_2DInterpolation(pWaterOutletTemperature, pHeatWaterInletTemperature, inter2);

                } // endmethod public float P7_Get_zeta


                /// <summary>
                /// 
                /// </summary>
                /// <param name="pChiller"> Chiller </param>
                /// <param name="pCompressionChiller"> ChillerCompression </param>
                /// <param name="pCompressor"> P7_type_of_CCcooling </param>
                /// <param name="pControlReciprocatingCompressor"> P7_reciprocating_compressor_regulationcooling </param>
                /// <returns></returns>
                public short Get_SystemType(short pChiller, short pCompressionChiller, short pCompressor, short pControlReciprocatingCompressor)
                {
                    // Maps chiller, compression kind, compressor and control choices to a
                    // SystemType value, which is returned as short. Each unmatched combination at
                    // any level returns 0.
                    switch (pChiller)
                    {
                        case (int)Chiller.CompressionChiller:
                            switch (pCompressionChiller)
                            {
                                //Water cooled
                                case (int)ChillerCompression.WaterCooled:

                                    switch (pCompressor)
                                    {
                                        case (int)ChillerCompressor.ReciprocatingScrollCompressor:
                                            // Water-cooled reciprocating or scroll compressors map
                                            // one-to-one from the control choice to types _1 to
                                            // _4. The inverter control maps to the
                                            // inverter-controlled screw type _7, and any other
                                            // control returns 0.
                                            switch (pControlReciprocatingCompressor)
                                            {
                                                //2-step cluster
                                                case (int)ChillerCompressorControlWaterCooled.TwoStepSychronized:
                                                    return (short)SystemType.CompressionWaterScrollCompressorTwoStepSychronized_1;

                                                //Multistage
                                                case (int)ChillerCompressorControlWaterCooled.MultistageOperation:
                                                    return (short)SystemType.CompressionWaterScrollCompressorMultistageOperation_2;

                                                //CylinderCutOff
                                                case (int)ChillerCompressorControlWaterCooled.CylinderCutoff:
                                                    return (short)SystemType.CompressionWaterScrollCompressorCylinderCutoff_3;

                                                //Hotgas activated
                                                case (int)ChillerCompressorControlWaterCooled.HotGasBypass:
                                                    return (short)SystemType.CompressionWaterScrollCompressorHotGasBypass_4;

                                                case (int)ChillerCompressorControlWaterCooled.Inverter:
                                                    return (short)SystemType.CompressionWaterInverterControlledScrewCompressor_7;

                                                default: return 0;
                                            }// endswitch 
                                        //ScrewCompresssor
                                        case (int)ChillerCompressor.RotaryScrewCompressor:
                                            // Water-cooled screw compressors map to _5 whatever
                                            // the control value is.
                                            return (short)SystemType.CompressionWaterScrewCompressor_5;

                                        //TurboCompressor
                                        case (int)ChillerCompressor.TurboCompressor:
                                            // Water-cooled turbo compressors become the inverter
                                            // type _8 only when the inverter control is chosen;
                                            // every other control gives _6.
                                            if (pControlReciprocatingCompressor == (int)ChillerCompressorControlWaterCooled.Inverter)
                                                return (short)SystemType.CompressionWaterInverterControlledTurboCompressor_8;
                                            return (short)SystemType.CompressionWaterTurboCompressor_6;

                                        //default
                                        default: return 0;
                                    }// endswitch
 

                                //AirCooled
                                case (int)ChillerCompression.AirCooled:
                                    switch (pCompressor)
                                    {
                                        case (int)ChillerCompressor.ReciprocatingScrollCompressor:
                                            // Air-cooled scroll types reuse the water-cooled
                                            // control enumeration: two-step gives _A, multistage
                                            // _B and hot-gas bypass the digital scroll type _F.
                                            // Cylinder cutoff and inverter return 0.
                                            switch (pControlReciprocatingCompressor)
                                            {
                                                //2-step cluster
                                                case (int)ChillerCompressorControlWaterCooled.TwoStepSychronized:
                                                    return (short)SystemType.CompressionAirScrollCompressorTwoStepSychronized_A;

                                                //multistage
                                                case (int)ChillerCompressorControlWaterCooled.MultistageOperation:
                                                    return (short)SystemType.CompressionAirScrollCompressorMultistageOperation_B;

                                                case (int)ChillerCompressorControlWaterCooled.HotGasBypass:
                                                    return (short)SystemType.CompressionAirDigitalScrollCompressor_F;

                                                default: return 0;
                                            }// endswitch 

                                        case (int)ChillerCompressor.RotaryScrewCompressor:
                                            // For air-cooled screw compressors, the
                                            // cylinder-cutoff control value selects the
                                            // with-inverter type _D; every other control gives _C.
                                            if (pControlReciprocatingCompressor == (int)ChillerCompressorControlWaterCooled.CylinderCutoff)
                                                return (short)SystemType.CompressionAirScrewCompressorWithInverter_D;
                                            return (short)SystemType.CompressionAirScrewCompressor_C;

                                        case (int)ChillerCompressor.TurboCompressor:
                                            // Air-cooled turbo compressors always map to _E,
                                            // whatever the control value.
                                            return (short)SystemType.CompressionAirTurboCompressorWithInverter_E;

                                        default: return 0;
                                    }// endswitch
                                    

                                //Air cooled room AC Units    
                                case (int)ChillerCompression.RoomACSystem:
                                    // Room AC systems ignore pCompressor; the four control values
                                    // select the four room types _D to _G, and any other value
                                    // returns 0.
                                    switch (pControlReciprocatingCompressor)
                                    {
                                        case (int)ChillerCompressorControlWaterCooled.TwoStepSychronized:
                                            return (short)SystemType.RoomACSystemTwoStepSychronizedOneZone_D;

                                        case (int)ChillerCompressorControlWaterCooled.MultistageOperation:
                                            return (short)SystemType.RoomACSystemTwoStepSychronizedMultiZone_E;

                                        case (int)ChillerCompressorControlWaterCooled.CylinderCutoff:
                                            return (short)SystemType.RoomACSystemContinousOneZone_F;

                                        case (int)ChillerCompressorControlWaterCooled.HotGasBypass:
                                            return (short)SystemType.RoomACSystemContinousMultiZone_G;

                                        default: return 0;
                                    }// endswitch 


                                //Default 
                                default: return 0;
                            }// endswitch    
                        //Absorption
                        case (int)Chiller.AbsorptionChiller:
                            // Absorption chillers map to AbsorptionWater_7 without reading
                            // pCompressionChiller, pCompressor or the control.
                            return (short)SystemType.AbsorptionWater_7;

                        //default
                        default: return 0;
                    }// endswitch

                }// endmethod public float P7_Get_SystemType

                /// <summary>
                /// 
                /// </summary>
                /// <param name="pRecooling"> P7_type_of_heat_rejectioncooling </param>
                /// <param name="pRecoolingCircuit"> P7_type_of_refrigerant_circuitcooling </param>
                /// <param name="pAdditionalSilencer"> P7_hybrid_cooltower_with_silencercooling</param>
                /// <returns></returns>
                public float Get_q_R_elektr(short pRecooling, short pRecoolingCircuit, bool pAdditionalSilencer)
                {
                    int i1;
                    // The silencer column 1 is used only when the flag is set and pRecooling is
                    // not 1. For example pRecooling 2 with a silencer reads [2][circuit][1], while
                    // pRecooling 1 always reads column 0.
                    if (pAdditionalSilencer == true && 1!=pRecooling) i1 = 1;
                    else i1 = 0;
                    return m_Data.m_Part7_q_R_elektr[pRecooling][pRecoolingCircuit][i1];
                } // endmethod public float P7_Get_q_R_elektr

                /// <summary>
                /// 
                /// </summary>
                /// <param name="pSteamGeneration"> P7_steam_generation_for_MixedSteamDevelopmentLevelcooling</param>
                /// <returns></returns>
                public float Get_f_m_ac_f(short pSteamGeneration)
                {
                    // A direct one-level lookup by steam generation type.
                    return m_Data.m_Part7_f_m_ac_f[pSteamGeneration];
                } // endmethod public float P7_Get_f_m_ac_f

                ///
				///Reading of PLV_AV values for refrigerant cycle of Chiller
				///
				/// pCircuitType CircuitType
				/// pSystemType SystemType 
				/// pHumidificationRequirement P7_humidification_requirement_for_sensitive_emission 
				/// pTypeHeatRecovery P7_type_of_heat_recovery
				/// pCharacteristicValueTable: P7TableA17_into_the_description_of_type_PLV_AV	 
				/// pChillerWaterInlet: P7_water_inlet_temperature_for_PLV_AV
				/// pChillerChillerRecooling: P7_type_of_heat_rejectioncooling
				/// returns: PLV_AV_chiller_refcycle
				///
                public float Get_PLV_AV(CircuitType pCircuitType, short pSystemType, short pHumidificationRequirement, short pTypeHeatRecovery, short pCharacteristicValueTable, short pChillerWaterInlet, short pChillerRecooling)
				{
					// The string tells GetPLVColumnIndex which of the paired values to add.
					// Get_f_R_AV passes "f_R_AV" and otherwise repeats this method.
					string which = "PLV_AV";
					int n1 = -1;
					int n2 = -1;
					// Row index = system group × 5 + circuit variant; see GetPLVRowIndex.
					n1= GetPLVRowIndex(pSystemType,pCircuitType,pHumidificationRequirement,pTypeHeatRecovery);
					// Column index = table block × 9 + inlet + recooling + which; see
					// GetPLVColumnIndex.
					n2= GetPLVColumnIndex(pCharacteristicValueTable, pSystemType,pChillerWaterInlet,pChillerRecooling,which );

					// Both helpers fall back to 0 instead of a negative value, so it is the
					// upper-bound tests that reject indices beyond the table. Columns are checked
					// against row 0 only, so all rows are expected to share that length.
					// Out-of-range indices give 0.
					if ( n1 >= 0 && n2 >= 0 && n1 < m_Data.m_Part7_PLV_AV_and_f_R_AV.GetLength( 0 )
						 && n2 < m_Data.m_Part7_PLV_AV_and_f_R_AV[0].Length ) return m_Data.m_Part7_PLV_AV_and_f_R_AV[n1][n2];
					return (float)0.0;
                } // endmethod public float P7_Get_PLV_AV

                ///
                ///Reading of f_R_AV values for refrigerant cycle of Chiller
                ///
                /// pCircuitType CircuitType
                /// pSystemType SystemType 
                /// pHumidificationRequirement P7_humidification_requirement_for_sensitive_emission 
                /// pTypeHeatRecovery P7_type_of_heat_recovery
                /// pCharacteristicValueTable: P7TableA17_into_the_description_of_type_PLV_AV	 
                /// pChillerWaterInlet: P7_water_inlet_temperature_for_PLV_AV
                /// pChillerChillerRecooling: P7_type_of_heat_rejectioncooling
                /// returns: f_R_AV_chiller_refcycle
                ///
                public float Get_f_R_AV(CircuitType pCircuitType, short pSystemType, short pHumidificationRequirement, short pTypeHeatRecovery, short pUserProfile, short pChillerWaterInlet, short pChillerRecooling)
                {
                    // Differs from Get_PLV_AV only in the selector string, which adds 1 to the
                    // column for water-cooled and absorption types. Air and room-AC types ignore
                    // the selector, so both methods return the same cell for them.
                    string which = "f_R_AV";
                    int n1 = -1;
                    int n2 = -1;
                    n1 = GetPLVRowIndex(pSystemType, pCircuitType, pHumidificationRequirement, pTypeHeatRecovery);
                    n2 = GetPLVColumnIndex(pUserProfile, pSystemType, pChillerWaterInlet, pChillerRecooling, which);

                    if (n1 >= 0 && n2 >= 0 && n1 < m_Data.m_Part7_PLV_AV_and_f_R_AV.GetLength(0)
                         && n2 < m_Data.m_Part7_PLV_AV_and_f_R_AV[0].Length) return m_Data.m_Part7_PLV_AV_and_f_R_AV[n1][n2];
                    return (float)0.0;
                } // endmethod public float P7_Get_f_R_AV

                ///
				///Decision which column in array to read for PLV_AV values for refrigerant cycle of Chiller
				///
				///
				///returns index for reading from array.
				///
				private int GetPLVRowIndex( short pSystemType, CircuitType pCircuitType, short pHumidificationRequirement, short pTypeHeatRecovery )
				{
                    // Both parts start at -1, so a system type or circuit that matches no case
                    // leads to the fallback return of 0 instead of a combined index.
                    int iSystem = -1;
                    int iCircuit = -1;
                    // The groups pair one water-type with one air-type or room-type: _1/_A give 0,
                    // _2/_B 1, _3/_C 2, _4/room _D 3, _5/room _E 4, _6/room _F 5, and
                    // absorption/room _G 6. Types not listed, such as the inverter-controlled
                    // water types and air types _D to _F, leave iSystem at -1.
                    switch( pSystemType )
                    {
                        case (int)SystemType.CompressionWaterScrollCompressorTwoStepSychronized_1:
                        case (int)SystemType.CompressionAirScrollCompressorTwoStepSychronized_A:
                            iSystem = 0;
                            break;
                        case (int)SystemType.CompressionWaterScrollCompressorMultistageOperation_2:
                        case (int)SystemType.CompressionAirScrollCompressorMultistageOperation_B:
                            iSystem = 1;
                            break;
                        case (int)SystemType.CompressionWaterScrollCompressorCylinderCutoff_3:
                        case (int)SystemType.CompressionAirScrewCompressor_C:
                            iSystem = 2;
                            break;
                        case (int)SystemType.CompressionWaterScrollCompressorHotGasBypass_4:
                        case (int)SystemType.RoomACSystemTwoStepSychronizedOneZone_D:
                            iSystem = 3;
                            break;
                        case (int)SystemType.CompressionWaterScrewCompressor_5:
                        case (int)SystemType.RoomACSystemTwoStepSychronizedMultiZone_E:
                            iSystem = 4;
                            break;
                        case (int)SystemType.CompressionWaterTurboCompressor_6:
                        case (int)SystemType.RoomACSystemContinousOneZone_F:
                            iSystem = 5;
                            break;
                        case (int)SystemType.AbsorptionWater_7:
                        case (int)SystemType.RoomACSystemContinousMultiZone_G:
                            iSystem = 6;
                            break;
                    }
                    // Plain cold water is variant 0. Cold water for air conditioning splits on
                    // humidification and heat recovery into variants 1 to 4; unlisted
                    // combinations, such as rotary recovery, leave iCircuit at -1.
                    switch( pCircuitType )
                    {
                        case CircuitType.ColdWater:
                            iCircuit = 0;
                            break;
                        case CircuitType.ColdWaterForAC:
                            switch( pHumidificationRequirement )
                            {
                                case (int)HumidificationRequirement.NoRequirements:
                                case (int)HumidificationRequirement.WithTolerance:
                                    switch( pTypeHeatRecovery )
                                    {
                                        case (int)DIN18599DataModel.DIN18599Enumerations.P7Enums.P7_type_heat_thermal_recovery.None:
                                            iCircuit = 1;
                                            break;
                                        case (int)DIN18599DataModel.DIN18599Enumerations.P7Enums.P7_type_heat_thermal_recovery.Plates:
                                        case (int)DIN18599DataModel.DIN18599Enumerations.P7Enums.P7_type_heat_thermal_recovery.Counter:
                                            iCircuit = 2;
                                            break;
                                    }
                                    break;
								case (int)HumidificationRequirement.NoTolerance:
                                    switch (pTypeHeatRecovery)
                                    {
                                        case (int)DIN18599DataModel.DIN18599Enumerations.P7Enums.P7_type_heat_thermal_recovery.None:
                                        case (int)DIN18599DataModel.DIN18599Enumerations.P7Enums.P7_type_heat_thermal_recovery.Plates:
                                            iCircuit = 3;
                                            break;
                                        case (int)DIN18599DataModel.DIN18599Enumerations.P7Enums.P7_type_heat_thermal_recovery.Counter:
                                            iCircuit = 4;
                                            break;
                                    }
                                    break;
                            }
                            break;
                    }
                    // Five circuit variants per system group. Example: the screw type _5 (group 4)
                    // with cold water for AC, tolerance allowed and plate recovery (variant 2)
                    // gives row 4 × 5 + 2 = 22.
                    if( iSystem >= 0 && iCircuit >= 0 ) return iSystem * 5 + iCircuit;
                    return 0;
				}

				/// <summary>
				/// Decides depending on parameters which value to read from the "PLV_AV" (partial load behavior) and the "f_R_AV" arrays.
				/// </summary>
				/// <param name="pCharacteristicValueTable">P7TableA17_into_the_description_of_type_PLV_AV</param>
				/// <param name="pSystemType">SystemType</param>
				/// <param name="pChillerWaterInlet">P7_water_inlet_temperature_for_PLV_AV</param>
				/// <param name="pChillerRecooling">P7_type_of_heat_rejection</param>
				/// <param name="pWhich">decides whether to read from array "PLV_AV" or from array "f_R_AV" in second dimension.</param>
				/// <returns>an index for reading the two arrays "PLV_AV" or "f_R_AV" for a certain refrigerant circuit and a heat emission system</returns>
				private int GetPLVColumnIndex( short pCharacteristicValueTable, short pSystemType, short pChillerWaterInlet, short pChillerRecooling, string pWhich )
				{
                    // All four parts start at -1, and a part left unset turns the whole result
                    // into the fallback 0, the same index as the first table block with constant
                    // inlet and evaporative recooling.
                    int iTable = -1;
                    int iInlet = -1;
                    int iRecooling = -1;
                    int iWhich = -1;
                    // Table numbers 1 to 14 become blocks 0 to 13; 0, negatives and anything from
                    // 15 up fall back to block 0.
                    if( pCharacteristicValueTable > 0 && pCharacteristicValueTable < 15 ) iTable = pCharacteristicValueTable - 1;
                    else iTable = 0;
                    switch( pSystemType )
                    {
                        case (int)SystemType.CompressionWaterScrollCompressorTwoStepSychronized_1:
                        case (int)SystemType.CompressionWaterScrollCompressorMultistageOperation_2:
                        case (int)SystemType.CompressionWaterScrollCompressorCylinderCutoff_3:
                        case (int)SystemType.CompressionWaterScrollCompressorHotGasBypass_4:
                        case (int)SystemType.CompressionWaterScrewCompressor_5:
                        case (int)SystemType.CompressionWaterTurboCompressor_6:
                        case (int)SystemType.AbsorptionWater_7:
                            // Within a block of nine columns, constant inlet starts at 0 and
                            // variable inlet at 4; evaporative recooling adds 0 and dry recooling
                            // adds 2, giving four pairs of columns.
                            switch( pChillerWaterInlet )
                            {
                                case (int)ChillerWaterInlet.Constant:
                                    iInlet = 0;
                                    break;
                                case (int)ChillerWaterInlet.Variable:
                                    iInlet = 4;
                                    break;
                            }
                            switch( pChillerRecooling )
                            {
                                case (int)ChillerRecooling.Evaporation:
                                    iRecooling = 0;
                                    break;
                                case (int)ChillerRecooling.Dry:
                                    iRecooling = 2;
                                    break;
                            }
                            // The selector adds 0 for "PLV_AV" and 1 for "f_R_AV", so the two
                            // values of each pair sit in adjacent columns. Any other string leaves
                            // iWhich at -1.
                            switch( pWhich )
                            {
                                case "PLV_AV":
                                    iWhich = 0;
                                    break;
                                case "f_R_AV":
                                    iWhich = 1;
                                    break;
                            }
                            break;
                        case (int)SystemType.CompressionAirScrollCompressorTwoStepSychronized_A:
                        case (int)SystemType.CompressionAirScrollCompressorMultistageOperation_B:
                        case (int)SystemType.CompressionAirScrewCompressor_C:
                        case (int)SystemType.RoomACSystemTwoStepSychronizedOneZone_D:
                        case (int)SystemType.RoomACSystemTwoStepSychronizedMultiZone_E:
                        case (int)SystemType.RoomACSystemContinousOneZone_F:
                        case (int)SystemType.RoomACSystemContinousMultiZone_G:
                            // Air-cooled and room-AC types use the ninth column of the block,
                            // offset 8, with no recooling or selector offset, so the inlet,
                            // recooling and selector arguments are ignored for them.
                            iInlet = 8;
                            iRecooling = 0;
                            iWhich = 0;
                            break;
                    }
                    // Example: table 3, variable inlet, dry recooling and "f_R_AV" give 2 × 9 + 4
                    // + 2 + 1 = 25. An air type with table 2 gives 9 + 8 = 17.
                    if( iTable >= 0 && iInlet >= 0 && iRecooling >= 0 && iWhich >= 0 )
                        return iTable * 9 + iInlet + iRecooling + iWhich;
                    return 0;
				}

                /// <summary>
                /// 
                /// </summary>
                /// <param name="fDeltaTheta"> Deltatheta VL/RL </param>
                /// <param name="type"> ground water pump type </param>
                /// <returns></returns>
                public float Get_EER_GroundWater(float pfDeltaTheta, short enumPumpType)
                {
                    // Exactly three points are read, the pump type picking the column at each
                    // point index, so m_Part7_EER_GW needs at least three rows. The curve is
                    // evaluated at the supply/return temperature difference.
                    s20DPoint[] inter = new s20DPoint[3];
                    for (int i = 0; i < 3; i++)
                    {
                        inter[i] = m_Data.m_Part7_EER_GW[i][enumPumpType];
                    }

                    return Interpolation.InterpolateNonAequidistantArray(inter, pfDeltaTheta);
                } // endmethod public float P7_Get_EER_GroundWater

                /// <summary>
                /// 
                /// </summary>
                /// <param name="n ground"> ground type </param>
                /// <param name="type probe"> probe type </param>
                /// <param name="pfDepth"> Vertical length of probe (double probe: A double probe is counted as two single probes) </param>
                /// <param name="pfNumOfProbes"> number of probes </param>
                /// <returns></returns>
                public float Get_qES(short enumGroundType, short enumProbeType, float fDrillDepth, float fNumProbes)
                {
                    // Builds a 3 × 2 grid: the outer points take their x values from
                    // m_Part7_GS_lt_ES and the inner points from m_Part7_GS_ES_i, with the y
                    // values drawn from the ground type and probe type slice of m_Part7_q_ES.
                    s22DPoint[] inter = new s22DPoint[3];
                    for (short i = 0; i < 3; i++)
                    {
                        inter[i] = new s22DPoint();
                        inter[i].fx = m_Data.m_Part7_GS_lt_ES[i];
                        inter[i].fy = new s21DPoint[2];

                        for (short j = 0; j < 2; j++)
                        {
                            inter[i].fy[j] = new s21DPoint();
                            inter[i].fy[j].fx = m_Data.m_Part7_GS_ES_i[j];
                            inter[i].fy[j].fy = m_Data.m_Part7_q_ES[enumGroundType][enumProbeType][i][j];
                        }
                    }

                    // In each Get_2DInterpolation call in this class, the first argument pairs
                    // with the inner s21DPoint x values and the second with the outer s22DPoint x
                    // values, so here the probe count meets GS_ES_i and the drilling depth meets
                    // GS_lt_ES.
                    return Interpolation.Get_2DInterpolation(fNumProbes, fDrillDepth, inter);

                } // endmethod public float P7_Get_qES

                /// <summary>
                /// 
                /// </summary>
                /// <param name="type pump_type"> pump type </param>
                /// <param name="n ground"> ground type </param>
                /// <param name="type probe"> Probe type </param>
                /// <param name="pfDepth"> Vertical length of probe (double probe: A double probe is counted as two single probes) </param>
                /// <param name="pfNumOfProbes"> Number of probes </param>
                /// <returns></returns>
                public float Get_EER_GS(short enumPumpType, short enumGroundType, short enumProbeType, float fDrillDepth, float fNumProbes)
                {
                    // The same 3 × 2 grid as Get_qES, with one more leading index for the pump
                    // type on m_Part7_EER_GS.
                    s22DPoint[] inter = new s22DPoint[3];
                    for (short i = 0; i < 3; i++)
                    {
                        inter[i] = new s22DPoint();
                        inter[i].fx = m_Data.m_Part7_GS_lt_ES[i];
                        inter[i].fy = new s21DPoint[2];

                        for (short j = 0; j < 2; j++)
                        {
                            inter[i].fy[j] = new s21DPoint();
                            inter[i].fy[j].fx = m_Data.m_Part7_GS_ES_i[j];
                            inter[i].fy[j].fy = m_Data.m_Part7_EER_GS[enumPumpType][enumGroundType][enumProbeType][i][j];
                        }
                    }

                    return Interpolation.Get_2DInterpolation(fNumProbes, fDrillDepth, inter);
                } // endmethod public float P7_Get_EER_GS

                /// <summary>
                /// 
                /// </summary>
                /// <param name="enumConceptCase"></param>    
                /// <param name="type pump"> pump type </param>
                /// <returns></returns>
                public float Get_fZ_SimplifiedCalculationDistribution(short enumConceptCase, short enumTypePump)
                {
                    // The concept case is counted from 1, so case 1 reads column 0. A case of 0
                    // gives index -1 and throws.
                    return m_Data.m_Part7_fZ_SimplDist[enumTypePump][enumConceptCase-1];
                } // endmethod public float P7_Get_fZ_SimplifiedCalculationDistribution

                /// <summary>
                /// 
                /// </summary>
                /// <param name="n storage"> storage type </param>
                /// <param name="pCategory"> Category </param>
                /// <returns></returns>
                public float Get_f_SP(short pTypeStorage, short pCategory)
                {
                    // Direct two-level lookup [storage type][category] with no range checks.
                    return m_Data.m_Part7_f_SP[pTypeStorage][pCategory];
                } // endmethod public float P7_Get_f_SP

                /// <summary>
                /// 
                /// </summary>
                /// <param name="n system"> system type </param>
                /// <param name="pCategory"> Category </param>
                /// <returns></returns>
                public float Get_fPar_fSeq(short pSystemType, short pCategory)
                {
                    // Reads m_Part7_ff_SeqPar as [system type][category].
                    return m_Data.m_Part7_ff_SeqPar[pSystemType][pCategory];
                } // endmethod public float P7_Get_fSeq_fPar

                /// <summary>
                /// 
                /// </summary>
                /// <param name="fC_Wirk"></param>
                /// <param name="n recooling System"> recooling system </param>
                /// <param name="n UserprofileCatogory"> User profile category </param>
                /// <param name="fTheta"></param>
                /// <param name="pbServerRoomHighLoad"></param>
                /// <returns></returns>
                public float Get_f_FC_Air(float fC_Wirk,
                                         short enumRecoolingSystem,
                                         string strProfileID,
                                         float fTheta,
                                         bool pbServerRoomHighLoad)
                {
                    // The profile ID becomes a category from 0 to 8 through the Table38_39
                    // mapping, and that category selects the third index of the free-cooling
                    // table.
                    short i = Get_UserProfileCategoryForTable38_39(strProfileID, pbServerRoomHighLoad);

                    s22DPoint[] inter = new s22DPoint[2];
                    for (short j = 0; j < 2; j++)
                    {
                        inter[j] = new s22DPoint();
                        // The two outer grid points use the fixed x values 50 and 130, which pair
                        // with fC_Wirk; the three inner points take their x values from
                        // m_Part7_fTheta_for_f_FC and pair with fTheta.
                        inter[j].fx = (j == 0) ? 50 : 130;
                        inter[j].fy = new s21DPoint[3];

                        for (short k = 0; k < 3; k++)
                        {
                            inter[j].fy[k] = new s21DPoint();
                            inter[j].fy[k].fx = m_Data.m_Part7_fTheta_for_f_FC[k];
                            // The air table is indexed [outer point][recooling][category][inner
                            // point]. The water tables below put recooling first,
                            // [recooling][outer point][category][inner point], so the two layouts
                            // are not interchangeable.
                            inter[j].fy[k].fy = m_Data.m_Part7_f_FC_Air[j][enumRecoolingSystem][i][k];
                        }
                    }

                    // The two values are passed as fTheta first and fC_Wirk second.
                    return Interpolation.Get_2DInterpolation(fTheta, fC_Wirk, inter);
                } // endmethod public float P7_Get_f_FC_Air

                /// <summary>
                /// 
                /// </summary>
                /// <param name="fC_Wirk"></param>
                /// <param name="n recooling System"> Recooling system </param>
                /// <param name="n UserprofileCatogory"> User profile category </param>
                /// <param name="fTheta"></param>
                /// <param name="pbServerRoomHighLoad"> High server room load </param>
                /// <param name="n freecooling type"> Free cooling type </param>
                /// <returns></returns>
                public float Get_f_FC_Water(float fC_Wirk,
                                            short enumRecoolingSystem,
                                            string strProfileID,
                                            float fTheta,
                                            bool pbServerRoomHighLoad,
                                            short enumFreecoolingType = 1)
                {
                    // The default 1 uses the Table38_39 categories and m_Part7_f_FC_Water. Any
                    // other value switches both the category mapping, to Table39_2016, and the
                    // table, to m_Part7_f_FC_Water_Parallel.
                    if (enumFreecoolingType == 1)
                    {
                        short i = Get_UserProfileCategoryForTable38_39(strProfileID, pbServerRoomHighLoad);

                        s22DPoint[] inter = new s22DPoint[2];
                        for (short j = 0; j < 2; j++)
                        {
                            inter[j] = new s22DPoint();
                            inter[j].fx = (j == 0) ? 50 : 130;
                            inter[j].fy = new s21DPoint[3];

                            for (short k = 0; k < 3; k++)
                            {
                                inter[j].fy[k] = new s21DPoint();
                                inter[j].fy[k].fx = m_Data.m_Part7_fTheta_for_f_FC[k];
                                // Example: recooling 1, outer point j 0, category 2 and inner
                                // point k fill the y values from m_Part7_f_FC_Water[1][0][2][k],
                                // with x values 50 on the outer level and fTheta_for_f_FC[k] on
                                // the inner level.
                                inter[j].fy[k].fy = m_Data.m_Part7_f_FC_Water[enumRecoolingSystem][j][i][k];
                            }
                        }

                        // The water variants pass fTheta first and fC_Wirk second, the same as
                        // Get_f_FC_Air.
                        return Interpolation.Get_2DInterpolation(fTheta, fC_Wirk, inter);
                    } // endif HowFCType
                    else
                    {
                        // The 2016 mapping yields categories 0 to 7 instead of 0 to 8, so the
                        // parallel tables need one category fewer than the table read in the first
                        // branch.
                        short i = Get_UserProfileCategoryForTable39_2016(strProfileID, pbServerRoomHighLoad);

                        s22DPoint[] inter = new s22DPoint[2];
                        for (short j = 0; j < 2; j++)
                        {
                            inter[j] = new s22DPoint();
                            inter[j].fx = (j == 0) ? 50 : 130;
                            inter[j].fy = new s21DPoint[3];

                            for (short k = 0; k < 3; k++)
                            {
                                inter[j].fy[k] = new s21DPoint();
                                inter[j].fy[k].fx = m_Data.m_Part7_fTheta_for_f_FC[k];
                                inter[j].fy[k].fy = m_Data.m_Part7_f_FC_Water_Parallel[enumRecoolingSystem][j][i][k];
                            }
                        }

                        return Interpolation.Get_2DInterpolation(fTheta, fC_Wirk, inter);
                    } // endif else
                } // endmethod public float P7_Get_f_FC_Water

                /// <summary>
                /// 
                /// </summary>
                /// <param name="fC_Wirk"></param>    
                /// <param name="n recooling System"> recooling system </param>
                /// <param name="n UserprofileCatogory"> user profile category </param>
                /// <param name="fTheta"></param>
                /// <param name="pbServerRoomHighLoad"> High server room load </param>
                /// <param name="n freecooling type"> Freecooling type </param>
                /// <returns></returns>
                public float Get_f_R_FC_Water(float fC_Wirk,
                                                short enumRecoolingSystem,
                                                string strProfileID,
                                                float fTheta,
                                                bool pbServerRoomHighLoad,
                                                short enumFreecoolingType = 1)
                {
                    // Same structure as Get_f_FC_Water, reading the m_Part7_f_R_FC_Water tables
                    // instead: type 1 selects the Table38_39 categories, any other value the
                    // Table39_2016 categories and the _Parallel table.
                    if (enumFreecoolingType == 1)
                    {

                        short i = Get_UserProfileCategoryForTable38_39(strProfileID, pbServerRoomHighLoad);

                        s22DPoint[] inter = new s22DPoint[2];
                        for (short j = 0; j < 2; j++)
                        {
                            inter[j] = new s22DPoint();
                            inter[j].fx = (j == 0) ? 50 : 130;
                            inter[j].fy = new s21DPoint[3];

                            for (short k = 0; k < 3; k++)
                            {
                                inter[j].fy[k] = new s21DPoint();
                                inter[j].fy[k].fx = m_Data.m_Part7_fTheta_for_f_FC[k];
                                inter[j].fy[k].fy = m_Data.m_Part7_f_R_FC_Water[enumRecoolingSystem][j][i][k];
                            }
                        }

                        return Interpolation.Get_2DInterpolation(fTheta, fC_Wirk, inter);
                    } // endif HowFC
                    else
                    {
                        short i = Get_UserProfileCategoryForTable39_2016(strProfileID, pbServerRoomHighLoad);

                        s22DPoint[] inter = new s22DPoint[2];
                        for (short j = 0; j < 2; j++)
                        {
                            inter[j] = new s22DPoint();
                            inter[j].fx = (j == 0) ? 50 : 130;
                            inter[j].fy = new s21DPoint[3];

                            for (short k = 0; k < 3; k++)
                            {
                                inter[j].fy[k] = new s21DPoint();
                                inter[j].fy[k].fx = m_Data.m_Part7_fTheta_for_f_FC[k];
                                inter[j].fy[k].fy = m_Data.m_Part7_f_R_FC_Water_Parallel[enumRecoolingSystem][j][i][k];
                            }
                        }

                        return Interpolation.Get_2DInterpolation(fTheta, fC_Wirk, inter);
                    } // endif else
                } // endmethod public float P7_Get_f_R_FC_Water

                /// <summary>
                /// Decides at which index to read the arrays for free cooling 
                /// </summary>
                /// <param name="pstrProfileID"> Profilecategorie </param>
                /// <param name="pbServerRoomHighLoad"> High server room load </param>
                /// <returns></returns>
                public short Get_UserProfileCategoryForTable38_39(string strProfileID, bool pbServerRoomHighLoad)
                {
                    // Returns a category from 0 to 8. The switch compares exact, case-sensitive
                    // strings, so an unknown, misspelled or null ID reaches the default and gets
                    // category 0.
                    short result = 0;
                    switch (strProfileID)
                    {
                        // u01_Single_Office, u02_office_small,u04_meeting_room,u05_counter_area
                        case "u01_Single_Office":
                        case "u02_office_small":
                        case "u04_meeting_room":
                        case "u05_counter_area":
                        case "u03_office_big":
                        case "u16_toilet_sanitary_facilities":
                        case "u17_miscellaneous_lounge":
                        case "u18_auxiliary_spaces":
                        case "u19_circulation_area":
                        case "u20_storage_plant_archive":
                        case "u37_ExaminationAndTreatmentRooms":
                        case "u40_DoctorsSurgeriesAndTreatmentInstitutions":
                            result = 0;
                            break;

                        // u28_library_reading_room,u29_library_freehand,u06_retail_store_no_cooling,
                        // u07_retail_store_with_cooling,u23_spectator_area,
                        // u24_foyer+u30_library_repository
                        case "u28_library_reading_room":
                        case "u29_library_freehand":
                        case "u06_retail_store_no_cooling":
                        case "u07_retail_store_with_cooling":

                        case "u23_spectator_area":
                        case "u24_foyer":
                        case "u30_library_repository":
                            result = 1;
                            break;

                        // u08_classroom_school,u10_bed_room
                        case "u08_classroom_school":
                        case "u10_bed_room":
                        case "u35_FitnessRoom":
                            result = 2;
                            break;

                        // u26_fair_congress,u09_auditorium,u25_stage
                        case "u26_fair_congress":
                        case "u09_auditorium":
                        case "u36_Laboratory":
                        case "u25_stage":
                            result = 3;
                            break;

                        // u11_hotel_room,u22_workshop_assembly_production
                        case "u11_hotel_room":
                        case "u22_workshop_assembly_production":
                        case "u22_2_CommercialAndIndustrialHall_MediumWork":
                        case "u12_canteen":
                        case "u22_1_CommercialAndIndustrialHall_RoughWork":
                        case "u22_2_CommercialAndIndustrialHall_FineWork":
                        case "u22_3_CommercialAndIndustrialHall_FineWork":
                            result = 4;
                            break;

                        // u27_exhibition_room_museum,
                        case "u27_exhibition_room_museum":
                            result = 5;
                            break;

                        // u21_computer_centre
                        case "u21_computer_centre":
                            // Only the computer-centre profile depends on the load flag: high load
                            // gives 6, otherwise 7.
                            if (pbServerRoomHighLoad) result = 6;
                            else result = 7;
                            break;

                        // u13_restaurant,u31_sports_hall
                        case "u13_restaurant":
                        case "u31_sports_hall":
                        case "u38_SpecialCare":
                        case "u14_kitchen_in_nonresidental_buildings":
                        case "u15_kitchen_prearrangement_storage":
                        case "u41_StorehousesAndLogisticsBuildings":
                        case "u39_CorridorsOfGeneralCareAreas":
                            result = 8;
                            break;
                        case "u32_parking_garage_private_office_use":
                            result = 0;
                            break;
                        // Unlisted IDs, including any profile absent from the case lists, share
                        // category 0 with the office group.
                        default:
                            result = 0;
                            break;
                    }// endswitch
                    return result;
                } // endmethod public float P7_Get_UserProfileCategoryForTable38_39
                                       
                
                /// <summary>
                /// 
                /// </summary>
                /// <param name="pstrProfileID"> Userprofilecategory </param>
                /// <param name="pbServerRoomHighLoad"> High server room load </param>
                /// <returns></returns>
                public short Get_UserProfileCategoryForTable39_2016(string strProfileID, bool pbServerRoomHighLoad)
                {
                    // The 2016 mapping has eight categories, 0 to 7. Compared with Table38_39,
                    // hotel rooms move into category 2, workshop, halls and canteen into 3, and
                    // bed rooms and stage into the final category 7.
                    short result = 0;
                    switch (strProfileID)
                    {
                        // u01_Single_Office, u02_office_small,u04_meeting_room,u05_counter_area
                        case "u01_Single_Office":
                        case "u02_office_small":
                        case "u04_meeting_room":
                        case "u05_counter_area":
                        case "u03_office_big":
                        case "u16_toilet_sanitary_facilities":
                        case "u17_miscellaneous_lounge":
                        case "u18_auxiliary_spaces":
                        case "u19_circulation_area":
                        case "u20_storage_plant_archive":
                        case "u37_ExaminationAndTreatmentRooms":
                        case "u40_DoctorsSurgeriesAndTreatmentInstitutions":
                            result = 0; // Single offices
                            break;

                        // u28_library_reading_room,u29_library_freehand,u06_retail_store_no_cooling,
                        // u07_retail_store_with_cooling,u23_spectator_area,
                        // u24_foyer+u30_library_repository
                        case "u28_library_reading_room":
                        case "u29_library_freehand":
                        case "u06_retail_store_no_cooling":
                        case "u07_retail_store_with_cooling":

                        case "u23_spectator_area":
                        case "u24_foyer":
                        case "u30_library_repository":
                            result = 1; // Retail store, restaurant, library free hand
                            break;

                        // u11_hotel_room,u08_classroom_school,u35_FitnessRoom
                        case "u11_hotel_room":
                        case "u08_classroom_school":
                        case "u35_FitnessRoom":
                            result = 2; // school, day care center
                            break;

                        // u26_fair_congress,u09_auditorium,u22_workshop_assembly_production,
                        case "u26_fair_congress":
                        case "u09_auditorium":
                        case "u36_Laboratory":
                        case "u22_workshop_assembly_production":
                        case "u22_2_CommercialAndIndustrialHall_MediumWork":
                        case "u12_canteen":
                        case "u22_1_CommercialAndIndustrialHall_RoughWork":
                        case "u22_2_CommercialAndIndustrialHall_FineWork":
                        case "u22_3_CommercialAndIndustrialHall_FineWork":
                            result = 3; // Event halls and sports halls
                            break;

                        // u27_exhibition_room_museum,
                        case "u27_exhibition_room_museum":
                            result = 4; // museum, exhibition
                            break;

                        // u21_computer_centre
                        case "u21_computer_centre":
                            // Here the computer-centre categories are 5 and 6 instead of 6 and 7,
                            // because this mapping has one category fewer before it.
                            if (pbServerRoomHighLoad) result = 5; // server room 15 °C / 20 °C
                            else result = 6; // IT rooms 26 °C / 27 °C,ems 14 °C
                            break;

                        // u13_restaurant,u31_sports_hall,u10_bed_room,u25_stage
                        case "u13_restaurant":
                        case "u25_stage":
                        case "u31_sports_hall":
                        case "u38_SpecialCare":
                        case "u14_kitchen_in_nonresidental_buildings":
                        case "u15_kitchen_prearrangement_storage":
                        case "u41_StorehousesAndLogisticsBuildings":
                        case "u39_CorridorsOfGeneralCareAreas":
                        case "u10_bed_room":
                            result = 7;
                            break;
                        case "u32_parking_garage_private_office_use":
                            result = 0;
                            break;
                        default:
                            result = 0;
                            break;
                    }// endswitch
                    return result;
                }// endmethod public float P7_Get_UserProfileCategoryForTable39_2016

                /// <summary>
                /// Decides the usertype for Part 18599-8 A3 to A8
                /// </summary>
                /// <param name="pstrProfileID"></param>
                /// <returns></returns>
                public short Get_UserProfileCategoryForA3_A19(string strProfileID)
                {
                    // Returns categories 3 to 19, never below 3. Get_PLV_AV_fR_AV_2011 subtracts 3
                    // to get an array index from 0 to 16. u19_circulation_area is not listed and
                    // reaches the default.
                    short result = 0;
                    switch (strProfileID)
                    {
                        // offices,Single offices,Multi person office,Meeting area,Counter area,Checkout area,Bank counter,Assembly area,Multicast studio
                        case "u01_Single_Office":
                        case "u02_office_small":
                        case "u04_meeting_room":
                        case "u05_counter_area":
                        case "u03_office_big":
                        case "u16_toilet_sanitary_facilities":
                        case "u17_miscellaneous_lounge":
                        case "u18_auxiliary_spaces":
                        case "u20_storage_plant_archive":
                        case "u40_DoctorsSurgeriesAndTreatmentInstitutions":
                            result = 3;
                            break;

                        // u28_library_reading_room,u29_library_freehand,u06_retail_store_no_cooling,
                        // u07_retail_store_with_cooling,u30_library_repository
                        case "u28_library_reading_room":
                        case "u29_library_freehand":
                        case "u06_retail_store_no_cooling":
                        case "u07_retail_store_with_cooling":
                        case "u30_library_repository":
                        case "u37_ExaminationAndTreatmentRooms":
                            result = 4;
                            break;

                        // u08_classroom_school
                        case "u08_classroom_school":
                            result = 5;
                            break;

                        // u26_fair_congress,u09_auditorium
                        case "u26_fair_congress":
                        case "u09_auditorium":
                            result = 6;
                            break;

                        // u10_bed_room,Corridors in general health care areas
                        case "u10_bed_room":
                        case "u38_SpecialCare":
                        case "u39_CorridorsOfGeneralCareAreas":
                            result = 7;
                            break;

                        // u11_hotel_room
                        case "u11_hotel_room":
                            result = 8;
                            break;

                        // Canteen
                        case "u12_canteen":
                            result = 9;
                            break;

                        // u13_restaurant
                        case "u13_restaurant":
                        case "u14_kitchen_in_nonresidental_buildings":
                        case "u15_kitchen_prearrangement_storage":
                            result = 10;
                            break;

                        // u21_computer_centre
                        case "u21_computer_centre":
                            result = 11;
                            break;

                        // Commercial and industrial halls + Production, manufacturing
                        case "u22_2_CommercialAndIndustrialHall_MediumWork":
                        case "u22_workshop_assembly_production":
                        case "u22_1_CommercialAndIndustrialHall_RoughWork":
                        case "u22_2_CommercialAndIndustrialHall_FineWork":
                        case "u22_3_CommercialAndIndustrialHall_FineWork":
                            result = 12;
                            break;

                        //Spectator area + Foyer+
                        case "u23_spectator_area":
                        case "u24_foyer":
                            result = 13;
                            break;

                        // Stage
                        case "u25_stage":
                            result = 14;
                            break;

                        // u27_exhibition_room_museum,
                        case "u27_exhibition_room_museum":
                            result = 15;
                            break;

                        // u31_sports_hall
                        case "u31_sports_hall":
                            result = 16;
                            break;

                        // u35_FitnessRoom
                        case "u35_FitnessRoom":
                            result = 17;
                            break;

                        // u36_Laboratory
                        case "u36_Laboratory":
                            result = 18;
                            break;

                        // Storagehouse
                        case "u41_StorehousesAndLogisticsBuildings":
                            result = 19;
                            break;

                        // Parking
                        case "u32_parking_garage_private_office_use":
                            result = 3;    // Parking uses the usercategory 3
                            break;
                        // Unknown and null IDs get 3, so after the subtraction in the caller they
                        // read index 0, the same row as the office profiles.
                        default:
                            result = 3;    // Single offices
                            break;
                    }// endswitch
                    return result;
                }// endmethod public float P7_Get_UserProfileCategoryForA3_A19

				/// <summary>
				/// Gets the specified reading, either "PLV_AV" from array "P7_TableA2_2018_PLV_AV" or "f_R_AV" from array "TableA17", for a certain reference circuit, chiller and heat emission system.
				/// </summary>
				/// <param name="pChiller">Chiller</param>
				/// <param name="pCompression">ChillerCompression</param>
				/// <param name="pSystemType">SystemType</param>
				/// <param name="pstrProfileID"></param>   
				/// <param name="pCircuitType">CircuitType</param>
				/// <param name="pHumidificationRequirement">P7_humidification_requirement_for_sensitive_emission</param>
				/// <param name="pTypeHeatRecovery">P7_type_of_heat_recovery</param>
				/// <param name="pPumpTypeForGeothermal">P7_ground_water_pump_type</param>
				/// <param name="pChillerWaterInlet">P7_water_inlet_temperature_for_PLV_AV</param>
				/// <param name="pChillerRecooling">P7_type_of_heat_rejection</param>
				/// <param name="pWhich">decides whether to read from array "PLV_AV" or from array "f_R_AV" in second dimension.</param>
				/// <returns></returns>
				public float Get_PLV_AV_fR_AV_2011(Chiller pChiller, ChillerCompression pCompression, SystemType pSystemType, string pstrProfileID, CircuitType pCircuitType, short pHumidificationRequirement, short pTypeHeatRecovery, short pPumpTypeForGeothermal, short pChillerWaterInlet, short pChillerRecooling, short pWhich)
				{
					// The profile category is shifted by 3 at each use below, giving indices from
					// 0 upwards. The circuit index and the system-type index come from the private
					// helpers, both of which fall back to 0.
					short j = Get_UserProfileCategoryForA3_A19( pstrProfileID );
					short i = GetCircuitIndex(pCircuitType, pHumidificationRequirement, pTypeHeatRecovery);
					short h = GetSystemTypeIndex( pSystemType );
					switch (pChiller)
					{
						case Chiller.CompressionChiller:
							switch (pCompression)
							{
								case ChillerCompression.WaterCooled:
									//Dimension from 0 to 3
									short k = (short)(GetWaterCooledColumnIndex(pChillerWaterInlet, pChillerRecooling) + pWhich);
									// Example: screw type _5 (h 4), plain cold water (i 0),
									// classroom profile (5 − 3 = 2) and k 3 read
									// m_Part7_PLV_AV_Water[4][0][2][3].
									return m_Data.m_Part7_PLV_AV_Water[h][i][j - 3][k];

								case ChillerCompression.AirCooled:
                                    if (pWhich == 1) return (float)0.0;
                                    // Air-cooled chillers have no second value, so pWhich 1
                                    // returns 0. Otherwise pChillerRecooling is used unmapped as
                                    // the last index.
                                    return m_Data.m_Part7_PLV_AV_Air[h][i][j - 3][pChillerRecooling];

								case ChillerCompression.RoomACSystem:
                                    if (pWhich == 1) return (float)0.0;
                                    // For room AC the circuit index is replaced by a profile test:
                                    // 0 for the computer-centre profile, 1 for every other
                                    // profile. The lookup is [that index][system-type index], with
                                    // no category level.
                                    i = (short)(pstrProfileID != "u21_computer_centre" ? 1 : 0);
                                    return m_Data.m_Part7_PLV_AV_AC[i][h];

								default:
									return 1.0f;
							}

						case Chiller.AbsorptionChiller:
                            // Absorption chillers use fixed values without touching m_Data: 0.95
                            // when pWhich is 0, and 0.65 for any other pWhich.
                            if (pWhich == 0) return 0.95f;
                            return 0.65f;

						case Chiller.GeothermalCoolingGroundWater:
						case Chiller.GeothermalCoolingGroundProbe:
                            // Both geothermal options share one table indexed [pump
                            // type][circuit][category − 3]; compression and inlet settings are
                            // ignored.
                            return m_Data.m_Part7_PLV_AV_Ground[pPumpTypeForGeothermal][i][j - 3];
						default:
							// Chiller kinds not listed, and unlisted compression kinds above,
							// return 1.0 instead of 0.
							return 1.0f;
					}
				}

                /// <summary>
                /// Electric cooling system power consupmtion that does not go for heat recovery
                /// </summary>
                /// <param name="pRefrigerantMedium"></param>
                /// <returns></returns>
                public float Get_p_el_C_therm(short pRefrigerantMedium)
                {
                    // A fixed mapping that needs no table: low temperature gives 15, low
                    // temperature continuous gives 40 and constant flow gives 0. Any other value
                    // falls back to 15, the same as low temperature.
                    switch (pRefrigerantMedium)
                    {
                        //low temperature, interrupted operation
                        case (int)P7_type_of_refrigerantcooling.LowTemperature:
                            return 15f;
                        
                        case (int)P7_type_of_refrigerantcooling.LowTemperatureContinuous:
                            return 40f;
                            
                        // constant flow operation
                        case (int)P7_type_of_refrigerantcooling.ConstantFlow:
                            return 0;
                        default:
                            return 15f;
                    }
                }//public float Get_p_el_C_therm

                /// <summary>
                /// Decides which values from first column and from second column to read in method Get_PLV_AV_fR_AV_2011.
                /// </summary>
                /// <param name="pChillerWaterInlet">P7_water_inlet_temperature_for_PLV_AV</param>
                /// <param name="pChillerRecooling">P7_type_of_heat_rejection</param>
                /// <returns>decides whether "PLV_AV" or "f_R_AV" in second dimension of array</returns>
                private short GetWaterCooledColumnIndex(short pChillerWaterInlet, short pChillerRecooling)
                {
                    // Both parts start at 0, so an unknown inlet or recooling value silently takes
                    // the constant or evaporative position instead of signalling an error.
                    short inlet = 0;
                    short recooling = 0;
                    switch (pChillerWaterInlet)
                    {
                        case (int)ChillerWaterInlet.Constant:
                            inlet = 0;
                            break;
                        case (int)ChillerWaterInlet.Variable:
                            inlet = 4;
                            break;
                    }
                    switch (pChillerRecooling)
                    {
                        case (int)ChillerRecooling.Evaporation:
                            recooling = 0;
                            break;
                        case (int)ChillerRecooling.Dry:
                            recooling = 2;
                            break;
                    }
                    // Returns 0, 2, 4 or 6. These are the same inlet and recooling offsets that
                    // GetPLVColumnIndex uses inside one block.
                    return (short)(inlet + recooling);
                }

                /// <summary>
                /// 
                /// </summary>
                /// <param name="pSystemType">SystemType</param>
                /// <returns></returns>
                private short GetSystemTypeIndex(SystemType pSystemType)
                {
                    // Collapses the water, air and room-AC families onto shared indices 0 to 7, so
                    // for example _1, _A, room _D and air screw with inverter _D all read index 0.
                    switch (pSystemType)
                    {
                        //DIN4.99beta
                        case SystemType.CompressionWaterScrollCompressorTwoStepSychronized_1:
                        case SystemType.CompressionAirScrollCompressorTwoStepSychronized_A:
                        case SystemType.RoomACSystemTwoStepSychronizedOneZone_D:
                        case SystemType.CompressionAirScrewCompressorWithInverter_D:
                            return 0;

                        //DIN4.99beta
                        case SystemType.CompressionWaterScrollCompressorMultistageOperation_2:
                        case SystemType.CompressionAirScrollCompressorMultistageOperation_B:
                        case SystemType.RoomACSystemTwoStepSychronizedMultiZone_E:
                        case SystemType.CompressionAirTurboCompressorWithInverter_E:
                            return 1;

                        //DIN4.99beta
                        case SystemType.CompressionWaterScrollCompressorCylinderCutoff_3:
                        case SystemType.CompressionAirScrewCompressor_C:
                        case SystemType.RoomACSystemContinousOneZone_F:
                        case SystemType.CompressionAirDigitalScrollCompressor_F:
                            return 2;

                        //DIN4.99beta
                        case SystemType.CompressionWaterScrollCompressorHotGasBypass_4:
                        case SystemType.RoomACSystemContinousMultiZone_G:
                            return 3;

                        //DIN4.99beta
                        case SystemType.CompressionWaterScrewCompressor_5:
                            return 4;

                        //DIN4.99beta
                        case SystemType.CompressionWaterTurboCompressor_6:
                            return 5;

                        //DIN4.99beta
                        case SystemType.CompressionWaterInverterControlledScrewCompressor_7:
                            return 6;

                        //DIN4.99beta
                        case SystemType.CompressionWaterInverterControlledTurboCompressor_8:
                            return 7;

                        //DIN4.99beta
                        case SystemType.AbsorptionWater_7:
                            // Absorption and any unlisted type share index 0 with the first group.
                            return 0;

                        default:
                            return 0;
                    }

                } //private short GetSystemTypeIndex( SystemType pSystemType )

                /// <summary>
                ///
                /// </summary>
                /// <param name="pCircuitType">CircuitType</param>
                /// <param name="pHumidificationRequirement">P7_humidification_requirement_for_sensitive_emission</param>
                /// <param name="pTypeHeatRecovery">P7_type_of_heat_recovery</param>
                /// <returns></returns>
                private short GetCircuitIndex(CircuitType pCircuitType, short pHumidificationRequirement, short pTypeHeatRecovery)
                {
                    // Same circuit variants 0 to 4 as in GetPLVRowIndex, but an unmatched
                    // combination returns 0, plain cold water, instead of making the whole index
                    // fall back.
                    switch (pCircuitType)
                    {
                        //DIN4.99beta
                        case CircuitType.ColdWater:
                            return 0;

                        //DIN4.99beta
                        case CircuitType.ColdWaterForAC:
                            switch (pHumidificationRequirement)
                            {
                                //DIN4.99beta
                                case (int)HumidificationRequirement.NoRequirements:
                                case (int)HumidificationRequirement.WithTolerance:
                                    switch (pTypeHeatRecovery)
                                    {
                                        //DIN4.99beta
                                        case (int)P7_type_heat_thermal_recovery.None:
                                            return 1;

                                        //DIN4.99beta
                                        case (int)P7_type_heat_thermal_recovery.Plates:
                                        case (int)P7_type_heat_thermal_recovery.Counter:
                                            return 2;
                                    }
                                    break;

                                //DIN4.99beta
                                case (int)HumidificationRequirement.NoTolerance:
                                    switch (pTypeHeatRecovery)
                                    {
                                        //DIN4.99beta
                                        case (int)P7_type_heat_thermal_recovery.None:
                                        case (int)P7_type_heat_thermal_recovery.Plates:
                                            return 3;

                                        //DIN4.99beta
                                        case (int)P7_type_heat_thermal_recovery.Counter:
                                            return 4;
                                    }
                                    break;
                            }
                            break;
                    }
                    
                    //DIN4.99beta
                    return 0;
                } // private short GetCircuitIndex

                ///Array 25 aus DIN V 18599-10
                /// <summary>
                /// 
                /// </summary>
                /// <param name="pstrUserProfile">user profile category</param>
                /// <param name="pCoolingType">P3_heating_profile_before_use_table34_table35</param>
                /// <returns></returns>
                public float Get_t_j_D5(string pstrUserProfile, short pCoolingType)
                {
                    // Maps 37 profile IDs to rows 0 to 36 of m_Part7_t_j, with the four hall
                    // variants sharing row 20. u19_circulation_area, unknown IDs and null keep n
                    // at 0 and read the u01_Single_Office row.
                    short n = 0;
                    switch (pstrUserProfile)
                    {
                        case "u01_Single_Office":
                            n = 0;
                            break;
                        case "u02_office_small":
                            n = 1;
                            break;
                        case "u03_office_big":
                            n = 2;
                            break;
                        case "u04_meeting_room":
                            n = 3;
                            break;
                        case "u05_counter_area":
                            n = 4;
                            break;
                        case "u06_retail_store_no_cooling":
                            n = 5;
                            break;
                        case "u07_retail_store_with_cooling":
                            n = 6;
                            break;
                        case "u08_classroom_school":
                            n = 7;
                            break;
                        case "u09_auditorium":
                            n = 8;
                            break;
                        case "u10_bed_room":
                            n = 9;
                            break;
                        case "u11_hotel_room":
                            n = 10;
                            break;
                        case "u12_canteen":
                            n = 11;
                            break;
                        case "u13_restaurant":
                            n = 12;
                            break;
                        case "u14_kitchen_in_nonresidental_buildings":
                            n = 13;
                            break;
                        case "u15_kitchen_prearrangement_storage":
                            n = 14;
                            break;
                        case "u16_toilet_sanitary_facilities":
                            n = 15;
                            break;
                        case "u17_miscellaneous_lounge":
                            n = 16;
                            break;
                        case "u18_auxiliary_spaces":
                            n = 17;
                            break;
                        case "u20_storage_plant_archive":
                            n = 18;
                            break;
                        case "u21_computer_centre":
                            n = 19;
                            break;
                        case "u22_1_CommercialAndIndustrialHall_RoughWork":
                        case "u22_2_CommercialAndIndustrialHall_FineWork":
                        case "u22_3_CommercialAndIndustrialHall_FineWork":
                        case "u22_2_CommercialAndIndustrialHall_MediumWork":
                            n = 20;
                            break;
                        case "u23_spectator_area":
                            n = 21;
                            break;
                        case "u24_foyer":
                            n = 22;
                            break;
                        case "u25_stage":
                            n = 23;
                            break;
                        case "u26_fair_congress":
                            n = 24;
                            break;
                        case "u27_exhibition_room_museum":
                            n = 25;
                            break;
                        case "u28_library_reading_room":
                            n = 26;
                            break;
                        case "u29_library_freehand":
                            n = 27;
                            break;
                        case "u30_library_repository":
                            n = 28;
                            break;
                        case "u31_sports_hall":
                            n = 29;
                            break;
                        case "u35_FitnessRoom":
                            n = 30;
                            break;
                        case "u36_Laboratory":
                            n = 31;
                            break;
                        case "u37_ExaminationAndTreatmentRooms":
                            n = 32;
                            break;
                        case "u38_SpecialCare":
                            n = 33;
                            break;
                        case "u39_CorridorsOfGeneralCareAreas":
                            n = 34;
                            break;
                        case "u40_DoctorsSurgeriesAndTreatmentInstitutions":
                            n = 35;
                            break;
                        case "u41_StorehousesAndLogisticsBuildings":
                            n = 36;
                            break;
                    }// endswitch
                    // pCoolingType selects the column with no range check.
                    return m_Data.m_Part7_t_j[n][pCoolingType];
                }

                ///Array 16 DIN18599-10-2018
                /// <summary>
                ///  Largest concurrent outdoor air flow per unit of floor area 
                /// </summary>
                /// <param name="pstrUserProfile">user profile category</param>
                /// <param name="p coolingType">P3_heating_profile_before_use_table34_table35</param>
                /// <returns></returns>
                public float Get_t_j_Table16_2018(string pstrUserProfile, short pCoolingType)
                {
                    // Uses the same profile-to-row mapping and reads the same m_Part7_t_j table as
                    // Get_t_j_D5, so both methods return identical values for identical arguments.
                    short n = 0;
                    switch (pstrUserProfile)
                    {
                        case "u01_Single_Office":
                            n = 0;
                            break;
                        case "u02_office_small":
                            n = 1;
                            break;
                        case "u03_office_big":
                            n = 2;
                            break;
                        case "u04_meeting_room":
                            n = 3;
                            break;
                        case "u05_counter_area":
                            n = 4;
                            break;
                        case "u06_retail_store_no_cooling":
                            n = 5;
                            break;
                        case "u07_retail_store_with_cooling":
                            n = 6;
                            break;
                        case "u08_classroom_school":
                            n = 7;
                            break;
                        case "u09_auditorium":
                            n = 8;
                            break;
                        case "u10_bed_room":
                            n = 9;
                            break;
                        case "u11_hotel_room":
                            n = 10;
                            break;
                        case "u12_canteen":
                            n = 11;
                            break;
                        case "u13_restaurant":
                            n = 12;
                            break;
                        case "u14_kitchen_in_nonresidental_buildings":
                            n = 13;
                            break;
                        case "u15_kitchen_prearrangement_storage":
                            n = 14;
                            break;
                        case "u16_toilet_sanitary_facilities":
                            n = 15;
                            break;
                        case "u17_miscellaneous_lounge":
                            n = 16;
                            break;
                        case "u18_auxiliary_spaces":
                            n = 17;
                            break;
                        case "u20_storage_plant_archive":
                            n = 18;
                            break;
                        case "u21_computer_centre":
                            n = 19;
                            break;
                        case "u22_1_CommercialAndIndustrialHall_RoughWork":
                        case "u22_2_CommercialAndIndustrialHall_FineWork":
                        case "u22_3_CommercialAndIndustrialHall_FineWork":
                        case "u22_2_CommercialAndIndustrialHall_MediumWork":
                            n = 20;
                            break;
                        case "u23_spectator_area":
                            n = 21;
                            break;
                        case "u24_foyer":
                            n = 22;
                            break;
                        case "u25_stage":
                            n = 23;
                            break;
                        case "u26_fair_congress":
                            n = 24;
                            break;
                        case "u27_exhibition_room_museum":
                            n = 25;
                            break;
                        case "u28_library_reading_room":
                            n = 26;
                            break;
                        case "u29_library_freehand":
                            n = 27;
                            break;
                        case "u30_library_repository":
                            n = 28;
                            break;
                        case "u31_sports_hall":
                            n = 29;
                            break;
                        case "u35_FitnessRoom":
                            n = 30;
                            break;
                        case "u36_Laboratory":
                            n = 31;
                            break;
                        case "u37_ExaminationAndTreatmentRooms":
                            n = 32;
                            break;
                        case "u38_SpecialCare":
                            n = 33;
                            break;
                        case "u39_CorridorsOfGeneralCareAreas":
                            n = 34;
                            break;
                        case "u40_DoctorsSurgeriesAndTreatmentInstitutions":
                            n = 35;
                            break;
                        case "u41_StorehousesAndLogisticsBuildings":
                            n = 36;
                            break;
                    }// endswitch
                    return m_Data.m_Part7_t_j[n][pCoolingType];
                }

                /// <summary>
                /// 
                /// </summary>
                /// <param name="ftheta_VL">Supply air temperature (default district: 14°C)</param>
                /// <returns></returns>
                public float Get_a0(float ftheta_VL)
                {
                    // ftheta_VL = 14: --> array position 0
                    // ftheta_VL = 20: --> array position 6

                    int iArrayPosition = (int)System.Math.Round(ftheta_VL, 0) - 14;
                    // Math.Round with zero digits rounds halves to the nearest even integer, so
                    // 16.5 gives 16 (position 2) while 15.5 gives 16 as well. The clamps keep the
                    // position between 0 and 6: 22 gives 8, capped to 6; 12 gives −2, raised to 0.
                    iArrayPosition = System.Math.Min(6, iArrayPosition);
                    iArrayPosition = System.Math.Max(0, iArrayPosition);
                    // Column 0 holds a0; Get_a1 applies the same position rules and reads column 1
                    // of the same row.
                    return m_Data.m_Part7_GroundCombinedChiller[iArrayPosition][0];
                }

                /// <summary>
                /// 
                /// </summary>
                /// <param name="ftheta_VL">Supply air temperature (default district: 14°C)</param>
                /// <returns></returns>
                public float Get_a1(float ftheta_VL)
                {
                    // ftheta_VL = 14: --> array position 0
                    // ftheta_VL = 20: --> array position 6

                    int iArrayPosition = (int)System.Math.Round(ftheta_VL, 0) - 14;
                    // Same rounding and clamping as Get_a0, so both coefficients always come from
                    // the same row.
                    iArrayPosition = System.Math.Min(6, iArrayPosition);
                    iArrayPosition = System.Math.Max(0, iArrayPosition);
                    return m_Data.m_Part7_GroundCombinedChiller[iArrayPosition][1];
                }

                /// <summary>
                /// A direct boolean lookup by emission type in the 2018 ventilation table; an index
                /// past its end throws instead of returning false.
                /// </summary>
                public bool EmissionHasVentilators(short sType)
                {
                    return m_Data.m_Part7_eta_c_ventilation_2018[sType];
                }
                #endregion
            }// endclass P7_CoolingMethodParameters
        }// endnamespace P7 to Parameters of DIN V 18599
    } // endof DIN18599MethodParameters
}// endof DIN18599DataModel Namespace
