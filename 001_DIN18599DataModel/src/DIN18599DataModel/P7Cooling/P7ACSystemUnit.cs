/*
 * Holds the input data, child components and cloning, deletion and binary serialization logic for
 * an air-conditioning system unit and for its water humidifier component. P7ACSystemUnit creates
 * three child objects (heat recovery, water moistener, steam moistener) eagerly, deep-copies them
 * when cloned, resets them along with itself and releases them on deletion. It finds the hot- and
 * cold-water circuits that serve it by scanning every circuit's emissions for its own object ID.
 * Serialization writes each field under a name key plus a format version number, and the
 * deserialization constructor reads only the keys that number says exist, keeping defaults or
 * derived values for the rest. P7ACWaterMoistener follows the same clone and serialize pattern
 * with a fixed set of keys.
 */
using static DIN18599DataModel.DIN18599Enumerations.P3Enums;
using DIN18599DataModel.LCA;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P3AirConditioning;
using DIN18599DataModel.P58HeatingDHWSystems;
using System;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P7Cooling
{
    /// <summary>
    /// Air conditioning system unit as encounterd typically in a lab or hospital unit [P7AC_System]
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P7ACSystemUnit : P7Unit, ISerializable, System.ICloneable
    {
        /// <summary>
        /// Returns a deep copy built by the copy constructor, typed as the shared base class so
        /// generic cloning code can duplicate the unit without knowing its concrete type.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P7ACSystemUnit(this);
        }
        /// <summary>
        /// Not copied by the copy constructor and not written by GetObjectData, so clones and
        /// deserialized units start with this reference null.
        /// </summary>
        private P3ResultsACUnit theP3ResultsForUnit;
        public P3ResultsACUnit P3ResultsForUnit { get { return theP3ResultsForUnit; } set { theP3ResultsForUnit = value; } }




        /// <summary>
        /// Null until assigned; deep-copied through CloneThis when cloning and read only from
        /// streams whose stored version is at least 49903.
        /// </summary>
        private P3ACAdditionalConfiguration theP3ACAdditionalConfiguration = null;
        public P3ACAdditionalConfiguration theACAdditionalConfiguration { get { return theP3ACAdditionalConfiguration; } set { theP3ACAdditionalConfiguration = value; } }
        #region ICloneable Members

        /// <summary>
        /// ICloneable entry point returning the same deep copy as CloneThis, boxed as object.
        /// </summary>
        public object Clone()
        {
            return CloneThis();
        }

        #endregion
        public P7ACSystemUnit CloneThis()
        {
            return new P7ACSystemUnit(this);
        }
        /// <summary>
        /// Written first into every stream by GetObjectData; the deserialization constructor
        /// compares the stored number against fixed thresholds to decide which keys to read, so any
        /// new serialized field needs a higher number here and a matching gate there.
        /// </summary>
        private int m_SerVersionP7ACSystemUnit = 49904; // 4.99.04
        /// <summary>
        /// Deep-copy constructor: the base part is copied first, then value fields are assigned,
        /// and each reference-type member (monthly values, child components, LCA data, additional
        /// configuration) is rebuilt through its own copy constructor or CloneThis so these members
        /// are not shared with the source. A null source returns right after the base call, leaving
        /// initializer defaults. Results are not copied: the clone gets a fresh ResultsEnergy from
        /// its initializer and a null P3ResultsForUnit.
        /// </summary>
        public P7ACSystemUnit(P7ACSystemUnit pExistingObject) : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_btheta_h_ac_Standard = pExistingObject.m_btheta_h_ac_Standard;
            // A null monthly value in the source leaves the clone's own newly initialised instance
            // in place instead of copying the null.
            if (pExistingObject.m_ftheta_h_ac_VL != null)
                m_ftheta_h_ac_VL = new P0MonthlyValue(pExistingObject.m_ftheta_h_ac_VL);
            if (pExistingObject.m_ftheta_h_ac_RL != null)
                m_ftheta_h_ac_RL = new P0MonthlyValue(pExistingObject.m_ftheta_h_ac_RL);
            m_bIntegratedFluidCirculationSystem = pExistingObject.m_bIntegratedFluidCirculationSystem;

            // A null child in the source, for example after OnDelete, leaves the clone with the
            // fresh default child from its field initializer rather than null.
            if (pExistingObject.m_HeatRecovery != null)
                m_HeatRecovery = new P7ACHeatRecovery(pExistingObject.m_HeatRecovery);
            if (pExistingObject.m_WaterMoistener != null)
                m_WaterMoistener = new P7ACWaterMoistener(pExistingObject.m_WaterMoistener);
            if (pExistingObject.m_SteamMoistener != null)
                m_SteamMoistener = new P7ACSteamMoistener(pExistingObject.m_SteamMoistener);

            m_enumTypeHumidification = pExistingObject.m_enumTypeHumidification;
            m_enumTypeHeatRecovery = pExistingObject.m_enumTypeHeatRecovery;
            m_fHeatRecoveryRate = pExistingObject.m_fHeatRecoveryRate;
            m_fdelta_p_ac_ABL = pExistingObject.m_fdelta_p_ac_ABL;
            m_fdelta_p_ac_ZUL = pExistingObject.m_fdelta_p_ac_ZUL;
            m_feta_ABL = pExistingObject.m_feta_ABL;
            m_feta_ZUL = pExistingObject.m_feta_ZUL;
            m_fdelta_p_const_ABL = pExistingObject.m_fdelta_p_const_ABL;
            m_fdelta_p_const_ZUL = pExistingObject.m_fdelta_p_const_ZUL;
            m_ftheta_ZUL_So_Design = pExistingObject.m_ftheta_ZUL_So_Design;
            m_ftheta_ZUL_Wi_Design = pExistingObject.m_ftheta_ZUL_Wi_Design;
            m_fP_sfp_ZUL = pExistingObject.m_fP_sfp_ZUL;
            m_fP_sfp_ABL = pExistingObject.m_fP_sfp_ABL;
            if (pExistingObject.m_theta_ZUL_setpoint != null)
                m_theta_ZUL_setpoint = new P0MonthlyValue(pExistingObject.m_theta_ZUL_setpoint);
            m_enumAlternativeCoolingProcesses = pExistingObject.m_enumAlternativeCoolingProcesses;
            m_bHasIndirectEvaporativeCooling = pExistingObject.m_bHasIndirectEvaporativeCooling;
            m_bHasExtendedPower13779_AdditionalMechanicalFilter = pExistingObject.m_bHasExtendedPower13779_AdditionalMechanicalFilter;
            m_bHasExtendedPower13779_HEPAFilter = pExistingObject.m_bHasExtendedPower13779_HEPAFilter;
            m_bHasExtendedPower13779_HEPAFilter_AlsoInExhaustAir = pExistingObject.m_bHasExtendedPower13779_HEPAFilter_AlsoInExhaustAir;
            m_bHasExtendedPower13779_GasFilter = pExistingObject.m_bHasExtendedPower13779_GasFilter;
            m_bHasExtendedPower13779_GasFilter_AlsoInExhaustAir = pExistingObject.m_bHasExtendedPower13779_GasFilter_AlsoInExhaustAir;
            m_bHasExtendedPower13779_HeatRecoveryClassH2orH1 = pExistingObject.m_bHasExtendedPower13779_HeatRecoveryClassH2orH1;
            m_bHasExtendedPower13779_HeatRecoveryClassH2orH1_AlsoInExhaustAir = pExistingObject.m_bHasExtendedPower13779_HeatRecoveryClassH2orH1_AlsoInExhaustAir;
            m_bHasExtendedPower13779_HighPerformanceChiller = pExistingObject.m_bHasExtendedPower13779_HighPerformanceChiller;
            m_bMechanicalVentilationSwitchedOffWhileNonOperatingTimes = pExistingObject.m_bMechanicalVentilationSwitchedOffWhileNonOperatingTimes;
            m_fVdot_mech_min_design = pExistingObject.m_fVdot_mech_min_design;
            m_fVdot_ABL = pExistingObject.m_fVdot_ABL;
            m_bHasConstantVolumeFlow = pExistingObject.m_bHasConstantVolumeFlow;

            // copy LCA data
            if (pExistingObject.theLCACalculationData != null)
                theLCACalculationData = pExistingObject.theLCACalculationData.CloneThis();
            if (pExistingObject.theACAdditionalConfiguration != null)
                theACAdditionalConfiguration = pExistingObject.theACAdditionalConfiguration.CloneThis();
        }

        /// <summary>
        /// Leaves the unit with field initializer defaults only: the three child components exist,
        /// but neither they nor the unit have a build owner assigned.
        /// </summary>
        public P7ACSystemUnit() { }

        /// <summary>
        /// Detaches the unit before removal: heat recovery and water moistener get their own
        /// OnDelete call, all three child references are cleared, and every unit–circuit relation
        /// recorded under this unit's strObjectID is removed from the building's interrelation
        /// table. Afterwards the child properties return null, which Reset and AddUp tolerate
        /// through their null checks.
        /// </summary>
        public void OnDelete()
        {
            // if not done here, objects found by parent parental search (e.g. in backup) will throw an exception
            if (m_HeatRecovery != null)
            {
                m_HeatRecovery.OnDelete();
                m_HeatRecovery = null;
            }
            if (m_WaterMoistener != null)
            {
                m_WaterMoistener.OnDelete();
                m_WaterMoistener = null;
            }
            if (m_SteamMoistener != null)
            {
                m_SteamMoistener = null;
            }
            // Relies on theBuildOwner having been set, for example by the internal constructor.
            theBuildOwner.UnitCircuitInterrelation.DeleteAllRelationsOfUnit(strObjectID);
        }
        /// <summary>
        /// Creates a unit attached to a building: ID and name are set, then the building becomes
        /// owner of the unit and of each of the three child components, which exist at this point
        /// only because their field initializers create them.
        /// </summary>
        internal P7ACSystemUnit(string pstrID, string pstrName, DIN18599Building pBuilding)
        {
            strObjectID = pstrID;
            strObjectName = pstrName;
            SetBuildOwnerTo(pBuilding);
            m_HeatRecovery.SetBuildOwnerTo(pBuilding);
            m_WaterMoistener.SetBuildOwnerTo(pBuilding);
            m_SteamMoistener.SetBuildOwnerTo(pBuilding);
        }

        /// <summary>
        /// Clears computed state before a new calculation: base state first, then the energy
        /// results, then each child that is still present.
        /// </summary>
        public void Reset()
        {
            base.Reset();
            ResultsEnergy.Reset();
            if (m_HeatRecovery != null) m_HeatRecovery.Reset();
            if (m_WaterMoistener != null) m_WaterMoistener.Reset();
            if (m_SteamMoistener != null) m_SteamMoistener.Reset();
        }

        /// <summary>
        /// Finishes monthly aggregation: both monthly temperature values compute their averages,
        /// and the heat recovery and water moistener children add up their own values; the steam
        /// moistener is not included. Unlike the children, the two monthly values are not
        /// null-checked, so they must be non-null when this runs.
        /// </summary>
        public void AddUp()
        {
            m_ftheta_h_ac_VL.AddUpAverage();
            m_ftheta_h_ac_RL.AddUpAverage();
            if (m_HeatRecovery != null) m_HeatRecovery.AddUp();
            if (m_WaterMoistener != null) m_WaterMoistener.AddUp();

        }

        /// <summary>
        /// Collects the hot-water AC circuits that serve this unit: every circuit in
        /// CircuitHeatWaterAC is scanned, and each emission whose strIDLink equals this unit's
        /// strObjectID causes the typed circuit to be fetched by circuit ID and added. Returns an
        /// empty array when nothing links to the unit; a circuit with two emissions linked to the
        /// unit is added twice, as results are not de-duplicated.
        /// </summary>
        public P5HeatWaterForACCircuit[] GetAllRelatedCircuitsHeatWaterForAC()
        {
            System.Collections.ArrayList CircuitsFound = new System.Collections.ArrayList();
            foreach (P58Circuit pCircuit in Building.CircuitHeatWaterAC.Values)
            {
                foreach (P58EmissionComponent pEmission in pCircuit.Emissions)
                {
                    if (pEmission.strIDLink == strObjectID)
                    {
                        // A null lookup result is skipped rather than added.
                        P5HeatWaterForACCircuit pFoundCircuit = Building.GetCircuitHeatWaterForAC(pCircuit.strObjectID);
                        if (pFoundCircuit != null)
                            CircuitsFound.Add(pFoundCircuit);

                    }
                }
            }
            // ToArray with the element type produces a strongly typed array; it would throw on an
            // element of another type, which the typed Add above rules out.
            return (P5HeatWaterForACCircuit[])CircuitsFound.ToArray(typeof(P5HeatWaterForACCircuit));
        }


        /// <summary>
        /// Same scan as the hot-water variant, over CircuitColdWaterAC and its cold-water emission
        /// components; returns an empty array when none match, and a circuit can appear more than
        /// once.
        /// </summary>
        public P7ColdWaterForACCircuit[] GetAllRelatedCircuitsColdWaterForAC()
        {
            System.Collections.ArrayList CircuitsFound = new System.Collections.ArrayList();
            foreach (P7Circuit pCircuit in Building.CircuitColdWaterAC.Values)
            {
                foreach (P7EmissionComponent pEmission in pCircuit.Emissions)
                {
                    if (pEmission.strIDLink == strObjectID)
                    {
                        P7ColdWaterForACCircuit pFoundCircuit = Building.GetCircuitColdWaterForAC(pCircuit.strObjectID);
                        if (pFoundCircuit != null)
                            CircuitsFound.Add(pFoundCircuit);
                    }
                }
            }
            return (P7ColdWaterForACCircuit[])CircuitsFound.ToArray(typeof(P7ColdWaterForACCircuit));
        }

        // public properties
        private bool m_btheta_h_ac_Standard = true;
        /// <summary>
        /// Defaults to true for new units; copied on clone and read from every stream without a
        /// version check.
        /// </summary>
        public bool btheta_h_ac_Standard { get { return m_btheta_h_ac_Standard; } set { m_btheta_h_ac_Standard = value; } }
        /// <summary>
        /// Monthly values averaged by AddUp; streams below version 10901 store them as plain float
        /// arrays instead of P0MonthlyValue objects.
        /// </summary>
        private P0MonthlyValue m_ftheta_h_ac_VL = new P0MonthlyValue();
        public P0MonthlyValue ftheta_h_ac_VL { get { return m_ftheta_h_ac_VL; } set { m_ftheta_h_ac_VL = value; } }

        private P0MonthlyValue m_ftheta_h_ac_RL = new P0MonthlyValue();
        public P0MonthlyValue ftheta_h_ac_RL { get { return m_ftheta_h_ac_RL; } set { m_ftheta_h_ac_RL = value; } }

        private bool m_bIntegratedFluidCirculationSystem;
        public bool bIntegratedFluidCirculationSystem { get { return m_bIntegratedFluidCirculationSystem; } set { m_bIntegratedFluidCirculationSystem = value; } }

        /// <summary>
        /// Excluded from serialization; because the serialization constructor still runs field
        /// initializers, a deserialized unit starts with a fresh, empty results object.
        /// </summary>
        [NonSerialized()]
        private P7ResultsEnergyAC m_ResultsEnergy = new P7ResultsEnergyAC();
        /// <summary>Energy results for this controller</summary>
        public P7ResultsEnergyAC ResultsEnergy { get { return m_ResultsEnergy; } set { m_ResultsEnergy = value; } }

        #region input data according to P3 (2019)

        /// <summary>
        /// Child components are created eagerly so a new unit has them at once; they are
        /// deep-copied on clone, reset with the unit and set to null by OnDelete.
        /// </summary>
        private P7ACHeatRecovery m_HeatRecovery = new P7ACHeatRecovery();
        public P7ACHeatRecovery HeatRecovery { get { return m_HeatRecovery; } set { m_HeatRecovery = value; } }

        private P7ACWaterMoistener m_WaterMoistener = new P7ACWaterMoistener();
        public P7ACWaterMoistener WaterMoistener { get { return m_WaterMoistener; } set { m_WaterMoistener = value; } }

        /// <summary>
        /// Unlike the other two children it takes part in Reset but not in AddUp, and OnDelete
        /// clears the reference without calling an OnDelete on it.
        /// </summary>
        private P7ACSteamMoistener m_SteamMoistener = new P7ACSteamMoistener();
        public P7ACSteamMoistener SteamMoistener { get { return m_SteamMoistener; } set { m_SteamMoistener = value; } }

        /// <summary>
        /// Stored as the enum; the short view below casts in both directions without range
        /// checking, so any Int16 code is accepted and kept unchanged. XmlIgnore limits XML output
        /// to the enum-typed enTypeHumidification.
        /// </summary>
        private HumidificationSystem m_enumTypeHumidification = HumidificationSystem.Steam;
        [System.Xml.Serialization.XmlIgnore]
        public short enumTypeHumidification { get { return (short)m_enumTypeHumidification; } set { m_enumTypeHumidification = (HumidificationSystem)value; } }
        public HumidificationSystem enTypeHumidification { get { return m_enumTypeHumidification; } set { m_enumTypeHumidification = value; } }

        /// <summary>
        /// Has no initializer, so new units start at enum value 0.
        /// </summary>
        private HeatRecovery m_enumTypeHeatRecovery;
        [System.Xml.Serialization.XmlIgnore]
        public short enumTypeHeatRecovery { get { return (short)m_enumTypeHeatRecovery; } set { m_enumTypeHeatRecovery = (HeatRecovery)value; } }
        public HeatRecovery enTypeHeatRecovery { get { return m_enumTypeHeatRecovery; } set { m_enumTypeHeatRecovery = value; } }
        /// <summary>
        /// Int16 codes of enumTypeHeatRecovery: Null is the unit without heat recovery.
        /// </summary>
        public static class EnumTypeHeatRecovery
        {
            /// <summary>
            /// A compile-time constant, so it can be compared with enumTypeHeatRecovery or used as
            /// a switch case label.
            /// </summary>
            public const short Null = (short)DIN18599Enumerations.P3Enums.HeatRecovery.NoHeatExchange;
        }

        /// <summary>
        /// Keeps 0 unless set or read from a stream of version 40199 or later.
        /// </summary>
        private float m_fHeatRecoveryRate;
        public float fHeatRecoveryRate { get { return m_fHeatRecoveryRate; } set { m_fHeatRecoveryRate = value; } }

        /// <summary>
        /// Constructed with 18; replaced wholesale on deserialization from version 40199 on and
        /// deep-copied on clone.
        /// </summary>
        private P0MonthlyValue m_theta_ZUL_setpoint = new P0MonthlyValue(18);
        public P0MonthlyValue theta_ZUL_setpoint { get { return m_theta_ZUL_setpoint; } set { m_theta_ZUL_setpoint = value; } }
        /// <summary>
        /// Delegates to SetConstantValues on the existing monthly object instead of assigning a new
        /// one, so references obtained earlier from theta_ZUL_setpoint stay valid.
        /// </summary>
        public void SetConstant_theta_ZUL_setpoint(float ptheta_ZUL_setpoint)
        {
            m_theta_ZUL_setpoint.SetConstantValues(ptheta_ZUL_setpoint);
        }

        /// <summary>
        /// The pressure and efficiency fields default to 0, the design temperature and fan-power
        /// fields below default to -1, and all of them are read as one group from streams of
        /// version 40199 or later; earlier streams leave these defaults.
        /// </summary>
        private float m_fdelta_p_ac_ABL;
        public float fdelta_p_ac_ABL { get { return m_fdelta_p_ac_ABL; } set { m_fdelta_p_ac_ABL = value; } }

        private float m_fdelta_p_ac_ZUL;
        public float fdelta_p_ac_ZUL { get { return m_fdelta_p_ac_ZUL; } set { m_fdelta_p_ac_ZUL = value; } }

        private float m_feta_ABL;
        public float feta_ABL { get { return m_feta_ABL; } set { m_feta_ABL = value; } }

        private float m_feta_ZUL;
        public float feta_ZUL { get { return m_feta_ZUL; } set { m_feta_ZUL = value; } }

        private float m_fdelta_p_const_ABL;
        public float fdelta_p_const_ABL { get { return m_fdelta_p_const_ABL; } set { m_fdelta_p_const_ABL = value; } }

        private float m_fdelta_p_const_ZUL;
        public float fdelta_p_const_ZUL { get { return m_fdelta_p_const_ZUL; } set { m_fdelta_p_const_ZUL = value; } }

        private float m_ftheta_ZUL_So_Design = -1;
        public float ftheta_ZUL_So_Design { get { return m_ftheta_ZUL_So_Design; } set { m_ftheta_ZUL_So_Design = value; } }

        private float m_ftheta_ZUL_Wi_Design = -1;
        public float ftheta_ZUL_Wi_Design { get { return m_ftheta_ZUL_Wi_Design; } set { m_ftheta_ZUL_Wi_Design = value; } }

        /// <summary>
        /// Serialized under keys ending in _ExistingBuilding, not the field name; the key strings
        /// in GetObjectData and the serialization constructor must stay identical or stored files
        /// will not load.
        /// </summary>
        private float m_fP_sfp_ZUL = -1;
        public float fP_sfp_ZUL { get { return m_fP_sfp_ZUL; } set { m_fP_sfp_ZUL = value; } }

        private float m_fP_sfp_ABL = -1;
        public float fP_sfp_ABL { get { return m_fP_sfp_ABL; } set { m_fP_sfp_ABL = value; } }

        private bool m_bHasIndirectEvaporativeCooling;
        public bool bHasIndirectEvaporativeCooling { get { return m_bHasIndirectEvaporativeCooling; } set { m_bHasIndirectEvaporativeCooling = value; } }

        /// <summary>
        /// Both the short and the enum view are public read/write without XmlIgnore, so an
        /// XmlSerializer would emit both; they share one backing field.
        /// </summary>
        private AlternativeCoolingProcesses m_enumAlternativeCoolingProcesses = AlternativeCoolingProcesses.ConventionalChiller;
        public short enumAlternativeCoolingProcesses { get { return (short)m_enumAlternativeCoolingProcesses; } set { m_enumAlternativeCoolingProcesses = (AlternativeCoolingProcesses)value; } }
        public AlternativeCoolingProcesses enAlternativeCoolingProcesses { get { return m_enumAlternativeCoolingProcesses; } set { m_enumAlternativeCoolingProcesses = value; } }

        /// <summary>
        /// The extended-power flags default to false; the five base flags are read from streams of
        /// version 40199 on, the three AlsoInExhaustAir variants only from 49904 on and otherwise
        /// copied from their base flag.
        /// </summary>
        private bool m_bHasExtendedPower13779_AdditionalMechanicalFilter = false;
        public bool bHasExtendedPower13779_AdditionalMechanicalFilter { get { return m_bHasExtendedPower13779_AdditionalMechanicalFilter; } set { m_bHasExtendedPower13779_AdditionalMechanicalFilter = value; } }

        private bool m_bHasExtendedPower13779_HEPAFilter = false;
        public bool bHasExtendedPower13779_HEPAFilter { get { return m_bHasExtendedPower13779_HEPAFilter; } set { m_bHasExtendedPower13779_HEPAFilter = value; } }

        private bool m_bHasExtendedPower13779_HEPAFilter_AlsoInExhaustAir = false;
        public bool bHasExtendedPower13779_HEPAFilter_AlsoInExhaustAir { get { return m_bHasExtendedPower13779_HEPAFilter_AlsoInExhaustAir; } set { m_bHasExtendedPower13779_HEPAFilter_AlsoInExhaustAir = value; } }

        private bool m_bHasExtendedPower13779_GasFilter = false;
        public bool bHasExtendedPower13779_GasFilter { get { return m_bHasExtendedPower13779_GasFilter; } set { m_bHasExtendedPower13779_GasFilter = value; } }

        private bool m_bHasExtendedPower13779_GasFilter_AlsoInExhaustAir = false;
        public bool bHasExtendedPower13779_GasFilter_AlsoInExhaustAir { get { return m_bHasExtendedPower13779_GasFilter_AlsoInExhaustAir; } set { m_bHasExtendedPower13779_GasFilter_AlsoInExhaustAir = value; } }

        private bool m_bHasExtendedPower13779_HeatRecoveryClassH2orH1 = false;
        public bool bHasExtendedPower13779_HeatRecoveryClassH2orH1 { get { return m_bHasExtendedPower13779_HeatRecoveryClassH2orH1; } set { m_bHasExtendedPower13779_HeatRecoveryClassH2orH1 = value; } }

        private bool m_bHasExtendedPower13779_HeatRecoveryClassH2orH1_AlsoInExhaustAir = false;
        public bool bHasExtendedPower13779_HeatRecoveryClassH2orH1_AlsoInExhaustAir { get { return m_bHasExtendedPower13779_HeatRecoveryClassH2orH1_AlsoInExhaustAir; } set { m_bHasExtendedPower13779_HeatRecoveryClassH2orH1_AlsoInExhaustAir = value; } }

        private bool m_bHasExtendedPower13779_HighPerformanceChiller = false;
        public bool bHasExtendedPower13779_HighPerformanceChiller { get { return m_bHasExtendedPower13779_HighPerformanceChiller; } set { m_bHasExtendedPower13779_HighPerformanceChiller = value; } }
        /// <summary>
        /// Defaults to true and is read only from streams of version 40301 on.
        /// </summary>
        private bool m_bMechanicalVentilationSwitchedOffWhileNonOperatingTimes = true;
        public bool bMechanicalVentilationSwitchedOffWhileNonOperatingTimes { get { return m_bMechanicalVentilationSwitchedOffWhileNonOperatingTimes; } set { m_bMechanicalVentilationSwitchedOffWhileNonOperatingTimes = value; } }

        /// <summary>
        /// Both design airflows default to -1 and are read only from streams of version 40302 on.
        /// </summary>
        private float m_fVdot_mech_min_design = -1;
        public float fVdot_mech_min_design { get { return m_fVdot_mech_min_design; } set { m_fVdot_mech_min_design = value; } }

        private float m_fVdot_ABL = -1f;
        /// <summary>
        /// Design external airflow of the plant, (m³/h)
        /// </summary>
        public float fVdot_ABL { get { return m_fVdot_ABL; } set { m_fVdot_ABL = value; } }

        /// <summary>
        /// Defaults to true and is read only from streams of version 40304 on.
        /// </summary>
        private bool m_bHasConstantVolumeFlow = true;
        public bool bHasConstantVolumeFlow { get { return m_bHasConstantVolumeFlow; } set { m_bHasConstantVolumeFlow = value; } }



        #endregion

        /// <summary>
        /// Null unless assigned; deep-copied through CloneThis and read only from streams of
        /// version 49902 on.
        /// </summary>
        private LCACalculationData m_theLCACalculationData;
        public LCACalculationData theLCACalculationData { get { return m_theLCACalculationData; } set { m_theLCACalculationData = value; } }

        #region Serialization
        /// <summary>
        /// Deserialization constructor: the base part is restored first, then the version number
        /// stored by GetObjectData decides which keys exist. SerializationInfo throws when a
        /// requested key is absent, so each later field sits behind a version check and unread
        /// fields keep their initializer defaults. Example: a stream stored with 40301 reads the
        /// 40199 and 40301 blocks, leaves both airflows at -1, bHasConstantVolumeFlow true, LCA
        /// data and additional configuration null, and copies the three AlsoInExhaustAir flags from
        /// their base flags.
        /// </summary>
        protected P7ACSystemUnit(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            Int32 iSerVersion = info.GetInt32("m_SerVersionP7ACSystemUnit");

            m_btheta_h_ac_Standard = info.GetBoolean("m_btheta_h_ac_Standard");
            m_bIntegratedFluidCirculationSystem = info.GetBoolean("m_bIntegratedFluidCirculationSystem");

            // The children are read without a version check and may come back null;
            // SetValuesAfterDeserialization replaces any null with a new instance.
            m_HeatRecovery = (P7ACHeatRecovery)info.GetValue("m_HeatRecovery", typeof(P7ACHeatRecovery));
            m_WaterMoistener = (P7ACWaterMoistener)info.GetValue("m_WaterMoistener", typeof(P7ACWaterMoistener));
            m_SteamMoistener = (P7ACSteamMoistener)info.GetValue("m_SteamMoistener", typeof(P7ACSteamMoistener));

            // Streams below 10901 hold the two monthly temperatures as float arrays, copied month
            // by month into the P0MonthlyValue objects the field initializers already created;
            // each array must have at least 12 elements or the loop throws.
            if (iSerVersion < 10901)
            {
                float[] apftheta_h_ac_VL = (float[])info.GetValue("m_ftheta_h_ac_VL", typeof(float[]));
                float[] apftheta_h_ac_RL = (float[])info.GetValue("m_ftheta_h_ac_RL", typeof(float[]));
                for (short iMonth = 0; iMonth < 12; iMonth++)
                {
                    m_ftheta_h_ac_VL[iMonth] = apftheta_h_ac_VL[iMonth];
                    m_ftheta_h_ac_RL[iMonth] = apftheta_h_ac_RL[iMonth];
                }
            }
            else
            {
                m_ftheta_h_ac_VL = (P0MonthlyValue)info.GetValue("m_ftheta_h_ac_VL", typeof(P0MonthlyValue));
                m_ftheta_h_ac_RL = (P0MonthlyValue)info.GetValue("m_ftheta_h_ac_RL", typeof(P0MonthlyValue));
            }
            // Reads the whole input block at once; for streams below 40199 every field in it keeps
            // its initializer value, e.g. humidification type Steam, supply setpoint 18,
            // conventional chiller, and -1 for the design temperatures and fan-power values.
            if (iSerVersion >= 40199)
            {
                m_enumTypeHumidification = (HumidificationSystem)info.GetValue("m_enumTypeHumidification", typeof(HumidificationSystem));
                m_enumTypeHeatRecovery = (HeatRecovery)info.GetValue("m_enumTypeHeatRecovery", typeof(HeatRecovery));
                m_fHeatRecoveryRate = info.GetSingle("m_fHeatRecoveryRate");
                m_fdelta_p_ac_ABL = info.GetSingle("m_fdelta_p_ac_ABL");
                m_fdelta_p_ac_ZUL = info.GetSingle("m_fdelta_p_ac_ZUL");
                m_feta_ABL = info.GetSingle("m_feta_ABL");
                m_feta_ZUL = info.GetSingle("m_feta_ZUL");
                m_fdelta_p_const_ABL = info.GetSingle("m_fdelta_p_const_ABL");
                m_fdelta_p_const_ZUL = info.GetSingle("m_fdelta_p_const_ZUL");
                m_ftheta_ZUL_So_Design = info.GetSingle("m_ftheta_ZUL_So_Design");
                m_ftheta_ZUL_Wi_Design = info.GetSingle("m_ftheta_ZUL_Wi_Design");
                m_fP_sfp_ZUL = info.GetSingle("m_fP_sfp_ZUL_ExistingBuilding");
                m_fP_sfp_ABL = info.GetSingle("m_fP_sfp_ABL_ExistingBuilding");
                m_theta_ZUL_setpoint = (P0MonthlyValue)info.GetValue("m_theta_ZUL_setpoint", typeof(P0MonthlyValue));

                m_enumAlternativeCoolingProcesses = (AlternativeCoolingProcesses)info.GetValue("m_enumAlternativeCoolingProcesses", typeof(AlternativeCoolingProcesses));
                m_bHasIndirectEvaporativeCooling = info.GetBoolean("m_bHasIndirectEvaporativeCooling");
                m_bHasExtendedPower13779_AdditionalMechanicalFilter = info.GetBoolean("m_bHasExtendedPower13779_AdditionalMechanicalFilter");
                m_bHasExtendedPower13779_HEPAFilter = info.GetBoolean("m_bHasExtendedPower13779_HEPAFilter");
                m_bHasExtendedPower13779_GasFilter = info.GetBoolean("m_bHasExtendedPower13779_GasFilter");
                m_bHasExtendedPower13779_HeatRecoveryClassH2orH1 = info.GetBoolean("m_bHasExtendedPower13779_HeatRecoveryClassH2orH1");
                m_bHasExtendedPower13779_HighPerformanceChiller = info.GetBoolean("m_bHasExtendedPower13779_HighPerformanceChiller");

            }
            if (iSerVersion >= 40301)
            {
                m_bMechanicalVentilationSwitchedOffWhileNonOperatingTimes = info.GetBoolean("m_bMechanicalVentilationSwitchedOffWhileNonOperatingTimes");
            }
            if (iSerVersion >= 40302)
            {
                m_fVdot_mech_min_design = info.GetSingle("m_fVdot_mech_min_design");
                m_fVdot_ABL = info.GetSingle("m_fVdot_ABL");
            }
            if (iSerVersion >= 40304)
            {
                m_bHasConstantVolumeFlow = info.GetBoolean("m_bHasConstantVolumeFlow");
            }
            if (iSerVersion >= 49902)
            {
                theLCACalculationData = (LCACalculationData)info.GetValue("theLCACalculationData", typeof(LCACalculationData));
            }
            if (iSerVersion >= 49903)
            {
                theACAdditionalConfiguration = (P3ACAdditionalConfiguration)info.GetValue("theACAdditionalConfiguration", typeof(P3ACAdditionalConfiguration));
            }
            // From stored version 49904 the exhaust-air flags are read directly; for lower
            // versions each one is set equal to its base flag, which the 40199 block has already
            // loaded, so this step must stay after that block.
            if (iSerVersion >= 49904)
            {
                // new in iSerVersionP7ACSystemUnit 49904
                m_bHasExtendedPower13779_HEPAFilter_AlsoInExhaustAir = info.GetBoolean("m_bHasExtendedPower13779_HEPAFilter_AlsoInExhaustAir");
                m_bHasExtendedPower13779_GasFilter_AlsoInExhaustAir = info.GetBoolean("m_bHasExtendedPower13779_GasFilter_AlsoInExhaustAir");
                m_bHasExtendedPower13779_HeatRecoveryClassH2orH1_AlsoInExhaustAir = info.GetBoolean("m_bHasExtendedPower13779_HeatRecoveryClassH2orH1_AlsoInExhaustAir");
            }
            else
            {
                m_bHasExtendedPower13779_HEPAFilter_AlsoInExhaustAir = m_bHasExtendedPower13779_HEPAFilter;
                m_bHasExtendedPower13779_GasFilter_AlsoInExhaustAir = m_bHasExtendedPower13779_GasFilter;
                m_bHasExtendedPower13779_HeatRecoveryClassH2orH1_AlsoInExhaustAir = m_bHasExtendedPower13779_HeatRecoveryClassH2orH1;
            }
        }

        /// <summary>
        /// Runs after the whole object graph has been deserialized. Any child still null is
        /// replaced by a new default instance owned by the unit's build owner, so code using
        /// HeatRecovery, WaterMoistener or SteamMoistener gets a non-null object after loading.
        /// </summary>
        [OnDeserialized()]
        internal void SetValuesAfterDeserialization(StreamingContext context)
        {
            // every version check is done at the parent object - here, we check if it should be null, only - compatibility issue
            if (m_HeatRecovery == null)
            {
                m_HeatRecovery = new P7ACHeatRecovery();
                m_HeatRecovery.SetBuildOwnerTo(theBuildOwner);
            }
            if (m_WaterMoistener == null)
            {
                m_WaterMoistener = new P7ACWaterMoistener();
                m_WaterMoistener.SetBuildOwnerTo(theBuildOwner);
            }
            if (m_SteamMoistener == null)
            {
                m_SteamMoistener = new P7ACSteamMoistener();
                m_SteamMoistener.SetBuildOwnerTo(theBuildOwner);
            }
        }
        /// <summary>
        /// Writes the version number, then the base data, then each field under a fixed key;
        /// SerializationInfo is keyed by name, so write order need not match read order, but every
        /// key must match what the serialization constructor reads. Null LCA data or additional
        /// configuration is stored as null and read back as null.
        /// </summary>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP7ACSystemUnit", m_SerVersionP7ACSystemUnit);
            base.GetObjectData(info, context);

            info.AddValue("m_btheta_h_ac_Standard", m_btheta_h_ac_Standard);
            // Always written as P0MonthlyValue objects, so streams produced here take the
            // non-array branch on reading.
            info.AddValue("m_ftheta_h_ac_VL", m_ftheta_h_ac_VL);
            info.AddValue("m_ftheta_h_ac_RL", m_ftheta_h_ac_RL);
            info.AddValue("m_bIntegratedFluidCirculationSystem", m_bIntegratedFluidCirculationSystem);

            info.AddValue("m_HeatRecovery", m_HeatRecovery);
            info.AddValue("m_WaterMoistener", m_WaterMoistener);
            info.AddValue("m_SteamMoistener", m_SteamMoistener);
            info.AddValue("m_enumTypeHumidification", m_enumTypeHumidification);
            info.AddValue("m_enumTypeHeatRecovery", m_enumTypeHeatRecovery);
            info.AddValue("m_fHeatRecoveryRate", m_fHeatRecoveryRate);
            info.AddValue("m_fdelta_p_ac_ABL", m_fdelta_p_ac_ABL);
            info.AddValue("m_fdelta_p_ac_ZUL", m_fdelta_p_ac_ZUL);
            info.AddValue("m_feta_ABL", m_feta_ABL);
            info.AddValue("m_feta_ZUL", m_feta_ZUL);
            info.AddValue("m_fdelta_p_const_ABL", m_fdelta_p_const_ABL);
            info.AddValue("m_fdelta_p_const_ZUL", m_fdelta_p_const_ZUL);
            info.AddValue("m_ftheta_ZUL_So_Design", m_ftheta_ZUL_So_Design);
            info.AddValue("m_ftheta_ZUL_Wi_Design", m_ftheta_ZUL_Wi_Design);
            info.AddValue("m_fP_sfp_ZUL_ExistingBuilding", m_fP_sfp_ZUL);
            info.AddValue("m_fP_sfp_ABL_ExistingBuilding", m_fP_sfp_ABL);
            info.AddValue("m_theta_ZUL_setpoint", m_theta_ZUL_setpoint);

            info.AddValue("m_enumAlternativeCoolingProcesses", m_enumAlternativeCoolingProcesses);
            info.AddValue("m_bHasIndirectEvaporativeCooling", m_bHasIndirectEvaporativeCooling);
            info.AddValue("m_bHasExtendedPower13779_AdditionalMechanicalFilter", m_bHasExtendedPower13779_AdditionalMechanicalFilter);
            info.AddValue("m_bHasExtendedPower13779_HEPAFilter", m_bHasExtendedPower13779_HEPAFilter);
            info.AddValue("m_bHasExtendedPower13779_GasFilter", m_bHasExtendedPower13779_GasFilter);
            info.AddValue("m_bHasExtendedPower13779_HeatRecoveryClassH2orH1", m_bHasExtendedPower13779_HeatRecoveryClassH2orH1);
            info.AddValue("m_bHasExtendedPower13779_HighPerformanceChiller", m_bHasExtendedPower13779_HighPerformanceChiller);
            info.AddValue("m_bMechanicalVentilationSwitchedOffWhileNonOperatingTimes", m_bMechanicalVentilationSwitchedOffWhileNonOperatingTimes);
            info.AddValue("m_fVdot_mech_min_design", m_fVdot_mech_min_design);
            info.AddValue("m_fVdot_ABL", m_fVdot_ABL);
            info.AddValue("m_bHasConstantVolumeFlow", m_bHasConstantVolumeFlow);

            info.AddValue("theLCACalculationData", theLCACalculationData);
            info.AddValue("theACAdditionalConfiguration", theACAdditionalConfiguration);
            info.AddValue("m_bHasExtendedPower13779_HEPAFilter_AlsoInExhaustAir", m_bHasExtendedPower13779_HEPAFilter_AlsoInExhaustAir);
            info.AddValue("m_bHasExtendedPower13779_GasFilter_AlsoInExhaustAir", m_bHasExtendedPower13779_GasFilter_AlsoInExhaustAir);
            info.AddValue("m_bHasExtendedPower13779_HeatRecoveryClassH2orH1_AlsoInExhaustAir", m_bHasExtendedPower13779_HeatRecoveryClassH2orH1_AlsoInExhaustAir);
        }
        #endregion
    }

    /// <summary>[P7AC_WaterMoist]</summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P7ACWaterMoistener : P7DistributionWithPump, ISerializable, System.ICloneable
    {
        /// <summary>
        /// Deep copy via the copy constructor, returned as the shared base type for generic
        /// cloning.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P7ACWaterMoistener(this);
        }

        #region ICloneable Members

        public object Clone()
        {
            return CloneThis();
        }

        #endregion

        /// <summary>
        /// Written by GetObjectData but never read back; the serialization constructor just assigns
        /// the same constant.
        /// </summary>
        private int m_SerVersionP7ACWaterMoistener = 10702; // 1.07.02
        /// <summary>
        /// Copies the base part, then all eight fields, including the computed fP_el_mh and ff_mh;
        /// a null source leaves field defaults.
        /// </summary>
        public P7ACWaterMoistener(P7ACWaterMoistener pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_enumTypeWaterMoistener = pExistingObject.m_enumTypeWaterMoistener;
            m_enumTypeControl = pExistingObject.m_enumTypeControl;
            m_enumSetpointMoisture = pExistingObject.m_enumSetpointMoisture;
            m_ftheta_VL = pExistingObject.m_ftheta_VL;
            m_ftheta_RL = pExistingObject.m_ftheta_RL;
            m_fVAussenluft = pExistingObject.m_fVAussenluft;
            m_fP_el_mh = pExistingObject.m_fP_el_mh;
            m_ff_mh = pExistingObject.m_ff_mh;
        }

        public P7ACWaterMoistener CloneThis()
        {
            return new P7ACWaterMoistener(this);
        }
        /// <summary>
        /// Leaves every field at zero, unlike the internal constructor, which also applies
        /// InitValue.
        /// </summary>
        public P7ACWaterMoistener() { }
        /// <summary>
        /// Builds a moistener tied to a building and applies InitValue, giving type, control and
        /// setpoint code 0 and temperatures 16 and 18.
        /// </summary>
        internal P7ACWaterMoistener(string pstrID, string pstrName, DIN18599Building pBuilding)
        {
            strObjectID = pstrID;
            strObjectName = pstrName;
            SetBuildOwnerTo(pBuilding);
            InitValue();
        }
        private void InitValue()
        {
            m_enumTypeWaterMoistener = 0;
            m_enumTypeControl = 0; // n.z.
            m_enumSetpointMoisture = 0;
            m_ftheta_VL = 16;
            m_ftheta_RL = 18;
        }
        /// <summary>
        /// Clears base state, zeroes the two computed values and resets the heat energy results
        /// from the base class, leaving the input fields unchanged.
        /// </summary>
        public void Reset()
        {
            base.Reset();
            m_fP_el_mh = 0;
            m_ff_mh = 0;
            ResultsEnergyHeat.Reset();
        }
        private short m_enumTypeWaterMoistener;
        public short enumTypeWaterMoistener { get { return m_enumTypeWaterMoistener; } set { m_enumTypeWaterMoistener = value; } }
        private short m_enumTypeControl;
        public short enumTypeControl { get { return m_enumTypeControl; } set { m_enumTypeControl = value; } }
        private short m_enumSetpointMoisture;
        public short enumSetpointMoisture { get { return m_enumSetpointMoisture; } set { m_enumSetpointMoisture = value; } }
        private float m_ftheta_VL;
        public float ftheta_VL { get { return m_ftheta_VL; } set { m_ftheta_VL = value; } }
        private float m_ftheta_RL;
        public float ftheta_RL { get { return m_ftheta_RL; } set { m_ftheta_RL = value; } }
        private float m_fVAussenluft;
        public float fVAussenluft { get { return m_fVAussenluft; } set { m_fVAussenluft = value; } }

        /// <summary>
        /// Computed values, zeroed by Reset, that are still copied and serialized together with the
        /// inputs.
        /// </summary>
        private float m_fP_el_mh;
        public float fP_el_mh { get { return m_fP_el_mh; } set { m_fP_el_mh = value; } }
        private float m_ff_mh;
        public float ff_mh { get { return m_ff_mh; } set { m_ff_mh = value; } }

        #region Serialization

        /// <summary>
        /// Reads every key without a version check, so a stream lacking any of these names fails to
        /// load.
        /// </summary>
        protected P7ACWaterMoistener(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_enumTypeWaterMoistener = info.GetInt16("m_enumTypeWaterMoistener");
            m_enumTypeControl = info.GetInt16("m_enumTypeControl");
            m_enumSetpointMoisture = info.GetInt16("m_enumSetpointMoisture");
            m_ftheta_VL = info.GetSingle("m_ftheta_VL");
            m_ftheta_RL = info.GetSingle("m_ftheta_RL");
            m_fVAussenluft = info.GetSingle("m_fVAussenluft");
            m_fP_el_mh = info.GetSingle("m_fP_el_mh");
            m_ff_mh = info.GetSingle("m_ff_mh");
            m_SerVersionP7ACWaterMoistener = 10702;
        }

        /// <summary>
        /// Writes the version, the base data and all eight fields; the key names must match those
        /// read in the serialization constructor.
        /// </summary>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP7ACWaterMoistener", m_SerVersionP7ACWaterMoistener);
            base.GetObjectData(info, context);
            info.AddValue("m_enumTypeWaterMoistener", m_enumTypeWaterMoistener);
            info.AddValue("m_enumTypeControl", m_enumTypeControl);
            info.AddValue("m_enumSetpointMoisture", m_enumSetpointMoisture);
            info.AddValue("m_ftheta_VL", m_ftheta_VL);
            info.AddValue("m_ftheta_RL", m_ftheta_RL);
            info.AddValue("m_fVAussenluft", m_fVAussenluft);
            info.AddValue("m_fP_el_mh", m_fP_el_mh);
            info.AddValue("m_ff_mh", m_ff_mh);
        }
        #endregion
    }
}
