/*
 * Holds the computed results for one non-residential building as a COM-exposed data carrier. Every
 * public member is a get/set property with no calculation, validation or cross-checking, so
 * whatever fills it must supply consistent values. Results come in parallel Exist and Reference
 * groups (net, final and primary energy summaries, per-source hashtables and CO2), plus four mean
 * U-value holders and the renewable-energy and PV result objects. Each object-typed member starts
 * as a fresh empty instance, so reads on a new object do not return null unless a caller assigns
 * null through a setter.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.EnEV.Supplement2;
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.InteropServices;
using static DIN18599DataModel.DIN18599Enumerations.EnEVEnums;

namespace DIN18599DataModel.EnEV
{

    /// <summary>
    /// AutoDual builds a COM class interface from the public members in declaration order. Adding,
    /// removing or reordering properties therefore changes that interface and can break early-bound
    /// COM clients compiled against it.
    /// </summary>
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]

    public class ResultsGEG20BuildingNonResidential
    {

        /// <summary>
        /// Backing fields for the hand-written scalar properties below. They start at 0 and false,
        /// which readers cannot tell apart from a computed zero.
        /// </summary>
        private float m_fQ_p_max;
        private float m_fQ_p_exist;
        private float m_fV_e;
        private float m_fA_NGF;
        private bool m_bIsMaxMeanUValueNotExceeded;
        private float m_fA;
        private float m_fH_T_exist;
        private float m_fH_T_Ref_KfW;
        /// <summary>
        /// These auto-properties are storage separate from fQ_p_max and fQ_p_exist, and nothing in
        /// the class derives one from the other.
        /// </summary>
        public float fQ_p_max_NewBuildings { get; set; }
        public float fQ_p_max_ExistingBuildings { get; set; }
        public float fCO2_max { get; set; }
        public float fCO2_exist { get; set; }
        public float fQ_p_ReferenceBuilding { get; set; }
        public float RatioBuildingAsIstoReferenceBuilding_PrimaryEnergy { get; set; }
        /// <summary>
        /// The two _WithoutHalls_OnlyForParagraph45GEG holders are distinct instances from the
        /// plain low- and normal-temperature ones. Filling one pair leaves the other pair empty.
        /// </summary>
        public ResultsEnEV09MeanUandA MeanUValueLowTemperature { get; set; } = new ResultsEnEV09MeanUandA();
        public ResultsEnEV09MeanUandA MeanUValueNormalTemperature { get; set; } = new ResultsEnEV09MeanUandA();
        public ResultsEnEV09MeanUandA MeanUValueLowTemperature_WithoutHalls_OnlyForParagraph45GEG { get; set; } = new ResultsEnEV09MeanUandA();
        public ResultsEnEV09MeanUandA MeanUValueNormalTemperature_WithoutHalls_OnlyForParagraph45GEG { get; set; } = new ResultsEnEV09MeanUandA();
        /// <summary>
        /// Private backing fields for the Exist and Reference summaries exposed further down. Each
        /// is created here, so the empty constructor leaves none of them null.
        /// </summary>
        private ResultsEnEVEnergySummary m_NetEnergy_Exist = new ResultsEnEVEnergySummary();
        private ResultsEnEVEnergySummary m_FinalEnergy_Exist = new ResultsEnEVEnergySummary();
        private SOLRETECHashtable m_htFinalEnergyByEnergySource_Exist = new SOLRETECHashtable();
        private ResultsEnEVEnergySummary m_PrimaryEnergy_Exist = new ResultsEnEVEnergySummary();
        private ResultsEnEVEnergySummary m_NetEnergy_Reference = new ResultsEnEVEnergySummary();
        private ResultsEnEVEnergySummary m_FinalEnergy_Reference = new ResultsEnEVEnergySummary();
        private SOLRETECHashtable m_htFinalEnergyByEnergySource_Reference = new SOLRETECHashtable();
        private ResultsEnEVEnergySummary m_PrimaryEnergy_Reference = new ResultsEnEVEnergySummary();
        public Supplement2Result UseOfRenewableEnergies { get; set; } = new Supplement2Result();
        public ResultsGEG20PVResults PVResults { get; set; } = new ResultsGEG20PVResults();
        public ResultsEnEVEnergySummary CO2_Exist { get; set; } = new ResultsEnEVEnergySummary();
        public SOLRETECHashtable htCO2ByEnergySource_Exist { get; set; } = new SOLRETECHashtable();
        public ResultsEnEVEnergySummary CO2_Reference { get; set; } = new ResultsEnEVEnergySummary();
        public SOLRETECHashtable htCO2ByEnergySource_Reference { get; set; } = new SOLRETECHashtable();


        /// <summary>
        /// Empty: all initial state comes from the field and property initializers, which run
        /// before this body.
        /// </summary>
        public ResultsGEG20BuildingNonResidential()
        {
        }
        public float fQ_p_max
        {
            get { return m_fQ_p_max; }
            set { m_fQ_p_max = value; }
        }
        public float fQ_p_exist
        {
            get { return m_fQ_p_exist; }
            set { m_fQ_p_exist = value; }
        }
        /// <summary>
        /// Object-valued primary energy results are kept alongside the floats fQ_p_exist and
        /// fQ_p_max. The class does not keep a float and its object in step, so a caller updating
        /// one must update the other itself.
        /// </summary>
        private ResultsEnEVPrimaryEnergy m_Q_p_exist = new ResultsEnEVPrimaryEnergy();
        public ResultsEnEVPrimaryEnergy Q_p_exist
        {
            get { return m_Q_p_exist; }
            set { m_Q_p_exist = value; }
        }
        private ResultsEnEVPrimaryEnergy m_Q_p_max = new ResultsEnEVPrimaryEnergy();
        public ResultsEnEVPrimaryEnergy Q_p_max
        {
            get { return m_Q_p_max; }
            set { m_Q_p_max = value; }
        }
        public float fV_e
        {
            get { return m_fV_e; }
            set { m_fV_e = value; }
        }
        public float fA_NGF
        {
            get { return m_fA_NGF; }
            set { m_fA_NGF = value; }
        }
        public bool bIsMaxMeanUValueNotExceeded
        {
            get { return m_bIsMaxMeanUValueNotExceeded; }
            set { m_bIsMaxMeanUValueNotExceeded = value; }
        }
        public ResultsEnEVEnergySummary NetEnergy_Exist
        {
            get { return m_NetEnergy_Exist; }
            set { m_NetEnergy_Exist = value; }
        }
        public ResultsEnEVEnergySummary FinalEnergy_Exist
        {
            get { return m_FinalEnergy_Exist; }
            set { m_FinalEnergy_Exist = value; }
        }
        /// <summary>
        /// The setter stores the caller's hashtable reference, so later changes made through either
        /// reference are seen by both.
        /// </summary>
        public SOLRETECHashtable htFinalEnergyByEnergySource_Exist
        {
            get { return m_htFinalEnergyByEnergySource_Exist; }
            set { m_htFinalEnergyByEnergySource_Exist = value; }
        }
        public ResultsEnEVEnergySummary PrimaryEnergy_Exist
        {
            get { return m_PrimaryEnergy_Exist; }
            set { m_PrimaryEnergy_Exist = value; }
        }
        public float fA
        {
            get { return m_fA; }
            set { m_fA = value; }
        }
        public float fH_T_exist
        {
            get { return m_fH_T_exist; }
            set { m_fH_T_exist = value; }
        }
        public float fH_T_Ref_KfW
        {
            get { return m_fH_T_Ref_KfW; }
            set { m_fH_T_Ref_KfW = value; }
        }
        /// <summary>
        /// Each Exist member has a Reference counterpart of the same type, including the CO2 pair.
        /// </summary>
        public ResultsEnEVEnergySummary NetEnergy_Reference
        {
            get { return m_NetEnergy_Reference; }
            set { m_NetEnergy_Reference = value; }
        }
        public ResultsEnEVEnergySummary FinalEnergy_Reference
        {
            get { return m_FinalEnergy_Reference; }
            set { m_FinalEnergy_Reference = value; }
        }
        public SOLRETECHashtable htFinalEnergyByEnergySource_Reference
        {
            get { return m_htFinalEnergyByEnergySource_Reference; }
            set { m_htFinalEnergyByEnergySource_Reference = value; }
        }
        public ResultsEnEVEnergySummary PrimaryEnergy_Reference
        {
            get { return m_PrimaryEnergy_Reference; }
            set { m_PrimaryEnergy_Reference = value; }
        }
    }
}
