/*
 * Carries the computed results for one residential building as COM-exposed get/set properties with
 * no logic of their own. Unlike the non-residential results, it holds final energy and CO2 as
 * ResultsEnEVFinalEnergy totals, with per-source hashtables for both the actual and the reference
 * case, and it adds fH_T_max. Every object-typed member is created empty at construction, so a new
 * instance can be read without null checks until a setter assigns null.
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
    /// As with the other AutoDual classes, the order of public members forms the COM interface
    /// layout, so any change to the members alters it for COM clients.
    /// </summary>
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
    public class ResultsGEG20BuildingResidential
    {
        /// <summary>
        /// Backing fields for the hand-written scalar properties. All start at 0 until a result is
        /// stored.
        /// </summary>
        private float m_fQ_p_max;
        private float m_fQ_p_exist;
        private float m_fV_e;
        private float m_fA_N;
        private float m_fH_T_exist;
        private float m_fH_T_max;
        private float m_fH_T_Ref_KfW;
        private float m_fA;
        public float fQ_p_max_NewBuildings { get; set; }
        public float fQ_p_max_ExistingBuildings { get; set; }
        public float fCO2_max { get; set; }
        public float fCO2_exist { get; set; }
        public float fQ_p_ReferenceBuilding { get; set; }
        public float RatioBuildingAsIstoReferenceBuilding_PrimaryEnergy { get; set; }
        private ResultsEnEVPrimaryEnergy m_Q_p_exist = new ResultsEnEVPrimaryEnergy();
        private ResultsEnEVPrimaryEnergy m_Q_p_max = new ResultsEnEVPrimaryEnergy();
        /// <summary>
        /// Actual-case final energy sits in private fields behind explicit properties, while the
        /// reference counterparts are auto-properties. Both kinds are initialised to empty objects.
        /// </summary>
        private ResultsEnEVFinalEnergy m_Qf_tot = new ResultsEnEVFinalEnergy();
        private SOLRETECHashtable m_htQfByEnergySource = new SOLRETECHashtable();
        public ResultsEnEVFinalEnergy Qf_tot_Reference { get; set; } = new ResultsEnEVFinalEnergy();
        public SOLRETECHashtable htQfByEnergySource_Reference { get; set; } = new SOLRETECHashtable();
        private Supplement2Result m_UseOfRenewableEnergies = new Supplement2Result();
        public ResultsEnEVFinalEnergy CO2_tot { get; set; } = new ResultsEnEVFinalEnergy();
        public SOLRETECHashtable htCO2ByEnergySource { get; set; } = new SOLRETECHashtable();
        public ResultsEnEVFinalEnergy CO2_tot_Reference { get; set; } = new ResultsEnEVFinalEnergy();
        public SOLRETECHashtable htCO2ByEnergySource_Reference { get; set; } = new SOLRETECHashtable();
        public ResultsGEG20PVResults PVResults { get; set; } = new ResultsGEG20PVResults();

        /// <summary>
        /// Empty constructor: the initializers above supply every starting object.
        /// </summary>
        public ResultsGEG20BuildingResidential()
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
        public ResultsEnEVPrimaryEnergy Q_p_exist
        {
            get { return m_Q_p_exist; }
            set { m_Q_p_exist = value; }
        }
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
        /// <summary>
        /// Named fA_N, whereas the non-residential class uses fA_NGF. The two classes share no base
        /// type or interface, so code that handles both must address each by its own member names.
        /// </summary>
        public float fA_N
        {
            get { return m_fA_N; }
            set { m_fA_N = value; }
        }
        public float fH_T_exist
        {
            get { return m_fH_T_exist; }
            set { m_fH_T_exist = value; }
        }
        public float fH_T_max
        {
            get { return m_fH_T_max; }
            set { m_fH_T_max = value; }
        }
        public float fH_T_Ref_KfW
        {
            get { return m_fH_T_Ref_KfW; }
            set { m_fH_T_Ref_KfW = value; }
        }
        public float fA
        {
            get { return m_fA; }
            set { m_fA = value; }
        }
        public ResultsEnEVFinalEnergy Qf_tot
        {
            get { return m_Qf_tot; }
            set { m_Qf_tot = value; }
        }
        public SOLRETECHashtable htQfByEnergySource
        {
            get { return m_htQfByEnergySource; }
            set { m_htQfByEnergySource = value; }
        }
        /// <summary>
        /// Backed by a private field, unlike the auto-property of the same name in the
        /// non-residential class. The setter replaces the whole Supplement2Result.
        /// </summary>
        public Supplement2Result UseOfRenewableEnergies
        {
            get { return m_UseOfRenewableEnergies; }
            set { m_UseOfRenewableEnergies = value; }
        }
    }
}
