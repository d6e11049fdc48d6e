/*
 * Describes one calculation variant: display name, info text, target class and namespace, ini file
 * name, envelope setting, building category, system type, and flags for which calculation modes
 * apply. It is a plain property bag. Only strClassWithNamespace derives a value, and ToString
 * shows the name. VariantSystemType lists the system kinds as short values.
 */
using Microsoft.Win32;

namespace DIN18599DataModel.DIN18599Utilities
{
    public class VariantEnums
    {
        #region "public einmale enum für system type"
        [System.Runtime.InteropServices.ComVisible(true)]
        public enum VariantSystemType : short
        {
            /// <summary>
            /// Values jump from None at 0 to 5, so 1 to 4 name no member.
            /// </summary>
            None = 0,
            WRG=5, CB=6, CBSolar=7, CBSolarAbl = 8, CBSolarRef = 9,
            CBSolarHeating = 10, CBWRG=11, CBPV = 12, CBCooling = 13, 
            CBShower = 14, Biomass = 15, District = 16, HPAirWater=17, 
            HPBrineWater = 18, HPWaterWater = 19, HPAirAir = 20, HPAirWaterControlled=21, 
            HPBrineWaterControlled=22, HPWaterWaterControlled=23, CBCoolingCompression = 24,
            HPAirWaterHybrid=25, Exhaust=26, CBCoolingCompressionImproved=27, CBCoolingVRF=28,
            CoolingAC=29, ComplexHybridAirStandard=30, ComplexHybridAirBest=31, ComplexHybridCeilingStandard=32,
            ComplexHybridCeilingBest=33, ComplexHybridCeilingBestPV=34, ComplexHybridRadiationStandard=35, ComplexHybridRadiationBest=36
        }
        #endregion
    }

	public class VariantInformation
	{
		#region "class variant information"

		public VariantInformation()
		{
		}

        /// <summary>
        /// Sets the class name to the display name. This overload also sets the system type and
        /// leaves the calculation flags at their field defaults.
        /// </summary>
        public VariantInformation(string pName, string pInfoText, string pNameSpace, string pIniFileName, VariantEnums.VariantSystemType penumSystemType)
        {
            strName = pName;
            strInfoText = pInfoText;
            strClassName = pName;
            strNamespace = pNameSpace;
            strIniFileName = pIniFileName;
            enumSystemType = penumSystemType;
         }

        /// <summary>
        /// Here the EPC flag defaults to false, unlike the field default of true that the other
        /// constructors keep. The system type stays at None.
        /// </summary>
        public VariantInformation(string pName, string pInfoText, string pNameSpace ="", string pIniFileName ="",bool pbCalcAsEPC=false, bool pbCalcAsBEG = false)
        {
            strName = pName;
            strInfoText = pInfoText;
            strClassName = pName;
            this.bCalcAsEPC = pbCalcAsEPC;
            this.bCalcAsBEG = pbCalcAsBEG;
            strNamespace = pNameSpace;
            strIniFileName = pIniFileName;
         }


		#region " private variablen"
		/// <summary>
		/// Initial flags are EPC on, DIN18599 off and BEG off. No constructor sets the DIN18599
		/// flag.
		/// </summary>
		private bool		m_Calc_As_EPC = true;
		private bool		m_Calc_As_DIN18599 = false;
		private bool		m_Calc_As_BEG = false;
		private string		m_Name = "";
		private string		m_InfoText = "";
		private string		m_ClassName = "";
		private string		m_Namespace = "";
        private string      m_Building_Category = "";
		private string		m_IniFileName = "";
		private string		m_SettingEnvelope= "";
        private VariantEnums.VariantSystemType m_enumSystemType;
		#endregion
		#region "Variant Information"

		public bool bCalcAs18599
		{
			get { return (m_Calc_As_DIN18599); }
			set { m_Calc_As_DIN18599 = value; }
		}
		public bool bCalcAsEPC
		{
			get { return (m_Calc_As_EPC); }
			set { m_Calc_As_EPC = value; }
		}
		public bool bCalcAsBEG
		{
			get { return (m_Calc_As_BEG); }
			set { m_Calc_As_BEG = value; }
		}

		public string strName
		{
			get { return (m_Name); }
			set	{ m_Name = value; }
		}
		
		public string strInfoText
		{
			get { return (m_InfoText); }
			set	{ m_InfoText = value; }
		}

		public string strClassName
		{
			get { return (m_ClassName); }
			set	{ m_ClassName = value; }
		}
		public string strNamespace
		{
			get { return (m_Namespace); }
			set	{ m_Namespace = value; }
		}

        public string strBuildingCategory
        {
            get { return (m_Building_Category); }
            set { m_Building_Category = value; }
        }


        /// <summary>
        /// Only an empty namespace yields the bare class name; otherwise namespace and class are
        /// joined with a dot. The setter discards its value, so assigning to this property has no
        /// effect.
        /// </summary>
        public string strClassWithNamespace
        {
            get
            {
                if (strNamespace == "")
                {
                    return strClassName;
                }
                else
                {
                    return strNamespace + "." + strClassName;
                }
            }
            set { }
        }
		public string strIniFileName
		{
			get { return (m_IniFileName); }
			set	{ m_IniFileName = value; }
		}
		public string strSettingEnvelope
		{
			get { return (m_SettingEnvelope); }
			set	{ m_SettingEnvelope = value; }
		}

        public VariantEnums.VariantSystemType enumSystemType
        {
            get { return (m_enumSystemType); }
            set { m_enumSystemType = value; }

        }
		#endregion //
        #endregion

        /// <summary>
        /// Returns the display name, so any text formatting of the object shows strName.
        /// </summary>
        public override string ToString()
        {
            return (this.strName);
        }
    }
}
