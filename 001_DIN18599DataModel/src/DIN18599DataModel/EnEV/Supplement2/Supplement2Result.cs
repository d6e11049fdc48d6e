using System.Collections.Generic;
using System.Runtime.InteropServices;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.EnEV.Supplement2.Measures;

namespace DIN18599DataModel.EnEV.Supplement2
{
    /// <summary>
    /// Result of the renewable-energy obligation (Supplement 2 / GEG use of renewable energies):
    /// the heat output of the building, the measures found with their coverage, the degree of
    /// fulfilment per measure and in total, and the GEG 2024 results per heat generator. The
    /// calculators fill it anew each run after calling Clear.
    /// </summary>
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
    public class Supplement2Result
    {
        /// <summary>
        /// total heat, cold and steam output of all generators [kWh/a]; the denominator of every share
        /// </summary>
        private float m_fQ_outg;
        private float m_fQ_h_outg;
        private float m_fQ_h_ac_outg;
        private float m_fQ_w_outg;
        private float m_fQ_c_outg;
        private float m_fQ_c_ac_outg;
        private float m_fQ_m_outg;
        private float m_fQ_rv_outg;
        private float m_fQ_rc_outg;
        /// <summary>
        /// output from renewable sources [kWh/a]
        /// </summary>
        private float m_fQ_outg_Renewable;
        /// <summary>
        /// share of fQ_outg_Renewable in fQ_outg (plus fDA_Kamin for GEG 2024)
        /// </summary>
        private float m_fRatio_Renewable;
        /// <summary>
        /// share credited for decentral biomass stoves (GEG 2024 §71)
        /// </summary>
        private float m_fDA_Kamin;
        /// <summary>
        /// degree of fulfilment per measure: coverage share divided by the share the measure must reach
        /// </summary>
        private float m_fEG_Solar;
        private float m_fEG_Bio_gasKWK;
        private float m_fEG_Bio_oel;
        private float m_fEG_Bio_fest;
        private float m_fEG_WP;
        private float m_fEG_WRG;
        private float m_fEG_regK;
        private float m_fEG_KWK;
        private float m_fEG_NFW;
        private float m_fEG_FK;
        private float m_fEG_Electricity;
        private float m_fEG_EnEV;
        /// <summary>
        /// sum of all fEG_ values; 1 or more fulfils the obligation
        /// </summary>
        private float m_fEG_total;
        private bool m_bSupplement2Fulfilled;
        private EnEVEnums.GEG65PercentFulfillmentResult m_enGEG65PercentFulfillmentResult;
        private List<Supplement2Measure> m_Measures = new List<Supplement2Measure>();
        private List<GEGResultHeatGenerator> m_ResultsGEG24HeatGeneration = new List<GEGResultHeatGenerator>();
        private Supplement2ResultsForGEG24 m_ResultsGEG24 = new Supplement2ResultsForGEG24();

        public Supplement2Result()
        {
        }

        /// <summary>
        /// Sets every value back to 0/false/None and empties the measures and the per-generator
        /// results, so a repeated calculation starts from nothing. ResultsGEG24 keeps its own
        /// values; the callers clear it separately.
        /// </summary>
        public void Clear()
        {
            m_fQ_outg = 0F;
            m_fQ_h_outg = 0F;
            m_fQ_h_ac_outg = 0F;
            m_fQ_w_outg = 0F;
            m_fQ_c_outg = 0F;
            m_fQ_c_ac_outg = 0F;
            m_fQ_m_outg = 0F;
            m_fQ_rv_outg = 0F;
            m_fQ_rc_outg = 0F;
            m_fQ_outg_Renewable = 0F;
            m_fRatio_Renewable = 0F;
            m_fDA_Kamin = 0F;
            m_fEG_Solar = 0F;
            m_fEG_Bio_gasKWK = 0F;
            m_fEG_Bio_oel = 0F;
            m_fEG_Bio_fest = 0F;
            m_fEG_WP = 0F;
            m_fEG_WRG = 0F;
            m_fEG_regK = 0F;
            m_fEG_KWK = 0F;
            m_fEG_NFW = 0F;
            m_fEG_FK = 0F;
            m_fEG_Electricity = 0F;
            m_fEG_EnEV = 0F;
            m_fEG_total = 0F;
            m_bSupplement2Fulfilled = false;
            m_enGEG65PercentFulfillmentResult = EnEVEnums.GEG65PercentFulfillmentResult.None;
            m_Measures.Clear();
            m_ResultsGEG24HeatGeneration.Clear();
        }

        public float fQ_outg
        {
            get { return m_fQ_outg; }
            set { m_fQ_outg = value; }
        }
        public float fQ_h_outg
        {
            get { return m_fQ_h_outg; }
            set { m_fQ_h_outg = value; }
        }
        public float fQ_h_ac_outg
        {
            get { return m_fQ_h_ac_outg; }
            set { m_fQ_h_ac_outg = value; }
        }
        public float fQ_w_outg
        {
            get { return m_fQ_w_outg; }
            set { m_fQ_w_outg = value; }
        }
        public float fQ_c_outg
        {
            get { return m_fQ_c_outg; }
            set { m_fQ_c_outg = value; }
        }
        public float fQ_c_ac_outg
        {
            get { return m_fQ_c_ac_outg; }
            set { m_fQ_c_ac_outg = value; }
        }
        public float fQ_m_outg
        {
            get { return m_fQ_m_outg; }
            set { m_fQ_m_outg = value; }
        }
        public float fQ_rv_outg
        {
            get { return m_fQ_rv_outg; }
            set { m_fQ_rv_outg = value; }
        }
        public float fQ_rc_outg
        {
            get { return m_fQ_rc_outg; }
            set { m_fQ_rc_outg = value; }
        }
        public float fQ_outg_Renewable
        {
            get { return m_fQ_outg_Renewable; }
            set { m_fQ_outg_Renewable = value; }
        }
        public float fRatio_Renewable
        {
            get { return m_fRatio_Renewable; }
            set { m_fRatio_Renewable = value; }
        }
        public float fDA_Kamin
        {
            get { return m_fDA_Kamin; }
            set { m_fDA_Kamin = value; }
        }
        public float fEG_Solar
        {
            get { return m_fEG_Solar; }
            set { m_fEG_Solar = value; }
        }
        public float fEG_Bio_gasKWK
        {
            get { return m_fEG_Bio_gasKWK; }
            set { m_fEG_Bio_gasKWK = value; }
        }
        public float fEG_Bio_oel
        {
            get { return m_fEG_Bio_oel; }
            set { m_fEG_Bio_oel = value; }
        }
        public float fEG_Bio_fest
        {
            get { return m_fEG_Bio_fest; }
            set { m_fEG_Bio_fest = value; }
        }
        public float fEG_WP
        {
            get { return m_fEG_WP; }
            set { m_fEG_WP = value; }
        }
        public float fEG_WRG
        {
            get { return m_fEG_WRG; }
            set { m_fEG_WRG = value; }
        }
        public float fEG_regK
        {
            get { return m_fEG_regK; }
            set { m_fEG_regK = value; }
        }
        public float fEG_KWK
        {
            get { return m_fEG_KWK; }
            set { m_fEG_KWK = value; }
        }
        public float fEG_NFW
        {
            get { return m_fEG_NFW; }
            set { m_fEG_NFW = value; }
        }
        public float fEG_FK
        {
            get { return m_fEG_FK; }
            set { m_fEG_FK = value; }
        }
        public float fEG_Electricity
        {
            get { return m_fEG_Electricity; }
            set { m_fEG_Electricity = value; }
        }
        public float fEG_EnEV
        {
            get { return m_fEG_EnEV; }
            set { m_fEG_EnEV = value; }
        }
        public float fEG_total
        {
            get { return m_fEG_total; }
            set { m_fEG_total = value; }
        }
        public bool bSupplement2Fulfilled
        {
            get { return m_bSupplement2Fulfilled; }
            set { m_bSupplement2Fulfilled = value; }
        }
        public EnEVEnums.GEG65PercentFulfillmentResult enGEG65PercentFulfillmentResult
        {
            get { return m_enGEG65PercentFulfillmentResult; }
            set { m_enGEG65PercentFulfillmentResult = value; }
        }
        /// <summary>
        /// Generic lists cannot be exposed through COM, hence ComVisible(false).
        /// </summary>
        [ComVisible(false)]
        public List<Supplement2Measure> Measures
        {
            get { return m_Measures; }
        }
        [ComVisible(false)]
        public List<GEGResultHeatGenerator> ResultsGEG24HeatGeneration
        {
            get { return m_ResultsGEG24HeatGeneration; }
        }
        public Supplement2ResultsForGEG24 ResultsGEG24
        {
            get { return m_ResultsGEG24; }
            set { m_ResultsGEG24 = value; }
        }
    }
}
