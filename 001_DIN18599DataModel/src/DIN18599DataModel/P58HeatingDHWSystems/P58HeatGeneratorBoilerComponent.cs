using System;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
	/// <summary>
	/// Component for calculation of DIN V 18599-5 Table 65-68
	/// </summary>
	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P58HeatGeneratorBoilerComponent : P58HeatGeneratorComponent, ISerializable , ICloneable
	{
		#region "members"

		private bool m_bConstantTemperatureBoilerWithBlender;
		/// <summary>
		/// The Standard flags default to true. A flag and its value are kept as a pair, and the
		/// serialized keys use these field names, so renaming a field breaks existing files.
		/// </summary>
		private bool m_bq_B70_Standard = true;
		private float m_fq_B70;
		private bool m_bbeta_k_pl_Standard = true;
		private float m_fbeta_k_pl;
		/// <summary>
		/// The public properties call these fields Pint and Pn, while the field and serialized
		/// names say pl and 100.
		/// </summary>
		private bool m_beta_k_pl_Standard = true;
		private float m_feta_k_pl;
		private bool m_beta_k_100_Standard = true;
		private float m_feta_k_100;
		private float m_ftheta_g_test_pl;
		private float m_ftheta_g_test_100;
		private float m_fFaktor_G;
		private float m_fFaktor_H;
		private bool m_bP_aux_100_Standard = true;
		private float m_fP_aux_100;
		private float m_fP_aux_Pn_w;
		private bool m_bP_aux_pl_Standard = true;
		private float m_fP_aux_pl;
		private bool m_bP_aux_SB_Standard = true;
		private float m_fP_aux_SB;
		private short m_enumPumpmanagement;
		/// <summary>
		/// Both pump factors default to 1, and Reset and the copy constructor keep that default.
		/// </summary>
		private float m_ff_g_PM = 1f;
		private float m_ff_d_PM = 1f;
		private float m_ftheta_g_m;
		private P0MonthlyValue m_fQ_h_g_v = new P0MonthlyValue();
		private P0MonthlyValue m_fQdot_V_g_pl = new P0MonthlyValue();
		private P0MonthlyValue m_fQdot_V_g_100 = new P0MonthlyValue();
		private P0MonthlyValue m_fQdot_B_h = new P0MonthlyValue();
		private P0MonthlyValue m_feta_k_pl_Betrieb = new P0MonthlyValue();
		private P0MonthlyValue m_feta_k_100_Betrieb = new P0MonthlyValue();
		private P0MonthlyValue m_fq_B_theta_h = new P0MonthlyValue();
		private P0MonthlyValue m_fq_B_theta_w = new P0MonthlyValue();
		private P0MonthlyValue m_fP_h_g_aux = new P0MonthlyValue();
		private P0MonthlyValue m_fP_aux_pl_Bio_korr = new P0MonthlyValue();
		private P0MonthlyValue m_ff_beta_Bio = new P0MonthlyValue();
		private P0MonthlyValue m_fq_s_theta_h = new P0MonthlyValue();
		private P0MonthlyValue m_fq_s_theta_w = new P0MonthlyValue();
		private P0MonthlyValue m_ft_w_100 = new P0MonthlyValue();
		private P0MonthlyValue m_fQ_B_w = new P0MonthlyValue();
		private P0MonthlyValue m_fQ_w_g_100 = new P0MonthlyValue();
		private string m_strLinkedUnitDHWID;
		private string m_strLinkedGeneratorDHWID;
		private bool m_bAtmosphericGasBoiler;
		private bool m_bCombinedBoiler;
		private bool m_bCondensingBoilerLiquid;
		private bool m_bCondensingBoilerGas;
		private bool m_bBiomassBoilerAutomatic;
		/// <summary>
		/// Unlike the other type flags, this one defaults to true.
		/// </summary>
		private bool m_bBiomassBoilerAutomaticNoBufferStorage = true;
		private bool m_bCalculateEfficiencyFromMeasurement;
		private P58HeatGeneratorBoilerEfficiencyMeasurement m_EfficiencyMeasurement;
		private float m_feta_k_Pn_w;

		#endregion	//members

		public override P0BaseClass CloneLeaf()
		{
			return new P58HeatGeneratorBoilerComponent(this);
		}
		
		public object Clone()
		{
			return CloneThis();
		}
		
		/// <summary>
		/// Creates a clone of P58HeatGeneratorBoilerComponent
		/// </summary>
		/// <returns>P58HeatGeneratorBoilerComponent</returns>
		public P58HeatGeneratorBoilerComponent CloneThis()
		{
			return new P58HeatGeneratorBoilerComponent(this);
		}
		
		#region "constructors"
		
		/// <summary>
		/// This value is written with every save and drives the version checks in the serialization
		/// constructor. It must be raised whenever a new key is added, and the new key must then be
		/// read under a check for the new value.
		/// </summary>
		private int m_SerVersionP58HeatGeneratorBoilerComponent = 49919;
		
		/// <summary>
		/// copy constructor
		/// </summary>
		/// <param name="pExistingObject"></param>
		public P58HeatGeneratorBoilerComponent(P58HeatGeneratorBoilerComponent pExistingObject) : base((P58HeatGeneratorComponent)pExistingObject)
		{					
			// For null the base copy still runs first. After that, every field keeps its
			// initializer value, so all Standard flags are true and both pump factors are 1.
			if (pExistingObject == null) return;
			
			m_bConstantTemperatureBoilerWithBlender = pExistingObject.m_bConstantTemperatureBoilerWithBlender;
            m_bq_B70_Standard = pExistingObject.m_bq_B70_Standard;
			m_fq_B70 = pExistingObject.m_fq_B70;
			m_bbeta_k_pl_Standard = pExistingObject.m_bbeta_k_pl_Standard;
			m_fbeta_k_pl = pExistingObject.m_fbeta_k_pl;
			m_beta_k_pl_Standard = pExistingObject.m_beta_k_pl_Standard;
			m_feta_k_pl = pExistingObject.m_feta_k_pl;
			m_beta_k_100_Standard = pExistingObject.m_beta_k_100_Standard;
			m_feta_k_100 = pExistingObject.m_feta_k_100;
			m_ftheta_g_test_pl = pExistingObject.m_ftheta_g_test_pl;
			m_ftheta_g_test_100 = pExistingObject.m_ftheta_g_test_100;
			m_fFaktor_G = pExistingObject.m_fFaktor_G;
			m_fFaktor_H = pExistingObject.m_fFaktor_H;
			m_bP_aux_100_Standard = pExistingObject.m_bP_aux_100_Standard;
			m_fP_aux_100 = pExistingObject.m_fP_aux_100;
			m_bP_aux_pl_Standard = pExistingObject.m_bP_aux_pl_Standard;
			m_fP_aux_pl = pExistingObject.m_fP_aux_pl;
			m_bP_aux_SB_Standard = pExistingObject.m_bP_aux_SB_Standard;
			m_fP_aux_SB = pExistingObject.m_fP_aux_SB;
			m_enumPumpmanagement = pExistingObject.m_enumPumpmanagement;
			m_ff_g_PM = pExistingObject.m_ff_g_PM;
			m_ff_d_PM = pExistingObject.m_ff_d_PM;
			m_ftheta_g_m = pExistingObject.m_ftheta_g_m;
			
			// Each monthly series gets its own copy, so changing a clone's results leaves the
			// source untouched. A null source series leaves the fresh empty instance in place, so
			// the clone never holds null here.
			if (pExistingObject.m_fQ_h_g_v != null) m_fQ_h_g_v = new P0MonthlyValue(pExistingObject.m_fQ_h_g_v);
			if (pExistingObject.m_fQdot_V_g_pl != null) m_fQdot_V_g_pl = new P0MonthlyValue(pExistingObject.m_fQdot_V_g_pl);
			if (pExistingObject.m_fQdot_V_g_100 != null) m_fQdot_V_g_100 = new P0MonthlyValue(pExistingObject.m_fQdot_V_g_100);
			if (pExistingObject.m_fQdot_B_h != null) m_fQdot_B_h = new P0MonthlyValue(pExistingObject.m_fQdot_B_h);
			if (pExistingObject.m_feta_k_pl_Betrieb != null) m_feta_k_pl_Betrieb = new P0MonthlyValue(pExistingObject.m_feta_k_pl_Betrieb);
			if (pExistingObject.m_feta_k_100_Betrieb != null) m_feta_k_100_Betrieb = new P0MonthlyValue(pExistingObject.m_feta_k_100_Betrieb);
			if (pExistingObject.m_fq_B_theta_h != null) m_fq_B_theta_h = new P0MonthlyValue(pExistingObject.m_fq_B_theta_h);
			if (pExistingObject.m_fq_B_theta_w != null) m_fq_B_theta_w = new P0MonthlyValue(pExistingObject.m_fq_B_theta_w);
			if (pExistingObject.m_fP_h_g_aux != null) m_fP_h_g_aux = new P0MonthlyValue(pExistingObject.m_fP_h_g_aux);
			if (pExistingObject.m_fP_aux_pl_Bio_korr != null) m_fP_aux_pl_Bio_korr = new P0MonthlyValue(pExistingObject.m_fP_aux_pl_Bio_korr);
			if (pExistingObject.m_ff_beta_Bio != null) m_ff_beta_Bio = new P0MonthlyValue(pExistingObject.m_ff_beta_Bio);
			if (pExistingObject.m_fq_s_theta_h != null) m_fq_s_theta_h = new P0MonthlyValue(pExistingObject.m_fq_s_theta_h);
			if (pExistingObject.m_fq_s_theta_w != null) m_fq_s_theta_w = new P0MonthlyValue(pExistingObject.m_fq_s_theta_w);
			if (pExistingObject.m_ft_w_100 != null) m_ft_w_100 = new P0MonthlyValue(pExistingObject.m_ft_w_100);
			if (pExistingObject.m_fQ_B_w != null) m_fQ_B_w = new P0MonthlyValue(pExistingObject.m_fQ_B_w);
			if (pExistingObject.m_fQ_w_g_100 != null) m_fQ_w_g_100 = new P0MonthlyValue(pExistingObject.m_fQ_w_g_100);

			m_strLinkedUnitDHWID = pExistingObject.m_strLinkedUnitDHWID;
			m_strLinkedGeneratorDHWID = pExistingObject.m_strLinkedGeneratorDHWID;
			m_bAtmosphericGasBoiler = pExistingObject.m_bAtmosphericGasBoiler;
			m_bCombinedBoiler = pExistingObject.m_bCombinedBoiler;
			m_bCondensingBoilerLiquid = pExistingObject.m_bCondensingBoilerLiquid;
			m_bCondensingBoilerGas = pExistingObject.m_bCondensingBoilerGas;
			m_bBiomassBoilerAutomatic = pExistingObject.m_bBiomassBoilerAutomatic;
			m_bBiomassBoilerAutomaticNoBufferStorage = pExistingObject.m_bBiomassBoilerAutomaticNoBufferStorage;
			m_bCalculateEfficiencyFromMeasurement = pExistingObject.m_bCalculateEfficiencyFromMeasurement;
			// The measurement is copied only when present. Otherwise the clone keeps null, just
			// like the source.
			if (pExistingObject.m_EfficiencyMeasurement != null) m_EfficiencyMeasurement = new P58HeatGeneratorBoilerEfficiencyMeasurement(pExistingObject.m_EfficiencyMeasurement);
			m_feta_k_Pn_w = pExistingObject.m_feta_k_Pn_w;
			m_fP_aux_Pn_w = pExistingObject.m_fP_aux_Pn_w;
		}
		
		/// <summary>
		/// Default-Constructor
		/// </summary>
		public P58HeatGeneratorBoilerComponent() : base()
		{
			

		}
		
		/// <summary>
		/// Destructor
		/// </summary>
		~P58HeatGeneratorBoilerComponent()
		{

		}
		#endregion	//constructors

		/// <summary>
		/// This is the building-bound constructor. The ID and name are set first, then the
		/// generation type is fixed as a boiler, then the parent links are set, then the defaults
		/// are applied.
		/// </summary>
		internal P58HeatGeneratorBoilerComponent(string pObjectID, string pObjectName, DIN18599Building pBuilding) : base()
		{
			m_strObjectID = pObjectID;
			m_strName = pObjectName;
			enGenerationType = DIN18599Enumerations.P58Enums.HgHeatGenerationType.Boiler;
			SetBuilding(pBuilding);

            // Initialize runs after SetBuilding, so SetDefaults sees the parent links.
            Initialize();
			// This reads m_Building, so it must stay after SetBuilding.
			m_AmbientTemperature = new P0AmbientTemperature(m_Building, strObjectID, false);
		}

        private void Initialize()
        {
			SetDefaults();
			// This is assigned after SetDefaults, so it overrides whatever SetDefaults sets for
			// this flag.
			m_bConstantTemperatureBoilerWithBlender = false;
        }
		#region "calculation"

		/// <summary>
		/// resets the results
		/// </summary>
		public new void Reset()
		{
			base.Reset();
			
			m_ftheta_g_test_pl = 0.0f;
			m_ftheta_g_test_100 = 0.0f;
			m_fFaktor_G = 0.0f;
			m_fFaktor_H = 0.0f;
			m_ftheta_g_m = 0.0f;
			
			m_fQ_h_g_v.Reset();
			m_fQdot_V_g_pl.Reset();
			m_fQdot_V_g_100.Reset();
			m_fQdot_B_h.Reset();
			m_feta_k_pl_Betrieb.Reset();
			m_feta_k_100_Betrieb.Reset();
			// This is a single value, not a monthly series, so it is cleared by assignment.
			m_feta_k_Pn_w = 0.0f;
			m_fq_B_theta_h.Reset();
			m_fq_B_theta_w.Reset();
			m_fP_h_g_aux.Reset();
			m_fP_aux_pl_Bio_korr.Reset();
			m_ff_beta_Bio.Reset();
			m_fq_s_theta_h.Reset();
			m_fq_s_theta_w.Reset();
			m_ft_w_100.Reset();
			m_fQ_B_w.Reset();
			m_fQ_w_g_100.Reset();
			// This restores the same neutral factor of 1 that the field initializers use.
			m_ff_g_PM = 1.0f;
			m_ff_d_PM = 1.0f;
			
			// The measurement is optional and can be null, for example after loading data older
			// than version 30046.
			if (m_EfficiencyMeasurement != null){
			    m_EfficiencyMeasurement.Reset();};
		}
		
		/// <summary>
		/// adds up the results to subsystem
		/// </summary>
		public new void AddUp()
		{
			base.AddUp();
			
			m_fQ_h_g_v.AddUpAverage();
			m_fQdot_V_g_pl.AddUpAverage();
			m_fQdot_V_g_100.AddUpAverage();
			m_fQdot_B_h.AddUpAverage();
			m_feta_k_pl_Betrieb.AddUpAverage();
			m_feta_k_100_Betrieb.AddUpAverage();
			m_fq_B_theta_h.AddUpAverage();
			m_fq_B_theta_w.AddUpAverage();
			m_fP_h_g_aux.AddUpAverage();
			m_fP_aux_pl_Bio_korr.AddUpAverage();
			m_ff_beta_Bio.AddUpAverage();
			m_fq_s_theta_h.AddUpAverage();
			m_fq_s_theta_w.AddUpAverage();
			m_ft_w_100.AddUpAverage();
			m_fQ_B_w.AddUpAverage();
			m_fQ_w_g_100.AddUpAverage();
		}
		#endregion //calculation
        
		#region "Properties"

		/// <summary>
		/// Boiler with constant temperature and blender or boilers without constant temperature acc. to DIN V 4701-10:2003-08
		/// </summary>
        public bool bConstantTemperatureBoilerWithBlender
        {
  			get {return m_bConstantTemperatureBoilerWithBlender;}
 			set {m_bConstantTemperatureBoilerWithBlender = value;}
		}   

		/// <summary>
		/// Convection loss 50/70°C in % according to table 68, inversed StandBy case
		/// </summary>
        public bool bq_B70_Standard
        {
  			get {return m_bq_B70_Standard;}
 			set {m_bq_B70_Standard = value;}
		}   
        
		/// <summary>
		/// Convection loss 50/70°C in % according to table 68, inversed StandBy case
		/// </summary>
        public float fq_B70
        {
  			get {return m_fq_B70;}
 			set {m_fq_B70 = value;}
		}   

		/// <summary>
		/// Boiler load ratio in part load (according to DIN EN 303-3 or calculation table 69)
		/// </summary>
        public bool bbeta_k_pl_Standard
        {
  			get {return m_bbeta_k_pl_Standard;}
 			set {m_bbeta_k_pl_Standard = value;}
		}   
        
		/// <summary>
		/// Boiler load ratio in part load (according to DIN EN 303-3 or calculation table 69)
		/// </summary>
        public float fbeta_k_pl
        {
  			get {return m_fbeta_k_pl;}
 			set {m_fbeta_k_pl = value;}
		}   

		/// <summary>
		/// Boiler test point (according to DIN EN 303-3 or calculation method in table 69)
		/// </summary>
        public bool beta_k_Pint_Standard
        {
  			get {return m_beta_k_pl_Standard;}
 			set {m_beta_k_pl_Standard = value;}
		}   
        
		/// <summary>
		/// Boiler test point (according to DIN EN 303-3 or calculation method in table 69)
		/// </summary>
        public float feta_k_Pint
        {
  			get {return m_feta_k_pl;}
 			set {m_feta_k_pl = value;}
		}   

		/// <summary>
		/// Boiler test point (according to DIN EN 303-3 or calculation method in table 69)
		/// </summary>
        public bool beta_k_Pn_Standard
        {
  			get {return m_beta_k_100_Standard;}
 			set {m_beta_k_100_Standard = value;}
		}   
        
		/// <summary>
		/// Boiler test point (according to DIN EN 303-3 or calculation method in table 69)
		/// </summary>
        public float feta_k_Pn
        {
  			get {return m_feta_k_100;}
 			set {m_feta_k_100 = value;}
		}   

		/// <summary>
		/// Boiler temperature at part load°C
		/// </summary>
        public float ftheta_g_test_pl
        {
  			get {return m_ftheta_g_test_pl;}
 			set {m_ftheta_g_test_pl = value;}
		}   

		/// <summary>
		/// Boiler temperature at 100% load°C
		/// </summary>
        public float ftheta_g_test_100
        {
  			get {return m_ftheta_g_test_100;}
 			set {m_ftheta_g_test_100 = value;}
		}   

		/// <summary>
		/// Coefficient for calculation of thermal loss in stand-by
		/// </summary>
        public float fFaktor_G
        {
  			get {return m_fFaktor_G;}
 			set {m_fFaktor_G = value;}
		}   
        
		/// <summary>
		/// Coefficient for calculation of thermal loss in stand-by
		/// </summary>
        public float fFaktor_H
        {
  			get {return m_fFaktor_H;}
 			set {m_fFaktor_H = value;}
		}   

		/// <summary>
		/// Power consumption of burner power rating W
		/// </summary>
        public bool bP_aux_Pn_Standard
        {
  			get {return m_bP_aux_100_Standard;}
 			set {m_bP_aux_100_Standard = value;}
		}   
        
		/// <summary>
		/// Power consumption of burner power rating W
		/// </summary>
        public float fP_aux_Pn
        {
  			get {return m_fP_aux_100;}
 			set {m_fP_aux_100 = value;}
		}   

		/// <summary>
		/// Power consumption of burner power rating in DHW mode W
		/// </summary>
        public float fP_aux_Pn_w
        {
  			get {return m_fP_aux_Pn_w;}
 			set {m_fP_aux_Pn_w = value;}
		}   

		/// <summary>
		/// Power consumption of burner part load W
		/// </summary>
        public bool bP_aux_pint_Standard
        {
  			get {return m_bP_aux_pl_Standard;}
 			set {m_bP_aux_pl_Standard = value;}
		}   

		/// <summary>
		/// Power consumption of burner part load W
		/// </summary>
        public float fP_aux_Pint
        {
  			get {return m_fP_aux_pl;}
 			set {m_fP_aux_pl = value;}
		}   

		/// <summary>
		/// Power consumption of burner stand by (throughout the year if bio) W
		/// </summary>
        public bool bP_aux_P0_Standard
        {
  			get {return m_bP_aux_SB_Standard;}
 			set {m_bP_aux_SB_Standard = value;}
		}   

		/// <summary>
		/// Power consumption of burner stand by (throughout the year if bio) W
		/// </summary>
        public float fP_aux_P0
        {
  			get {return m_fP_aux_SB;}
 			set {m_fP_aux_SB = value;}
		}   

		/// <summary>
		/// Pumpmanagment
		/// </summary>
        public short enumPumpmanagement
        {
  			get {return m_enumPumpmanagement;}
 			set {m_enumPumpmanagement = value;}
		}

		/// <summary>
		/// Usage factor of generator according to tbl 124
		/// </summary>
		public float ff_g_PM
        {
  			get {return m_ff_g_PM;}
 			set {m_ff_g_PM = value;}
		}
		
		/// <summary>
		/// Usage factor of generator due to pump management according to tbl 125
		/// (z.B. verhältnis von kwh(aus)/kWh(ein) bei veränderung der Temperatur)
		/// </summary>
		public float ff_d_PM
        {
  			get {return m_ff_d_PM;}
 			set {m_ff_d_PM = value;}
		}
		
		/// <summary>
		/// Account of mean water temperature in heat generator kWh
		/// </summary>
        public float ftheta_g_m
        {
  			get {return m_ftheta_g_m;}
 			set {m_ftheta_g_m = value;}
		}   

		/// <summary>
		/// Heat generator energy, monthly Wh
		/// </summary>
        public P0MonthlyValue fQ_h_g_v
        {
  			get {return m_fQ_h_g_v;}
 			set {m_fQ_h_g_v = value;}
		}   

		/// <summary>
		/// Heat generator thermal losses in part load, monthly Wh
		/// </summary>
        public P0MonthlyValue fQdot_V_g_pl
        {
  			get {return m_fQdot_V_g_pl;}
 			set {m_fQdot_V_g_pl = value;}
		}   

		/// <summary>
		/// Heat generator thermal losses in full load, monthly Wh
		/// </summary>
        public P0MonthlyValue fQdot_V_g_100
        {
  			get {return m_fQdot_V_g_100;}
 			set {m_fQdot_V_g_100 = value;}
		}   

		/// <summary>
		/// Heat generator stand-by loss including operational downtime, monthly Wh
		/// </summary>
        public P0MonthlyValue fQdot_B_h
        {
  			get {return m_fQdot_B_h;}
 			set {m_fQdot_B_h = value;}
		}   

		/// <summary>
		/// Boiler load ratio in part load during operation, monthly -
		/// </summary>
        public P0MonthlyValue feta_k_pl_Betrieb
        {
  			get {return m_feta_k_pl_Betrieb;}
 			set {m_feta_k_pl_Betrieb = value;}
		}   

		/// <summary>
		/// Boiler load ratio in full load during operation, monthly -
		/// </summary>
        public P0MonthlyValue feta_k_100_Betrieb
        {
  			get {return m_feta_k_100_Betrieb;}
 			set {m_feta_k_100_Betrieb = value;}
		}   

		/// <summary>
		/// Heat generator stand-by loss during operational downtime in heating season, monthly Wh
		/// </summary>
        public P0MonthlyValue fq_B_theta_h
        {
  			get {return m_fq_B_theta_h;}
 			set {m_fq_B_theta_h = value;}
		}   

		/// <summary>
		/// Heat generator stand-by loss during operational downtime DHW, monthly Wh
		/// </summary>
        public P0MonthlyValue fq_B_theta_w
        {
  			get {return m_fq_B_theta_w;}
 			set {m_fq_B_theta_w = value;}
		}   

		/// <summary>
		/// Heat generator auxiliary electricity consumption during operation, monthly Wh
		/// </summary>
        public P0MonthlyValue fP_h_g_aux
        {
  			get {return m_fP_h_g_aux;}
 			set {m_fP_h_g_aux = value;}
		}   

		/// <summary>
		/// Auxiliary power consumption corrected in relation part load range burner, monthly W
		/// </summary>
        public P0MonthlyValue fP_aux_pl_Bio_korr
        {
  			get {return m_fP_aux_pl_Bio_korr;}
 			set {m_fP_aux_pl_Bio_korr = value;}
		}   

		/// <summary>
		/// Duration of burning cycles, monthly s
		/// </summary>
        public P0MonthlyValue ff_beta_Bio
        {
  			get {return m_ff_beta_Bio;}
 			set {m_ff_beta_Bio = value;}
		}   

		/// <summary>
		/// Heat gains / losses from / to the thermal zone in heating season, monthly Wh
		/// </summary>
        public P0MonthlyValue fq_s_theta_h
        {
  			get {return m_fq_s_theta_h;}
 			set {m_fq_s_theta_h = value;}
		}   

		/// <summary>
		/// Heat gains / losses from / to the thermal zone DHW, monthly Wh
		/// </summary>
        public P0MonthlyValue fq_s_theta_w
        {
  			get {return m_fq_s_theta_w;}
 			set {m_fq_s_theta_w = value;}
		}   

		/// <summary>
		/// maximum water temperature in hot water tapping mode, monthly kWh/m²
		/// </summary>
        public P0MonthlyValue ft_w_100
        {
  			get {return m_ft_w_100;}
 			set {m_ft_w_100 = value;}
		}   

		/// <summary>
		/// Stand-by-losses due to circulation of DHW if available, monthly Wh
		/// </summary>
        public P0MonthlyValue fQ_B_w
        {
  			get {return m_fQ_B_w;}
 			set {m_fQ_B_w = value;}
		}   

		/// <summary>
		/// DHW heat generator thermal losses at full load, monthly Wh
		/// </summary>
        public P0MonthlyValue fQ_w_g_100
        {
  			get {return m_fQ_w_g_100;}
 			set {m_fQ_w_g_100 = value;}
		}   

		/// <summary>
		/// ID of linked domestic hot water unit in case of separate boiler (e.g. wall hung gas boiler)
		/// </summary>
        public string strLinkedUnitDHWID
        {
  			get {return m_strLinkedUnitDHWID;}
 			set {m_strLinkedUnitDHWID = value;}
		}   

		/// <summary>
		/// ID of linked domestic hot water heat generator in case of separate heater
		/// </summary>
        public string strLinkedGeneratorDHWID
        {
  			get {return m_strLinkedGeneratorDHWID;}
 			set {m_strLinkedGeneratorDHWID = value;}
		}   

		/// <summary>
		/// Atomospheric combustion gas boiler not condensing
		/// True in case of monovalent boiler and higher heating value standard
		/// </summary>
        public bool bAtmosphericGasBoiler
        {
  			get {return m_bAtmosphericGasBoiler;}
 			set {m_bAtmosphericGasBoiler = value;}
		}   

		/// <summary>
		/// True in case of combined boiler monovalent
		/// True in case used in monovalent combined heater
		/// </summary>
        public bool bCombinedBoiler
        {
  			get {return m_bCombinedBoiler;}
 			set {m_bCombinedBoiler = value;}
		}   

		/// <summary>
		/// True in case of condensing oil boiler
		/// True in case used in monovalent condensing oil combined heater
		/// </summary>
        public bool bCondensingBoilerLiquid
        {
  			get {return m_bCondensingBoilerLiquid;}
 			set {m_bCondensingBoilerLiquid = value;}
		}   

		/// <summary>
		/// True in case of condensing gas boiler
		/// True in case used in monovalent condensing gas combined heater
		/// </summary>
        public bool bCondensingBoilerGas
        {
  			get {return m_bCondensingBoilerGas;}
 			set {m_bCondensingBoilerGas = value;}
		}   

		/// <summary>
		/// True for device automatic biomass burning with pellets or woodchips
		/// Limiation: circulation economy mode in relation to the respective wood type has to be excluded.
		/// </summary>
        public bool bBiomassBoilerAutomatic
        {
  			get {return m_bBiomassBoilerAutomatic;}
 			set {m_bBiomassBoilerAutomatic = value;}
		}   

		/// <summary>
		/// True for device automatic biomass burning with pellets or woodchips without Buffer Storage
		/// </summary>
        public bool bBiomassBoilerAutomaticNoBufferStorage
        {
  			get {return m_bBiomassBoilerAutomaticNoBufferStorage;}
 			set {m_bBiomassBoilerAutomaticNoBufferStorage = value;}
		}  		

		/// <summary>
		/// true if user has measurements
		/// </summary>
        public bool bCalculateEfficiencyFromMeasurement
        {
  			get {return m_bCalculateEfficiencyFromMeasurement;}
 			set {m_bCalculateEfficiencyFromMeasurement = value;}
		}   
		
        /// <summary>
        /// This can be null. It is set only by assignment, by a copy of a non-null source, or by
        /// deserialization from version 30046 on.
        /// </summary>
        public P58HeatGeneratorBoilerEfficiencyMeasurement EfficiencyMeasurement
        {
  			get {return m_EfficiencyMeasurement;}
 			set {m_EfficiencyMeasurement = value;}
		}
		
		/// <summary>
		/// Boiler load ratio under operation acc. to table 69 during design time
		/// </summary>
		public float feta_k_Pn_w
        {
  			get {return m_feta_k_Pn_w;}
 			set {m_feta_k_Pn_w = value;}
		}
		
		#endregion			
		#region "Serialization"

		/// <summary>
		/// Serialization constructor
		/// </summary>
		/// <param name="info">Serializationinfo</param>
		/// <param name="context">StreamingContext</param>
		protected P58HeatGeneratorBoilerComponent(SerializationInfo info, StreamingContext context) : base(info, context)
		{
			int iSerializationVersion = 0;

			SerializationInfoEnumerator tmp = info.GetEnumerator();

			// The entries are scanned first because GetInt32 throws SerializationException when a
			// name is absent, and data without the version entry still has to load.
			while (tmp.MoveNext())
			{
				if (tmp.Current.Name.Equals("m_SerVersionP58HeatGeneratorBoilerComponent"))
				{
					// A missing version entry leaves the version at 0, so such data is read by the
					// oldest branch below.
					iSerializationVersion = info.GetInt32("m_SerVersionP58HeatGeneratorBoilerComponent");
					break;
				}
			}
					
			m_bConstantTemperatureBoilerWithBlender = info.GetBoolean("m_bConstantTemperatureBoilerWithBlender");
			m_bq_B70_Standard = info.GetBoolean("m_bq_B70_Standard");
			m_fq_B70 = info.GetSingle("m_fq_B70");
			m_bbeta_k_pl_Standard = info.GetBoolean("m_bbeta_k_pl_Standard");
			m_fbeta_k_pl = info.GetSingle("m_fbeta_k_pl");
			m_beta_k_pl_Standard = info.GetBoolean("m_beta_k_pl_Standard");
			m_feta_k_pl = info.GetSingle("m_feta_k_pl");
			m_beta_k_100_Standard = info.GetBoolean("m_beta_k_100_Standard");
			m_feta_k_100 = info.GetSingle("m_feta_k_100");
			m_ftheta_g_test_pl = info.GetSingle("m_ftheta_g_test_pl");
			m_ftheta_g_test_100 = info.GetSingle("m_ftheta_g_test_100");
			m_fFaktor_G = info.GetSingle("m_fFaktor_G");
			m_fFaktor_H = info.GetSingle("m_fFaktor_H");
			m_bP_aux_100_Standard = info.GetBoolean("m_bP_aux_100_Standard");
			m_fP_aux_100 = info.GetSingle("m_fP_aux_100");
			m_bP_aux_pl_Standard = info.GetBoolean("m_bP_aux_pl_Standard");
			m_bP_aux_SB_Standard = info.GetBoolean("m_bP_aux_SB_Standard");
			m_fP_aux_SB = info.GetSingle("m_fP_aux_SB");
			m_ftheta_g_m = info.GetSingle("m_ftheta_g_m");	
			m_strLinkedUnitDHWID = info.GetString("m_strLinkedUnitDHWID");
			// The key ends in "DHWIDD" and differs from the field name. It must match the key in
			// GetObjectData and in existing saved files, so it must not be changed.
			m_strLinkedGeneratorDHWID = info.GetString("m_strLinkedGeneratorDHWIDD");
			m_bAtmosphericGasBoiler = info.GetBoolean("m_bAtmosphericGasBoiler");
			m_bCombinedBoiler = info.GetBoolean("m_bCombinedBoiler");
			m_bCondensingBoilerLiquid = info.GetBoolean("m_bCondensingBoilerLiquid");
			m_bCondensingBoilerGas = info.GetBoolean("m_bCondensingBoilerGas");
			m_bBiomassBoilerAutomatic = info.GetBoolean("m_bBiomassBoilerAutomatic");
			m_bBiomassBoilerAutomaticNoBufferStorage = info.GetBoolean("m_bBiomassBoilerAutomaticNoBufferStorage");
			
			//old Version
            if (iSerializationVersion < 10901)
			{
				float[] ft_m_fQ_h_g_v = (float[])info.GetValue("m_fQ_h_g_v", typeof(float[]));
				float[] ft_m_fQdot_V_g_pl = (float[])info.GetValue("m_fQdot_V_g_pl", typeof(float[]));
				float[] ft_m_fQdot_V_g_100 = (float[])info.GetValue("m_fQdot_V_g_100", typeof(float[]));
				float[] ft_m_fQdot_B_h = (float[])info.GetValue("m_fQdot_B_h", typeof(float[]));
				float[] ft_m_feta_k_pl_Betrieb = (float[])info.GetValue("m_feta_k_pl_Betrieb", typeof(float[]));
				float[] ft_m_feta_k_100_Betrieb = (float[])info.GetValue("m_feta_k_100_Betrieb", typeof(float[]));
				float[] ft_m_fq_B_theta_h = (float[])info.GetValue("m_fq_B_theta_h", typeof(float[]));
				float[] ft_m_fq_B_theta_w = (float[])info.GetValue("m_fq_B_theta_w", typeof(float[]));
				float[] ft_m_fP_h_g_aux = (float[])info.GetValue("m_fP_h_g_aux", typeof(float[]));
				float[] ft_m_fP_aux_pl_Bio_korr = (float[])info.GetValue("m_fP_aux_pl_Bio_korr", typeof(float[]));
				float[] ft_m_ff_beta_Bio = (float[])info.GetValue("m_ff_beta_Bio", typeof(float[]));
				float[] ft_m_fq_s_theta_h = (float[])info.GetValue("m_fq_s_theta_h", typeof(float[]));
				float[] ft_m_fq_s_theta_w = (float[])info.GetValue("m_fq_s_theta_w", typeof(float[]));
				float[] ft_m_ft_w_100 = (float[])info.GetValue("m_ft_w_100", typeof(float[]));
				float[] ft_m_fQ_B_w = (float[])info.GetValue("m_fQ_B_w", typeof(float[]));
				float[] ft_m_fQ_w_g_100 = (float[])info.GetValue("m_fQ_w_g_100", typeof(float[]));
				
				for (short i = 0; i < 12; i++)
				{
					m_fQ_h_g_v[i] = ft_m_fQ_h_g_v[i];
					m_fQdot_V_g_pl[i] = ft_m_fQdot_V_g_pl[i];
					m_fQdot_V_g_100[i] = ft_m_fQdot_V_g_100[i];
					m_fQdot_B_h[i] = ft_m_fQdot_B_h[i];
					m_feta_k_pl_Betrieb[i] = ft_m_feta_k_pl_Betrieb[i];
					m_feta_k_100_Betrieb[i] = ft_m_feta_k_100_Betrieb[i];
					m_fq_B_theta_h[i] = ft_m_fq_B_theta_h[i];
					m_fq_B_theta_w[i] = ft_m_fq_B_theta_w[i];
					m_fP_h_g_aux[i] = ft_m_fP_h_g_aux[i];
					m_fP_aux_pl_Bio_korr[i] = ft_m_fP_aux_pl_Bio_korr[i];
					m_ff_beta_Bio[i] = ft_m_ff_beta_Bio[i];
					m_fq_s_theta_h[i] = ft_m_fq_s_theta_h[i];
					m_fq_s_theta_w[i] = ft_m_fq_s_theta_w[i];
					m_ft_w_100[i] = ft_m_ft_w_100[i];
					m_fQ_B_w[i] = ft_m_fQ_B_w[i];
					m_fQ_w_g_100[i] = ft_m_fQ_w_g_100[i];
				}
			}
            //new version
            else if (iSerializationVersion < 20000)
            {
                m_fQ_h_g_v = (P0MonthlyValue)info.GetValue("m_fQ_h_g_v", typeof(P0MonthlyValue));
                m_fQdot_V_g_pl = (P0MonthlyValue)info.GetValue("m_fQdot_V_g_pl", typeof(P0MonthlyValue));
                m_fQdot_V_g_100 = (P0MonthlyValue)info.GetValue("m_fQdot_V_g_100", typeof(P0MonthlyValue));
                m_fQdot_B_h = (P0MonthlyValue)info.GetValue("m_fQdot_B_h", typeof(P0MonthlyValue));
                m_feta_k_pl_Betrieb = (P0MonthlyValue)info.GetValue("m_feta_k_pl_Betrieb", typeof(P0MonthlyValue));
                m_feta_k_100_Betrieb = (P0MonthlyValue)info.GetValue("m_feta_k_100_Betrieb", typeof(P0MonthlyValue));
                m_fq_B_theta_h = (P0MonthlyValue)info.GetValue("m_fq_B_theta_h", typeof(P0MonthlyValue));
                m_fq_B_theta_w = (P0MonthlyValue)info.GetValue("m_fq_B_theta_w", typeof(P0MonthlyValue));
                m_fP_h_g_aux = (P0MonthlyValue)info.GetValue("m_fP_h_g_aux", typeof(P0MonthlyValue));
                m_fP_aux_pl_Bio_korr = (P0MonthlyValue)info.GetValue("m_fP_aux_pl_Bio_korr", typeof(P0MonthlyValue));
                m_ff_beta_Bio = (P0MonthlyValue)info.GetValue("m_ff_beta_Bio", typeof(P0MonthlyValue));
                m_fq_s_theta_h = (P0MonthlyValue)info.GetValue("m_fq_s_theta_h", typeof(P0MonthlyValue));
                m_fq_s_theta_w = (P0MonthlyValue)info.GetValue("m_fq_s_theta_w", typeof(P0MonthlyValue));
                m_ft_w_100 = (P0MonthlyValue)info.GetValue("m_ft_w_100", typeof(P0MonthlyValue));
                m_fQ_B_w = (P0MonthlyValue)info.GetValue("m_fQ_B_w", typeof(P0MonthlyValue));
                m_fQ_w_g_100 = (P0MonthlyValue)info.GetValue("m_fQ_w_g_100", typeof(P0MonthlyValue));
            }
            else
            {
				// Pump management and its two factors are read only from version 20000 on. Older
				// data keeps 0 for the pump management and 1 for both factors.
				m_enumPumpmanagement = info.GetInt16("m_enumPumpmanagement");
				m_ff_g_PM = info.GetSingle("m_ff_g_PM");
				m_ff_d_PM = info.GetSingle("m_ff_d_PM");
            }
				
			// Each block below reads only keys that exist from the given version on. A new field
			// needs a higher m_SerVersionP58HeatGeneratorBoilerComponent and its own gated read
			// here, or older files fail to load.
			if (iSerializationVersion >= 30046)
			{
				// Below 30046 the measurement stays null and the flag stays false, so callers must
				// allow a null EfficiencyMeasurement.
				m_bCalculateEfficiencyFromMeasurement = info.GetBoolean("m_bCalculateEfficiencyFromMeasurement");
				m_EfficiencyMeasurement = (P58HeatGeneratorBoilerEfficiencyMeasurement)info.GetValue("m_EfficiencyMeasurement", typeof(P58HeatGeneratorBoilerEfficiencyMeasurement));
			}
			
			if (iSerializationVersion >= 49917)
			{
				m_feta_k_Pn_w = info.GetSingle("m_feta_k_Pn_w");
			}
			
			if (iSerializationVersion >= 49918)
			{
				m_fP_aux_Pn_w = info.GetSingle("m_fP_aux_Pn_w");
			}
			
			if (iSerializationVersion >= 49919)
			{
				// This value is always written. From 49919 on it is read directly. Older data is
				// read only when the entry is present, otherwise it stays 0.
				m_fP_aux_pl = info.GetSingle("m_fP_aux_pl");
			}
			else
			{
				SerializationInfoEnumerator tmpPl = info.GetEnumerator();
				while (tmpPl.MoveNext())
				{
					if (tmpPl.Current.Name.Equals("m_fP_aux_pl"))
					{
						m_fP_aux_pl = info.GetSingle("m_fP_aux_pl");
						break;
					}
				}
			}
		}
		
		
		/// <summary>
		/// GetObjectData
		/// </summary>
		/// <param name="info">SerializationInfo</param>
		/// <param name="context">StreamingContext</param>
		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// The reader looks this entry up by name, so its position relative to the base entries
			// does not matter.
			info.AddValue("m_SerVersionP58HeatGeneratorBoilerComponent", this.m_SerVersionP58HeatGeneratorBoilerComponent);
			
			base.GetObjectData(info, context);
					
			info.AddValue("m_bConstantTemperatureBoilerWithBlender", m_bConstantTemperatureBoilerWithBlender);
			info.AddValue("m_bq_B70_Standard", m_bq_B70_Standard);
			info.AddValue("m_fq_B70", m_fq_B70);
			info.AddValue("m_bbeta_k_pl_Standard", m_bbeta_k_pl_Standard);
			info.AddValue("m_fbeta_k_pl", m_fbeta_k_pl);
			info.AddValue("m_beta_k_pl_Standard", m_beta_k_pl_Standard);
			info.AddValue("m_feta_k_pl", m_feta_k_pl);
			info.AddValue("m_beta_k_100_Standard", m_beta_k_100_Standard);
			info.AddValue("m_feta_k_100", m_feta_k_100);
			info.AddValue("m_ftheta_g_test_pl", m_ftheta_g_test_pl);
			info.AddValue("m_ftheta_g_test_100", m_ftheta_g_test_100);
			info.AddValue("m_fFaktor_G", m_fFaktor_G);
			info.AddValue("m_fFaktor_H", m_fFaktor_H);
			info.AddValue("m_bP_aux_100_Standard", m_bP_aux_100_Standard);
			info.AddValue("m_fP_aux_100", m_fP_aux_100);
			info.AddValue("m_bP_aux_pl_Standard", m_bP_aux_pl_Standard);
			info.AddValue("m_fP_aux_pl", m_fP_aux_pl);
			info.AddValue("m_bP_aux_SB_Standard", m_bP_aux_SB_Standard);
			info.AddValue("m_fP_aux_SB", m_fP_aux_SB);
			info.AddValue("m_enumPumpmanagement", m_enumPumpmanagement);
			info.AddValue("m_ff_g_PM", m_ff_g_PM);
			info.AddValue("m_ff_d_PM", m_ff_d_PM);
			info.AddValue("m_ftheta_g_m", m_ftheta_g_m);
			// The monthly results are written here even though the reader ignores them from
			// version 20000 on. Removing them would break reading by builds that still expect
			// them.
			info.AddValue("m_fQ_h_g_v", m_fQ_h_g_v);
			info.AddValue("m_fQdot_V_g_pl", m_fQdot_V_g_pl);
			info.AddValue("m_fQdot_V_g_100", m_fQdot_V_g_100);
			info.AddValue("m_fQdot_B_h", m_fQdot_B_h);
			info.AddValue("m_feta_k_pl_Betrieb", m_feta_k_pl_Betrieb);
			info.AddValue("m_feta_k_100_Betrieb", m_feta_k_100_Betrieb);
			info.AddValue("m_fq_B_theta_h", m_fq_B_theta_h);
			info.AddValue("m_fq_B_theta_w", m_fq_B_theta_w);
			info.AddValue("m_fP_h_g_aux", m_fP_h_g_aux);
			info.AddValue("m_fP_aux_pl_Bio_korr", m_fP_aux_pl_Bio_korr);
			info.AddValue("m_ff_beta_Bio", m_ff_beta_Bio);
			info.AddValue("m_fq_s_theta_h", m_fq_s_theta_h);
			info.AddValue("m_fq_s_theta_w", m_fq_s_theta_w);
			info.AddValue("m_ft_w_100", m_ft_w_100);
			info.AddValue("m_fQ_B_w", m_fQ_B_w);
			info.AddValue("m_fQ_w_g_100", m_fQ_w_g_100);
			info.AddValue("m_strLinkedUnitDHWID", m_strLinkedUnitDHWID);
			// This key must stay identical to the one read in the serialization constructor,
			// because saved files use it.
			info.AddValue("m_strLinkedGeneratorDHWIDD", m_strLinkedGeneratorDHWID);
			info.AddValue("m_bAtmosphericGasBoiler", m_bAtmosphericGasBoiler);
			info.AddValue("m_bCombinedBoiler", m_bCombinedBoiler);
			info.AddValue("m_bCondensingBoilerLiquid", m_bCondensingBoilerLiquid);
			info.AddValue("m_bCondensingBoilerGas", m_bCondensingBoilerGas);
			info.AddValue("m_bBiomassBoilerAutomatic", m_bBiomassBoilerAutomatic);
			info.AddValue("m_bBiomassBoilerAutomaticNoBufferStorage", m_bBiomassBoilerAutomaticNoBufferStorage);
			info.AddValue("m_bCalculateEfficiencyFromMeasurement", m_bCalculateEfficiencyFromMeasurement);
			info.AddValue("m_EfficiencyMeasurement", m_EfficiencyMeasurement);
			info.AddValue("m_feta_k_Pn_w", m_feta_k_Pn_w);
			info.AddValue("m_fP_aux_Pn_w", m_fP_aux_Pn_w);
		}
		#endregion	//Serialization
	}

	/// <summary>
	/// Measurements data container
	/// </summary>
	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P58HeatGeneratorBoilerEfficiencyMeasurement : P0BaseClass, ISerializable , ICloneable
	{			
		public override P0BaseClass CloneLeaf()
		{
			return new P58HeatGeneratorBoilerEfficiencyMeasurement(this);
		}
		
		public object Clone()
		{
			return CloneThis();
		}
		
		/// <summary>
		/// Creates a clone of P58HeatGeneratorBoilerEfficiencyMeasurement
		/// </summary>
		/// <returns>P58HeatGeneratorBoilerEfficiencyMeasurement</returns>
		public P58HeatGeneratorBoilerEfficiencyMeasurement CloneThis()
		{
			return new P58HeatGeneratorBoilerEfficiencyMeasurement(this);
		}
		
		#region "constructors"
		
		/// <summary>
		/// This is the format version of this container. It is independent of the boiler
		/// component's version.
		/// </summary>
		private int m_SerVersionP58HeatGeneratorBoilerEfficiencyMeasurement = 30046;
		
		/// <summary>
		/// copy constructor
		/// </summary>
		/// <param name="pExistingObject"></param>
		public P58HeatGeneratorBoilerEfficiencyMeasurement(P58HeatGeneratorBoilerEfficiencyMeasurement pExistingObject) : base(pExistingObject)
		{					
			// Apart from the base copy, this class has no own fields to copy, so null and non-null
			// sources give the same result here.
			if (pExistingObject == null) return;
		}
		
		/// <summary>
		/// Default-Constructor
		/// </summary>
		public P58HeatGeneratorBoilerEfficiencyMeasurement() : base()
		{
			

		}
		
		/// <summary>
		/// Destructor
		/// </summary>
		~P58HeatGeneratorBoilerEfficiencyMeasurement()
		{

		}
		#endregion	//constructors

		/// <summary>
		/// The building argument is not used here, unlike in the boiler component.
		/// </summary>
		internal P58HeatGeneratorBoilerEfficiencyMeasurement(string pObjectID, string pObjectName, DIN18599Building pBuilding) : base()
		{
			m_strObjectID = pObjectID;
			m_strName = pObjectName;
			Initialize();
		}

        private void Initialize()
        {
        }
		#region "calculation"

		/// <summary>
		/// resets the results
		/// </summary>
		public new void Reset()
		{					
		}
		
		/// <summary>
		/// adds up the results to subsystem
		/// </summary>
		public new void AddUp()
		{
		}
		#endregion //calculation
        
		#region "Serialization"

		/// <summary>
		/// Serialization constructor
		/// </summary>
		/// <param name="info">Serializationinfo</param>
		/// <param name="context">StreamingContext</param>
		protected P58HeatGeneratorBoilerEfficiencyMeasurement(SerializationInfo info, StreamingContext context) : base(info, context)
		{
			// This read has no version check, so data missing this key throws
			// SerializationException. The value read is kept, so a later save writes the loaded
			// version rather than 30046.
			int iSerializationVersion = m_SerVersionP58HeatGeneratorBoilerEfficiencyMeasurement = info.GetInt32("m_SerVersionP58HeatGeneratorBoilerEfficiencyMeasurement");
		}
		
		
		/// <summary>
		/// GetObjectData
		/// </summary>
		/// <param name="info">SerializationInfo</param>
		/// <param name="context">StreamingContext</param>
		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP58HeatGeneratorBoilerEfficiencyMeasurement", this.m_SerVersionP58HeatGeneratorBoilerEfficiencyMeasurement);
			
			base.GetObjectData(info, context);
		}
		#endregion	//Serialization
	}

}
