using static DIN18599DataModel.DIN18599Enumerations.P6Enums;
using DIN18599DataModel.P0GeneralModel;
using System;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P6ResidentialVentilation
{
    /// <summary>
    /// Klasse, welche die Konfiguration eines Systems enthält.
    /// </summary>
    /// <remarks>DIN 18599-5 Abschnitt 6.3.7.4</remarks>
    [Serializable()]
    [System.Runtime.InteropServices.ComVisible(false)]
    internal class P6RVConfiguration : P0BaseClass, ISerializable,ICloneable
	{
		/// <summary>
		/// Version gates on load: 20010 base set, 30025 WLA share, 30034 operating mode, 30054
		/// design temperature and bypass, 40044 design WLA share.
		/// </summary>
		private int m_SerVersion = 40044;

        private Int16 m_enumRVSystem;
        private bool m_bRVHeatExchanger;
        private Int16 m_enumDefrostingOperation = -1;
		private Int16 m_enumSwitchOffSupplyFan;
        private Int16 m_enumHeatLossVentilationUnit;
        private Int16 m_enumAirTightnessVentilationUnit;
        /// <summary>
        /// Defaults to the standard curve for the heat recovery rate; feta_WRG applies when this is
        /// false.
        /// </summary>
        private bool m_beta_WRG_Standard = true;
        private float m_feta_WRG;
		private bool m_bImprovedStandardBoundary;
		private bool m_bSystemAgeUpTo1999;
		private float m_ff_v_WUET_Frost;
		private float m_ff_v_WUET_Waerme;
		private float m_ff_v_WUET_Dicht;

		private P0MonthlyValue m_feta_WUET_mth = new P0MonthlyValue();
		private Int16 m_enumRVOperatingMode;
		/// <summary>
		/// -1 marks the design outdoor temperature as not given; files before 30054 keep this
		/// value.
		/// </summary>
		private float m_ftheta_ex_design = -1f;
		private bool m_bHasSummerCassetteOrSummerBypass;

		/// <summary>
		/// 0.2 is the WLA share used when a file predates 30025.
		/// </summary>
		private float m_fContributionWLA = 0.2f;
		private float m_fContributionWLA_design = 0.2f;

		public override P0BaseClass CloneLeaf()
		{
			return new P6RVConfiguration(this);
		}

		public object Clone()
		{
			return CloneThis();
		}
		public P6RVConfiguration CloneThis()
		{
			return new P6RVConfiguration(this);
		}
		public P6RVConfiguration(P6RVConfiguration pExistingObject)
			: base(pExistingObject)
		{
			// A null template keeps the field defaults instead of throwing.
			if (pExistingObject == null)
				return;
			m_enumRVSystem = pExistingObject.m_enumRVSystem;
			m_bRVHeatExchanger = pExistingObject.m_bRVHeatExchanger;
			m_enumDefrostingOperation = pExistingObject.m_enumDefrostingOperation;
			m_enumSwitchOffSupplyFan = pExistingObject.m_enumSwitchOffSupplyFan;
			m_enumHeatLossVentilationUnit = pExistingObject.m_enumHeatLossVentilationUnit;
			m_enumAirTightnessVentilationUnit = pExistingObject.m_enumAirTightnessVentilationUnit;
			m_beta_WRG_Standard = pExistingObject.m_beta_WRG_Standard;
			m_feta_WRG = pExistingObject.m_feta_WRG;
			m_bImprovedStandardBoundary = pExistingObject.m_bImprovedStandardBoundary;
			m_bSystemAgeUpTo1999 = pExistingObject.m_bSystemAgeUpTo1999;
			m_ff_v_WUET_Frost = pExistingObject.m_ff_v_WUET_Frost;
			m_ff_v_WUET_Waerme = pExistingObject.m_ff_v_WUET_Waerme;
			m_ff_v_WUET_Dicht = pExistingObject.m_ff_v_WUET_Dicht;
			// The monthly rates are copied into a new object so that clone and source stay
			// independent.
			if (pExistingObject.m_feta_WUET_mth!=null)
				m_feta_WUET_mth = new P0MonthlyValue(pExistingObject.m_feta_WUET_mth);
			m_enumRVOperatingMode = pExistingObject.m_enumRVOperatingMode;
			m_ftheta_ex_design = pExistingObject.m_ftheta_ex_design;
			m_bHasSummerCassetteOrSummerBypass = pExistingObject.m_bHasSummerCassetteOrSummerBypass;
			m_fContributionWLA = pExistingObject.m_fContributionWLA;
			m_fContributionWLA_design = pExistingObject.m_fContributionWLA_design;

        }

        public P6RVConfiguration()
            : base()
        {
        }

		/// <summary>
		/// Links the configuration to its building through the base member m_Building.
		/// </summary>
		public P6RVConfiguration(string pID, string pName, DIN18599Building pLinkedBuilding)
			: base(pID, pName)
		{
			m_Building = pLinkedBuilding;
        }

        /// <summary>
        /// Konstruktor
        /// </summary>
        protected P6RVConfiguration(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // Read directly, unlike the other classes, so a stream without
            // "m_SerVersionP6RVConfiguration" throws instead of loading defaults.
            System.Int32 version = info.GetInt32("m_SerVersionP6RVConfiguration");
			if (version >= 20010)
			{
                m_enumRVSystem = info.GetInt16("m_enumRVSystem");
                m_bRVHeatExchanger = info.GetBoolean("m_bRVHeatExchanger");
                m_enumDefrostingOperation = info.GetInt16("m_enumDefrostingOperation");
                m_enumSwitchOffSupplyFan = info.GetInt16("m_enumSwitchOffSupplyFan");
                m_enumHeatLossVentilationUnit = info.GetInt16("m_enumHeatLossVentilationUnit");
                m_enumAirTightnessVentilationUnit = info.GetInt16("m_enumAirTightnessVentilationUnit");
                m_beta_WRG_Standard = info.GetBoolean("m_beta_WRG_Standard");
                m_feta_WRG = info.GetSingle("m_feta_WRG");
                m_bImprovedStandardBoundary = info.GetBoolean("m_bImprovedStandardBoundary");
				m_bSystemAgeUpTo1999 = info.GetBoolean("m_bSystemAgeUpTo1999");
				m_ff_v_WUET_Frost = info.GetSingle("m_ff_v_WUET_Frost");
				m_ff_v_WUET_Waerme = info.GetSingle("m_ff_v_WUET_Waerme");
				m_ff_v_WUET_Dicht = info.GetSingle("m_ff_v_WUET_Dicht");
				m_feta_WUET_mth = (P0MonthlyValue)info.GetValue("m_feta_WUET_mth", typeof(P0MonthlyValue));
			}
			if (version >=30025)
			{
                m_fContributionWLA = info.GetSingle("m_fContributionWLA");
                // Files from 30025 to before 40044 have no design share, so it takes the stored
                // WLA share; from 40044 the stored design value replaces it.
                m_fContributionWLA_design = m_fContributionWLA;
            }
			if (version >= 30034)
			{
				m_enumRVOperatingMode= info.GetInt16("m_enumRVOperatingMode");
			}
			if (version >= 30054)
			{
				m_ftheta_ex_design = info.GetSingle("m_ftheta_ex_design");
				m_bHasSummerCassetteOrSummerBypass = info.GetBoolean("m_bHasSummerCassetteOrSummerBypass");
			}
			if (version >= 40044)
			{
				m_fContributionWLA_design = info.GetSingle("m_fContributionWLA_design");
			}
		}

		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// Always writes the current 40044 and every field, so a loaded older file is saved in
			// the new format.
			info.AddValue("m_SerVersionP6RVConfiguration", m_SerVersion);
			base.GetObjectData(info, context);

            info.AddValue("m_enumRVSystem", m_enumRVSystem);
            info.AddValue("m_bRVHeatExchanger", m_bRVHeatExchanger);
            info.AddValue("m_enumDefrostingOperation", m_enumDefrostingOperation);
            info.AddValue("m_enumSwitchOffSupplyFan", m_enumSwitchOffSupplyFan);
            info.AddValue("m_enumHeatLossVentilationUnit", m_enumHeatLossVentilationUnit);
            info.AddValue("m_enumAirTightnessVentilationUnit", m_enumAirTightnessVentilationUnit);
            info.AddValue("m_beta_WRG_Standard", m_beta_WRG_Standard);
            info.AddValue("m_feta_WRG", m_feta_WRG);
            info.AddValue("m_bImprovedStandardBoundary", m_bImprovedStandardBoundary);
            info.AddValue("m_bSystemAgeUpTo1999", m_bSystemAgeUpTo1999);
			info.AddValue("m_ff_v_WUET_Frost", m_ff_v_WUET_Frost);
			info.AddValue("m_ff_v_WUET_Waerme", m_ff_v_WUET_Waerme);
			info.AddValue("m_ff_v_WUET_Dicht", m_ff_v_WUET_Dicht);
			info.AddValue("m_feta_WUET_mth", m_feta_WUET_mth);
			info.AddValue("m_enumRVOperatingMode", m_enumRVOperatingMode);
			info.AddValue("m_ftheta_ex_design", m_ftheta_ex_design);
			info.AddValue("m_bHasSummerCassetteOrSummerBypass", m_bHasSummerCassetteOrSummerBypass);
			info.AddValue("m_fContributionWLA", m_fContributionWLA);
            info.AddValue("m_fContributionWLA_design", m_fContributionWLA_design);
        }



        #region

        //
        // Summary:
        //     Gibt den Typ des RLT-Systems wieder oder legt diesen fest.
        //
        // Returns:
        //     Der Typ des RLT-Systems.
        public Int16 enumRVSystem
        {
            get { return m_enumRVSystem; }
			set { m_enumRVSystem = value; }
        }

        //
        // Summary:
        //     Ruft einen Wert ab, der angibt, ob der WRG-Tausher vorhanden ist (false falls kein WRG-Tauscher vorhanden ist) oder legt den Wert fest.
        //
        // Returns:
        //     Information zum WRG-Tauscher.
        public bool bRVHeatExchanger
        {
            get { return m_bRVHeatExchanger; }
			set { m_bRVHeatExchanger= value; }
        }

        //
        // Summary:
        //     Gibt die Abtau-Methode des Außenluft-Wärmeübertragers wieder oder legt diese fest.
        //
        // Returns:
        //     Information zum Abtauen.
        public Int16 enumDefrostingOperation
        {
            get { return m_enumDefrostingOperation; }
			set { m_enumDefrostingOperation= value; }
		}

		//
		// Summary:
		//     Gibt den Typ der Stillsetzung der Zuluftventilatoren wieder oder legt diesen
		//     fest.
		//
		// Returns:
		//     Der Typ der Stillsetzung.
		public Int16 enumSwitchOffSupplyFan
        {
            get { return m_enumSwitchOffSupplyFan; }
			set { m_enumSwitchOffSupplyFan = value; }
		}

		//
		// Summary:
		//     Gibt die Wärmeverluste des RLT-Geräts wieder oder legt diese fest.
		//
		// Returns:
		//     Information zu den Wärmeverlusten des RLT-Geräts.
		public Int16 enumHeatLossVentilationUnit
        {
            get { return m_enumHeatLossVentilationUnit; }
			set { m_enumHeatLossVentilationUnit = value; }
		}

		//
		// Summary:
		//     Gibt die Luftdichtheit des RLT-Geräts wieder oder legt diese fest.
		//
		// Returns:
		//     Information zur Luftdichtheit des RLT-Geräts.
		public Int16 enumAirTightnessVentilationUnit
        {
            get { return m_enumAirTightnessVentilationUnit; }
			set { m_enumAirTightnessVentilationUnit = value; }
        }

        //
        // Summary:
        //     Ruft einen Wert ab, der angibt, ob der System-Wärmerückgewinnungsgrades einem
        //     Standart-Verlauf entspricht oder legt den Wert fest.
        //
        // Returns:
        //     Information, ob der System-Wärmerückgewinnungsgrades einem Standart-Verlauf
        //     entspricht.
        public bool beta_WRG_Standard
        {
            get { return m_beta_WRG_Standard; }
			set { m_beta_WRG_Standard = value; }
		}

		//
		// Summary:
		//     Gibt den gegebenen Wärmerückgewinnungsgrad wieder oder legt diesen fest.
		//
		// Returns:
		//     Wärmerückgewinnungsgrad, soweit vorgegeben.
		public float feta_WRG
        {
            get { return m_feta_WRG; }
			set { m_feta_WRG = value; }
		}

		//
		// Summary:
		//     Gibt an, ob verbesserte Standardrandbedingungen gelten.
		public bool bImprovedStandardBoundary
        {
            get { return m_bImprovedStandardBoundary; }
			set { m_bImprovedStandardBoundary = value; }
		}

		//
		// Summary:
		//     Gibt an, ob das Baujahr der raumlufttechnischen Anlage im Jahr 1999 oder früher
		//     liegt.
		//
		// Returns:
		//     Baujahr
		public bool bSystemAgeUpTo1999
        {
            get { return m_bSystemAgeUpTo1999; }
			set { m_bSystemAgeUpTo1999 = value; }
		}

		//
		// Summary:
		//     Gibt den Korrekturfaktor des Wärmeübertragers für den Frostschutz wieder oder
		//     legt diesen fest.
		public float ff_v_WUET_Frost
        {
            get { return m_ff_v_WUET_Frost; }
			set { m_ff_v_WUET_Frost = value; }
		}

		//
		// Summary:
		//     Gibt den Korrekturfaktor des Wärmeübertragers für die Wärmeverluste wieder oder
		//     legt diesen fest.
		public float ff_v_WUET_Waerme
        {
            get { return m_ff_v_WUET_Waerme; }
			set { m_ff_v_WUET_Waerme = value; }
		}

		//
		// Summary:
		//     Gibt den Korrekturfaktor des Wärmeübertragers für die Dichtheit wieder oder
		//     legt diesen fest.
		public float ff_v_WUET_Dicht
        {
            get { return m_ff_v_WUET_Dicht; }
			set { m_ff_v_WUET_Dicht = value; }
		}

		//
		// Summary:
		//     Gibt den Wärmerückgewinnungsgrad, abhängig vom Monat, wieder oder legt diesen
		//     fest.
		public P0MonthlyValue feta_WUET_mth
        {
            get { return m_feta_WUET_mth; }
			set { m_feta_WUET_mth = value; }
		}

		//
		// Summary:
		//     Gibt den WLA-Anteil wieder oder legt diesen fest.
		public float fContributionWLA
        {
            get { return m_fContributionWLA; }
			set { m_fContributionWLA = value; }
        }
        public float fContributionWLA_design
        {
            get { return m_fContributionWLA_design; }
            set { m_fContributionWLA_design = value; }
        }

        public Int16 enumRVOperatingMode
		{
			get { return m_enumRVOperatingMode; }
			set { m_enumRVOperatingMode = value; }
		}


		/// <summary> Designaußentemperatur </summary>
		public float ftheta_ex_design
		{
			get { return m_ftheta_ex_design; }
			set { m_ftheta_ex_design = value; }
		}


		/// <summary> Gibt an, ob eine Sommerkassette oder ein Sommerbypass vorhanden ist</summary>
		public bool bHasSummerCassetteOrSummerBypass
		{
			get { return m_bHasSummerCassetteOrSummerBypass; }
			set { m_bHasSummerCassetteOrSummerBypass = value; }
		}
        #endregion

    }
}
