/*
 * Holds one heat generator's results: ID, name and additional-information strings; six output
 * quantities (fQ_outg_total, fQ_outg_h and fQ_outg_w, plus their renewable counterparts); the two
 * GEG65Percent enum outcomes; and public fields for hybrid heat pump, solar-thermal and area
 * values. Some scalars sit behind properties over private fields and others are public fields.
 * None carries logic, so the class only stores what the calculation writes.
 */
using System.Runtime.InteropServices;

namespace DIN18599DataModel.EnEV.Supplement2
{
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
    public class GEGResultHeatGenerator
    {

        /// <summary>
        /// Strings start empty rather than null, so string operations on a fresh instance need no
        /// null check until a caller assigns null.
        /// </summary>
        private string m_strGeneratorID = "";
        private string m_strGeneratorName = "";
        private float m_fQ_outg_renewable;
        private float m_fQ_outg_renewable_h;
        private float m_fQ_outg_renewable_w;
        private float m_fQ_outg_total;
        private float m_fQ_outg_h;
        private float m_fQ_outg_w;
        private string m_strAdditionalInformation = "";

        /// <summary>
        /// These are public fields, not properties. An unset enum field holds the enum's zero
        /// value, which need not be a named member.
        /// </summary>
        public DIN18599DataModel.DIN18599Enumerations.EnEVEnums.GEG65PercentFulfillmentResult enumFulfillsGEG65PercentResult;
        public DIN18599DataModel.DIN18599Enumerations.EnEVEnums.GEG65PercentFulfillmentTypeOfSystem enumFulfillsGEG65PercentType;

        /// <summary>
        /// The further public fields default to false and 0, and assigning them runs no accessor
        /// code.
        /// </summary>
        public bool bHybridHeatPumpAlternative;
        public float fHybridHeatPumpRatio;
        public float fSolarthermalApertureArea;
        public float fSolarthermalRefApertureArea;
        public bool bFlowHeaterIsElectric;
        public float fA_Kamin;
        public float fA_Total;

        public GEGResultHeatGenerator()
        {
        }

        public float fQ_outg_renewable
        {
            get { return m_fQ_outg_renewable; }
            set { m_fQ_outg_renewable = value; }
        }
        public float fQ_outg_renewable_h
        {
            get { return m_fQ_outg_renewable_h; }
            set { m_fQ_outg_renewable_h = value; }
        }
        public float fQ_outg_renewable_w
        {
            get { return m_fQ_outg_renewable_w; }
            set { m_fQ_outg_renewable_w = value; }
        }
        public float fQ_outg_total
        {
            get { return m_fQ_outg_total; }
            set { m_fQ_outg_total = value; }
        }
        public float fQ_outg_h
        {
            get { return m_fQ_outg_h; }
            set { m_fQ_outg_h = value; }
        }
        public float fQ_outg_w
        {
            get { return m_fQ_outg_w; }
            set { m_fQ_outg_w = value; }
        }
        public string strGeneratorID
        {
            get { return m_strGeneratorID; }
            set { m_strGeneratorID = value; }
        }
        public string strGeneratorName
        {
            get { return m_strGeneratorName; }
            set { m_strGeneratorName = value; }
        }
        public string strAdditionalInformation
        {
            get { return m_strAdditionalInformation; }
            set { m_strAdditionalInformation = value; }
        }


    }
}
