/*
 * Collects building-level results as plain settable values. These include primary energy limits
 * and actual values, held both as floats and as ResultsEnEVPrimaryEnergy objects, plus areas,
 * volumes, residential and non-residential sub-results, and consideration flags. Nothing is
 * computed here, and no float is derived from the nested objects, so fQ_p_max and Q_p_max.fValue,
 * for example, must be set separately. Unlike the other result classes, it is not marked
 * Serializable and has no Clone.
 */
using System.Runtime.InteropServices;

namespace DIN18599DataModel.EnEV
{
    [ClassInterface( System.Runtime.InteropServices.ClassInterfaceType.AutoDual )]
    [ComVisible(true)] 
    public class ResultsGEG20Building
    {
        /// <summary>
        /// Independent of the auto-properties fQ_p_max_NewBuildings and fQ_p_max_ExistingBuildings;
        /// nothing in this class links these values.
        /// </summary>
        private float m_fQ_p_max = 0F;
        private float m_fQ_p_exist = 0F;
        
        float m_fA_NGF = 0F;
        float m_fA_N = 0F;

        float m_fV_e_Residential = 0F;
        float m_fV_e_NonRes = 0F;


        /// <summary>
        /// Created here so callers can fill them without null checks. The setters replace them by
        /// reference.
        /// </summary>
        private ResultsEnEVPrimaryEnergy m_Q_p_exist    = new ResultsEnEVPrimaryEnergy();
        private ResultsEnEVPrimaryEnergy m_Q_p_max      = new ResultsEnEVPrimaryEnergy();
        private ResultsGEG20BuildingResidential m_Residential = new ResultsGEG20BuildingResidential();
        private ResultsGEG20BuildingNonResidential m_NonResidential = new ResultsGEG20BuildingNonResidential();

        /// <summary>
        /// Every flag starts false, and this class never changes one itself.
        /// </summary>
        private bool m_bSimplifiedCalculationForNRBuildingsIsApplied = false;
        private bool m_bConsiderHeating = false;
        private bool m_bConsiderCooling = false;
        private bool m_bConsiderSteam = false;
        private bool m_bConsiderDHW = false;
        private bool m_bConsiderLigthing = false;
        private bool m_bConsiderAuxVentilation = false;

        public float fQ_p_max_NewBuildings { get; set; }

        public float fQ_p_max_ExistingBuildings { get; set; }

        public float fQ_p_ReferenceBuilding { get; set; }

        /// <summary>
        /// Actual building as in relation to reference building
        /// </summary>
        public float RatioBuildingAsIstoReferenceBuilding_PrimaryEnergy { get; set; }

        /// <summary>
        /// These auto-properties start at 0 and are written only by callers.
        /// </summary>
        public float fCO2_max { get; set; }

        public float fCO2_exist { get; set; }
        
        /// <summary>
        /// Empty: every field takes its value from its initializer, and the auto-properties from
        /// their defaults.
        /// </summary>
        public ResultsGEG20Building()
        {

        }

        public float fQ_p_max
        {
            get { return this.m_fQ_p_max; }
            set { this.m_fQ_p_max = value; }
        }
        public float fQ_p_exist
        {
            get { return this.m_fQ_p_exist; }
            set { this.m_fQ_p_exist = value; }
        }
        public bool bIsForBEG21 { get; set; } //is false for GEG!!!



        public ResultsEnEVPrimaryEnergy Q_p_exist
        {
            get { return this.m_Q_p_exist; }
            set { this.m_Q_p_exist = value; }
        }
        public ResultsEnEVPrimaryEnergy Q_p_max
        {
            get { return this.m_Q_p_max; }
            set { this.m_Q_p_max = value; }
        }
        
        public float fA_NGF
        {
            get { return this.m_fA_NGF; }
            set { this.m_fA_NGF = value; }
        }
        public float fA_N
        {
            get { return this.m_fA_N; }
            set { this.m_fA_N = value; }
        }
        public float fV_e_Residential
        {
            get { return this.m_fV_e_Residential; }
            set { this.m_fV_e_Residential = value; }
        }
        public float fV_e_NonRes
        {
            get { return this.m_fV_e_NonRes; }
            set { this.m_fV_e_NonRes = value; }
        }

        public bool bSimplifiedCalculationForNRBuildingsIsApplied
        {
            get { return this.m_bSimplifiedCalculationForNRBuildingsIsApplied; }
            set { this.m_bSimplifiedCalculationForNRBuildingsIsApplied = value; }
        }
        public ResultsGEG20BuildingResidential Residential
        {
            get { return this.m_Residential; }
            set { this.m_Residential = value; }
        }
        
        public ResultsGEG20BuildingNonResidential NonResidential
        {
            get { return this.m_NonResidential; }
            set { this.m_NonResidential = value; }
        }

        public bool bConsiderHeating
        {
            get { return this.m_bConsiderHeating; }
            set { this.m_bConsiderHeating = value; }
        }
        public bool bConsiderCooling
        {
            get { return this.m_bConsiderCooling; }
            set { this.m_bConsiderCooling = value; }
        }
        public bool bConsiderSteam
        {
            get { return this.m_bConsiderSteam; }
            set { this.m_bConsiderSteam = value; }
        }
        public bool bConsiderDHW
        {
            get { return this.m_bConsiderDHW; }
            set { this.m_bConsiderDHW = value; }
        }
        public bool bConsiderLigthing
        {
            get { return this.m_bConsiderLigthing; }
            set { this.m_bConsiderLigthing = value; }
        }
        public bool bConsiderAuxVentilation
        {
            get { return this.m_bConsiderAuxVentilation; }
            set { this.m_bConsiderAuxVentilation = value; }
        }
    }
}
