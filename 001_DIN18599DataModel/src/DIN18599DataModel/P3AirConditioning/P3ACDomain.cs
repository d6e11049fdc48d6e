/*
 * Holds the mechanical ventilation and air conditioning settings of a zone and copies, clones and
 * saves them. The copy constructor takes over every setting and builds a new P3PartLoadVolumeFlow
 * for each part-load case, so a copy never shares cases with its source. The results object is
 * marked NonSerialized and is left out of the copy constructor, so every copy and every loaded
 * domain starts with a newly created one. GetObjectData and the deserializing constructor must use
 * the same keys, one per saved field.
 */
using System;
using System.Collections;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using AirConditioning = DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning;
using MechanicalVentilationInZone = DIN18599DataModel.DIN18599Enumerations.P2Enums.MechanicalVentilationInZone;
using VolumeFlow = DIN18599DataModel.DIN18599Enumerations.P2Enums.VolumeFlow;

namespace DIN18599DataModel.P3AirConditioning
{
    /// <summary>
    /// Mechanical ventilation and air conditioning of a non-residential zone (DIN V 18599-3): the
    /// kind of air conditioning and of mechanical ventilation, the design volume flows, the
    /// part-load cases and whether higher air volume flows cover the cooling demand. The functions
    /// found for a calculation are kept in ResultsParameterMechanicalVentilation (not saved).
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P3ACDomain : P0BaseClass, ISerializable, ICloneable
    {
        /// <summary>
        /// Virtual deep clone: a call through a P0BaseClass reference reaches this override and
        /// returns a full P3ACDomain built by the copy constructor.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P3ACDomain(this);
        }

        /// <summary>
        /// Hides the base Clone instead of overriding it, so a call through a base-class variable
        /// does not reach it; ICloneable reaches it because the class lists that interface again.
        /// </summary>
        public new object Clone()
        {
            return CloneThis();
        }

        public new P3ACDomain CloneThis()
        {
            return new P3ACDomain(this);
        }

        /// <summary>
        /// Written as the first value of every save, ahead of the base class data.
        /// </summary>
        private int m_SerVersionP3ACDomain = 10702;

        private AirConditioning m_enAirConditioning;
        private MechanicalVentilationInZone m_enMechanicalVentilationInZone;
        private bool m_bHasHumidification;
        private bool m_bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow;
        /// <summary>
        /// A new domain starts out assuming the hygienic air volume flow comes fully from the
        /// mechanical ventilation; the copy and the load overwrite this default.
        /// </summary>
        private bool m_bHygenicRequiredAirVolumeFlowFullyProvidedByMechanicalVentilation = true;
        private float m_fShareOfSupplyAirByMechanicalVentilationSystem;
        private float m_fVdot_ac_ZUL_Design;
        private float m_fVdot_ac_ABL_Design;
        private float m_fn_mech_ZUL_design;
        /// <summary>
        /// Volume flow control as stored by older files. P3CheckConsistency carries it over to the
        /// AC unit once and then sets it to NotNeededAnymore.
        /// </summary>
        private VolumeFlow m_a = VolumeFlow.NotNeededAnymore;
        /// <summary>P3PartLoadVolumeFlow objects</summary>
        private ArrayList m_PartLoadCases = new ArrayList();
        /// <summary>
        /// Filled by the calculation; left out of saving, copying and cloning.
        /// </summary>
        [NonSerialized]
        private P3ResultsParameterMechanicalVentilationNonResidential m_ResultsParameterMechanicalVentilation = new P3ResultsParameterMechanicalVentilationNonResidential();

        /// <summary>
        /// copy constructor: the part-load cases are copied as new objects; the results are not
        /// copied.
        /// </summary>
        public P3ACDomain(P3ACDomain pExistingObject) : base(pExistingObject)
        {
            // A null source leaves a domain with the default values of the field initializers.
            if (pExistingObject == null)
                return;
            m_enAirConditioning = pExistingObject.m_enAirConditioning;
            m_enMechanicalVentilationInZone = pExistingObject.m_enMechanicalVentilationInZone;
            m_bHasHumidification = pExistingObject.m_bHasHumidification;
            m_bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow = pExistingObject.m_bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow;
            m_bHygenicRequiredAirVolumeFlowFullyProvidedByMechanicalVentilation = pExistingObject.m_bHygenicRequiredAirVolumeFlowFullyProvidedByMechanicalVentilation;
            m_fShareOfSupplyAirByMechanicalVentilationSystem = pExistingObject.m_fShareOfSupplyAirByMechanicalVentilationSystem;
            m_fVdot_ac_ZUL_Design = pExistingObject.m_fVdot_ac_ZUL_Design;
            m_fVdot_ac_ABL_Design = pExistingObject.m_fVdot_ac_ABL_Design;
            m_fn_mech_ZUL_design = pExistingObject.m_fn_mech_ZUL_design;
            m_a = pExistingObject.m_a;
            // The list is untyped, so any entry of another type throws InvalidCastException here;
            // a null entry passes the cast and becomes a new case with default values, because the
            // P3PartLoadVolumeFlow copy constructor returns early on null. A null PartLoadCases
            // list on the source throws NullReferenceException.
            foreach (P3PartLoadVolumeFlow lCase in pExistingObject.m_PartLoadCases)
                m_PartLoadCases.Add(new P3PartLoadVolumeFlow(lCase));
        }

        /// <summary>
        /// Default constructor, also needed for COM; the part-load list starts empty and the volume
        /// flow control starts as NotNeededAnymore.
        /// </summary>
        public P3ACDomain() : base()
        {
        }

        public AirConditioning enAirConditioning { get { return m_enAirConditioning; } set { m_enAirConditioning = value; } }
        public MechanicalVentilationInZone enMechanicalVentilationInZone { get { return m_enMechanicalVentilationInZone; } set { m_enMechanicalVentilationInZone = value; } }
        public bool bHasHumidification { get { return m_bHasHumidification; } set { m_bHasHumidification = value; } }
        /// <summary>the cooling demand is covered completely by raising the air volume flow</summary>
        public bool bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow { get { return m_bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow; } set { m_bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow = value; } }
        public bool bHygenicRequiredAirVolumeFlowFullyProvidedByMechanicalVentilation { get { return m_bHygenicRequiredAirVolumeFlowFullyProvidedByMechanicalVentilation; } set { m_bHygenicRequiredAirVolumeFlowFullyProvidedByMechanicalVentilation = value; } }
        /// <summary>share of the hygienic air supplied by the mechanical ventilation</summary>
        public float fShareOfSupplyAirByMechanicalVentilationSystem { get { return m_fShareOfSupplyAirByMechanicalVentilationSystem; } set { m_fShareOfSupplyAirByMechanicalVentilationSystem = value; } }
        /// <summary>design supply air volume flow [m³/h]</summary>
        public float fVdot_ac_ZUL_Design { get { return m_fVdot_ac_ZUL_Design; } set { m_fVdot_ac_ZUL_Design = value; } }
        /// <summary>design exhaust air volume flow [m³/h]</summary>
        public float fVdot_ac_ABL_Design { get { return m_fVdot_ac_ABL_Design; } set { m_fVdot_ac_ABL_Design = value; } }
        /// <summary>design supply air change [1/h]</summary>
        public float fn_mech_ZUL_design { get { return m_fn_mech_ZUL_design; } set { m_fn_mech_ZUL_design = value; } }
        public VolumeFlow a { get { return m_a; } set { m_a = value; } }
        /// <summary>
        /// The setter keeps the list it is given, so the caller and the domain then share it; only
        /// the copy constructor makes separate cases.
        /// </summary>
        public ArrayList PartLoadCases { get { return m_PartLoadCases; } set { m_PartLoadCases = value; } }
        /// <summary>
        /// A value set here lasts only in memory, since neither saving nor copying takes it over.
        /// </summary>
        public P3ResultsParameterMechanicalVentilationNonResidential ResultsParameterMechanicalVentilation { get { return m_ResultsParameterMechanicalVentilation; } set { m_ResultsParameterMechanicalVentilation = value; } }

        /// <summary>
        /// Reads every field back by the same key GetObjectData wrote; a missing key makes
        /// SerializationInfo throw SerializationException.
        /// </summary>
        protected P3ACDomain(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP3ACDomain");
            m_enAirConditioning = (AirConditioning)info.GetValue("m_enAirConditioning", typeof(AirConditioning));
            m_enMechanicalVentilationInZone = (MechanicalVentilationInZone)info.GetValue("m_enMechanicalVentilationInZone", typeof(MechanicalVentilationInZone));
            m_bHasHumidification = info.GetBoolean("m_bHasHumidification");
            m_bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow = info.GetBoolean("m_bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow");
            m_bHygenicRequiredAirVolumeFlowFullyProvidedByMechanicalVentilation = info.GetBoolean("m_bHygenicRequiredAirVolumeFlowFullyProvidedByMechanicalVentilation");
            m_fShareOfSupplyAirByMechanicalVentilationSystem = info.GetSingle("m_fShareOfSupplyAirByMechanicalVentilationSystem");
            m_fVdot_ac_ZUL_Design = info.GetSingle("m_fVdot_ac_ZUL_Design");
            m_fVdot_ac_ABL_Design = info.GetSingle("m_fVdot_ac_ABL_Design");
            m_fn_mech_ZUL_design = info.GetSingle("m_fn_mech_ZUL_design");
            // Values from older files come back here unchanged; P3CheckConsistency moves them to
            // the AC unit later.
            m_a = (VolumeFlow)info.GetValue("m_a", typeof(VolumeFlow));
            // The loaded list replaces the empty one from the initializer; each case rebuilds its
            // own unsaved monthly volume flows in its deserializing constructor.
            m_PartLoadCases = (ArrayList)info.GetValue("m_PartLoadCases", typeof(ArrayList));
            // Results are not part of the saved data, so a loaded domain always gets a newly
            // created results object.
            m_ResultsParameterMechanicalVentilation = new P3ResultsParameterMechanicalVentilationNonResidential();
        }

        /// <summary>
        /// Hides the base method; because the class lists ISerializable again, the formatter's
        /// interface call maps to this method and saves both the base data and the fields of this
        /// class.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP3ACDomain", m_SerVersionP3ACDomain);
            base.GetObjectData(info, context);
            info.AddValue("m_enAirConditioning", m_enAirConditioning);
            info.AddValue("m_enMechanicalVentilationInZone", m_enMechanicalVentilationInZone);
            info.AddValue("m_bHasHumidification", m_bHasHumidification);
            info.AddValue("m_bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow", m_bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow);
            info.AddValue("m_bHygenicRequiredAirVolumeFlowFullyProvidedByMechanicalVentilation", m_bHygenicRequiredAirVolumeFlowFullyProvidedByMechanicalVentilation);
            info.AddValue("m_fShareOfSupplyAirByMechanicalVentilationSystem", m_fShareOfSupplyAirByMechanicalVentilationSystem);
            info.AddValue("m_fVdot_ac_ZUL_Design", m_fVdot_ac_ZUL_Design);
            info.AddValue("m_fVdot_ac_ABL_Design", m_fVdot_ac_ABL_Design);
            info.AddValue("m_fn_mech_ZUL_design", m_fn_mech_ZUL_design);
            info.AddValue("m_a", m_a);
            // The cases go out as an ArrayList; each one writes its own data through its
            // GetObjectData, which leaves out its monthly results.
            info.AddValue("m_PartLoadCases", m_PartLoadCases);
        }
    }
}
