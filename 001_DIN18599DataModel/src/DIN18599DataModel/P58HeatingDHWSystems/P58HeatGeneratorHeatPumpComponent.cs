/*
 * Holds one heat pump entry of a heating or DHW generation unit: its catalogue inputs, its monthly
 * intermediate and result series, and per-bin result objects. It extends the generic heat
 * generator component. The internal constructor attaches it to a building and a parent unit. Reset
 * clears the intermediate results and AddUp totals the monthly series; both first call the base
 * class and then forward to the linked heat pump generator. Storage links are kept as ID strings,
 * and the link setters resolve them through the building while keeping each storage's and DHW
 * unit's iReferenceCount in step. Persistence is versioned ISerializable data: GetObjectData
 * writes every value together with the current version number, and the protected constructor reads
 * keys according to the stored version, converting older layouts. Per-bin results are never
 * persisted; the copy constructor behind all three clone methods rebuilds them empty, and so does
 * deserialization.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using System.Xml.Serialization;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.LCA;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
	#region P58HeatGeneratorHeatPumpComponent

	/// <summary>
	/// Klasse für Heizung Wärmeerzeugerdaten (Wärmepumpe) der P58.
	/// Erbt von der P58HeatGeneratorComponent-Klasse.
	/// </summary>
	[Serializable]
	[ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
	public class P58HeatGeneratorHeatPumpComponent : P58HeatGeneratorComponent , ISerializable, ICloneable
	#endregion
	{
		#region Variablen Deklaration
		// Serialisierungsversionierung
		private int m_SerVersionP58HeatGeneratorHeatPumpComponent = 49916;
		/// <summary>
		/// Defaults to true. Field initializers also run before the deserialization constructor
		/// body, so streams older than version 10906 leave this default in place, as they do for
		/// every value read only inside the 10906 block.
		/// </summary>
		private bool m_bBivalentOperationHeating = true;
		private Int16 m_enumBackupHeatingMode;
		private Int16 m_enumTypeHeatDistribution;
		/// <summary>
		/// Read in every stream version, so the 7.5 initializer matters only for objects built by
		/// the internal, copy or parameterless constructors.
		/// </summary>
		private float m_fWaterContent = 7.5f;
		private Int16 m_enumFloorHeatingCharacteristic;
		private float m_fDistancePipes = 25;
		private Boolean m_bBivalentOperationDHW = true;
		private Int16 m_enumCombinedOperation;
		private Boolean m_bIntegratedStorageHeating = false;
		private Boolean m_bIntegratedStorageDHW = false;
		private Boolean m_bIntegratedBackupSystemHeating = false;
		private Boolean m_bIntegratedBackupSystemDHW = false;
		/// <summary>
		/// Selects whether the source uses outside air; persisted from stream version 10906 on,
		/// together with m_AirSourceTemperature.
		/// </summary>
		private Boolean m_bAirSourceIsOutsideTemperature;
		/// <summary>
		/// The internal constructor builds this with its last argument true, and the ambient
		/// temperature with false. The parameterless constructor leaves it null, and AddUp calls
		/// AddUp on it.
		/// </summary>
		private P0AmbientTemperature m_AirSourceTemperature;
		private Boolean m_bHeatExchangerBeforeHeatPump;
		private Boolean m_beta_WUET_Standard = true;
		/// <summary>
		/// Paired with m_beta_WUET_Standard. AddUp averages it with AddUpAverage, but Reset leaves
		/// it untouched, so it behaves as input rather than as an intermediate result.
		/// </summary>
		private P0MonthlyValue m_feta_WUET = new P0MonthlyValue();
		private Boolean m_bGroundAirHeatExchange;
		private P0MonthlyValue m_ftheta_Fortluft = new P0MonthlyValue();
		/// <summary>
		/// Default 15. Streams older than 49901 store it under the key m_ftheta_t; newer ones use
		/// m_ftheta_HG.
		/// </summary>
		private float m_ftheta_HG = 15f;
		/// <summary>
		/// m_ftheta_ltc (-10) and m_ftheta_bp (-6) are read in every stream version, so these
		/// defaults survive only on constructed objects. m_btheta_ltc_standard and
		/// m_btheta_bp_standard go with them.
		/// </summary>
		private float m_ftheta_ltc = -10f;
		private float m_ftheta_bp = -6f;
		private float m_ftheta_i_soll_design = -1f;
		private float m_ftheta_si_in = 50f;
		private float m_ftheta_si_out = 60f;
		/// <summary>
		/// Exposed as ftheta_e_WTOL and persisted under the key m_ftheta_WOL from version 49916 on.
		/// Older streams leave 0 here.
		/// </summary>
		private float m_ftheta_WOL;
		/// <summary>
		/// The ExternalData and Standard flags for the heating and DHW losses are persisted from
		/// version 10906 on. m_fQ_h_s itself is read in every version, as a float array before
		/// 10901.
		/// </summary>
		private Boolean m_bQ_h_s_ExternalData = false;
		private Boolean m_bQ_h_s_Standard;
		private P0MonthlyValue m_fQ_h_s = new P0MonthlyValue();
		private Boolean m_bQ_w_s_ExternalData = false;
		private Boolean m_bQ_w_s_Standard;
		private P0MonthlyValue m_fQ_w_s = new P0MonthlyValue();
		/// <summary>
		/// External-data flags for the heat pump shares m_fQ_h_g_WP and m_fQ_w_g_WP. All four are
		/// persisted from version 10906 on.
		/// </summary>
		private Boolean m_bQ_h_g_WP_ExternalData;
		private Boolean m_bQ_w_g_WP_ExternalData;
		/// <summary>
		/// AddUp totals both heat pump share series, but Reset does not clear them.
		/// </summary>
		private P0MonthlyValue m_fQ_h_g_WP = new P0MonthlyValue();
		// bestimmt WP-Leistung für Raumheizung [kWh/m²a]
		private P0MonthlyValue m_fQ_w_g_WP = new P0MonthlyValue();
		// bestimmt WP-Leistung für Warmwasser [kWh/m²a]
		private P0MonthlyValue m_fQ_h_f = new P0MonthlyValue();
		/// <summary>
		/// The heating series from m_fQ_h_f through m_fdeltatheta_B are cleared in Reset and
		/// totalled in AddUp, and each is copied by the copy constructor. m_fQ_h_outg_bu is reset
		/// and added up, but it is neither serialized nor copied.
		/// </summary>
		private P0MonthlyValue m_fQ_h_in = new P0MonthlyValue();
		private P0MonthlyValue m_fQ_h_f_1 = new P0MonthlyValue();
		private P0MonthlyValue m_fQ_h_f_bu = new P0MonthlyValue();
		private P0MonthlyValue m_fQ_h_outg_bu = new P0MonthlyValue();
		private P0MonthlyValue m_fQ_h_g = new P0MonthlyValue();
		private P0MonthlyValue m_fQ_h_g_aux = new P0MonthlyValue();
		private P0MonthlyValue m_ft_ON_h_aux = new P0MonthlyValue();
		/// <summary>
		/// m_fHDH_theta_WTOL, m_fHDH_theta_HG, m_fb_c and m_fP_int are reachable only through their
		/// properties. None of them is serialized or copied, and only m_fP_int takes part in AddUp,
		/// as an average.
		/// </summary>
		private P0MonthlyValue m_fHDH_t = new P0MonthlyValue();
		private P0MonthlyValue m_fHDH_theta_WTOL = new P0MonthlyValue();
		private P0MonthlyValue m_fHDH_theta_HG = new P0MonthlyValue();
		private P0MonthlyValue m_fb_c = new P0MonthlyValue();
		private P0MonthlyValue m_fP_int = new P0MonthlyValue();
		private P0MonthlyValue m_fHDH_theta_bp = new P0MonthlyValue();
		private P0MonthlyValue m_fHDH_theta_ltc = new P0MonthlyValue();
		/// <summary>
		/// Series of hours at the bp and ltc thresholds; streams older than 10901 hold them as
		/// float arrays of twelve months.
		/// </summary>
		private P0MonthlyValue m_fn_hours_theta_bp = new P0MonthlyValue();
		private P0MonthlyValue m_fn_hours_theta_ltc = new P0MonthlyValue();
		/// <summary>
		/// Before version 10901 this series is stored under the key fp_h_combi, without the m_
		/// prefix used by all its neighbours.
		/// </summary>
		private P0MonthlyValue m_fp_h_combi = new P0MonthlyValue();
		private P0MonthlyValue m_fp_bu_h = new P0MonthlyValue();
		private P0MonthlyValue m_ff_deltatheta = new P0MonthlyValue();
		private P0MonthlyValue m_fdeltatheta_B = new P0MonthlyValue();
		/// <summary>
		/// Persisted from version 30064 on and copied, but neither reset nor added up.
		/// </summary>
		private P0MonthlyValue m_f_LG = new P0MonthlyValue();
		/// <summary>
		/// Reset sets this back to 0. It is persisted from version 49915 on.
		/// </summary>
		private float m_fbeta_min = 0;
		private float m_fbeta_opt;
		/// <summary>
		/// The DHW series from m_fQ_w_f through m_fp_bu_w follow the heating pattern: Reset, AddUp
		/// and the copy constructor handle them. Apart from m_fQ_w_f_1, m_ft_ON_w_aux, m_fHH_t and
		/// m_fp_bu_w, they are read only from streams at version 10906 or later.
		/// </summary>
		private P0MonthlyValue m_fQ_w_f = new P0MonthlyValue();
		private P0MonthlyValue m_fQ_w_in = new P0MonthlyValue();
		private P0MonthlyValue m_fQ_w_f_1 = new P0MonthlyValue();
		private P0MonthlyValue m_fQ_w_f_bu = new P0MonthlyValue();
		private P0MonthlyValue m_fQ_w_f_bu_t = new P0MonthlyValue();
		private P0MonthlyValue m_fQ_w_outg_bu = new P0MonthlyValue();
		private P0MonthlyValue m_fQ_w_g = new P0MonthlyValue();
		private P0MonthlyValue m_fQ_w_g_aux = new P0MonthlyValue();
		/// <summary>
		/// Persisted from version 49902 on; older streams leave 0.
		/// </summary>
		private float m_fPhi_hp_max_plus7;
		private float m_fW_gen_aux_sec;
		private P0MonthlyValue m_ft_ON_w_aux = new P0MonthlyValue();
		/// <summary>
		/// Streams older than 49901 store this series under the key m_fn_hours_t. It is a float
		/// array below version 10901 and a P0MonthlyValue from 10901 on.
		/// </summary>
		private P0MonthlyValue m_fHH_t = new P0MonthlyValue();
		private P0MonthlyValue m_fHH_theta_HG = new P0MonthlyValue();
		private P0MonthlyValue m_fp_bu_w = new P0MonthlyValue();
		/// <summary>
		/// Both standard COP values default to 0 and are persisted from version 10906 on.
		/// </summary>
		private float m_fCOP_C_standard_g_i = 0;
		private float m_fCOP_C_standard_s_i = 0;
		/// <summary>
		/// The SPF series are cleared in Reset and persisted from version 20014 on, but AddUp does
		/// not total them.
		/// </summary>
		private P0MonthlyValue m_fSPF_h = new P0MonthlyValue();
		private P0MonthlyValue m_fSPF_w = new P0MonthlyValue();
		/// <summary>
		/// Skipped by both binary and XML serialization. The deserialization and copy constructors
		/// rebuild it with fsn_bin empty entries, so bin results never survive saving or cloning.
		/// </summary>
		[field: NonSerialized()] //binary serialization
		[field: XmlIgnore]
		private P58ResultsHeatPumpPerBin[] m_bin;
		/// <summary>
		/// Also not persisted. The deserialization constructor replaces it with a fresh instance,
		/// while the copy constructor keeps the copy's initializer instance.
		/// </summary>
		[field: NonSerialized()] //binary serialization
		[field: XmlIgnore]
		private P58ResultsHeatPumpPerBinDHW m_binDHW = new P58ResultsHeatPumpPerBinDHW();
		/// <summary>
		/// Default 20. It is written and read under the key m_ftheta_i in every stream version.
		/// </summary>
		private float f_theta_i = 20f;
		/// <summary>
		/// Default number of bins. Changing sn_bin reallocates m_bin.
		/// </summary>
		private Int16 fsn_bin = 5;
		/// <summary>
		/// Persisted from version 10906 on, together with the bin count and the combined flag.
		/// </summary>
		private float m_fk_rd_g;
		private bool m_bCombinedHeatPump;
		/// <summary>
		/// Both standard flags default to true and are persisted from version 30051 on.
		/// </summary>
		private Boolean m_btheta_bp_standard = true;
		private Boolean m_btheta_ltc_standard = true;
		private bool m_bCalculate_theta_HG;
		private float m_fbeta_h_hp_a;
		private P0MonthlyValue m_fQ_outg_h_WP = new P0MonthlyValue();
		//für Export in P1
		private P0MonthlyValue m_fQ_outg_w_WP = new P0MonthlyValue();
		//für Export in P1
		private float m_ftheta_VL_max_hp = 100;
		/// <summary>
		/// Persisted from version 30064 on and copied, but neither reset nor added up.
		/// </summary>
		private P0MonthlyValue m_t_off_hp = new P0MonthlyValue();
		private Boolean m_bQDotNIsRelativeToLowestClass;
		private Boolean m_bThetaSource_Standard = true;
		private P0MonthlyValue m_fThetaSource = new P0MonthlyValue();
		// Source temperature time series if brine or outside temperature not used as a source
		private LCACalculationData m_theLCACalculationDataPipes;
		// Der Verweis auf den Verteilleitungen in der LCA
		private float m_fTheta_e_min = -13f;
		// Auslegungsaußentemp.
		private float m_fPhi_HL_biv;
		private float m_fPhi_hp_biv;
		private float m_fP_rated;
		private float m_fTheta_VL_minus10;
		/// <summary>
		/// m_fThetaSink and m_fStorageLoadTemperature are persisted from version 49910 on; older
		/// streams keep 0 and -1 respectively.
		/// </summary>
		private float m_fThetaSink;
		private float m_fStorageLoadTemperature = -1f;
		/// <summary>
		/// The four generator fraction series are cleared in Reset and persisted from version 49912
		/// on. The copy constructor does not assign them, so a clone starts with empty series.
		/// </summary>
		private P0MonthlyValue m_fGeneratorFractionHeatingHeatpumpOnly = new P0MonthlyValue();
		private P0MonthlyValue m_fGeneratorFractionHeatingBackup = new P0MonthlyValue();
		private P0MonthlyValue m_fGeneratorFractionDHWHeatpumpOnly = new P0MonthlyValue();
		private P0MonthlyValue m_fGeneratorFractionDHWBackup = new P0MonthlyValue();
		/// <summary>
		/// Default false; persisted from version 49913 on.
		/// </summary>
		private Boolean m_bElectricBackupHeatingIsExternal = false;
		/// <summary>
		/// Key passed to Building.GetUnitHeating in every heating link lookup. Only the internal,
		/// copy and deserialization constructors assign it (the last from version 20011 on).
		/// </summary>
		private string m_strParentUnitID;
		/// <summary>
		/// Both storage IDs use "" for "not linked" once a link setter has run. They can still be
		/// null after the parameterless constructor or after reading an older stream, so every
		/// check tests for both.
		/// </summary>
		private string m_strLinkedStorageHeatingID;
		private string m_strLinkedStorageDHWID;
		#endregion
		#region "Klonen"
		/// <summary>
		/// Clones through the copy constructor, like Clone and CloneThis; this variant returns the
		/// common base type.
		/// </summary>
		public override P0BaseClass CloneLeaf()
		{
			return new P58HeatGeneratorHeatPumpComponent(this);
		}

		/// <summary>
		/// ICloneable entry point. It returns the same kind of copy as CloneThis, typed as object.
		/// </summary>
		public object Clone()
		{
			return CloneThis();
		}

		/// <summary>
		/// Typed clone built by the copy constructor.
		/// </summary>
		public P58HeatGeneratorHeatPumpComponent CloneThis()
		{
			return new P58HeatGeneratorHeatPumpComponent(this);
		}
		#endregion
		#region "Neuer Konstruktor für das Klonen mit ICloneable"
		/// <summary>
		/// Konstruktor für das Klonen des Objektes
		/// </summary>
		/// <param name="pExistingObject"></param>
		/// <remarks></remarks>
		public P58HeatGeneratorHeatPumpComponent(P58HeatGeneratorHeatPumpComponent pExistingObject) : base(pExistingObject)
		{
			// The base constructor has already run with the source. A null source returns here,
			// leaving every field of this class at its initializer value.
			if (pExistingObject == null)
				return;


			// Value-type and flag fields are assigned directly; setters with side effects are not
			// involved.
			this.m_bBivalentOperationHeating = pExistingObject.m_bBivalentOperationHeating;
			this.m_enumBackupHeatingMode = pExistingObject.m_enumBackupHeatingMode;
			this.m_enumTypeHeatDistribution = pExistingObject.m_enumTypeHeatDistribution;
			this.m_bBivalentOperationDHW = pExistingObject.m_bBivalentOperationDHW;
			this.m_fWaterContent = pExistingObject.m_fWaterContent;
			this.m_enumFloorHeatingCharacteristic = pExistingObject.m_enumFloorHeatingCharacteristic;
			this.m_fDistancePipes = pExistingObject.m_fDistancePipes;
			this.m_enumCombinedOperation = pExistingObject.m_enumCombinedOperation;
			this.m_bIntegratedStorageHeating = pExistingObject.m_bIntegratedStorageHeating;
			this.m_bIntegratedStorageDHW = pExistingObject.m_bIntegratedStorageDHW;
			this.m_bIntegratedBackupSystemHeating = pExistingObject.m_bIntegratedBackupSystemHeating;
			this.m_bIntegratedBackupSystemDHW = pExistingObject.m_bIntegratedBackupSystemDHW;
			// Gets its own P0AmbientTemperature built from the source's. If the source has none,
			// the copy's field stays null.
			if (pExistingObject.m_AirSourceTemperature != null)
				this.m_AirSourceTemperature = new P0AmbientTemperature(pExistingObject.m_AirSourceTemperature);
			this.m_bHeatExchangerBeforeHeatPump = pExistingObject.m_bHeatExchangerBeforeHeatPump;
			this.m_beta_WUET_Standard = pExistingObject.m_beta_WUET_Standard;
			// Each monthly series gets its own instance built from the source's. When the source
			// field is null, the copy keeps its initializer instance instead of taking a null.
			if (pExistingObject.m_feta_WUET != null)
				this.m_feta_WUET = new P0MonthlyValue(pExistingObject.m_feta_WUET);
			this.m_bGroundAirHeatExchange = pExistingObject.m_bGroundAirHeatExchange;
			if (pExistingObject.m_ftheta_Fortluft != null)
				this.m_ftheta_Fortluft = new P0MonthlyValue(pExistingObject.m_ftheta_Fortluft);
			this.m_bAirSourceIsOutsideTemperature = pExistingObject.m_bAirSourceIsOutsideTemperature;
			this.m_ftheta_HG = pExistingObject.m_ftheta_HG;
			this.m_ftheta_ltc = pExistingObject.m_ftheta_ltc;
			this.m_ftheta_bp = pExistingObject.m_ftheta_bp;
			this.m_ftheta_si_in = pExistingObject.m_ftheta_si_in;
			this.m_ftheta_si_out = pExistingObject.m_ftheta_si_out;
			this.m_ftheta_VL_max_hp = pExistingObject.m_ftheta_VL_max_hp;
			if (pExistingObject.m_t_off_hp != null)
				this.m_t_off_hp = new P0MonthlyValue(pExistingObject.m_t_off_hp);
			this.m_bQ_h_s_ExternalData = pExistingObject.m_bQ_h_s_ExternalData;
			this.m_bQ_h_s_Standard = pExistingObject.m_bQ_h_s_Standard;
			if (pExistingObject.m_fQ_h_s != null)
				this.m_fQ_h_s = new P0MonthlyValue(pExistingObject.m_fQ_h_s);
			this.m_bQ_w_s_ExternalData = pExistingObject.m_bQ_w_s_ExternalData;
			this.m_bQ_w_s_Standard = pExistingObject.m_bQ_w_s_Standard;
			if (pExistingObject.m_fQ_w_s != null)
				this.m_fQ_w_s = new P0MonthlyValue(pExistingObject.m_fQ_w_s);
			this.m_bQ_h_g_WP_ExternalData = pExistingObject.m_bQ_h_g_WP_ExternalData;
			this.m_bQ_w_g_WP_ExternalData = pExistingObject.m_bQ_w_g_WP_ExternalData;
			if (pExistingObject.m_fQ_h_g_WP != null)
				this.m_fQ_h_g_WP = new P0MonthlyValue(pExistingObject.m_fQ_h_g_WP);
			if (pExistingObject.m_fQ_w_g_WP != null)
				this.m_fQ_w_g_WP = new P0MonthlyValue(pExistingObject.m_fQ_w_g_WP);
			if (pExistingObject.m_fQ_h_f != null)
				this.m_fQ_h_f = new P0MonthlyValue(pExistingObject.m_fQ_h_f);
			if (pExistingObject.m_fQ_h_in != null)
				this.m_fQ_h_in = new P0MonthlyValue(pExistingObject.m_fQ_h_in);
			if (pExistingObject.m_fQ_h_f_1 != null)
				this.m_fQ_h_f_1 = new P0MonthlyValue(pExistingObject.m_fQ_h_f_1);
			if (pExistingObject.m_fQ_h_f_bu != null)
				this.m_fQ_h_f_bu = new P0MonthlyValue(pExistingObject.m_fQ_h_f_bu);
			if (pExistingObject.m_fQ_h_g != null)
				this.m_fQ_h_g = new P0MonthlyValue(pExistingObject.m_fQ_h_g);
			if (pExistingObject.m_fQ_h_g_aux != null)
				this.m_fQ_h_g_aux = new P0MonthlyValue(pExistingObject.m_fQ_h_g_aux);
			if (pExistingObject.m_ft_ON_h_aux != null)
				this.m_ft_ON_h_aux = new P0MonthlyValue(pExistingObject.m_ft_ON_h_aux);
			if (pExistingObject.m_fHDH_t != null)
				this.m_fHDH_t = new P0MonthlyValue(pExistingObject.m_fHDH_t);
			if (pExistingObject.m_fHDH_theta_bp != null)
				this.m_fHDH_theta_bp = new P0MonthlyValue(pExistingObject.m_fHDH_theta_bp);
			if (pExistingObject.m_fHDH_theta_ltc != null)
				this.m_fHDH_theta_ltc = new P0MonthlyValue(pExistingObject.m_fHDH_theta_ltc);
			if (pExistingObject.m_fn_hours_theta_bp != null)
				this.m_fn_hours_theta_bp = new P0MonthlyValue(pExistingObject.m_fn_hours_theta_bp);
			if (pExistingObject.m_fn_hours_theta_ltc != null)
				this.m_fn_hours_theta_ltc = new P0MonthlyValue(pExistingObject.m_fn_hours_theta_ltc);
			if (pExistingObject.m_fp_h_combi != null)
				this.m_fp_h_combi = new P0MonthlyValue(pExistingObject.m_fp_h_combi);
			if (pExistingObject.m_fp_bu_h != null)
				this.m_fp_bu_h = new P0MonthlyValue(pExistingObject.m_fp_bu_h);
			if (pExistingObject.m_ff_deltatheta != null)
				this.m_ff_deltatheta = new P0MonthlyValue(pExistingObject.m_ff_deltatheta);
			if (pExistingObject.m_fdeltatheta_B != null)
				this.m_fdeltatheta_B = new P0MonthlyValue(pExistingObject.m_fdeltatheta_B);
			if (pExistingObject.m_f_LG != null)
				this.m_f_LG = new P0MonthlyValue(pExistingObject.m_f_LG);
			if (pExistingObject.m_fQ_w_f != null)
				this.m_fQ_w_f = new P0MonthlyValue(pExistingObject.m_fQ_w_f);
			if (pExistingObject.m_fQ_w_in != null)
				this.m_fQ_w_in = new P0MonthlyValue(pExistingObject.m_fQ_w_in);
			if (pExistingObject.m_fQ_w_f_1 != null)
				this.m_fQ_w_f_1 = new P0MonthlyValue(pExistingObject.m_fQ_w_f_1);
			if (pExistingObject.m_fQ_w_f_bu != null)
				this.m_fQ_w_f_bu = new P0MonthlyValue(pExistingObject.m_fQ_w_f_bu);
			if (pExistingObject.m_fQ_w_f_bu_t != null)
				this.m_fQ_w_f_bu_t = new P0MonthlyValue(pExistingObject.m_fQ_w_f_bu_t);
			if (pExistingObject.m_fQ_w_outg_bu != null)
				this.m_fQ_w_outg_bu = new P0MonthlyValue(pExistingObject.m_fQ_w_outg_bu);
			if (pExistingObject.m_fQ_w_g != null)
				this.m_fQ_w_g = new P0MonthlyValue(pExistingObject.m_fQ_w_g);
			if (pExistingObject.m_fQ_w_g_aux != null)
				this.m_fQ_w_g_aux = new P0MonthlyValue(pExistingObject.m_fQ_w_g_aux);
			if (pExistingObject.m_ft_ON_w_aux != null)
				this.m_ft_ON_w_aux = new P0MonthlyValue(pExistingObject.m_ft_ON_w_aux);
			if (pExistingObject.m_fHH_t != null)
				this.m_fHH_t = new P0MonthlyValue(pExistingObject.m_fHH_t);
			if (pExistingObject.m_fp_bu_w != null)
				this.m_fp_bu_w = new P0MonthlyValue(pExistingObject.m_fp_bu_w);
			this.f_theta_i = pExistingObject.f_theta_i;
			// fsn_bin must be copied before m_bin is sized below, otherwise the copy would size
			// its bins with the default 5.
			this.fsn_bin = pExistingObject.fsn_bin;
			this.m_fk_rd_g = pExistingObject.m_fk_rd_g;
			this.m_fPhi_hp_max_plus7 = pExistingObject.m_fPhi_hp_max_plus7;
			this.m_bQDotNIsRelativeToLowestClass = pExistingObject.m_bQDotNIsRelativeToLowestClass;
			this.bCombinedHeatPump = pExistingObject.bCombinedHeatPump;
			this.m_fCOP_C_standard_g_i = pExistingObject.m_fCOP_C_standard_g_i;
			this.m_fCOP_C_standard_s_i = pExistingObject.m_fCOP_C_standard_s_i;
			// Link IDs are copied into the fields, not through the link setters. No storage or
			// unit iReferenceCount changes, so the copy points at the same storages without adding
			// references.
			this.m_strLinkedStorageHeatingID = pExistingObject.m_strLinkedStorageHeatingID;
			this.m_strLinkedStorageDHWID = pExistingObject.m_strLinkedStorageDHWID;
			this.m_strParentUnitID = pExistingObject.m_strParentUnitID;
			this.m_btheta_bp_standard = pExistingObject.m_btheta_bp_standard;
			this.m_btheta_ltc_standard = pExistingObject.m_btheta_ltc_standard;
			this.m_bCalculate_theta_HG = pExistingObject.m_bCalculate_theta_HG;
			if (pExistingObject.m_fQ_outg_h_WP != null)
				this.m_fQ_outg_h_WP = new P0MonthlyValue(pExistingObject.m_fQ_outg_h_WP);
			if (pExistingObject.m_fQ_outg_w_WP != null)
				this.m_fQ_outg_w_WP = new P0MonthlyValue(pExistingObject.m_fQ_outg_w_WP);
			if (pExistingObject.m_fSPF_h != null)
				this.m_fSPF_h = new P0MonthlyValue(pExistingObject.m_fSPF_h);
			if (pExistingObject.m_fSPF_w != null)
				this.m_fSPF_w = new P0MonthlyValue(pExistingObject.m_fSPF_w);
			this.m_bThetaSource_Standard = pExistingObject.m_bThetaSource_Standard;
			// Fills the copy's own series from the source's rather than replacing the instance.
			this.m_fThetaSource.ImportP0MonthlyValue(pExistingObject.m_fThetaSource);
			// Per-bin results are not copied: the clone gets fsn_bin fresh, empty entries.
			this.m_bin = new P58ResultsHeatPumpPerBin[fsn_bin];
			for (short i = 0; i < m_bin.Length; i++)
				this.m_bin[i] = new P58ResultsHeatPumpPerBin();
			// The LCA pipe data is cloned with CloneThis only when present; otherwise the copy
			// keeps null.
			if (pExistingObject.theLCACalculationDataPipes != null)
				this.theLCACalculationDataPipes = pExistingObject.theLCACalculationDataPipes.CloneThis();
			// The remaining values go through their properties, which are plain setters, so the
			// effect equals a field copy.
			this.fTheta_e_min = pExistingObject.fTheta_e_min;
			this.m_bElectricBackupHeatingIsExternal = pExistingObject.m_bElectricBackupHeatingIsExternal;
			this.fPhi_HL_biv = pExistingObject.fPhi_HL_biv;
			this.fPhi_hp_biv = pExistingObject.fPhi_hp_biv;
			this.fP_rated = pExistingObject.fP_rated;
			this.fTheta_VL_minus10 = pExistingObject.fTheta_VL_minus10;
			this.fThetaSink = pExistingObject.fThetaSink;
			this.fStorageLoadTemperature = pExistingObject.fStorageLoadTemperature;
			this.ftheta_i_soll_design = pExistingObject.ftheta_i_soll_design;
			this.fbeta_min = pExistingObject.fbeta_min;
			this.ftheta_e_WTOL = pExistingObject.ftheta_e_WTOL;
		}
        #endregion
        #region Konstruktor
        /// <summary>
        /// Konstruktor
        /// </summary>
        public P58HeatGeneratorHeatPumpComponent()
		{
		}

		/// <summary>
		/// Destruktor
		/// </summary>
		~P58HeatGeneratorHeatPumpComponent()
		{
		}


		/// <summary>
		/// Initialisiert ein neues ein Objekt der Klasse P58HeatGeneratorHeatPumpComponent
		///  Generator-Data For P58.  (niemals von außen aufrufen)
		/// </summary>
		/// <param name="pstrName"></param>
		/// <param name="pstrSizeComment"></param>
		/// <param name="pInsitingBuilding"></param>
		/// <param name="pParentUnitID"></param>
		/// <remarks></remarks>
		internal P58HeatGeneratorHeatPumpComponent(string pstrName, string pstrSizeComment, DIN18599Building pInsitingBuilding, string pParentUnitID)
		{
			// ID and name are set before SetBuilding, which receives the building used by the
			// following steps.
			m_strObjectID = pstrName;
			// Note the argument roles: pstrName becomes the object ID and pstrSizeComment becomes
			// the name.
			m_strName = pstrSizeComment;
			this.enumGenerationType = 5;
			// The parent unit ID is set here directly because the strParentUnitID setter stores
			// nothing.
			m_strParentUnitID = pParentUnitID;
			// SetBuilding must run before the two ambient temperatures below, because they take
			// m_Building and strObjectID.
			SetBuilding(pInsitingBuilding);
			// Defaults are applied after the building is attached, and both ambient temperature
			// objects are built after the defaults.
			SetDefaults();
			m_AmbientTemperature = new P0AmbientTemperature(m_Building, strObjectID, false);
			m_AirSourceTemperature = new P0AmbientTemperature(m_Building, strObjectID, true);
			// m_bin is sized from fsn_bin after SetDefaults, so a bin count set there is honored.
			m_bin = new P58ResultsHeatPumpPerBin[fsn_bin];
			for (short i = 0; i < m_bin.Length; i++)
				this.m_bin[i] = new P58ResultsHeatPumpPerBin();
		}
		#endregion
		#region Befehl EvaluateLibraryData
		/// <summary>
		/// Evaluates the library data.
		/// </summary>
		/// <remarks></remarks>
		internal void EvaluateLibraryData()
		{
			// When a heating storage ID is set and resolves, assigning null through
			// LinkedStorageHeating takes one reference off that storage and stores "" as the ID.
			// This requires Building.GetUnitHeating for the parent unit to return a unit.
			if (m_strLinkedStorageHeatingID != null && m_strLinkedStorageHeatingID != "")
				if (LinkedStorageHeating != null)
					LinkedStorageHeating = null;
			// For DHW, the unit ID and the storage ID must both be set and resolve. Assigning null
			// then takes one reference off the DHW unit and off the storage, and clears both IDs
			// to "".
			if (m_strLinkedDHWUnitID != null && m_strLinkedDHWUnitID != "")
				if (LinkedDHWUnit != null)
					if (m_strLinkedStorageDHWID != null && m_strLinkedStorageDHWID != "")
						if (LinkedStorageDHW != null)
							LinkedStorageDHW = null;
		}
		#endregion
		#region Befehl AdjustEnergySourceType
		/// <summary>
		/// Adjusts the type of the energy source.
		/// </summary>
		/// <param name="pInsitingBuilding">Building object of Parent building component</param>
		/// <remarks></remarks>
		private void AdjustEnergySourceType(DIN18599Building pInsitingBuilding)
		{
			// Copies the building's produced-thermal-energy source ID into strEnergySourceProd.
			// The building and its BuildingParameters must be non-null.
			strEnergySourceProd = pInsitingBuilding.BuildingParameters.strEnergySourceIDForProducedThermalHeatingEnergy;
		}
		#endregion
		#region Befehl Reset
		/// <summary>
		/// Setzt die Werte, die in der Berechnung gebraucht werden auf 0.
		/// </summary>
		/// <remarks></remarks>
		public new void Reset()
		{
			// Declared with new, so it hides the base method: a call through a variable typed as
			// the base class runs only the base version. The base part runs first.
			base.Reset();
			//Nur Zwischenergebnisse
			m_ftheta_Fortluft.Reset();
			m_fQ_h_f.Reset();
			m_fQ_h_in.Reset();
			m_fQ_h_f_1.Reset();
			m_fQ_h_f_bu.Reset();
			m_fQ_h_outg_bu.Reset();
			m_fQ_h_g.Reset();
			m_fQ_h_g_aux.Reset();
			m_ft_ON_h_aux.Reset();
			m_fHDH_t.Reset();
			m_fHDH_theta_bp.Reset();
			m_fHDH_theta_ltc.Reset();
			m_fn_hours_theta_bp.Reset();
			m_fn_hours_theta_ltc.Reset();
			m_fp_h_combi.Reset();
			m_fp_bu_h.Reset();
			m_ff_deltatheta.Reset();
			m_fdeltatheta_B.Reset();
			m_fQ_w_f.Reset();
			m_fQ_w_in.Reset();
			m_fQ_w_f_1.Reset();
			m_fQ_w_f_bu.Reset();
			m_fQ_w_f_bu_t.Reset();
			m_fQ_w_outg_bu.Reset();
			m_fQ_w_g.Reset();
			m_fQ_w_g_aux.Reset();
			m_ft_ON_w_aux.Reset();
			m_fHH_t.Reset();
			m_fp_bu_w.Reset();
			m_fSPF_h.Reset();
			m_fSPF_w.Reset();
			// m_bin must be non-null, which every constructor ensures.
			for (short i = 0; i < m_bin.Length; i++)
				this.m_bin[i].Reset();
			// The linked generator is reset only when its ID is non-null, it resolves, and the
			// generation type is HeatPump; other types fall through the switch without action. The
			// cast is direct, so a Generator of another class throws InvalidCastException here.
			if (strGeneratorID != null && Generator != null)
				switch (this.enGenerationType)
				{
					case P58Enums.HgHeatGenerationType.HeatPump:
						{
							P58HeatGeneratorHeatPump generator = (P58HeatGeneratorHeatPump)Generator;
							generator.Reset();
							break;
						}
				}
			// The export series and the DHW bin results are cleared together with the four
			// generator fraction series.
			m_fQ_outg_h_WP.Reset();
			m_fQ_outg_w_WP.Reset();
			m_binDHW.Reset();
			m_fGeneratorFractionDHWBackup.Reset();
			m_fGeneratorFractionDHWHeatpumpOnly.Reset();
			m_fGeneratorFractionHeatingBackup.Reset();
			m_fGeneratorFractionHeatingHeatpumpOnly.Reset();
			// Clears any value loaded from a stream or set by a caller, so it has to be set again
			// after each Reset.
			m_fbeta_min = 0f;
		}

		#endregion
		#region Befehl AddUp
		/// <summary>
		/// Also hides the base method with new, and runs the base part first. It iterates m_bin and
		/// calls AddUp on m_AirSourceTemperature. The parameterless constructor leaves both null,
		/// so an object built that way needs them assigned before this runs.
		/// </summary>
		public new void AddUp()
		{
			base.AddUp();
			// Efficiency, temperature and fraction series such as this one go through
			// AddUpAverage, while energy and hour series use AddUp.
			m_feta_WUET.AddUpAverage();
			m_ftheta_Fortluft.AddUpAverage();
			m_fQ_h_s.AddUp();
			m_fQ_h_f.AddUp();
			m_fQ_h_in.AddUp();
			m_fQ_h_f_1.AddUp();
			m_fQ_h_f_bu.AddUp();
			m_fQ_h_outg_bu.AddUp();
			m_fQ_h_g.AddUp();
			m_fQ_h_g_aux.AddUp();
			m_ft_ON_h_aux.AddUp();
			m_fHDH_t.AddUp();
			m_fHDH_theta_bp.AddUp();
			m_fHDH_theta_ltc.AddUp();
			m_fn_hours_theta_bp.AddUp();
			m_fn_hours_theta_ltc.AddUp();
			m_fp_h_combi.AddUpAverage();
			m_fp_bu_h.AddUpAverage();
			m_ff_deltatheta.AddUpAverage();
			m_fdeltatheta_B.AddUpAverage();
			m_fQ_w_f.AddUp();
			m_fQ_w_in.AddUp();
			m_fQ_w_f_1.AddUp();
			m_fQ_w_f_bu.AddUp();
			m_fQ_w_f_bu_t.AddUp();
			m_fQ_w_outg_bu.AddUp();
			m_fQ_w_g.AddUp();
			m_fQ_w_g_aux.AddUp();
			m_ft_ON_w_aux.AddUp();
			m_fHH_t.AddUp();
			m_fp_bu_w.AddUpAverage();
			// The heat pump share series are totalled here even though Reset leaves them alone, so
			// they must hold fresh monthly values on each call.
			m_fQ_h_g_WP.AddUp();
			m_fQ_w_g_WP.AddUp();
			// Each bin result totals itself. The loop follows m_bin.Length, which may differ from
			// sn_bin after the bin property has been assigned.
			for (short i = 0; i < m_bin.Length; i++)
				this.m_bin[i].AddUp();
			// Forwarded to the linked generator under the same conditions and with the same cast
			// as in Reset.
			if (strGeneratorID != null && Generator != null)
				switch (this.enGenerationType)
				{
					case P58Enums.HgHeatGenerationType.HeatPump:
						{
							P58HeatGeneratorHeatPump generator = (P58HeatGeneratorHeatPump)Generator;
							generator.AddUp();
							break;
						}
				}
			m_fQ_outg_h_WP.AddUp();
			m_fQ_outg_w_WP.AddUp();
			m_binDHW.AddUp();
			// f_Pint is averaged here, although Reset does not clear it and serialization does not
			// store it.
			f_Pint.AddUpAverage();
			m_fQ_outg_h_WP.AddUp();
			m_fQ_outg_w_WP.AddUp();
			// Throws NullReferenceException when m_AirSourceTemperature is null, for example after
			// the parameterless constructor or after reading a stream older than 10906.
			m_AirSourceTemperature.AddUp();
		}
		#endregion

		#region "Eigenschaften"
		#region Eigenschaft theLCACalculationDataPipes
		/// <summary>
		/// Plain accessor. It is serialized from version 49907 on and cloned with CloneThis by the
		/// copy constructor.
		/// </summary>
		public LCACalculationData theLCACalculationDataPipes
		{
			get
			{
				return m_theLCACalculationDataPipes;
			}
			set
			{
				m_theLCACalculationDataPipes = value;
			}
		}
		#endregion
		#region Eigenschaft Gen
		/// <summary>
		/// Uses an as-cast: it yields null when no generator resolves or when the generator is not
		/// a P58HeatGeneratorHeatPump.
		/// </summary>
		public P58HeatGeneratorHeatPump Gen
		{
			get
			{
				return Generator as P58HeatGeneratorHeatPump;
			}
		}
		#endregion
		#region Eigenschaft bControllable
		/// <summary>
		/// Requires Gen to be non-null; otherwise reading this throws NullReferenceException. A
		/// control type of 0 reads as not controllable, and any other value reads as controllable.
		/// </summary>
		public bool bControllable
		{
			get
			{
				return Gen.enumControlTypeHeatPump != 0;
			}
		}
		#endregion
		#region Eigenschaft strParentUnitID
		///' <summary>
		///' Wird gesetzt, wenn Wärmeerzeuger Teil einer Gruppe ist (gemeinsam genutzt für Heizung- und TWW).
		///' Wird im DIN18599Building.CopyGeneratorMessageResultsToSingleGroupMembers() ausgewertet.
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public string strParentUnitID
		{
			get
			{
				return m_strParentUnitID;
			}
			// Assignments through this property have no effect; the field changes only in the
			// internal, copy and deserialization constructors.
			set
			{
			}
		}
		#endregion
		#region Eigenschaft strLinkedStorageHeatingID
		///' <summary>
		///' Wird gesetzt, wenn Wärmeerzeuger über ein Simulation-Model mit einem Speicher verknüpft ist (für Heizung).
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public string strLinkedStorageHeatingID
		{
			get
			{
				return m_strLinkedStorageHeatingID;
			}
			// The old storage, if any, loses one reference before the new ID is stored and its
			// storage gains one. Example: changing "S1" to "S2" gives S1 -1 and S2 +1. Setting
			// "S1" again while it is already "S1" gives -1 then +1, so the net change is 0. Null
			// or "" stores "" and only releases. An ID that does not resolve is stored anyway, and
			// no count changes.
			set
			{
				if (m_strLinkedStorageHeatingID != null && m_strLinkedStorageHeatingID != "")
				{
					// Building.GetUnitHeating must return a unit for the parent ID, since its
					// GetStorage is called without a null check.
					P58StorageComponent lStorage = Building.GetUnitHeating(m_strParentUnitID).GetStorage(m_strLinkedStorageHeatingID);
					if (lStorage != null)
						lStorage.iReferenceCount -= 1;
				}
				if (value == null || value == "")
					m_strLinkedStorageHeatingID = "";
				else
				{
					m_strLinkedStorageHeatingID = value;
					P58StorageComponent lStorage = Building.GetUnitHeating(m_strParentUnitID).GetStorage(m_strLinkedStorageHeatingID);
					if (lStorage != null)
						lStorage.iReferenceCount += 1;
				}
			}
		}
		#endregion
		#region Eigenschaft LinkedStorageHeating
		/// <summary>
		/// XmlIgnore keeps this object-valued property out of XML serialization; the link is
		/// carried by the ID string instead.
		/// </summary>
		[XmlIgnore()]
		public P58StorageComponent LinkedStorageHeating
		{
			get
			{
				P58StorageComponent LinkedStorageHeating = default(P58StorageComponent);
				// The ID goes to GetStorage as it is, even when null or "", unlike the DHW getter,
				// which returns null early.
				LinkedStorageHeating = m_Building.GetUnitHeating(m_strParentUnitID).GetStorage(m_strLinkedStorageHeatingID);
				return LinkedStorageHeating;
			}
			// Releases the old storage like the ID setter does. The increment then goes to the
			// object passed in rather than to a looked-up storage.
			set
			{
				if (m_strLinkedStorageHeatingID != null && m_strLinkedStorageHeatingID != "")
				{
					P58StorageComponent lStorage = Building.GetUnitHeating(m_strParentUnitID).GetStorage(m_strLinkedStorageHeatingID);
					if (lStorage != null)
						lStorage.iReferenceCount -= 1;
				}
				if (value == null)
					m_strLinkedStorageHeatingID = "";
				else
				{
					m_strLinkedStorageHeatingID = value.strObjectID;
					value.iReferenceCount += 1;
				}
			}
		}
		#endregion
		#region Eigenschaft strLinkedStorageDHWID
		///' <summary>
		///' Wird gesetzt, wenn Wärmeerzeuger über ein Simulation-Model mit einem Speicher verknüpft ist (für TWW).
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public string strLinkedStorageDHWID
		{
			get
			{
				return m_strLinkedStorageDHWID;
			}
			// Release step: the linked DHW unit loses one reference only when it differs from the
			// parent unit, and its storage loses one when a storage ID is set. A generator linked
			// to a storage of its own unit therefore never counts a reference on that unit.
			set
			{
				if (m_strLinkedDHWUnitID != null && m_strLinkedDHWUnitID != "")
				{
					P58GenerationUnit lGenerationUnit = Building.GetUnitDHW(m_strLinkedDHWUnitID);
					if (lGenerationUnit != null)
					{
						if (m_strParentUnitID != m_strLinkedDHWUnitID)
							lGenerationUnit.iReferenceCount -= 1;
						if (m_strLinkedStorageDHWID != null && m_strLinkedStorageDHWID != "")
						{
							P58StorageComponent lStorage = lGenerationUnit.GetStorage(m_strLinkedStorageDHWID);
							if (lStorage != null)
								lStorage.iReferenceCount -= 1;
						}
					}
				}
				// Null or "" clears both the storage ID and the DHW unit ID.
				if (value == null || value == "")
				{
					m_strLinkedStorageDHWID = "";
					m_strLinkedDHWUnitID = "";
				}
				else
				{
					m_strLinkedStorageDHWID = value;
					// Scans every storage of every DHW unit for the ID. If several match, the last
					// one wins. If none match, m_strLinkedDHWUnitID keeps whatever it held before.
					foreach (P58GenerationUnit kvPair in m_Building.UnitDHW.Values)
					{
						foreach (P58StorageComponent _Store in kvPair.Storage)
						{
							if (_Store.strObjectID == m_strLinkedStorageDHWID)
								m_strLinkedDHWUnitID = kvPair.strObjectID;
						}
					}
					// The storage is looked up in the DHW unit the scan found. A storage that is
					// not found leaves its count unchanged.
					P58StorageComponent lStorage = Building.GetUnitDHW(m_strLinkedDHWUnitID).GetStorage(m_strLinkedStorageDHWID);
					if (lStorage != null)
						lStorage.iReferenceCount += 1;
					// The unit gains a reference only if it is not the parent unit, which mirrors
					// the release step above.
					if (m_strParentUnitID != m_strLinkedDHWUnitID)
					{
						P58GenerationUnit lGenerationUnit = Building.GetUnitDHW(m_strLinkedDHWUnitID);
						if (lGenerationUnit != null)
							lGenerationUnit.iReferenceCount += 1;
					}
				}
			}
		}
		#endregion
		#region Eigenschaft LinkedStorageDHW
		[XmlIgnore()]
		public P58StorageComponent LinkedStorageDHW
		{
			get
			{
				P58StorageComponent LinkedStorageDHW = default(P58StorageComponent);
				// Either ID being null or "" means no DHW link, and the getter returns null
				// without calling the building.
				if (m_strLinkedDHWUnitID == null)
					return null;
				if (m_strLinkedStorageDHWID == null)
					return null;
				if (m_strLinkedDHWUnitID == "")
					return null;
				if (m_strLinkedStorageDHWID == "")
					return null;

				LinkedStorageDHW = m_Building.GetUnitDHW(m_strLinkedDHWUnitID).GetStorage(m_strLinkedStorageDHWID);
				return LinkedStorageDHW;
			}
			set
			{
				// Unlike the ID setter, this one takes a reference off the old DHW unit whether or
				// not that unit is the parent unit.
				if (m_strLinkedDHWUnitID != null && m_strLinkedDHWUnitID != "")
				{
					P58GenerationUnit lGenerationUnit = Building.GetUnitDHW(m_strLinkedDHWUnitID);
					if (lGenerationUnit != null)
					{
						lGenerationUnit.iReferenceCount -= 1;
						if (m_strLinkedStorageDHWID != null && m_strLinkedStorageDHWID != "")
						{
							P58StorageComponent lStorage = lGenerationUnit.GetStorage(m_strLinkedStorageDHWID);
							if (lStorage != null)
								lStorage.iReferenceCount -= 1;
						}
					}
				}
				if (value == null)
				{
					m_strLinkedStorageDHWID = "";
					m_strLinkedDHWUnitID = "";
				}
				else
				{
					m_strLinkedStorageDHWID = value.strObjectID;
					// Same scan as in the ID setter: the last unit holding the storage supplies
					// m_strLinkedDHWUnitID.
					foreach (P58GenerationUnit kvPair in m_Building.UnitDHW.Values)
					{
						foreach (P58StorageComponent _Store in kvPair.Storage)
						{
							if (_Store.strObjectID == m_strLinkedStorageDHWID)
								m_strLinkedDHWUnitID = kvPair.strObjectID;
						}
					}
					// The object passed in and its DHW unit each gain one reference, again without
					// comparing the unit with the parent unit.
					value.iReferenceCount += 1;
					P58GenerationUnit lGenerationUnit = Building.GetUnitDHW(m_strLinkedDHWUnitID);
					if (lGenerationUnit != null)
						lGenerationUnit.iReferenceCount += 1;
				}
			}
		}
		#endregion
		#region "Katalogdaten"
		#region Eigenschaft bBivalentOperationHeating
		///' <summary>
		///' Bivalenter Betrieb für Heizung?
		///' </summary>
		///' <value><c>true</c> if this instance is standard; otherwise, <c>false</c>.</value>
		///' <returns><c>true</c> if this instance is standard; otherwise, <c>false</c>.</returns>
		///' <remarks></remarks>
		public bool bBivalentOperationHeating
		{
			get
			{
				return m_bBivalentOperationHeating;
			}
			set
			{
				m_bBivalentOperationHeating = value;
			}
		}
		#endregion
		#region Eigenschaft bBivalentOperationDHW
		///' <summary>
		///' Bivalenter Betrieb für Warmwasser?
		///' </summary>
		///' <value><c>true</c> if this instance is standard; otherwise, <c>false</c>.</value>
		///' <returns><c>true</c> if this instance is standard; otherwise, <c>false</c>.</returns>
		///' <remarks></remarks>
		public bool bBivalentOperationDHW
		{
			get
			{
				return m_bBivalentOperationDHW;
			}
			set
			{
				m_bBivalentOperationDHW = value;
			}
		}
		#endregion
		#region Eigenschaft enumBackupHeatingMode
		///' <summary>
		///' Eigenschaft: Regelungsart des Heizungssystems?
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public Int16 enumBackupHeatingMode
		{
			get
			{
				return m_enumBackupHeatingMode;
			}
			set
			{
				m_enumBackupHeatingMode = value;
			}
		}
		#endregion
		#region Eigenschaft enumTypeHeatDistribution
		///' <summary>
		///' Eigenschaft: Art der Wärmeübergabe (Lage des Wärmeerzeugers)?
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public Int16 enumTypeHeatDistribution
		{
			get
			{
				return m_enumTypeHeatDistribution;
			}
			set
			{
				m_enumTypeHeatDistribution = value;
			}
		}
		#endregion
		#region Eigenschaft enumCombinedOperation
		///' <summary>
		///' Eigenschaft: Ist der bivalente Betrieb von Heizung und TWW kombiniert?
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public Int16 enumCombinedOperation
		{
			get
			{
				return m_enumCombinedOperation;
			}
			set
			{
				m_enumCombinedOperation = value;
			}
		}
		#endregion
		#region Eigenschaft bIntegratedStorageHeating
		///' <summary>
		///' Eigenschaft: Integrierter Wärmespeicher für Heizung?
		///' </summary>
		///' <value><c>true</c> if this instance is standard; otherwise, <c>false</c>.</value>
		///' <returns><c>true</c> if this instance is standard; otherwise, <c>false</c>.</returns>
		///' <remarks></remarks>
		public bool bIntegratedStorageHeating
		{
			get
			{
				return m_bIntegratedStorageHeating;
			}
			set
			{
				m_bIntegratedStorageHeating = value;
			}
		}
		#endregion
		#region Eigenschaft bIntegratedStorageDHW
		///' <summary>
		///' Eigenschaft: Integrierter Wärmespeicher für TWW?
		///' </summary>
		///' <value><c>true</c> if this instance is standard; otherwise, <c>false</c>.</value>
		///' <returns><c>true</c> if this instance is standard; otherwise, <c>false</c>.</returns>
		///' <remarks></remarks>
		public bool bIntegratedStorageDHW
		{
			get
			{
				return m_bIntegratedStorageDHW;
			}
			set
			{
				m_bIntegratedStorageDHW = value;
			}
		}
		#endregion
		#region Eigenschaft bIntegratedBackupSystemHeating
		///' <summary>
		///' Eigenschaft: Integriertes Backupsystem für Heizung?
		///' </summary>
		///' <value><c>true</c> if this instance is standard; otherwise, <c>false</c>.</value>
		///' <returns><c>true</c> if this instance is standard; otherwise, <c>false</c>.</returns>
		///' <remarks></remarks>
		public bool bIntegratedBackupSystemHeating
		{
			get
			{
				return m_bIntegratedBackupSystemHeating;
			}
			set
			{
				m_bIntegratedBackupSystemHeating = value;
			}
		}
		#endregion
		#region Eigenschaft bIntegratedBackupSystemDHW
		///' <summary>
		///' Eigenschaft: Integriertes Backupsystem für TWW?
		///' </summary>
		///' <value><c>true</c> if this instance is standard; otherwise, <c>false</c>.</value>
		///' <returns><c>true</c> if this instance is standard; otherwise, <c>false</c>.</returns>
		///' <remarks></remarks>
		public bool bIntegratedBackupSystemDHW
		{
			get
			{
				return m_bIntegratedBackupSystemDHW;
			}
			set
			{
				m_bIntegratedBackupSystemDHW = value;
			}
		}
		#endregion
		#region Eigenschaft fWaterContent
		///' <summary>
		///' Eigenschaft: Wasserinhalt der Fußboden- bzw. Wandheizung?
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public float fWaterContent
		{
			get
			{
				return m_fWaterContent;
			}
			set
			{
				m_fWaterContent = value;
			}
		}
		#endregion
		#region Eigenschaft enumFloorHeatingCharacteristic
		///' <summary>
		///' Eigenschaft: Flächenbedeckung?
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public Int16 enumFloorHeatingCharacteristic
		{
			get
			{
				return m_enumFloorHeatingCharacteristic;
			}
			set
			{
				m_enumFloorHeatingCharacteristic = value;
			}
		}
		#endregion
		#region Eigenschaft fDistancePipes
		///' <summary>
		///' Eigenschaft: Abstand der Heizrohre Fußboden- bzw. Wandheizung?
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public float fDistancePipes
		{
			get
			{
				return m_fDistancePipes;
			}
			set
			{
				m_fDistancePipes = value;
			}
		}
		#endregion
		#region Eigenschaft bAirSourceIsOutsideTemperature
		public bool bAirSourceIsOutsideTemperature
		{
			get
			{
				return m_bAirSourceIsOutsideTemperature;
			}
			set
			{
				m_bAirSourceIsOutsideTemperature = value;
			}
		}
		#endregion
		#region Eigenschaft AirSourceTemperature
		public P0AmbientTemperature AirSourceTemperature
		{
			get
			{
				return m_AirSourceTemperature;
			}
			set
			{
				m_AirSourceTemperature = value;
			}
		}
		#endregion
		#region Eigenschaft bHeatExchangerBeforeHeatPump
		public bool bHeatExchangerBeforeHeatPump
		{
			get
			{
				return m_bHeatExchangerBeforeHeatPump;
			}
			set
			{
				m_bHeatExchangerBeforeHeatPump = value;
			}
		}
		#endregion
		#region Eigenschaft beta_WUET_Standard
		public bool beta_WUET_Standard
		{
			get
			{
				return m_beta_WUET_Standard;
			}
			set
			{
				m_beta_WUET_Standard = value;
			}
		}
		#endregion
		#region Eigenschaft feta_WUET
		public P0MonthlyValue feta_WUET
		{
			get
			{
				return m_feta_WUET;
			}
			set
			{
				m_feta_WUET = value;
			}
		}
		#endregion
		#region Eigenschaft bGroundAirHeatExchange
		///' <summary>
		///' Eigenschaft: Vorgewärmte Frischluft (kommt vom Erdreich-Wärmetauscher)?
		///' </summary>
		///' <value><c>true</c> if [b ground air heat exchange]; otherwise, <c>false</c>.</value>
		///' <returns><c>true</c> if [b ground air heat exchange]; otherwise, <c>false</c>.</returns>
		///' <remarks></remarks>
		public bool bGroundAirHeatExchange
		{
			get
			{
				return m_bGroundAirHeatExchange;
			}
			set
			{
				m_bGroundAirHeatExchange = value;
			}
		}
		#endregion
		#region Eigenschaft ftheta_Fortluft
		public P0MonthlyValue ftheta_Fortluft
		{
			get
			{
				return m_ftheta_Fortluft;
			}
			set
			{
				m_ftheta_Fortluft = value;
			}
		}
		#endregion
		#region Eigenschaft ftheta_VL_max_hp
		public float ftheta_VL_max_hp
		{
			get
			{
				return m_ftheta_VL_max_hp;
			}
			set
			{
				m_ftheta_VL_max_hp = value;
			}
		}
		#endregion
		#region Eigenschaft t_off_hp
		public P0MonthlyValue t_off_hp
		{
			get
			{
				return m_t_off_hp;
			}
			set
			{
				m_t_off_hp = value;
			}
		}
		#endregion
		#region Eigenschaft ftheta_HG
		///' <summary>
		///' Eigenschaft: Heizgrenztemperatur für Raumheizung?
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public float ftheta_HG
		{
			// Serialized under the key m_ftheta_t before version 49901 and under m_ftheta_HG
			// afterwards.
			get
			{
				return m_ftheta_HG;
			}
			set
			{
				m_ftheta_HG = value;
			}
		}
		#endregion
		#region Eigenschaft ftheta_ltc
		///' <summary>
		///' Eigenschaft: Referenzaußentemp. des Heizsystems bei Minus 10 °C (WP-Heizgrenztemperatur) t_c,lt?
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public float ftheta_ltc
		{
			get
			{
				return m_ftheta_ltc;
			}
			set
			{
				m_ftheta_ltc = value;
			}
		}
		#endregion
		#region Eigenschaft ftheta_bp
		///' <summary>
		///' Eigenschaft: Laufzeit des Vorkonditionierers (blower) für die WP? Holen der Heizsystemvorlauftemperatur. Der blower ist ein Eis-Vermeidungs-Mechanismus.
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public float ftheta_bp
		{
			get
			{
				return m_ftheta_bp;
			}
			set
			{
				m_ftheta_bp = value;
			}
		}
		#endregion
		#region Eigenschaft ftheta_i_soll_design
		public float ftheta_i_soll_design
		{
			get
			{
				return m_ftheta_i_soll_design;
			}
			set
			{
				m_ftheta_i_soll_design = value;
			}
		}
		#endregion
		#region Eigenschaft ftheta_si_in
		///' <summary>
		///' Eigenschaft: Rücklauftemperatur Sole am Eintritt der WP?
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public float ftheta_si_in
		{
			get
			{
				return m_ftheta_si_in;
			}
			set
			{
				m_ftheta_si_in = value;
			}
		}
		#endregion
		#region Eigenschaft ftheta_si_out
		///' <summary>
		///' Eigenschaft: Vorlauftemperatur Sole am Eintritt der WP?
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public float ftheta_si_out
		{
			get
			{
				return m_ftheta_si_out;
			}
			set
			{
				m_ftheta_si_out = value;
			}
		}
		#endregion
		#region Eigenschaft ftheta_WOL
		/// <summary>
		/// The property name differs from its field and serialization key, which are both
		/// m_ftheta_WOL.
		/// </summary>
		public float ftheta_e_WTOL
		{
			get
			{
				return m_ftheta_WOL;
			}
			set
			{
				m_ftheta_WOL = value;
			}
		}
		#endregion
		#region Eigenschaft bQ_h_s_ExternalData
		///' <summary>
		///' Eigenschaft: Sind die Rechenwerte für die Heizsystemverluste der Anlagentechnik von außen bekannt?
		///' </summary>
		///' <value><c>true</c> if [b Q_h_s_ External data]; otherwise, <c>false</c>.</value>
		///' <returns><c>true</c> if [b Q_h_s_ External data]; otherwise, <c>false</c>.</returns>
		///' <remarks></remarks>
		public bool bQ_h_s_ExternalData
		{
			get
			{
				return m_bQ_h_s_ExternalData;
			}
			set
			{
				m_bQ_h_s_ExternalData = value;
			}
		}
		#endregion
		#region Eigenschaft bQ_h_s_Standard
		///' <summary>
		///' Eigenschaft: Soll der Rechenwert für die Heizsystemverluste normgemäß ermittelt werden?
		///' </summary>
		///' <value><c>true</c> if [b Q_h_s_ standard]; otherwise, <c>false</c>.</value>
		///' <returns><c>true</c> if [b Q_h_s_ standard]; otherwise, <c>false</c>.</returns>
		///' <remarks></remarks>
		public bool bQ_h_s_Standard
		{
			get
			{
				return m_bQ_h_s_Standard;
			}
			set
			{
				m_bQ_h_s_Standard = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_h_s
		///' <summary>
		///' Die Heizwärmeverluste [kWh/m²a].
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public P0MonthlyValue fQ_h_s
		{
			get
			{
				return m_fQ_h_s;
			}
			set
			{
				m_fQ_h_s = value;
			}
		}
		#endregion
		#region Eigenschaft bQ_w_s_ExternalData
        public bool bQ_w_s_ExternalData
        {
            get
            {
                return m_bQ_w_s_ExternalData;
            }
            set
            {
                m_bQ_w_s_ExternalData = value;
            }
        }
        #endregion
        #region Eigenschaft bQ_w_s_Standard
        public bool bQ_w_s_Standard
        {
            get
            {
                return m_bQ_w_s_Standard;
            }
            set
            {
                m_bQ_w_s_Standard = value;
            }
        }
        #endregion
        #region Eigenschaft fQ_w_s
        ///' <summary>
        ///' Die TWW-Verluste [kWh/m²a].
        ///' </summary>
        ///' <value></value>
        ///' <returns></returns>
        ///' <remarks></remarks>
        public P0MonthlyValue fQ_w_s
        {
            get
            {
                return m_fQ_w_s;
            }
            set
            {
                m_fQ_w_s = value;
            }
        }
        #endregion
        #region Eigenschaft bQ_h_g_WP_ExternalData
        public bool bQ_h_g_WP_ExternalData
        {
            get
            {
                return m_bQ_h_g_WP_ExternalData;
            }
            set
            {
                m_bQ_h_g_WP_ExternalData = value;
            }
        }
        #endregion
        #region Eigenschaft bQ_w_g_WP_ExternalData
        public bool bQ_w_g_WP_ExternalData
        {
            get
            {
                return m_bQ_w_g_WP_ExternalData;
            }
            set
            {
                m_bQ_w_g_WP_ExternalData = value;
            }
        }
        #endregion
        #region Eigenschaft fQ_h_g_WP
        public P0MonthlyValue fQ_h_g_WP
		{
			get
			{
				return m_fQ_h_g_WP;
			}
			set
			{
				m_fQ_h_g_WP = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_w_g_WP
		public P0MonthlyValue fQ_w_g_WP
		{
			get
			{
				return m_fQ_w_g_WP;
			}
			set
			{
				m_fQ_w_g_WP = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_h_f
		///' <summary>
		///' Eigenschaft: WP-Leistung für Raumheizung [kWh/m²a].
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public P0MonthlyValue fQ_h_f
		{
			get
			{
				return m_fQ_h_f;
			}
			set
			{
				m_fQ_h_f = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_h_in
		public P0MonthlyValue fQ_h_in
		{
			get
			{
				return m_fQ_h_in;
			}
			set
			{
				m_fQ_h_in = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_h_f_1
		public P0MonthlyValue fQ_h_f_1
		{
			get
			{
				return m_fQ_h_f_1;
			}
			set
			{
				m_fQ_h_f_1 = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_h_f_bu
		public P0MonthlyValue fQ_h_f_bu
		{
			get
			{
				return m_fQ_h_f_bu;
			}
			set
			{
				m_fQ_h_f_bu = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_h_outg_bu
		public P0MonthlyValue fQ_h_outg_bu
		{
			get
			{
				return m_fQ_h_outg_bu;
			}
			set
			{
				m_fQ_h_outg_bu = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_h_g
		public P0MonthlyValue fQ_h_g
		{
			get
			{
				return m_fQ_h_g;
			}
			set
			{
				m_fQ_h_g = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_h_g_aux
		public P0MonthlyValue fQ_h_g_aux
		{
			get
			{
				return m_fQ_h_g_aux;
			}
			set
			{
				m_fQ_h_g_aux = value;
			}
		}
		#endregion
		#region Eigenschaft ft_ON_h_aux
		///' <summary>
		///' Eigenschaft: Hilfsenergiebedarf direkt zuordenbar [kWh/m²a].
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public P0MonthlyValue ft_ON_h_aux
		{
			get
			{
				return m_ft_ON_h_aux;
			}
			set
			{
				m_ft_ON_h_aux = value;
			}
		}
		#endregion
		#region Eigenschaft fHDH_t
		///' <summary>
		///' Eigenschaft: Heizgradstunden Raumheizung [Ka/m²a].
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public P0MonthlyValue fHDH_t
		{
			get
			{
				return m_fHDH_t;
			}
			set
			{
				m_fHDH_t = value;
			}
		}
		#endregion
		#region Eigenschaft fHDH_theta_WTOL
		public P0MonthlyValue fHDH_theta_WTOL
		{
			get
			{
				return m_fHDH_theta_WTOL;
			}
			set
			{
				m_fHDH_theta_WTOL = value;
			}
		}
		#endregion
		#region Eigenschaft fHDH_theta_HG
		public P0MonthlyValue fHDH_theta_HG
		{
			get
			{
				return m_fHDH_theta_HG;
			}
			set
			{
				m_fHDH_theta_HG = value;
			}
		}
		#endregion
		#region Eigenschaft FC
		/// <summary>
		/// Backed by m_fb_c, which is never serialized, copied, reset or added up.
		/// </summary>
		public P0MonthlyValue FC
		{
			get
			{
				return m_fb_c;
			}
			set
			{
				m_fb_c = value;
			}
		}
		#endregion
		#region Eigenschaft f_Pint
		public P0MonthlyValue f_Pint
		{
			get
			{
				return m_fP_int;
			}
			set
			{
				m_fP_int = value;
			}
		}
		#endregion
		#region Eigenschaft fHDH_theta_bp
		public P0MonthlyValue fHDH_theta_bp
		{
			get
			{
				return m_fHDH_theta_bp;
			}
			set
			{
				m_fHDH_theta_bp = value;
			}
		}
		#endregion
		#region Eigenschaft fHDH_theta_ltc
		public P0MonthlyValue fHDH_theta_ltc
		{
			get
			{
				return m_fHDH_theta_ltc;
			}
			set
			{
				m_fHDH_theta_ltc = value;
			}
		}
		#endregion
		#region Eigenschaft fn_hours_theta_bp
		public P0MonthlyValue fn_hours_theta_bp
		{
			get
			{
				return m_fn_hours_theta_bp;
			}
			set
			{
				m_fn_hours_theta_bp = value;
			}
		}
		#endregion
		#region Eigenschaft fn_hours_theta_ltc
		public P0MonthlyValue fn_hours_theta_ltc
		{
			get
			{
				return m_fn_hours_theta_ltc;
			}
			set
			{
				m_fn_hours_theta_ltc = value;
			}
		}
		#endregion
		#region Eigenschaft fp_h_combi
		public P0MonthlyValue fp_h_combi
		{
			get
			{
				return m_fp_h_combi;
			}
			set
			{
				m_fp_h_combi = value;
			}
		}
		#endregion
		#region Eigenschaft fp_bu_h
		public P0MonthlyValue fp_bu_h
		{
			get
			{
				return m_fp_bu_h;
			}
			set
			{
				m_fp_bu_h = value;
			}
		}
		#endregion
		#region Eigenschaft ff_deltatheta
		public P0MonthlyValue ff_deltatheta
		{
			get
			{
				return m_ff_deltatheta;
			}
			set
			{
				m_ff_deltatheta = value;
			}
		}
		#endregion
		#region Eigenschaft fdeltatheta_B
		public P0MonthlyValue fdeltatheta_B
		{
			get
			{
				return m_fdeltatheta_B;
			}
			set
			{
				m_fdeltatheta_B = value;
			}
		}
		#endregion
		#region Eigenschaft f_LG
		public P0MonthlyValue f_LG
		{
			get
			{
				return m_f_LG;
			}
			set
			{
				m_f_LG = value;
			}
		}
		#endregion
		#region Eigenschaft fbeta_min
		/// <summary>
		/// Reset clears this value back to 0.
		/// </summary>
		public float fbeta_min
		{
			get
			{
				return m_fbeta_min;
			}
			set
			{
				m_fbeta_min = value;
			}
		}
		#endregion
		#region Eigenschaft fbeta_opt
		public float fbeta_opt
		{
			get
			{
				return m_fbeta_opt;
			}
			set
			{
				m_fbeta_opt = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_w_f
		///' <summary>
		///' Eigenschaft: WP-Leistung für Warmwasser [kWh/m²a].
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public P0MonthlyValue fQ_w_f
		{
			get
			{
				return m_fQ_w_f;
			}
			set
			{
				m_fQ_w_f = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_w_in
		public P0MonthlyValue fQ_w_in
		{
			get
			{
				return m_fQ_w_in;
			}
			set
			{
				m_fQ_w_in = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_w_f_1
		public P0MonthlyValue fQ_w_f_1
		{
			get
			{
				return m_fQ_w_f_1;
			}
			set
			{
				m_fQ_w_f_1 = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_w_f_bu
		public P0MonthlyValue fQ_w_f_bu
		{
			get
			{
				return m_fQ_w_f_bu;
			}
			set
			{
				m_fQ_w_f_bu = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_w_f_bu_t
		public P0MonthlyValue fQ_w_f_bu_t
		{
			get
			{
				return m_fQ_w_f_bu_t;
			}
			set
			{
				m_fQ_w_f_bu_t = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_w_outg_bu
		public P0MonthlyValue fQ_w_outg_bu
		{
			get
			{
				return m_fQ_w_outg_bu;
			}
			set
			{
				m_fQ_w_outg_bu = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_w_g
		public P0MonthlyValue fQ_w_g
		{
			get
			{
				return m_fQ_w_g;
			}
			set
			{
				m_fQ_w_g = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_w_g_aux
		public P0MonthlyValue fQ_w_g_aux
		{
			get
			{
				return m_fQ_w_g_aux;
			}
			set
			{
				m_fQ_w_g_aux = value;
			}
		}
		#endregion
		#region Eigenschaft fPhi_hp_max_plus7
		public float fPhi_hp_max_plus7
		{
			get
			{
				return m_fPhi_hp_max_plus7;
			}
			set
			{
				m_fPhi_hp_max_plus7 = value;
			}
		}
		#endregion
		#region Eigenschaft fW_gen_aux_sec
		public float fW_gen_aux_sec
		{
			get
			{
				return m_fW_gen_aux_sec;
			}
			set
			{
				m_fW_gen_aux_sec = value;
			}
		}
		#endregion
		#region Eigenschaft ft_ON_w_aux
		///' <summary>
		///' Eigenschaft: Hilfsenergiebedarf direkt zuordenbar [kWh/m²a].
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public P0MonthlyValue ft_ON_w_aux
		{
			get
			{
				return m_ft_ON_w_aux;
			}
			set
			{
				m_ft_ON_w_aux = value;
			}
		}
		#endregion
		#region Eigenschaft fHH_t
		///' <summary>
		///' Eigenschaft: Heizgradstunden Warmwasser [Ka/m²a].
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public P0MonthlyValue fHH_t
		{
			get
			{
				return m_fHH_t;
			}
			set
			{
				m_fHH_t = value;
			}
		}
		#endregion
		#region Eigenschaft fHH_theta_HG
		public P0MonthlyValue fHH_theta_HG
		{
			get
			{
				return m_fHH_theta_HG;
			}
			set
			{
				m_fHH_theta_HG = value;
			}
		}
		#endregion
		#region Eigenschaft fp_bu_w
		public P0MonthlyValue fp_bu_w
		{
			get
			{
				return m_fp_bu_w;
			}
			set
			{
				m_fp_bu_w = value;
			}
		}
		#endregion
		#region Eigenschaft fCOP_C_standard_g_i
		public float fCOP_C_standard_g_i
		{
			get
			{
				return m_fCOP_C_standard_g_i;
			}
			set
			{
				m_fCOP_C_standard_g_i = value;
			}
		}
		#endregion
		#region Eigenschaft fCOP_C_standard_s_i
		public float fCOP_C_standard_s_i
		{
			get
			{
				return m_fCOP_C_standard_s_i;
			}
			set
			{
				m_fCOP_C_standard_s_i = value;
			}
		}
		#endregion
		#region Eigenschaft fSPF_h
		///' <summary>
		///' Eigenschaft:  Monatsbezogene Jahresarbeitszahl (SPF inkl. Hilfsenergie) [–]
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public P0MonthlyValue fSPF_h
		{
			get
			{
				return m_fSPF_h;
			}
			set
			{
				m_fSPF_h = value;
			}
		}
		#endregion
		#region Eigenschaft fSPF_w
		public P0MonthlyValue fSPF_w
		{
			get
			{
				return m_fSPF_w;
			}
			set
			{
				m_fSPF_w = value;
			}
		}
		#endregion
		#region Eigenschaft bin
		///' <summary>
		///' Eigenschaft: Feld mit Länge [bin].
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public P58ResultsHeatPumpPerBin[] bin
		{
			get
			{
				return m_bin;
			}
			// Replaces the array without touching fsn_bin, so sn_bin and bin.Length can disagree.
			// Reset and AddUp follow the array length.
			set
			{
				m_bin = value;
			}
		}
		#endregion
		#region Eigenschaft binDHW
		public P58ResultsHeatPumpPerBinDHW binDHW
		{
			get
			{
				return m_binDHW;
			}
			set
			{
				m_binDHW = value;
			}
		}
		#endregion
		#region Eigenschaft ftheta_i
		public float ftheta_i
		{
			get
			{
				return f_theta_i;
			}
			set
			{
				f_theta_i = value;
			}
		}
		#endregion
		#region Eigenschaft n_bin
		///' <summary>
		///' Eigenschaft: Länge des Feldes.
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public Int16 sn_bin
		{
			get
			{
				return fsn_bin;
			}
			set
			{
				// The array is rebuilt only when the count actually changes, and all earlier bin
				// results are discarded. Example: 5 to 8 gives eight new empty entries, while
				// assigning 5 when it is already 5 keeps the existing array, even if it is null.
				if (this.fsn_bin != value)
				{
					this.fsn_bin = value;
					this.m_bin = new P58ResultsHeatPumpPerBin[fsn_bin];
					for (short i = 0; i < m_bin.Length; i++)
						this.m_bin[i] = new P58ResultsHeatPumpPerBin();
				}
			}
		}
		#endregion
		#region Eigenschaft fk_rd_g
		public float fk_rd_g
		{
			get
			{
				return m_fk_rd_g;
			}
			set
			{
				this.m_fk_rd_g = value;
			}
		}
		#endregion
		#region Eigenschaft bCombinedHeatPump
		public bool bCombinedHeatPump
		{
			get
			{
				return m_bCombinedHeatPump;
			}
			set
			{
				m_bCombinedHeatPump = value;
			}
		}
		#endregion
		#region Eigenschaft btheta_bp_standard
		///' <summary>
		///' Eigenschaft: Ist die Ersatzbeschleunigungszeit Blower (Vermeidung Luftfeuchteniederschlag am Verdampfer) normgemäß?
		///' </summary>
		///' <value><c>true</c> if [btheta_bp_standard]; otherwise, <c>false</c>.</value>
		///' <returns><c>true</c> if [btheta_bp_standard]; otherwise, <c>false</c>.</returns>
		///' <remarks></remarks>
		public bool btheta_bp_standard
		{
			get
			{
				return m_btheta_bp_standard;
			}
			set
			{
				m_btheta_bp_standard = value;
			}
		}
		#endregion
		#region Eigenschaft btheta_ltc_standard
		public bool btheta_ltc_standard
		{
			get
			{
				return m_btheta_ltc_standard;
			}
			set
			{
				m_btheta_ltc_standard = value;
			}
		}
		#endregion
		#region Eigenschaft bCalculate_theta_HG
		///' <summary>
		///' Eigenschaft: Muss die Heizgrenztemperatur Raumheizung berechnet werden? (True, wenn die Raumheizung vom Erzeuger versorgt wird).
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public bool bCalculate_theta_HG
		{
			get
			{
				return m_bCalculate_theta_HG;
			}
			set
			{
				m_bCalculate_theta_HG = value;
			}
		}
		#endregion
		#region Eigenschaft fbeta_h_hp_a
		///' <summary>
		///' Eigenschaft: Anforderungsgrad Wärmeerzeuger?
		///' </summary>
		///' <value></value>
		///' <returns></returns>
		///' <remarks></remarks>
		public float fbeta_h_hp_a
		{
			get
			{
				return m_fbeta_h_hp_a;
			}
			set
			{
				m_fbeta_h_hp_a = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_outg_h_WP
		public P0MonthlyValue fQ_outg_h_WP
		{
			get
			{
				return m_fQ_outg_h_WP;
			}
			set
			{
				m_fQ_outg_h_WP = value;
			}
		}
		#endregion
		#region Eigenschaft fQ_outg_w_WP
		public P0MonthlyValue fQ_outg_w_WP
		{
			get
			{
				return m_fQ_outg_w_WP;
			}
			set
			{
				m_fQ_outg_w_WP = value;
			}
		}
		#endregion
		#region Eigenschaft bQDotNIsRelativeToLowestClass
		public bool bQDotNIsRelativeToLowestClass
		{
			get
			{
				return m_bQDotNIsRelativeToLowestClass;
			}
			set
			{
				m_bQDotNIsRelativeToLowestClass = value;
			}
		}
		#endregion
		#region Eigenschaft bThetaSource_Standard
		public bool bThetaSource_Standard
		{
			get
			{
				return m_bThetaSource_Standard;
			}
			set
			{
				m_bThetaSource_Standard = value;
			}
		}
		#endregion
		#region Eigenschaft fThetaSource
		/// <summary>
		/// The copy constructor fills this series in place with ImportP0MonthlyValue, while
		/// deserialization replaces the instance through this setter.
		/// </summary>
		public P0MonthlyValue fThetaSource
		{
			get
			{
				return m_fThetaSource;
			}
			set
			{
				m_fThetaSource = value;
			}
		}
		#endregion
		/// <summary>
		/// The four fraction series share one pattern: plain accessors, cleared in Reset, persisted
		/// from version 49912 on, and left at their initializers by the copy constructor.
		/// </summary>
		public P0MonthlyValue fGeneratorFractionHeatingHeatpumpOnly
		{
			get
			{
				return m_fGeneratorFractionHeatingHeatpumpOnly;
			}
			set
			{
				m_fGeneratorFractionHeatingHeatpumpOnly = value;
			}
		}
		public P0MonthlyValue fGeneratorFractionHeatingBackup
		{
			get
			{
				return m_fGeneratorFractionHeatingBackup;
			}
			set
			{
				m_fGeneratorFractionHeatingBackup = value;
			}
		}
		public P0MonthlyValue fGeneratorFractionDHWHeatpumpOnly
		{
			get
			{
				return m_fGeneratorFractionDHWHeatpumpOnly;
			}
			set
			{
				m_fGeneratorFractionDHWHeatpumpOnly = value;
			}
		}
		public P0MonthlyValue fGeneratorFractionDHWBackup
		{
			get
			{
				return m_fGeneratorFractionDHWBackup;
			}
			set
			{
				m_fGeneratorFractionDHWBackup = value;
			}
		}
		///' <summary>
		///' Indicates whether the electric backup heating is held by the external program (true) or by the SOLRETEC (false).
		///' Backup heating of the heat pump, used only in case direct electric heating is used, and flow temperature is higher than max of floor heating. 
		///' </summary>
		///' <value><c>true</c> if [b electric backup heating is external]; otherwise, <c>false</c>.</value>
		///' <remarks></remarks>
		public bool bElectricBackupHeatingIsExternal
		{
			get
			{
				return m_bElectricBackupHeatingIsExternal;
			}
			set
			{
				m_bElectricBackupHeatingIsExternal = value;
			}
		}
		#region Eigenschaft fTheta_e_min
		/// <summary>
		/// Default -13. It is copied through the property and persisted under the key fTheta_e_min
		/// from version 49909 on.
		/// </summary>
		public float fTheta_e_min
		{
			get
			{
				return m_fTheta_e_min;
			}
			set
			{
				m_fTheta_e_min = value;
			}
		}
		#endregion
		#region Eigenschaft fPhi_HL_biv
		public float fPhi_HL_biv
		{
			get
			{
				return m_fPhi_HL_biv;
			}
			set
			{
				m_fPhi_HL_biv = value;
			}
		}
		#endregion
		#region Eigenschaft fPhi_hp_biv
		public float fPhi_hp_biv
		{
			get
			{
				return m_fPhi_hp_biv;
			}
			set
			{
				m_fPhi_hp_biv = value;
			}
		}
		#endregion
		#region Eigenschaft fP_rated
		public float fP_rated
		{
			get
			{
				return m_fP_rated;
			}
			set
			{
				m_fP_rated = value;
			}
		}
		#endregion
		#region Eigenschaft fTheta_VL_minus10
		public float fTheta_VL_minus10
		{
			get
			{
				return m_fTheta_VL_minus10;
			}
			set
			{
				m_fTheta_VL_minus10 = value;
			}
		}
		#endregion
		#region Eigenschaft fStorageLoadTemperature
		/// <summary>
		/// Default -1. It is persisted from version 49910 on, so older streams keep the default.
		/// </summary>
		public float fStorageLoadTemperature
		{
			get
			{
				return m_fStorageLoadTemperature;
			}
			set
			{
				m_fStorageLoadTemperature = value;
			}
		}
		#endregion
		#region Eigenschaft fThetaSink
		public float fThetaSink
		{
			get
			{
				return m_fThetaSink;
			}
			set
			{
				m_fThetaSink = value;
			}
		}
		#endregion
		#endregion
		#endregion
		#region "---Serialisierung---"
		#region Konstruktor SerializationInfo
		///' <summary>
		///' Constructor for the GetObjectData method.   von ISerializable
		///' </summary>
		///' <param name="info"></param>
		///' <param name="context"></param>
		///' <remarks></remarks>
		protected P58HeatGeneratorHeatPumpComponent(SerializationInfo info, StreamingContext context) : base(info, context)
		{
			// Stays 0 when the stream has no version key, which routes such streams through the
			// oldest path below, the one with float arrays.
			int mSerVersionP58HeatGeneratorHeatPumpComponent = 0;
			// The names are scanned first because GetInt32 on a missing key throws
			// SerializationException.
			SerializationInfoEnumerator enumerator = info.GetEnumerator();
			while (enumerator.MoveNext())
			{
				if (enumerator.Current.Name.Equals("m_SerVersionP58HeatGeneratorHeatPumpComponent"))
				{
					mSerVersionP58HeatGeneratorHeatPumpComponent = info.GetInt32("m_SerVersionP58HeatGeneratorHeatPumpComponent");
					break;
				}
			}
			// These keys are read unconditionally, so every stream of every version must contain
			// them.
			this.m_enumBackupHeatingMode = info.GetInt16("m_enumBackupHeatingMode");
			this.m_enumTypeHeatDistribution = info.GetInt16("m_enumTypeHeatDistribution");
			this.m_fWaterContent = info.GetSingle("m_fWaterContent");
			this.m_enumFloorHeatingCharacteristic = info.GetInt16("m_enumFloorHeatingCharacteristic");
			this.m_fDistancePipes = info.GetSingle("m_fDistancePipes");
			this.m_ftheta_ltc = info.GetSingle("m_ftheta_ltc");
			this.m_ftheta_bp = info.GetSingle("m_ftheta_bp");
			this.f_theta_i = info.GetSingle("m_ftheta_i");
			// Below version 10901, monthly values were stored as float arrays. Each array is
			// copied index by index for months 0 to 11 into the existing P0MonthlyValue instances,
			// so every array needs at least twelve entries.
			if (mSerVersionP58HeatGeneratorHeatPumpComponent < 10901)
			{
				//Generell Umstieg auf P0MonthlyValue bei allen Werten, alte XML-Konstruktion auf neue Konstruktion umbauen
				float[] myValues = (float[])info.GetValue("m_fQ_h_s", typeof(float[]));
				float[] myValues_l_1 = (float[])info.GetValue("m_fQ_h_f", typeof(float[]));
				float[] myValues_l_2 = (float[])info.GetValue("m_fQ_h_in", typeof(float[]));
				float[] myValues_l_3 = (float[])info.GetValue("m_fQ_h_f_1", typeof(float[]));
				float[] myValues_l_4 = (float[])info.GetValue("m_fQ_h_f_bu", typeof(float[]));
				float[] myValues_l_6 = (float[])info.GetValue("m_fQ_h_g", typeof(float[]));
				float[] myValues_l_7 = (float[])info.GetValue("m_fQ_h_g_aux", typeof(float[]));
				float[] myValues_l_8 = (float[])info.GetValue("m_ft_ON_h_aux", typeof(float[]));
				float[] myValues_l_9 = (float[])info.GetValue("m_fHDH_t", typeof(float[]));
				float[] myValues_l_10 = (float[])info.GetValue("m_fHDH_theta_bp", typeof(float[]));
				float[] myValues_l_11 = (float[])info.GetValue("m_fHDH_theta_ltc", typeof(float[]));
				float[] myValues_l_12 = (float[])info.GetValue("m_fn_hours_theta_bp", typeof(float[]));
				float[] myValues_l_13 = (float[])info.GetValue("m_fn_hours_theta_ltc", typeof(float[]));
				float[] myValues_l_34 = (float[])info.GetValue("fp_h_combi", typeof(float[]));
				float[] myValues_l_35 = (float[])info.GetValue("m_fp_bu_h", typeof(float[]));
				float[] myValues_l_14 = (float[])info.GetValue("m_ff_deltatheta", typeof(float[]));
				float[] myValues_l_15 = (float[])info.GetValue("m_fdeltatheta_B", typeof(float[]));
				float[] myValues_l_19 = (float[])info.GetValue("m_fQ_w_f_1", typeof(float[]));
				float[] myValues_l_24 = (float[])info.GetValue("m_ft_ON_w_aux", typeof(float[]));
				// The old key "m_fn_hours_t" feeds m_fHH_t. A later branch reads m_fHH_t again only
				// from version 10901 on.
				float[] myValues_l_18 = (float[])info.GetValue("m_fn_hours_t", typeof(float[]));
				float[] myValues_l_23 = (float[])info.GetValue("m_fp_bu_w", typeof(float[]));
				//Werte für Monate befüllen
				for (short month = 0; month <= 11; month++)
				{
					this.m_fQ_h_s[month] = myValues[month];
					this.m_fQ_h_f[month] = myValues_l_1[month];
					this.m_fQ_h_in[month] = myValues_l_2[month];
					this.m_fQ_h_f_1[month] = myValues_l_3[month];
					this.m_fQ_h_f_bu[month] = myValues_l_4[month];
					this.m_fQ_h_g[month] = myValues_l_6[month];
					this.m_fQ_h_g_aux[month] = myValues_l_7[month];
					this.m_ft_ON_h_aux[month] = myValues_l_8[month];
					this.m_fHDH_t[month] = myValues_l_9[month];
					this.m_fHDH_theta_bp[month] = myValues_l_10[month];
					this.m_fHDH_theta_ltc[month] = myValues_l_11[month];
					this.m_fn_hours_theta_bp[month] = myValues_l_12[month];
					this.m_fn_hours_theta_ltc[month] = myValues_l_13[month];
					this.m_fp_h_combi[month] = myValues_l_34[month];
					this.m_fp_bu_h[month] = myValues_l_35[month];
					this.m_ff_deltatheta[month] = myValues_l_14[month];
					this.m_fdeltatheta_B[month] = myValues_l_15[month];
					this.m_fQ_w_f_1[month] = myValues_l_19[month];
					this.m_ft_ON_w_aux[month] = myValues_l_24[month];
					this.m_fHH_t[month] = myValues_l_18[month];
					this.m_fp_bu_w[month] = myValues_l_23[month];
				}
			}
			else
			{
				// From version 10901 on, the stored P0MonthlyValue objects replace the initializer
				// instances.
				this.m_fQ_h_s = (P0MonthlyValue)info.GetValue("m_fQ_h_s", typeof(P0MonthlyValue));
				this.m_fQ_h_f = (P0MonthlyValue)info.GetValue("m_fQ_h_f", typeof(P0MonthlyValue));
				this.m_fQ_h_in = (P0MonthlyValue)info.GetValue("m_fQ_h_in", typeof(P0MonthlyValue));
				this.m_fQ_h_f_1 = (P0MonthlyValue)info.GetValue("m_fQ_h_f_1", typeof(P0MonthlyValue));
				this.m_fQ_h_f_bu = (P0MonthlyValue)info.GetValue("m_fQ_h_f_bu", typeof(P0MonthlyValue));
				this.m_fQ_h_g = (P0MonthlyValue)info.GetValue("m_fQ_h_g", typeof(P0MonthlyValue));
				this.m_fQ_h_g_aux = (P0MonthlyValue)info.GetValue("m_fQ_h_g_aux", typeof(P0MonthlyValue));
				this.m_ft_ON_h_aux = (P0MonthlyValue)info.GetValue("m_ft_ON_h_aux", typeof(P0MonthlyValue));
				this.m_fHDH_t = (P0MonthlyValue)info.GetValue("m_fHDH_t", typeof(P0MonthlyValue));
				this.m_fHDH_theta_bp = (P0MonthlyValue)info.GetValue("m_fHDH_theta_bp", typeof(P0MonthlyValue));
				this.m_fHDH_theta_ltc = (P0MonthlyValue)info.GetValue("m_fHDH_theta_ltc", typeof(P0MonthlyValue));
				this.m_fn_hours_theta_bp = (P0MonthlyValue)info.GetValue("m_fn_hours_theta_bp", typeof(P0MonthlyValue));
				this.m_fn_hours_theta_ltc = (P0MonthlyValue)info.GetValue("m_fn_hours_theta_ltc", typeof(P0MonthlyValue));
				this.m_fp_h_combi = (P0MonthlyValue)info.GetValue("m_fp_h_combi", typeof(P0MonthlyValue));
				this.m_fp_bu_h = (P0MonthlyValue)info.GetValue("m_fp_bu_h", typeof(P0MonthlyValue));
				this.m_ff_deltatheta = (P0MonthlyValue)info.GetValue("m_ff_deltatheta", typeof(P0MonthlyValue));
				this.m_fdeltatheta_B = (P0MonthlyValue)info.GetValue("m_fdeltatheta_B", typeof(P0MonthlyValue));
				this.m_fQ_w_f_1 = (P0MonthlyValue)info.GetValue("m_fQ_w_f_1", typeof(P0MonthlyValue));
				this.m_ft_ON_w_aux = (P0MonthlyValue)info.GetValue("m_ft_ON_w_aux", typeof(P0MonthlyValue));
				this.m_fp_bu_w = (P0MonthlyValue)info.GetValue("m_fp_bu_w", typeof(P0MonthlyValue));
			}
			// Streams from 10901 to 10905 skip this block, keeping initializer values for the DHW
			// series, the storage and backup flags, the bin count of 5 and the air source
			// temperature (null).
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 10906)
			{
				this.m_enumCombinedOperation = info.GetInt16("m_enumCombinedOperation");
				this.m_bIntegratedStorageHeating = info.GetBoolean("m_bIntegratedStorageHeating");
				this.m_bIntegratedStorageDHW = info.GetBoolean("m_bIntegratedStorageDHW");
				this.m_bIntegratedBackupSystemHeating = info.GetBoolean("m_bIntegratedBackupSystemHeating");
				this.m_bIntegratedBackupSystemDHW = info.GetBoolean("m_bIntegratedBackupSystemDHW");
				this.m_bQ_h_s_ExternalData = info.GetBoolean("m_bQ_h_s_ExternalData");
				this.m_bQ_w_s_ExternalData = info.GetBoolean("m_bQ_w_s_ExternalData");
				this.m_fQ_w_s = (P0MonthlyValue)info.GetValue("m_fQ_w_s", typeof(P0MonthlyValue));
				this.m_fQ_w_f = (P0MonthlyValue)info.GetValue("m_fQ_w_f", typeof(P0MonthlyValue));
				this.m_fQ_w_in = (P0MonthlyValue)info.GetValue("m_fQ_w_in", typeof(P0MonthlyValue));
				this.m_fQ_w_f_bu = (P0MonthlyValue)info.GetValue("m_fQ_w_f_bu", typeof(P0MonthlyValue));
				this.m_fQ_w_f_bu_t = (P0MonthlyValue)info.GetValue("m_fQ_w_f_bu_t", typeof(P0MonthlyValue));
				this.m_fQ_w_outg_bu = (P0MonthlyValue)info.GetValue("m_fQ_w_outg_bu", typeof(P0MonthlyValue));
				this.m_fQ_w_g = (P0MonthlyValue)info.GetValue("m_fQ_w_g", typeof(P0MonthlyValue));
				this.m_fQ_w_g_aux = (P0MonthlyValue)info.GetValue("m_fQ_w_g_aux", typeof(P0MonthlyValue));
				this.m_fk_rd_g = info.GetSingle("m_fk_rd_g");
				// The stored bin count decides the length of m_bin rebuilt at the end of this
				// constructor.
				this.fsn_bin = info.GetInt16("m_sn_bin");
				this.m_bCombinedHeatPump = info.GetBoolean("m_bCombinedHeatPump");
				this.m_fCOP_C_standard_g_i = info.GetSingle("m_fCOP_C_standard_g_i");
				this.m_fCOP_C_standard_s_i = info.GetSingle("m_fCOP_C_standard_s_i");
				this.m_ftheta_si_in = info.GetSingle("m_ftheta_si_in");
				this.m_ftheta_si_out = info.GetSingle("m_ftheta_si_out");
				this.m_bAirSourceIsOutsideTemperature = info.GetBoolean("m_bAirSourceIsOutsideTemperature");
				this.m_AirSourceTemperature = (P0AmbientTemperature)info.GetValue("m_AirSourceTemperature", typeof(P0AmbientTemperature));
				this.m_bBivalentOperationHeating = info.GetBoolean("m_bBivalentOperationHeating");
				this.m_bBivalentOperationDHW = info.GetBoolean("m_bBivalentOperationDHW");
				this.m_bHeatExchangerBeforeHeatPump = info.GetBoolean("m_bHeatExchangerBeforeHeatPump");
				this.m_beta_WUET_Standard = info.GetBoolean("m_beta_WUET_Standard");
				this.m_bGroundAirHeatExchange = info.GetBoolean("m_bGroundAirHeatExchange");
				this.m_feta_WUET = (P0MonthlyValue)info.GetValue("m_feta_WUET", typeof(P0MonthlyValue));
				this.m_ftheta_Fortluft = (P0MonthlyValue)info.GetValue("m_ftheta_Fortluft", typeof(P0MonthlyValue));
				this.m_bQ_h_s_Standard = info.GetBoolean("m_bQ_h_s_Standard");
				this.m_bQ_w_s_Standard = info.GetBoolean("m_bQ_w_s_Standard");
				this.m_bQ_h_g_WP_ExternalData = info.GetBoolean("m_bQ_h_g_WP_ExternalData");
				this.m_bQ_w_g_WP_ExternalData = info.GetBoolean("m_bQ_w_g_WP_ExternalData");
				this.m_fQ_h_g_WP = (P0MonthlyValue)info.GetValue("m_fQ_h_g_WP", typeof(P0MonthlyValue));
				this.m_fQ_w_g_WP = (P0MonthlyValue)info.GetValue("m_fQ_w_g_WP", typeof(P0MonthlyValue));
			}
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 20007)
			{
				// The IDs are stored directly, without the setters, so no storage is resolved and
				// no reference count changes while loading.
				m_strLinkedStorageHeatingID = info.GetString("m_strLinkedStorageHeatingID");
				m_strLinkedStorageDHWID = info.GetString("m_strLinkedStorageDHWID");
			}
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 20011)
				m_strParentUnitID = info.GetString("m_strParentUnitID");
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 20014)
			{
				this.m_fSPF_h = (P0MonthlyValue)info.GetValue("m_fSPF_h", typeof(P0MonthlyValue));
				this.m_fSPF_w = (P0MonthlyValue)info.GetValue("m_fSPF_w", typeof(P0MonthlyValue));
			}
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 30051)
			{
				this.m_btheta_bp_standard = info.GetBoolean("m_btheta_bp_standard");
				this.m_btheta_ltc_standard = info.GetBoolean("m_btheta_ltc_standard");
			}
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 30062)
			{
				this.m_fQ_outg_h_WP = (P0MonthlyValue)info.GetValue("m_fQ_outg_h_WP", typeof(P0MonthlyValue));
				this.m_fQ_outg_w_WP = (P0MonthlyValue)info.GetValue("m_fQ_outg_w_WP", typeof(P0MonthlyValue));
			}
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 30064)
			{
				this.f_LG = (P0MonthlyValue)info.GetValue("m_f_LG", typeof(P0MonthlyValue));
				this.m_t_off_hp = (P0MonthlyValue)info.GetValue("m_t_off_hp", typeof(P0MonthlyValue));
			}
			// Streams older than 30068 get 100, the same value as the field initializer.
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 30068)
				m_ftheta_VL_max_hp = info.GetSingle("m_ftheta_VL_max_hp");
			else
				m_ftheta_VL_max_hp = 100;
			// The key names changed at version 49901. Example: a stream at version 20011 reads
			// m_bCalculate_theta_t, m_ftheta_t, and m_fn_hours_t as a P0MonthlyValue. It also
			// takes the 10906, 20007 and 20011 blocks, gets 100 for the maximum flow temperature,
			// and reads m_strLinkedDHWUnitID.
			if (mSerVersionP58HeatGeneratorHeatPumpComponent < 49901)
			{
				this.m_bCalculate_theta_HG = info.GetBoolean("m_bCalculate_theta_t");
				this.m_ftheta_HG = info.GetSingle("m_ftheta_t");
				// Below version 10901, m_fHH_t was already filled from the float array under the
				// same old key, so it is read here only from 10901 on.
				if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 10901)
					this.m_fHH_t = (P0MonthlyValue)info.GetValue("m_fn_hours_t", typeof(P0MonthlyValue));
			}
			else
			{
				this.m_bCalculate_theta_HG = info.GetBoolean("m_bCalculate_theta_HG");
				this.m_ftheta_HG = info.GetSingle("m_ftheta_HG");
				this.m_fHH_t = (P0MonthlyValue)info.GetValue("m_fHH_t", typeof(P0MonthlyValue));
			}
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 49902)
				this.m_fPhi_hp_max_plus7 = info.GetSingle("m_fPhi_hp_max_plus7");
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 49903)
				this.m_bQDotNIsRelativeToLowestClass = info.GetBoolean("m_bQDotNIsRelativeToLowestClass");
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 49904)
			{
				m_bThetaSource_Standard = info.GetBoolean("m_bThetaSource_Standard");
				// Assigned through the property, which replaces the series instance.
				fThetaSource = (P0MonthlyValue)info.GetValue("m_fThetaSource", typeof(P0MonthlyValue));
			}
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 49907)
				theLCACalculationDataPipes = (LCACalculationData)info.GetValue("theLCACalculationDataPipes", typeof(LCACalculationData));
			// Only streams older than 49908 carry this DHW unit key; from 49908 on, this class
			// reads no such key.
			if (mSerVersionP58HeatGeneratorHeatPumpComponent < 49908)
			{
				m_strLinkedDHWUnitID = (String)info.GetString("m_strLinkedDHWUnitID");
			}
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 49909)
			{
				// From here on the keys follow the property names rather than the m_ field names,
				// and they must match GetObjectData character for character.
				fTheta_e_min = info.GetSingle("fTheta_e_min");
				fPhi_HL_biv = info.GetSingle("fPhi_HL_biv");
				fP_rated = info.GetSingle("fP_rated");
				fTheta_VL_minus10 = info.GetSingle("fTheta_VL_minus10");
			}
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 49910)
			{
				fThetaSink = info.GetSingle("fThetaSink");
				fStorageLoadTemperature = info.GetSingle("fStorageLoadTemperature");
			}
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 49911)
				fPhi_hp_biv = info.GetSingle("fPhi_hp_biv");
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 49912)
			{
				fGeneratorFractionHeatingHeatpumpOnly = (P0MonthlyValue)info.GetValue("fGeneratorFractionHeatingHeatpumpOnly", typeof(P0MonthlyValue));
				fGeneratorFractionHeatingBackup = (P0MonthlyValue)info.GetValue("fGeneratorFractionHeatingBackup", typeof(P0MonthlyValue));
				fGeneratorFractionDHWHeatpumpOnly = (P0MonthlyValue)info.GetValue("fGeneratorFractionDHWHeatpumpOnly", typeof(P0MonthlyValue));
				fGeneratorFractionDHWBackup = (P0MonthlyValue)info.GetValue("fGeneratorFractionDHWBackup", typeof(P0MonthlyValue));
			}
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 49913)
			{
				bElectricBackupHeatingIsExternal = info.GetBoolean("bElectricBackupHeatingIsExternal");
			}
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 49914)
			{
				ftheta_i_soll_design = info.GetSingle("m_ftheta_i_soll_design");
			}
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 49915)
			{
				fbeta_min = info.GetSingle("m_fbeta_min");
			}
			if (mSerVersionP58HeatGeneratorHeatPumpComponent >= 49916)
			{
				ftheta_e_WTOL = info.GetSingle("m_ftheta_WOL");
			}
			// The per-bin and DHW results are not serialized, so fresh, empty instances are always
			// built here. m_bin gets fsn_bin entries, 5 unless the stream said otherwise.
			m_bin = new P58ResultsHeatPumpPerBin[fsn_bin];
			for (short i = 0; i < m_bin.Length; i++)
				this.m_bin[i] = new P58ResultsHeatPumpPerBin();
			// The DHW bin results are likewise rebuilt empty, because they are never stored.
			m_binDHW = new P58ResultsHeatPumpPerBinDHW();
		}

		#endregion
		#region "GetObjectData   von ISerializable"
		/// <summary>
		/// Writes every key at the current version, whatever the object's history. A fresh save
		/// therefore reads back through every &gt;= branch and the 49901-and-later key names, and
		/// it skips the pre-49908 DHW unit key.
		/// </summary>
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// The reader locates this key by scanning names, so its position in the stream does
			// not matter.
			info.AddValue("m_SerVersionP58HeatGeneratorHeatPumpComponent", m_SerVersionP58HeatGeneratorHeatPumpComponent);
			// The base class adds its own keys to the same SerializationInfo, so key names must
			// not collide with the base's.
			base.GetObjectData(info, context);
			info.AddValue("m_bBivalentOperationHeating", m_bBivalentOperationHeating);
			info.AddValue("m_bBivalentOperationDHW", m_bBivalentOperationDHW);
			info.AddValue("m_enumBackupHeatingMode", m_enumBackupHeatingMode);
			info.AddValue("m_enumTypeHeatDistribution", m_enumTypeHeatDistribution);
			info.AddValue("m_enumCombinedOperation", m_enumCombinedOperation);
			info.AddValue("m_bIntegratedStorageHeating", m_bIntegratedStorageHeating);
			info.AddValue("m_bIntegratedStorageDHW", m_bIntegratedStorageDHW);
			info.AddValue("m_bIntegratedBackupSystemHeating", m_bIntegratedBackupSystemHeating);
			info.AddValue("m_bIntegratedBackupSystemDHW", m_bIntegratedBackupSystemDHW);
			info.AddValue("m_fWaterContent", m_fWaterContent);
			info.AddValue("m_enumFloorHeatingCharacteristic", m_enumFloorHeatingCharacteristic);
			info.AddValue("m_fDistancePipes", m_fDistancePipes);
			info.AddValue("m_AirSourceTemperature", m_AirSourceTemperature);
			info.AddValue("m_bHeatExchangerBeforeHeatPump", m_bHeatExchangerBeforeHeatPump);
			info.AddValue("m_beta_WUET_Standard", m_beta_WUET_Standard);
			info.AddValue("m_feta_WUET", m_feta_WUET);
			info.AddValue("m_bGroundAirHeatExchange", m_bGroundAirHeatExchange);
			info.AddValue("m_ftheta_Fortluft", m_ftheta_Fortluft);
			info.AddValue("m_bAirSourceIsOutsideTemperature", m_bAirSourceIsOutsideTemperature);
			info.AddValue("m_ftheta_HG", m_ftheta_HG);
			info.AddValue("m_ftheta_ltc", m_ftheta_ltc);
			info.AddValue("m_ftheta_bp", m_ftheta_bp);
			info.AddValue("m_ftheta_si_in", m_ftheta_si_in);
			info.AddValue("m_ftheta_si_out", m_ftheta_si_out);
			info.AddValue("m_bQ_h_s_ExternalData", m_bQ_h_s_ExternalData);
			info.AddValue("m_bQ_h_s_Standard", m_bQ_h_s_Standard);
			info.AddValue("m_fQ_h_s", m_fQ_h_s);
			info.AddValue("m_fQ_h_f", m_fQ_h_f);
			info.AddValue("m_fQ_h_in", m_fQ_h_in);
			info.AddValue("m_fQ_h_f_1", m_fQ_h_f_1);
			info.AddValue("m_fQ_h_f_bu", m_fQ_h_f_bu);
			info.AddValue("m_fQ_h_g", m_fQ_h_g);
			info.AddValue("m_fQ_h_g_aux", m_fQ_h_g_aux);
			info.AddValue("m_ft_ON_h_aux", m_ft_ON_h_aux);
			info.AddValue("m_fHDH_t", m_fHDH_t);
			info.AddValue("m_fHDH_theta_bp", m_fHDH_theta_bp);
			info.AddValue("m_fHDH_theta_ltc", m_fHDH_theta_ltc);
			info.AddValue("m_fn_hours_theta_bp", m_fn_hours_theta_bp);
			info.AddValue("m_fn_hours_theta_ltc", m_fn_hours_theta_ltc);
			info.AddValue("m_fp_h_combi", m_fp_h_combi);
			info.AddValue("m_fp_bu_h", m_fp_bu_h);
			info.AddValue("m_ff_deltatheta", m_ff_deltatheta);
			info.AddValue("m_fdeltatheta_B", m_fdeltatheta_B);
			info.AddValue("m_bQ_w_s_ExternalData", m_bQ_w_s_ExternalData);
			info.AddValue("m_bQ_w_s_Standard", m_bQ_w_s_Standard);
			info.AddValue("m_fQ_w_s", m_fQ_w_s);
			info.AddValue("m_fQ_w_f", m_fQ_w_f);
			info.AddValue("m_fQ_w_in", m_fQ_w_in);
			info.AddValue("m_fQ_w_f_1", m_fQ_w_f_1);
			info.AddValue("m_fQ_w_f_bu", m_fQ_w_f_bu);
			info.AddValue("m_fQ_w_f_bu_t", m_fQ_w_f_bu_t);
			info.AddValue("m_fQ_w_outg_bu", m_fQ_w_outg_bu);
			info.AddValue("m_fQ_w_g", m_fQ_w_g);
			info.AddValue("m_fQ_w_g_aux", m_fQ_w_g_aux);
			info.AddValue("m_ft_ON_w_aux", m_ft_ON_w_aux);
			info.AddValue("m_fHH_t", m_fHH_t);
			info.AddValue("m_fp_bu_w", m_fp_bu_w);
			// f_theta_i is stored as m_ftheta_i and fsn_bin as m_sn_bin. Renaming either key would
			// break reading of all existing streams.
			info.AddValue("m_ftheta_i", f_theta_i);
			info.AddValue("m_sn_bin", fsn_bin);
			info.AddValue("m_fk_rd_g", m_fk_rd_g);
			info.AddValue("m_bCombinedHeatPump", m_bCombinedHeatPump);
			info.AddValue("m_fCOP_C_standard_g_i", m_fCOP_C_standard_g_i);
			info.AddValue("m_fCOP_C_standard_s_i", m_fCOP_C_standard_s_i);
			info.AddValue("m_bQ_h_g_WP_ExternalData", m_bQ_h_g_WP_ExternalData);
			info.AddValue("m_bQ_w_g_WP_ExternalData", m_bQ_w_g_WP_ExternalData);
			info.AddValue("m_fQ_h_g_WP", m_fQ_h_g_WP);
			info.AddValue("m_fQ_w_g_WP", m_fQ_w_g_WP);
			// Link IDs are saved as plain strings. On load they go straight into the fields, with
			// no reference counting.
			info.AddValue("m_strLinkedStorageHeatingID", m_strLinkedStorageHeatingID);
			info.AddValue("m_strLinkedStorageDHWID", m_strLinkedStorageDHWID);
			info.AddValue("m_strParentUnitID", m_strParentUnitID);
			info.AddValue("m_fSPF_h", m_fSPF_h);
			info.AddValue("m_fSPF_w", m_fSPF_w);
			info.AddValue("m_btheta_bp_standard", m_btheta_bp_standard);
			info.AddValue("m_btheta_ltc_standard", m_btheta_ltc_standard);
			info.AddValue("m_bCalculate_theta_HG", m_bCalculate_theta_HG);
			info.AddValue("m_fbeta_h_hp_a", m_fbeta_h_hp_a);
			info.AddValue("m_fQ_outg_h_WP", m_fQ_outg_h_WP);
			info.AddValue("m_fQ_outg_w_WP", m_fQ_outg_w_WP);
			info.AddValue("m_f_LG", m_f_LG);
			info.AddValue("m_t_off_hp", m_t_off_hp);
			info.AddValue("m_ftheta_VL_max_hp", m_ftheta_VL_max_hp);
			info.AddValue("m_fPhi_hp_max_plus7", m_fPhi_hp_max_plus7);
			info.AddValue("m_bQDotNIsRelativeToLowestClass", m_bQDotNIsRelativeToLowestClass);
			info.AddValue("m_bThetaSource_Standard", m_bThetaSource_Standard);
			info.AddValue("m_fThetaSource", m_fThetaSource);
			// From here on the keys are property names. Each key needs a matching version-guarded
			// read in the deserialization constructor.
			info.AddValue("theLCACalculationDataPipes", theLCACalculationDataPipes);
			info.AddValue("fTheta_e_min", fTheta_e_min);
			info.AddValue("fPhi_HL_biv", fPhi_HL_biv);
			info.AddValue("fP_rated", fP_rated);
			info.AddValue("fTheta_VL_minus10", fTheta_VL_minus10);
			info.AddValue("fThetaSink", fThetaSink);
			info.AddValue("fStorageLoadTemperature", fStorageLoadTemperature);
			info.AddValue("fPhi_hp_biv", fPhi_hp_biv);
			info.AddValue("fGeneratorFractionHeatingHeatpumpOnly", fGeneratorFractionHeatingHeatpumpOnly);
			info.AddValue("fGeneratorFractionHeatingBackup", fGeneratorFractionHeatingBackup);
			info.AddValue("fGeneratorFractionDHWHeatpumpOnly", fGeneratorFractionDHWHeatpumpOnly);
			info.AddValue("fGeneratorFractionDHWBackup", fGeneratorFractionDHWBackup);
			info.AddValue("bElectricBackupHeatingIsExternal", bElectricBackupHeatingIsExternal);
			info.AddValue("m_ftheta_i_soll_design", m_ftheta_i_soll_design);
			info.AddValue("m_fbeta_min", m_fbeta_min);
			// Last key, read from version 49916 on. A new value needs a new key here, a higher
			// m_SerVersionP58HeatGeneratorHeatPumpComponent, and a matching guarded read; without
			// the guard, loading older streams throws SerializationException.
			info.AddValue("m_ftheta_WOL", m_ftheta_WOL);
		}

		#endregion
		#endregion
	}
}
