#region Imports

using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;
using System.Xml.Schema;
using System.Text;
using System.Resources;
using System.Runtime.Serialization;

using DIN18599DataModel.P0GeneralModel;

#endregion

namespace DIN18599DataModel.P58HeatingDHWSystems
{
	// =============================================================================
		/// <summary>
		/// Combined Heat Power generation unit (CHP)
		/// </summary>
	[Serializable]
	[ClassInterface(ClassInterfaceType.AutoDual), ComVisible(true)]
	public class P9CombinedHeatPowerGeneration : P58HeatGeneratorComponent, ISerializable, ICloneable
	{
		/// <summary>
		/// Current format version, written by GetObjectData and compared in the deserialisation
		/// constructor. It must be raised whenever a key is added or dropped, and it must stay
		/// above every threshold checked there.
		/// </summary>
		int		m_SerVersionP9CombinedHeatPowerGeneration						=	49937;
											// = 49937; removing of linked unit in case of ...linking to deleted unit
											// = 49936; added fP_el_CHP_Pint_lower_design because df Design Message to table needed
											// = 49935; added fCO2 for best practice buildings
											// = 40112; new operation strategy with electric load following: bFuelCellModulatesWithUnknownEtas, bFuelCellModulates, fP_el_CHP_Pint_lower, fP_w_th_CHP_Pint_lower, fP_star_th_CHP, feta_w_CHP_Pint_lower,
											//          feta_el_CHP_Pint_lower, fP_min_design, fChi_mod_op, fP_w_outg, fP_el_CHP_Pint_op, feta_th_CHP_m, fP_th_CHP_m, fW_f_CHP_a
											// = 49934; new operation strategy with electric load following: feta_el_CHP_BOL, feta_CHP_BOL, fP_el_CHP_BOL, fP_w_th_CHP_BOL, fW_f_CHP, fP_w_th_CHP_Pint_lower_BOL, etc.
											// = 49933; added feta_el (CHP), t_Volllast_CHP_NZ,  t_Volllast_CHP_NNZ
											// = 40112; added combination: new megaster low temperature
											// = 40041; added fQ_h_outg_HP, fQ_w_outg_HP
											//	= 40005; added fQ_Netz_a and fEta_HN_design
											//	= 40001; added combination: new megaster
											//	= 30078; added combination fuel cell heising with condensing boiler
											//	= 30072; added new SOFC type, fp_el and Q_f_prod_CHP
											//  = 20010: first multi media version

		// Note: strings 0080-0099, 0659-0679
		private		bool												m_bAccountElectricalEnergyCHPInP1;
		/// <summary>
		/// Defaults to true, so the standard beta is used unless fbeta is set and this flag is
		/// cleared.
		/// </summary>
		private 	bool 												m_bbeta_Standard = true;
		private		float												m_fbeta;
		/// <summary>
		/// Defaults to true, and fC applies only when this flag is cleared.
		/// </summary>
		private		bool												m_bC_Standard = true;
		private		float												m_fC;
		private 	bool												m_bCapacityInsteadOfUtilisationLevel;
		private 	bool												m_bCalculateLoadingLevelCHP;
		private 	float												m_feta_CHP;
		private 	float 												m_fQ_h_f_CHP_a;

		private		bool												m_bConsiderNetworkToTransferStation;
		/// <summary>
		/// Starts at 1, meaning no network loss. Reset sets it to 0, so the calculation must assign
		/// it before use.
		/// </summary>
		private		float												m_feta_HN = 1;
		/// <summary>
		/// -1 marks "not given". Files older than 40005 keep this value.
		/// </summary>
		private		float												m_feta_HN_design = -1;
		private		float												m_fQ_Netz_a;				// Heizenergiebedarf für Netzverluste

		private		float												m_fQ_h_outg_HP_a;			// NEW heat output from heat pump
		private		float												m_fQ_h_outg_CHP_a;			// NEW heat output from combined heat power (CHP)
		private		float												m_fE_CHP_a;					// NEW electricity production from combined heat power (CHP)
		private		float												m_fQ_h_f_a;					// NEW need for heat energy by CHP meeting heat demand for combined heat and power system

		private		float												m_fQ_f_Bonus_a;				// NEW bonus for CHP unit

		/// <summary>
		/// Every monthly series starts non-null. Reset and AddUp depend on that.
		/// </summary>
		private		P0GeneralModel.P0MonthlyValue						m_fQ_h_f = new P0GeneralModel.P0MonthlyValue();					// Nutzenergie für Heizung (Nutzwärme Heizung)
		private		P0GeneralModel.P0MonthlyValue						m_fQ_w_f = new P0GeneralModel.P0MonthlyValue();					// Nutzenergie für Warmwasser
		private		P0GeneralModel.P0MonthlyValue						m_fQ_f_Bonus = new P0GeneralModel.P0MonthlyValue();				// NEW bonus for CHP unit

		private		P0GeneralModel.P0MonthlyValue						m_fQ_h_outg_CHP = new P0GeneralModel.P0MonthlyValue();			// NEW heat output from combined heat power (CHP)
		private		P0GeneralModel.P0MonthlyValue						m_fQ_w_outg_CHP = new P0GeneralModel.P0MonthlyValue();			// NEW heat output from combined heat power (for dhw) (CHP)
		private		P0GeneralModel.P0MonthlyValue						m_fQ_h_outg_HP = new P0GeneralModel.P0MonthlyValue();				// NEW heat output from heat pump
		private		P0GeneralModel.P0MonthlyValue						m_fQ_w_outg_HP = new P0GeneralModel.P0MonthlyValue();				// NEW heat pump's heating energy for domestic hot water
		private 	bool 												m_bCombinedHeatingDHW;

		/// <summary>
		/// 0 is the default CHP type. The value is read only from version 30072 on.
		/// </summary>
		private 	short 												m_enumCHPType = 0;
		private		float												m_ff_p;
		private		float												m_fCO2;
		private 	P0GeneralModel.P0MonthlyValue 						m_Q_f_prod_CHP = new P0GeneralModel.P0MonthlyValue();
		private		float												m_fP_th_CHP;
		private		float												m_fV_PS;					// Buffer volume
		private		float												m_feta_el;					// DIN V 18599-9 neu andere Bezeichnung: feta_el_CHP_NBW
		private		P0GeneralModel.P0MonthlyValue						m_t_Volllast_CHP_NZ = new P0GeneralModel.P0MonthlyValue();		// DIN V 18599-9 Tabelle 12 Zeile 4: Volllaststunden KWK im Heizzeitraum
		private		P0GeneralModel.P0MonthlyValue						m_t_Volllast_CHP_NNZ = new P0GeneralModel.P0MonthlyValue();		// DIN V 18599-9 Tabelle 12 Zeile 3: Volllaststunden KWK außerhalb Heizzeitraum

		private		float												m_feta_el_CHP_BOL;			// DIN V 18599-9:2016-10	fel,KWK,BOL		Tabelle 14 Zeile 1 Volllastwirkungsgrad für die elektrische Energie des KWK-Anlagen
		private		float												m_feta_CHP_BOL;				// DIN V 18599-9:2016-10	feta,KWK,BOL	Tabelle 14 Zeile 2 Volllastwirkungsgrad für die thermische Energie des KWK-Anlagen
		private		float												m_fP_el_CHP_BOL;			// DIN V 18599-9:2016-10	Pel,BHKW,BOL	Tabelle 14 Zeile 3 Volllast elektrischer Leistung der KWK-Anlagen
		private		float												m_fP_w_th_CHP_BOL;			// DIN V 18599-9:2016-10	Pw,th,BHKW,BOL	Tabelle 14 Zeile 4 Volllast thermische Leistung der KWK-Anlagen
		private		float												m_fW_f_CHP;					// DIN V 18599-9:2016-10	Wf,BHKW,aux		Tabelle 14 Zeile 5 Hilfsstrom
		private		float												m_fP_w_th_CHP_Pint_lower_BOL;					// DIN V 18599-9:2016-10	Pw,th,BHKW,min,BOL	Tabelle 14 Zeile 6 min. thermische Leistung der KWK-Anlage
		private		float												m_feta_w_th_CHP_Pint_lower_BOL;					// DIN V 18599-9:2016-10	feta,w,th,BHKW,min,BOL	Tabelle 14 Zeile 7 min. Wirkungsgrad für die thermische Energie der KWK-Anlage
		private		float												m_fP_el_CHP_Pint_lower_BOL;						// DIN V 18599-9:2016-10	Pel,BHKW,min,BOL	Tabelle 14 Zeile 8 min. elektrische Leistung der KWK-Anlage
		private		float												m_feta_el_CHP_Pint_lower_BOL;					// DIN V 18599-9:2016-10	fel,BHKW,min,BOL	Tabelle 14 Zeile 9 min. Wirkungsgrad für die elektrische Energie der KWK-Anlage
		private		float												m_fd_CHP;	// DIN V 18599-9:2016-10	d, BHKW 	Tabelle 14 Zeile 10 Maschinelle Halbwertszeit in h
		private		float												m_fTheta_Grenz;	// DIN V 18599-9:2016-10	q, Grenz 	Tabelle 14 Zeile 11 raumluftseitige Grenztemperatur in °C
		private		float												m_fP_min;	// DIN V 18599-9:2016-10	Stromunter grenze
		private		float												m_feta_el_CHP;					// DIN V 18599-9:2016-10	feta WWKM BHKW Strom Neu bei Wechsel Betriebszustand
		private		float												m_feta_th_CHP;					// DIN V 18599-9:2016-10	feta WWKM BHKW WRM	Neu bei Wechsel Betriebszustand
		private		float												m_feta_w_th_CHP;					// DIN V 18599-9:2016-10	feta WWKM BHKW WRW	Neu bei Wechsel Betriebszustand
		private		float												m_fP_el_CHP;					// DIN V 18599-9:2016-10	Pel,BHKW Volllast	Neu bei Wechsel Betriebszustand
		private		float												m_fP_th_CHP_w;					// DIN V 18599-9:2016-10	Pw,th,BHKW 	NEU! nochmal verwendet für den WW-Mode
		private 	bool 												m_bFuelCellModulates;			// Is the CHP (Fuel cell) able to moduulate power down less than the minimum power = the minimum load is 0%, then the FC is able to be continously modulated?
		private 	bool 												m_bFuelCellModulatesWithUnknownEtas;
		private		float												m_fP_el_CHP_Pint_lower;					// DIN V 18599-9:2016-10	Pel
		/// <summary>
		/// Added in version 49936. Older files keep it at 0.
		/// </summary>
		private		float												m_fP_el_CHP_Pint_lower_design;					// used in iteration for design power (limit of the load line?)
		private		float												m_fP_w_th_CHP_Pint_lower; 				// e) pl= fP_w_th_CHP_Pint_lower, feta_w= feta_w_th_CHP_Pint_lower, feta_el= feta_el_CHP_Pint_lower
		private		float												m_fP_star_th_CHP;					// Qdot,K,Theta	=Pw
		private		float												m_feta_w_CHP_Pint_lower;					// feta,K,Theta,th
		private		float												m_feta_el_CHP_Pint_lower;					// feta,K,Theta,el
		private		float												m_fP_min_design;					// Pel
		private		float												m_fChi_mod_op;					// Pel
		private		float												m_fP_w_outg;					// Qdot,K
		private		float												m_fP_el_CHP_Pint_op;					// Pel,K
		private		float												m_feta_th_CHP_m;					// feta,th,K
		private		float												m_fP_th_CHP_m;
		private		float												m_fW_f_CHP_a;					// Wf,K,8760

		
	// ==========================================================================================
		#region public methods (13)


		/// <summary>
		/// Clone method
		/// </summary>
		/// <returns></returns>
		public override P0BaseClass CloneLeaf() 
		{
			// Builds a deep copy through the copy constructor, so the monthly series are new
			// instances and are not shared with the source.
			return new P9CombinedHeatPowerGeneration(this);
		}   // CloneLeaf()


		// --------------------------------------------------------
		/// <summary>
		/// Cloning method for interface ICloneble at DIN18599Component level
		/// Ruft die "richtige" Clone-Methode für eine Klasse auf; hier
		/// nur eine CastingClone-Methode.
		/// </summary>
		/// <returns></returns>
		public object Clone()
		{   
			// Returns the same deep copy as CloneThis, typed as object for ICloneable.
			return this.CloneThis();

		}   // Clone()


		// --------------------------------------------------------
		/// <summary>
		/// Cloning objects, called by Clone
		/// </summary>
		public P9CombinedHeatPowerGeneration CloneThis()
		{
			return new P9CombinedHeatPowerGeneration(this);
		}	

		#endregion ===================================================

	// ==========================================================================================
		#region constructors (3+1)


		// ----------------------------------------------------------------------
		/// <summary>
		/// Copy constructor
		/// </summary>
		/// <param name="pExistingObject"></param>
		public P9CombinedHeatPowerGeneration(P9CombinedHeatPowerGeneration pExistingObject) : base((P58HeatGeneratorComponent)pExistingObject) 
		{
			// A null source is passed to the base constructor first. After that the fields keep
			// their initialiser values, and none are copied.
			if(pExistingObject == null)
			{
				return;
			}

			// Note: private -> m_, attributes -> f, others -> var_
			m_bAccountElectricalEnergyCHPInP1								= pExistingObject.m_bAccountElectricalEnergyCHPInP1;
			m_bbeta_Standard												= pExistingObject.m_bbeta_Standard;
			m_fbeta															= pExistingObject.m_fbeta;
			m_bC_Standard													= pExistingObject.m_bC_Standard;
			m_fC															= pExistingObject.m_fC;
			m_bCapacityInsteadOfUtilisationLevel							= pExistingObject.m_bCapacityInsteadOfUtilisationLevel;
			m_bCalculateLoadingLevelCHP										= pExistingObject.m_bCalculateLoadingLevelCHP;
			m_feta_CHP														= pExistingObject.m_feta_CHP;
			m_fQ_h_f_CHP_a													= pExistingObject.m_fQ_h_f_CHP_a;

			m_bConsiderNetworkToTransferStation								= pExistingObject.m_bConsiderNetworkToTransferStation;
			m_feta_HN														= pExistingObject.m_feta_HN;
			m_feta_HN_design												= pExistingObject.m_feta_HN_design;
			m_fQ_Netz_a														= pExistingObject.m_fQ_Netz_a;

			m_fQ_h_outg_HP_a												= pExistingObject.m_fQ_h_outg_HP_a;
			m_fQ_h_outg_CHP_a												= pExistingObject.m_fQ_h_outg_CHP_a;
			m_fE_CHP_a														= pExistingObject.m_fE_CHP_a;
			m_fQ_h_f_a														= pExistingObject.m_fQ_h_f_a;
			m_fQ_f_Bonus_a													= pExistingObject.m_fQ_f_Bonus_a;

			// These monthly objects are copied without a null check, so the source must hold
			// non-null m_fQ_h_f, m_fQ_f_Bonus, m_fQ_h_outg_CHP and m_fQ_h_outg_HP.
			m_fQ_h_f														= new P0GeneralModel.P0MonthlyValue(pExistingObject.m_fQ_h_f);
			// The DHW and prod series may be null in the source, so null is carried over as null
			// and is not replaced by an empty monthly value.
			m_fQ_w_f														= ((pExistingObject.m_fQ_w_f != null) ? new P0GeneralModel.P0MonthlyValue(pExistingObject.m_fQ_w_f) : null);
			m_fQ_f_Bonus													= new P0GeneralModel.P0MonthlyValue(pExistingObject.m_fQ_f_Bonus);


			m_fQ_h_outg_CHP													= new P0GeneralModel.P0MonthlyValue(pExistingObject.m_fQ_h_outg_CHP);
			m_fQ_w_outg_CHP													= ((pExistingObject.m_fQ_w_outg_CHP != null) ? new P0GeneralModel.P0MonthlyValue(pExistingObject.m_fQ_w_outg_CHP) : null);
			m_fQ_h_outg_HP													= new P0GeneralModel.P0MonthlyValue(pExistingObject.m_fQ_h_outg_HP);
			m_fQ_w_outg_HP													= ((pExistingObject.m_fQ_w_outg_HP != null) ? new P0GeneralModel.P0MonthlyValue(pExistingObject.m_fQ_w_outg_HP) : null);
			m_bCombinedHeatingDHW											= pExistingObject.m_bCombinedHeatingDHW;

			m_enumCHPType													= pExistingObject.m_enumCHPType;
			m_ff_p															= pExistingObject.m_ff_p;
			m_fCO2															= pExistingObject.m_fCO2;
			m_Q_f_prod_CHP													= ((pExistingObject.m_Q_f_prod_CHP != null) ? new P0GeneralModel.P0MonthlyValue(pExistingObject.m_Q_f_prod_CHP) : null);
			m_fP_th_CHP														= pExistingObject.m_fP_th_CHP;
			m_fV_PS															= pExistingObject.m_fV_PS;
			m_feta_el														= pExistingObject.m_feta_el;
			m_t_Volllast_CHP_NZ												= ((pExistingObject.m_t_Volllast_CHP_NZ != null) ? new P0GeneralModel.P0MonthlyValue(pExistingObject.m_t_Volllast_CHP_NZ) : null);
			m_t_Volllast_CHP_NNZ											= ((pExistingObject.m_t_Volllast_CHP_NNZ != null) ? new P0GeneralModel.P0MonthlyValue(pExistingObject.m_t_Volllast_CHP_NNZ) : null);
			m_feta_el_CHP_BOL												= pExistingObject.m_feta_el_CHP_BOL;
			m_feta_CHP_BOL													= pExistingObject.m_feta_CHP_BOL;
			m_fP_el_CHP_BOL													= pExistingObject.m_fP_el_CHP_BOL;
			m_fP_w_th_CHP_BOL												= pExistingObject.m_fP_w_th_CHP_BOL;
			m_fW_f_CHP														= pExistingObject.m_fW_f_CHP;
			m_fP_w_th_CHP_Pint_lower_BOL									= pExistingObject.m_fP_w_th_CHP_Pint_lower_BOL;
			m_feta_w_th_CHP_Pint_lower_BOL									= pExistingObject.m_feta_w_th_CHP_Pint_lower_BOL;
			m_fP_el_CHP_Pint_lower_BOL										= pExistingObject.m_fP_el_CHP_Pint_lower_BOL;
			m_feta_el_CHP_Pint_lower_BOL									= pExistingObject.m_feta_el_CHP_Pint_lower_BOL;
			m_fd_CHP														= pExistingObject.m_fd_CHP;
			m_fTheta_Grenz													= pExistingObject.m_fTheta_Grenz;
			m_fP_min														= pExistingObject.m_fP_min;
			m_feta_el_CHP													= pExistingObject.m_feta_el_CHP;
			m_feta_th_CHP													= pExistingObject.m_feta_th_CHP;
			m_feta_w_th_CHP													= pExistingObject.m_feta_w_th_CHP;
			m_fP_el_CHP														= pExistingObject.m_fP_el_CHP;
			m_fP_th_CHP_w													= pExistingObject.m_fP_th_CHP_w;
			m_bFuelCellModulates											= pExistingObject.m_bFuelCellModulates;
			m_bFuelCellModulatesWithUnknownEtas								= pExistingObject.m_bFuelCellModulatesWithUnknownEtas;
			m_fP_el_CHP_Pint_lower											= pExistingObject.m_fP_el_CHP_Pint_lower;
			m_fP_w_th_CHP_Pint_lower										= pExistingObject.m_fP_w_th_CHP_Pint_lower;
			m_fP_star_th_CHP												= pExistingObject.m_fP_star_th_CHP;
			m_feta_w_CHP_Pint_lower											= pExistingObject.m_feta_w_CHP_Pint_lower;
			m_feta_el_CHP_Pint_lower										= pExistingObject.m_feta_el_CHP_Pint_lower;
			m_fP_min_design													= pExistingObject.m_fP_min_design;
			m_fChi_mod_op													= pExistingObject.m_fChi_mod_op;
			m_fP_w_outg														= pExistingObject.m_fP_w_outg;
			m_fP_el_CHP_Pint_op												= pExistingObject.m_fP_el_CHP_Pint_op;
			m_feta_th_CHP_m													= pExistingObject.m_feta_th_CHP_m;
			m_fP_th_CHP_m													= pExistingObject.m_fP_th_CHP_m;
			m_fW_f_CHP_a													= pExistingObject.m_fW_f_CHP_a;
			m_fP_el_CHP_Pint_lower_design									= pExistingObject.m_fP_el_CHP_Pint_lower_design;
		}   // P9CombinedHeatPowerGeneration()


		// -----------------------------------------------------------------------
		/// <summary>
		/// Standard constructor
		/// </summary>
		public P9CombinedHeatPowerGeneration()
		{
		}	//	P9CombinedHeatPowerGeneration()


		// -----------------------------------------------------------------------
		/// <summary>
		/// Destructor
		/// </summary>
		~P9CombinedHeatPowerGeneration() {}


		// ------------------------------------------------------------------
		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="strThisID"></param>
		/// <param name="strThisName"></param>
		/// <param name="p_refBuilding"></param>
		internal	P9CombinedHeatPowerGeneration(string										strThisID, 
												  string										strThisName, 
												  P0GeneralModel.DIN18599Building	p_refBuilding)
		{
			// Used when the building adds a CHP unit. The ID and name are set before the ambient
			// temperature is created, because it is built with strObjectID.
			m_strObjectID		= strThisID;
			m_strName		= strThisName;
			// 6 is the generation type code for this component within P58HeatGeneratorComponent.
			enumGenerationType	= 6;
			SetBuilding(p_refBuilding);
			// The building reference must be set before InitialiseValues and the ambient
			// temperature, since that is built from m_Building.
			InitialiseValues();

			// false is passed as given; its meaning belongs to P0AmbientTemperature.
			m_AmbientTemperature = new P0GeneralModel.P0AmbientTemperature(m_Building, 
															  strObjectID, 
															  false);
		}	// P9CombinedHeatPowerGeneration()

		/// <summary>
		/// Clears only the object link. strLinkedDHWUnitID is left as it is, and nothing happens
		/// when the ID is null or empty.
		/// </summary>
		internal void	UnlinkDHWUnit()
		{
			if(strLinkedDHWUnitID != null && strLinkedDHWUnitID != "")
			{
				if(LinkedDHWUnit != null)
				{
					LinkedDHWUnit = null;
				}
			}
		}   // UnlinkDHWUnit()


		// ----------------------------------------------------------------------
		/// <summary>
		/// Setzt alle internen NICHT auf "0" (dynamisch berechnete Größen)
		/// </summary>
		private void InitialiseValues()
		{
			// Base defaults are applied first, and the CHP-specific start values below then
			// override them.
			SetDefaults();

			m_bAccountElectricalEnergyCHPInP1	= false;
			m_bCapacityInsteadOfUtilisationLevel= false;
			// Default utilisation level for a new unit is 0.7, a ratio between 0 and 1.
			m_feta_CHP							= (float)0.7;
			m_fQ_h_f_CHP_a						= (float)0;
			m_bConsiderNetworkToTransferStation	= false;


		}	//	InitialiseValues()


		#endregion ========================================================


	//---------------------------------------------------
	// Resetting and adding to yearly values
	//---------------------------------------------------

		#region Resetting and adding to yearly values (3)


		// ------------------------------------------------------------------
		/// <summary>
		/// Resets internal variables (not the defaults...)
		/// </summary>
		public void		Reset()
		{
			// Clears the results before a new calculation run. Input values such as efficiencies
			// and powers are kept.
			base.Reset();

			// feta_HN is zeroed here even though its field default is 1, so the calculation must
			// set it again before it is used.
			m_feta_HN						= (float)0;
			m_fQ_h_outg_HP_a				= (float)0;
			m_fQ_h_outg_CHP_a				= (float)0;
			m_fE_CHP_a						= (float)0;
			m_fQ_h_f_a						=(float)0;
			m_fQ_f_Bonus_a					= (float)0;

			m_fQ_h_f.Reset();
			// Every monthly value reset here must be non-null. m_fQ_w_f, m_fQ_w_outg_CHP,
			// m_fQ_w_outg_HP and m_Q_f_prod_CHP can be null after a copy or after loading.
			m_fQ_w_f.Reset();
			m_fQ_f_Bonus.Reset();
		

			m_fQ_h_outg_CHP.Reset();
			m_fQ_w_outg_CHP.Reset();
			m_fQ_h_outg_HP.Reset();
			m_fQ_w_outg_HP.Reset();

			// The combined heating and DHW flag counts as a result, so it is cleared on every
			// reset.
			m_bCombinedHeatingDHW			= false;
	
			m_Q_f_prod_CHP.Reset();

			m_t_Volllast_CHP_NZ.Reset();

			m_t_Volllast_CHP_NNZ.Reset();

		}	//	Reset()


		// ----------------------------------------------------------------------
		/// <summary>
		/// Adds up yearly values
		/// </summary>
		public void		AddUp()
		{
			// The yearly sums are built from the monthly values, so this must run after all twelve
			// months have been filled. The scalar _a fields are not summed here.
			base.AddUp();

			m_fQ_h_f.AddUp();
			// These series must be non-null, as in Reset.
			m_fQ_w_f.AddUp();
			m_fQ_h_outg_CHP.AddUp();
			m_fQ_w_outg_CHP.AddUp();

			m_fQ_h_outg_HP.AddUp();
			m_fQ_w_outg_HP.AddUp();

			m_Q_f_prod_CHP.AddUp();
			// The yearly bonus sum lives inside m_fQ_f_Bonus. The scalar m_fQ_f_Bonus_a is not
			// updated by AddUp.
			m_fQ_f_Bonus.AddUp();

			m_t_Volllast_CHP_NZ.AddUp();

			m_t_Volllast_CHP_NNZ.AddUp();
		}	//	AddUp()


		#endregion ========================================================


	//---------------------------------------------------
	// Properties
	//---------------------------------------------------

		///<summary>
		///if this feature is set to true, the electical generation by the CHP unit is regarded as production in P1
		///</summary>
		public bool bAccountElectricalEnergyCHPInP1
		{
			get{   return m_bAccountElectricalEnergyCHPInP1;	}
			set{   m_bAccountElectricalEnergyCHPInP1=value;		}
		}	// bAccountElectricalEnergyCHPInP1

		///<summary>
		///if this feature is set to true, the standard that is used to calculate the CHP system conforms with DIN V18599 2016-10
		///</summary>
		public bool bbeta_Standard
		{
			get{   return m_bbeta_Standard;	}
			set{   m_bbeta_Standard=value;		}
		}

		///<summary>
		///electrical leistung des CHP aggregates	[W]
		///</summary>
		public float fbeta
		{
			get{   return m_fbeta;	}
			set{   m_fbeta=value;		}
		}	// fbeta


		///<summary>
		///only used with bbeta_Standard==false; if this feature is set to true, the standard that is used to calculate the CHP system conforms with DIN V18599 2016-10
		///</summary>
		public bool bC_Standard
		{
			get{   return m_bC_Standard;	}
			set{   m_bC_Standard=value;		}
		}

		///<summary>
		///only used with bC_Standard==false and old standard DIN V 18599:2011-12; strömkennzahl
		///</summary>
		public float fC
		{
			get{   return m_fC;	}
			set{   m_fC=value;		}
		}	// fC

		///<summary>
		///either the capacity (false) or the utilisation level (true) of the CHP is known as combustret capacity
		///</summary>
		public bool bCalculateLoadingLevelCHP
		{
			get{   return	m_bCalculateLoadingLevelCHP;		}
			set{	m_bCalculateLoadingLevelCHP	= value;		}
		}	// bCalculateLoadingLevelCHP

		///<summary>
		///either the capacity (false) or the utilisation level (true) of the CHP is known as combustret capacity
		///</summary>
		public bool bCapacityInsteadOfUtilisationLevel
		{
			get{   return	m_bCapacityInsteadOfUtilisationLevel;		}
			set{	m_bCapacityInsteadOfUtilisationLevel	= value;		}
		}	// bCapacityInsteadOfUtilisationLevel

		///<summary>
		///Utilisation level of CHP aggregate;
		///</summary>
		public float	feta_CHP
		{
			get{   return	m_feta_CHP;		}
			set{	m_feta_CHP		= value;			}
		}	// feta_CHP

		///<summary>
		///combustret capacity in kW; mode?
		///</summary>
		public float fQ_h_f_CHP_a
		{
			get{   return m_fQ_h_f_CHP_a;	}
			set{   m_fQ_h_f_CHP_a=value;		}
		}	// fQ_h_f_CHP_a

		///<summary>
		///Consider the network to the transfer station
		///</summary>
		public bool bConsiderNetworkToTransferStation
		{
			get{   return	m_bConsiderNetworkToTransferStation;		}
			set{	m_bConsiderNetworkToTransferStation	= value;		}
		}	// bConsiderNetworkToTransferStation

		///<summary>
		///Heat exchange efficiency; default: 1
		///</summary>
		public float feta_HN
		{
			get{   return m_feta_HN;	}
			set{   m_feta_HN=value;		}
		}	// feta_HN

		///<summary>
		///Heat exchange efficiency; may be different from base DIN 18599-5
		///</summary>
		public float feta_HN_design
		{
			get{   return m_feta_HN_design;	}
			set{   m_feta_HN_design=value;		}
		}	// feta_HN_design

		///<summary>
		///Heating energy demand for network losses	[Wh/a]
		///</summary>
		public float fQ_Netz_a
		{
			get{   return m_fQ_Netz_a;	}
			set{   m_fQ_Netz_a=value;		}
		}	// fQ_Netz_a

		///<summary>
		///Heat output from heat pump	[Wh/a]
		///</summary>
		public float fQ_h_outg_HP_a
		{
			get{   return m_fQ_h_outg_HP_a;	}
			set{   m_fQ_h_outg_HP_a=value;		}
		}	// fQ_h_outg_HP_a

		///<summary>
		///Heat output from combined heat power (CHP)	[Wh/a]
		///</summary>
		public float fQ_h_outg_CHP_a
		{
			get{   return m_fQ_h_outg_CHP_a;	}
			set{   m_fQ_h_outg_CHP_a=value;		}
		}	// fQ_h_outg_CHP_a

		///<summary>
		///Electricity production from combined heat power (CHP)	[Wh/a]
		///</summary>
		public float fE_CHP_a
		{
			get{   return m_fE_CHP_a;	}
			set{   m_fE_CHP_a=value;		}
		}	// fE_CHP_a

		///<summary>
		///Bonus for combined heat power (CHP) [Wh/a]
		///</summary>
		public float fQ_f_Bonus_a
		{
			get{   return m_fQ_f_Bonus_a;	}
			set{   m_fQ_f_Bonus_a=value;		}
		}	// fQ_f_Bonus_a

		///<summary>
		///Need for heat energy by CHP meeting heat demand for combined heat and power system [Wh/a]
		///</summary>
		public float fQ_h_f_a
		{
			get{   return m_fQ_h_f_a;	}
			set{   m_fQ_h_f_a=value;		}
		}	// fQ_h_f_a

		///<summary>
		///Need for heat energy for heating
		///</summary>
		public P0GeneralModel.P0MonthlyValue fQ_h_f
		{
			get{   return m_fQ_h_f;	}
			set{   m_fQ_h_f=value;		}
		}	// fQ_h_f

		///<summary>
		///Need for heat energy for domestic suppy hot water
		///</summary>
		public P0GeneralModel.P0MonthlyValue fQ_w_f
		{
			get{   return m_fQ_w_f;	}
			set{   m_fQ_w_f=value;		}
		}	// fQ_w_f


		///<summary>
		///Bonus for combined heat power (CHP)
		///</summary>
		public P0GeneralModel.P0MonthlyValue fQ_f_Bonus
		{
			get{   return m_fQ_f_Bonus;	}
			set{   m_fQ_f_Bonus=value;		}
		}	// fQ_f_Bonus

		///<summary>
		///Heat output from combined heat power (CHP)
		///</summary>
		public P0GeneralModel.P0MonthlyValue fQ_h_outg_CHP
		{
			get{   return m_fQ_h_outg_CHP;	}
			set{   m_fQ_h_outg_CHP=value;		}
		}	// fQ_h_outg_CHP

		///<summary>
		///NEW heat output from combined heat power (for dhw) (CHP)
		///</summary>
		public P0GeneralModel.P0MonthlyValue fQ_w_outg_CHP
		{
			get{   return m_fQ_w_outg_CHP;	}
			set{   m_fQ_w_outg_CHP=value;		}
		}	// fQ_w_outg_CHP

		///<summary>
		///Heat output from heat pump
		///</summary>
		public P0GeneralModel.P0MonthlyValue fQ_h_outg_HP
		{
			get{   return m_fQ_h_outg_HP;	}
			set{   m_fQ_h_outg_HP=value;		}
		}	// fQ_h_outg_HP

		///<summary>
		///Heat pump's heating energy for domestic hot water
		///</summary>
		public P0GeneralModel.P0MonthlyValue fQ_w_outg_HP
		{
			get{   return m_fQ_w_outg_HP;	}
			set{   m_fQ_w_outg_HP=value;		}
		}	// fQ_w_outg_HP

		///<summary>
		///Combined heating w/hot water preparation
		///</summary>
		public bool bCombinedHeatingDHW
		{
			get{   return m_bCombinedHeatingDHW;	}
			set{   m_bCombinedHeatingDHW=value;		}
		}	// bCombinedHeatingDHW


		///<summary>
		///Type of CHP aggregate selected from list
		///</summary>
		public short enumCHPType
		{
			get{   return	m_enumCHPType;		}
			set{	m_enumCHPType	= value;	}
		}	// enumCHPType

		///<summary>
		///Ratio of electric power to total (heat and electric) power production	[-]
		///</summary>
		public float ff_p
		{
			get{   return	m_ff_p;		}
			set{	m_ff_p	= value;	}
		}	// ff_p

		///<summary>
		///Ratio of CO2 emissions
		///</summary>
		public float fCO2
		{
			get{   return	m_fCO2;		}
			set{	m_fCO2	= value;	}
		}	// fCO2

		///<summary>
		///Fuel energy demand for electric power production
		///</summary>
		public P0GeneralModel.P0MonthlyValue Q_f_prod_CHP
		{
			get{   return m_Q_f_prod_CHP;	}
			set{   m_Q_f_prod_CHP=value;		}
		}	// Q_f_prod_CHP

		///<summary>
		///Thermal power production	[W]
		///</summary>
		public float fP_th_CHP
		{
			get{   return	m_fP_th_CHP;		}
			set{	m_fP_th_CHP	= value;		}
		}	// fP_th_CHP

		///<summary>
		///Buffer volume	[m&#179;]
		///</summary>
		public float fV_PS
		{
			get{   return	m_fV_PS;		}
			set{	m_fV_PS	= value;		}
		}	// fV_PS

		///<summary>
		///Power electricitity production	[W]
		///</summary>
		public float feta_el
		{
			get{   return	m_feta_el;		}
			set{	m_feta_el	= value;		}
		}	// feta_el

		///<summary>
		///Operating time (monthly mean full load hours of CHP
		///</summary>
		public P0GeneralModel.P0MonthlyValue t_Volllast_CHP_NZ
		{
			get{   return m_t_Volllast_CHP_NZ;	}
			set{   m_t_Volllast_CHP_NZ=value;		}
		}	// t_Volllast_CHP_NZ

		///<summary>
		///Operating time (monthly mean full load hours of CHP
		///</summary>
		public P0GeneralModel.P0MonthlyValue t_Volllast_CHP_NNZ
		{
			get{   return m_t_Volllast_CHP_NNZ;	}
			set{   m_t_Volllast_CHP_NNZ=value;		}
		}	// t_Volllast_CHP_NNZ



		///<summary>
		///DIN V 18599-9:2016-10	fel BHKW,BOL Volllastwirkungsgrad für die elektrische Energie der KWK-Anlage
		///</summary>
		public float feta_el_CHP_BOL
		{
			get{   return	m_feta_el_CHP_BOL;		}
			set{	m_feta_el_CHP_BOL	= value;		}
		}	// feta_el_CHP_BOL

		///<summary>
		///DIN V 18599-9:2016-10	feta BHKW,BOL Volllastwirkungsgrad für die thermische Energie der KWK-Anlage
		///</summary>
		public float feta_CHP_BOL
		{
			get{   return	m_feta_CHP_BOL;		}
			set{	m_feta_CHP_BOL	= value;		}
		}	// feta_CHP_BOL

		///<summary>
		///DIN V 18599-9:2016-10	Pel,BHKW,BOL Volllast elektrische Leistung der KWK-Anlage
		///</summary>
		public float fP_el_CHP_BOL
		{
			get{   return	m_fP_el_CHP_BOL;		}
			set{	m_fP_el_CHP_BOL	= value;		}
		}	// fP_el_CHP_BOL

		///<summary>
		///DIN V 18599-9:2016-10	Pw,th,BHKW,BOL Volllast thermische Leistung der KWK-Anlage
		///</summary>
		public float fP_w_th_CHP_BOL
		{
			get{   return	m_fP_w_th_CHP_BOL;		}
			set{	m_fP_w_th_CHP_BOL	= value;		}
		}	// fP_w_th_CHP_BOL

		///<summary>
		///DIN V 18599-9:2016-10	Wf,BHKW,aux Gesamtaufwand Hilfsstrom-Nenndaten inkl gezapftem Normstrom
		///</summary>
		public float fW_f_CHP
		{
			get{   return	m_fW_f_CHP;		}
			set{	m_fW_f_CHP	= value;		}
		}	// fW_f_CHP


		///<summary>
		///DIN V 18599-9:2016-10	Pw,th,BHKW,min,BOL min. thermische Leistung der KWK-Anlage
		///</summary>
		public float fP_w_th_CHP_Pint_lower_BOL
		{
			get{   return	m_fP_w_th_CHP_Pint_lower_BOL;		}
			set{	m_fP_w_th_CHP_Pint_lower_BOL	= value;		}
		}	// fP_w_th_CHP_Pint_lower_BOL


		///<summary>
		///DIN V 18599-9:2016-10	feta,w,th,BHKW,min,BOL min. Wirkungsgrad für die thermische Energie der KWK-Anlage
		///</summary>
		public float feta_w_th_CHP_Pint_lower_BOL
		{
			get{   return	m_feta_w_th_CHP_Pint_lower_BOL;		}
			set{	m_feta_w_th_CHP_Pint_lower_BOL	= value;	}
		}	// feta_w_th_CHP_Pint_lower_BOL


		///<summary>
		///DIN V 18599-9:2016-10	Pel,BHKW,min,BOL min. elektrische Leistung der KWK-Anlage
		///</summary>
		public float fP_el_CHP_Pint_lower_BOL
		{
			get{   return	m_fP_el_CHP_Pint_lower_BOL;		}
			set{	m_fP_el_CHP_Pint_lower_BOL	= value;	}
		}	// fP_el_CHP_Pint_lower_BOL

		///<summary>
		///DIN V 18599-9:2016-10	feta,min min. Wirkungsgrad für die elektrische Energie der KWK-Anlage
		///</summary>
		public float feta_el_CHP_Pint_lower_BOL
		{
			get{   return	m_feta_el_CHP_Pint_lower_BOL;		}
			set{	m_feta_el_CHP_Pint_lower_BOL	= value;	}
		}	// feta_el_CHP_Pint_lower_BOL

		///<summary>
		///DIN V 18599-9:2016-10	dBHKW, maschinelle Halbwertszeit
		///</summary>
		public float fd_CHP
		{
			get{   return	m_fd_CHP;		}
			set{	m_fd_CHP	= value;	}
		}	// fd_CHP


		///<summary>
		///DIN V 18599-9:2016-10	Qdot, D_Grenz, raumluftseitige Grenztemperatur
		///</summary>
		public float fTheta_Grenz
		{
			get{   return	m_fTheta_Grenz;		}
			set{	m_fTheta_Grenz	= value;	}
		}	// fTheta_Grenz

		///<summary>
		///DIN V 18599-9:2016-10	 Mindeststromleistung
		///</summary>
		public float fP_min
		{
			get{   return	m_fP_min;		}
			set{	m_fP_min	= value;	}
		}	// fP_min

		///<summary>
		///DIN V 18599-9:2016-10	 electr. efficiency
		///</summary>
		public float feta_el_CHP
		{
			get{   return	m_feta_el_CHP;		}
			set{	m_feta_el_CHP	= value;	}
		}	// feta_el_CHP
		///<summary>
		///DIN V 18599-9:2016-10	 thermal efficiency
		///</summary>
		public float feta_th_CHP
		{
			get{   return	m_feta_th_CHP;		}
			set{	m_feta_th_CHP	= value;	}
		}	// feta_th_CHP
		///<summary>
		///DIN V 18599-9:2016-10	 hot water supply efficiency
		///</summary>
		public float feta_w_th_CHP
		{
			get{   return	m_feta_w_th_CHP;		}
			set{	m_feta_w_th_CHP	= value;	}
		}	// feta_w_th_CHP
		///<summary>
		///DIN V 18599-9:2016-10	 el. motor Leistung 
		///</summary>
		public float fP_el_CHP
		{
			get{   return	m_fP_el_CHP;		}
			set{	m_fP_el_CHP	= value;	}
		}	// fP_el_CHP
		///<summary>
		///DIN V 18599-9:2016-10	 thermisch nutzbare Leistung in W 
		///</summary>
		public float fP_th_CHP_w
		{
			get{   return	m_fP_th_CHP_w;		}
			set{	m_fP_th_CHP_w	= value;	}
		}	// fP_th_CHP_w

		///<summary>
		///	true, if the fuel cell produces the power on demand when the elect- or heat load demand is available or false otherwise need to switch of due to unsufficient power?
		///</summary>
		public bool bFuelCellModulates
		{
			get{   return	m_bFuelCellModulates;		}
			set{	m_bFuelCellModulates	= value;	}
		}	// bFuelCellModulates

		///<summary>
		///only used if bFuelCellModulates==true, then: if all the efficiencys and powers at minumum load of the fuel cell are unknown (two septate systems) and the efficiencys/percentage will be calculated using the heat and electric specific c-values
		///</summary>
		public bool bFuelCellModulatesWithUnknownEtas
		{
			get{   return	m_bFuelCellModulatesWithUnknownEtas;		}
			set{	m_bFuelCellModulatesWithUnknownEtas	= value;	}
		}	// bFuelCellModulatesWithUnknownEtas

		///<summary>
		///	DIN V 18599-9:2016-10	 el. motor Leistung , form (18),  (we used month values result here, nonsense..)
		///</summary>
		public float fP_el_CHP_Pint_lower
		{
			get{   return	m_fP_el_CHP_Pint_lower;		}
			set{	m_fP_el_CHP_Pint_lower	= value;	}
		}	// fP_el_CHP_Pint_lower

		///<summary>
		/// used in iteration for design power fP_el_CHP_Pint_lower
		///</summary>
		public float fP_el_CHP_Pint_lower_design
		{
			get{   return	m_fP_el_CHP_Pint_lower_design;		}
			set{	m_fP_el_CHP_Pint_lower_design	= value;	}
		}	// fP_el_CHP_Pint_lower_design

		///<summary>
		///	DIN V 18599-9:2016-10	thermisch nutzbare Leistung in W , form (19)
		///</summary>
		public float fP_w_th_CHP_Pint_lower
		{
			get{   return	m_fP_w_th_CHP_Pint_lower;		}
			set{	m_fP_w_th_CHP_Pint_lower	= value;	}
		}	// fP_w_th_CHP_Pint_lower

		///<summary>
		///	DIN V 18599-9:2016-10	  Qdot, K, Theta
		///</summary>
		public float fP_star_th_CHP
		{
			get{   return	m_fP_star_th_CHP;		}
			set{	m_fP_star_th_CHP	= value;	}
		}	// fP_star_th_CHP

		
		///<summary>
		///	DIN V 18599-9:2016-10	efficiency (thermal) at part load, feta_K,Theta, form (17)
		///</summary>
		public float feta_w_CHP_Pint_lower
		{
			get{   return	m_feta_w_CHP_Pint_lower;		}
			set{	m_feta_w_CHP_Pint_lower	= value;	}
		}	// feta_w_CHP_Pint_lower

		///<summary>
		///	DIN V 18599-9:2016-10	(electric) efficiency at part load, feta_K,Theta, form (17)
		///</summary>
		public float feta_el_CHP_Pint_lower
		{
			get{   return	m_feta_el_CHP_Pint_lower;		}
			set{	m_feta_el_CHP_Pint_lower	= value;	}
		}	// feta_el_CHP_Pint_lower

		///<summary>
		///power generator power output [design condition] form (13)
		///</summary>
		public float fP_min_design
		{
			get{   return	m_fP_min_design;		}
			set{	m_fP_min_design	= value;	}
		}	// fP_min_design


		///<summary>
		///boiler modukation grads, form (16)
		///</summary>
		public float fChi_mod_op
		{
			get{   return	m_fChi_mod_op;		}
			set{	m_fChi_mod_op	= value;	}
		}	// fChi_mod_op

		///<summary>
		///power generator energy output [operation condition]
		///</summary>
		public float fP_w_outg
		{
			get{   return	m_fP_w_outg;		}
			set{	m_fP_w_outg	= value;	}
		}	// fP_w_outg


		///<summary>
		///	DIN V 18599-9:2016-10	(electric) Power output at part load, form (17)
		///</summary>
		public float fP_el_CHP_Pint_op
		{
			get{   return	m_fP_el_CHP_Pint_op;		}
			set{	m_fP_el_CHP_Pint_op	= value;	}
		}	// fP_el_CHP_Pint_op

		///<summary>
		///	DIN V 18599-9:2016-10	efficiency, form (15)
		///</summary>
		public float feta_th_CHP_m
		{
			get{   return	m_feta_th_CHP_m;		}
			set{	m_feta_th_CHP_m	= value;	}
		}	// feta_th_CHP_m

		///<summary>
		///	DIN V 18599-9:2016-10	thermisch nutzbare Leistung in W , form (15)
		///</summary>
		public float fP_th_CHP_m
		{
			get{   return	m_fP_th_CHP_m;		}
			set{	m_fP_th_CHP_m	= value;	}
		}	// fP_th_CHP_m

		///<summary>
		///DIN V 18599-9:2016-10	Wf,K,8760 Gesamtaufwand Hilfsstrom-Jahresbetrieb inkl gezapftem Normstrom
		///</summary>
		public float fW_f_CHP_a
		{
			get{   return	m_fW_f_CHP_a;		}
			set{	m_fW_f_CHP_a	= value;	}
		}	// fW_f_CHP_a


	//=============================================================================
		#region Serialisation / Deserialisation
		// -------------------------------------------------------------
		/// <summary>
		/// Serialisation constructor
		/// </summary>
		protected P9CombinedHeatPowerGeneration(SerializationInfo info, StreamingContext context)	: base(info, context)
		{
			int		var_nSerializedVersionNumber	= 0;

			SerializationInfoEnumerator theEnu = info.GetEnumerator();
			while(theEnu.MoveNext())
			{
				// The version number is looked up by walking the entries because GetInt32 throws
				// when the key is absent. A file without the key keeps version 0 and is then read
				// through the oldest branch only.
				if(theEnu.Current.Name.Equals("m_SerVersionP9CombinedHeatPowerGeneration"))
				{
					var_nSerializedVersionNumber = info.GetInt32("m_SerVersionP9CombinedHeatPowerGeneration");
					break;
				}
			}


			m_bAccountElectricalEnergyCHPInP1								= info.GetBoolean("m_bAccountElectricalEnergyCHPInP1");
			m_bbeta_Standard												= info.GetBoolean("m_bbeta_Standard");
			m_fbeta															= info.GetSingle	("m_fbeta");
			m_bC_Standard													= info.GetBoolean("m_bC_Standard");
			m_fC															= info.GetSingle	("m_fC");
			m_bCapacityInsteadOfUtilisationLevel							= info.GetBoolean("m_bCapacityInsteadOfUtilisationLevel");

			m_feta_CHP														= info.GetSingle("m_feta_CHP");
			m_fQ_h_f_CHP_a													= info.GetSingle("m_fQ_h_f_CHP_a");

			m_bConsiderNetworkToTransferStation								= info.GetBoolean("m_bConsiderNetworkToTransferStation");
			m_feta_HN														= info.GetSingle("m_feta_HN");

			m_fQ_h_outg_HP_a												= info.GetSingle("m_fQ_h_outg_HP_a");
			m_fQ_h_outg_CHP_a												= info.GetSingle("m_fQ_h_outg_CHP_a");
			m_fE_CHP_a														= info.GetSingle("m_fE_CHP_a");
			m_fQ_h_f_a														= info.GetSingle("m_fQ_h_f_a");
			m_fQ_f_Bonus_a													= info.GetSingle("m_fQ_f_Bonus_a");

			// Files before 10901 store heating demand and bonus as plain float arrays under
			// "m_fQ_f" and "m_fQ_f_Bonus". Both arrays must hold at least 12 entries, or the loop
			// throws IndexOutOfRangeException. The monthly objects created by the field
			// initialisers receive the values.
			if(var_nSerializedVersionNumber < 10901)
			{
				float[] im_fQ_f		= (float[])info.GetValue("m_fQ_f",		typeof(float[]));
				float[] im_fQ_f_Bonus= (float[])info.GetValue("m_fQ_f_Bonus",typeof(float[]));			// NEU wird eingefügt

				for(short i=0;	i<12;	i++)
				{
					m_fQ_h_f[i]		= im_fQ_f[i];
					m_fQ_f_Bonus[i]	= im_fQ_f_Bonus[i];
				}
			}

			// From 20000 on, the monthly values are stored as whole P0MonthlyValue objects. They
			// replace the instances created by the field initialisers, so they must not be written
			// to before this point.
			if(var_nSerializedVersionNumber >= 20000)
			{
				m_fQ_h_f			= (P0MonthlyValue)(info.GetValue("m_fQ_h_f",		typeof(P0GeneralModel.P0MonthlyValue)));
				// m_fQ_w_f can come back null if it was saved null, which the copy constructor
				// allows. Reset and AddUp call it without a null check.
				m_fQ_w_f			= (P0MonthlyValue)(info.GetValue("m_fQ_w_f",		typeof(P0GeneralModel.P0MonthlyValue)));
				m_fQ_f_Bonus		= (P0MonthlyValue)(info.GetValue("m_fQ_f_Bonus",	typeof(P0GeneralModel.P0MonthlyValue)));
				m_fQ_h_outg_CHP		= (P0MonthlyValue)(info.GetValue("m_fQ_h_outg_CHP",	typeof(P0GeneralModel.P0MonthlyValue)));
				m_fQ_w_outg_CHP		= (P0MonthlyValue)(info.GetValue("m_fQ_w_outg_CHP",	typeof(P0GeneralModel.P0MonthlyValue)));
				m_bCombinedHeatingDHW= info.GetBoolean("m_bCombinedHeatingDHW");

				m_bCalculateLoadingLevelCHP	= info.GetBoolean("m_bCalculateLoadingLevelCHP");
			}

			// The version checks run in ascending order, and each one adds only the keys
			// introduced at that version. A new field needs a new version constant and a new block
			// here, guarded by ">=", placed after the others.
			if(var_nSerializedVersionNumber >= 30072)
			{
				m_enumCHPType 		= info.GetInt16("m_enumCHPType");
				m_ff_p              = info.GetSingle("m_ff_p");
				m_fP_th_CHP			= info.GetSingle("m_fP_th_CHP");
				m_fV_PS				= info.GetSingle("m_fV_PS");

				m_Q_f_prod_CHP		= (P0MonthlyValue)(info.GetValue("m_Q_f_prod_CHP",typeof(P0GeneralModel.P0MonthlyValue)));
			}


			// For files older than 40005, m_feta_HN_design keeps its initialiser value of -1 and
			// m_fQ_Netz_a stays 0.
			if(var_nSerializedVersionNumber >= 40005)
			{
				m_feta_HN_design	= info.GetSingle("m_feta_HN_design");
				m_fQ_Netz_a			= info.GetSingle("m_fQ_Netz_a");
			}

			if(var_nSerializedVersionNumber >= 40041)
			{
				m_fQ_h_outg_HP		= (P0MonthlyValue)(info.GetValue("m_fQ_h_outg_HP",	typeof(P0GeneralModel.P0MonthlyValue)));
				m_fQ_w_outg_HP		= (P0MonthlyValue)(info.GetValue("m_fQ_w_outg_HP",	typeof(P0GeneralModel.P0MonthlyValue)));
			}

			// Files older than 49933 keep m_feta_el at 0 and keep the empty monthly full-load-hour
			// objects from the field initialisers.
			if(var_nSerializedVersionNumber >= 49933)
			{
				m_feta_el		= info.GetSingle("m_feta_el");
				m_t_Volllast_CHP_NZ	= (P0MonthlyValue)(info.GetValue("m_t_Volllast_CHP_NZ",	typeof(P0GeneralModel.P0MonthlyValue)));
				m_t_Volllast_CHP_NNZ= (P0MonthlyValue)(info.GetValue("m_t_Volllast_CHP_NNZ",typeof(P0GeneralModel.P0MonthlyValue)));
			}

			// The whole 49934 group is read together. Note that the field comment lists 40112
			// again for the later fuel cell fields, but here they are read under 49934.
			if(var_nSerializedVersionNumber >= 49934)
			{
				m_feta_el_CHP_BOL	= info.GetSingle("m_feta_el_CHP_BOL");
				m_feta_CHP_BOL	= info.GetSingle("m_feta_CHP_BOL");
				m_fP_el_CHP_BOL	= info.GetSingle("m_fP_el_CHP_BOL");
				m_fP_w_th_CHP_BOL	= info.GetSingle("m_fP_w_th_CHP_BOL");
				m_fW_f_CHP			= info.GetSingle("m_fW_f_CHP");
				m_fP_w_th_CHP_Pint_lower_BOL	= info.GetSingle("m_fP_w_th_CHP_Pint_lower_BOL");
				m_feta_w_th_CHP_Pint_lower_BOL	= info.GetSingle("m_feta_w_th_CHP_Pint_lower_BOL");
				m_fP_el_CHP_Pint_lower_BOL	= info.GetSingle("m_fP_el_CHP_Pint_lower_BOL");
				m_feta_el_CHP_Pint_lower_BOL	= info.GetSingle("m_feta_el_CHP_Pint_lower_BOL");
				m_fd_CHP			= info.GetSingle("m_fd_CHP");
				m_fTheta_Grenz			= info.GetSingle("m_fTheta_Grenz");
				m_fP_min			= info.GetSingle("m_fP_min");
				m_feta_el_CHP			= info.GetSingle("m_feta_el_CHP");
				m_feta_th_CHP		= info.GetSingle("m_feta_th_CHP");
				m_feta_w_th_CHP	= info.GetSingle("m_feta_w_th_CHP");
				m_fP_el_CHP		= info.GetSingle("m_fP_el_CHP");
				m_fP_th_CHP_w	= info.GetSingle("m_fP_th_CHP_w");
				m_bFuelCellModulates	= info.GetBoolean("m_bFuelCellModulates");
				m_bFuelCellModulatesWithUnknownEtas	= info.GetBoolean("m_bFuelCellModulatesWithUnknownEtas");
				m_fP_el_CHP_Pint_lower	= info.GetSingle("m_fP_el_CHP_Pint_lower");
				m_fP_w_th_CHP_Pint_lower	= info.GetSingle("m_fP_w_th_CHP_Pint_lower");
				m_fP_star_th_CHP	= info.GetSingle("m_fP_star_th_CHP");
				m_feta_w_CHP_Pint_lower	= info.GetSingle("m_feta_w_CHP_Pint_lower");
				m_feta_el_CHP_Pint_lower	= info.GetSingle("m_feta_el_CHP_Pint_lower");
				m_fP_min_design	= info.GetSingle("m_fP_min_design");
				m_fChi_mod_op	= info.GetSingle("m_fChi_mod_op");
				m_fP_w_outg	= info.GetSingle("m_fP_w_outg");
				m_fP_el_CHP_Pint_op	= info.GetSingle("m_fP_el_CHP_Pint_op");
				m_feta_th_CHP_m	= info.GetSingle("m_feta_th_CHP_m");
				m_fP_th_CHP_m	= info.GetSingle("m_fP_th_CHP_m");
				m_fW_f_CHP_a	= info.GetSingle("m_fW_f_CHP_a");
			}

			if(var_nSerializedVersionNumber >= 49935)
			{
				m_fCO2			= info.GetSingle("m_fCO2");
			}

			if(var_nSerializedVersionNumber >= 49936)
			{
				m_fP_el_CHP_Pint_lower_design	= info.GetSingle("m_fP_el_CHP_Pint_lower_design");
			}


			// Files saved before 49937 still carry m_strLinkedDHWUnitID, so it is read only for
			// them. Newer files are written without that key, and reading it unconditionally would
			// throw SerializationException when the key is missing.
			if(var_nSerializedVersionNumber < 49937)
			{
				strLinkedDHWUnitID = info.GetString("m_strLinkedDHWUnitID");
			}

		}   // P9CombinedHeatPowerGeneration (deserialisation constructor)



		// -------------------------------------------------------------
		/// <summary>
		/// Serialisierungsfunktion; wird bei der Serialisierung von der
		/// Umgebungsfunktion aufgerufen.
		/// </summary>
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// The version is written before base.GetObjectData, and each class uses its own key
			// name, so base and derived versions cannot collide.
			info.AddValue("m_SerVersionP9CombinedHeatPowerGeneration", m_SerVersionP9CombinedHeatPowerGeneration);

			// The base class writes its own entries into the same SerializationInfo. Names added
			// here must not repeat any key the base uses, or AddValue throws
			// SerializationException.
			base.GetObjectData (info, context);

			info.AddValue("m_bAccountElectricalEnergyCHPInP1",	m_bAccountElectricalEnergyCHPInP1);
			info.AddValue("m_bbeta_Standard",					m_bbeta_Standard);
			info.AddValue("m_fbeta",							m_fbeta);
			info.AddValue("m_bC_Standard",						m_bC_Standard);
			info.AddValue("m_fC",								m_fC);
			info.AddValue("m_bCapacityInsteadOfUtilisationLevel", m_bCapacityInsteadOfUtilisationLevel);
			info.AddValue("m_bCalculateLoadingLevelCHP",		m_bCalculateLoadingLevelCHP);
			info.AddValue("m_feta_CHP",							m_feta_CHP);
			info.AddValue("m_fQ_h_f_CHP_a",						m_fQ_h_f_CHP_a);

			info.AddValue("m_bConsiderNetworkToTransferStation",	m_bConsiderNetworkToTransferStation);
			info.AddValue("m_feta_HN",								m_feta_HN);

			info.AddValue("m_fQ_h_outg_HP_a",					m_fQ_h_outg_HP_a);
			info.AddValue("m_fQ_h_outg_CHP_a",					m_fQ_h_outg_CHP_a);
			info.AddValue("m_fE_CHP_a",							m_fE_CHP_a);
			info.AddValue("m_fQ_h_f_a",							m_fQ_h_f_a);
			info.AddValue("m_fQ_f_Bonus_a",						m_fQ_f_Bonus_a);


			// Monthly values are stored as objects, not arrays, so they can only be read back
			// through the ">= 20000" branch. Every name written here must match the string read in
			// the deserialisation constructor exactly.
			info.AddValue("m_fQ_h_f",							m_fQ_h_f);
			info.AddValue("m_fQ_w_f",							m_fQ_w_f);
			info.AddValue("m_fQ_f_Bonus",						m_fQ_f_Bonus);

			info.AddValue("m_fQ_h_outg_CHP",					m_fQ_h_outg_CHP);
			info.AddValue("m_fQ_w_outg_CHP",					m_fQ_w_outg_CHP);
			info.AddValue("m_bCombinedHeatingDHW",				m_bCombinedHeatingDHW);

			info.AddValue("m_enumCHPType",						m_enumCHPType);
			info.AddValue("m_ff_p",								m_ff_p);
			info.AddValue("m_Q_f_prod_CHP",						m_Q_f_prod_CHP);
			info.AddValue("m_fP_th_CHP",						m_fP_th_CHP);
			info.AddValue("m_fV_PS",							m_fV_PS);

			info.AddValue("m_feta_HN_design",					m_feta_HN_design);
			info.AddValue("m_fQ_Netz_a",						m_fQ_Netz_a);

			info.AddValue("m_fQ_h_outg_HP",						m_fQ_h_outg_HP);
			info.AddValue("m_fQ_w_outg_HP",						m_fQ_w_outg_HP);

			info.AddValue("m_feta_el",								m_feta_el);
			info.AddValue("m_t_Volllast_CHP_NZ",				m_t_Volllast_CHP_NZ);
			info.AddValue("m_t_Volllast_CHP_NNZ",				m_t_Volllast_CHP_NNZ);

			info.AddValue("m_feta_el_CHP_BOL",					m_feta_el_CHP_BOL);
			info.AddValue("m_feta_CHP_BOL",					m_feta_CHP_BOL);
			info.AddValue("m_fP_el_CHP_BOL",					m_fP_el_CHP_BOL);
			info.AddValue("m_fP_w_th_CHP_BOL",					m_fP_w_th_CHP_BOL);
			info.AddValue("m_fW_f_CHP",					m_fW_f_CHP);
			info.AddValue("m_fP_w_th_CHP_Pint_lower_BOL",					m_fP_w_th_CHP_Pint_lower_BOL);
			info.AddValue("m_feta_w_th_CHP_Pint_lower_BOL",					m_feta_w_th_CHP_Pint_lower_BOL);
			info.AddValue("m_fP_el_CHP_Pint_lower_BOL",					m_fP_el_CHP_Pint_lower_BOL);
			info.AddValue("m_feta_el_CHP_Pint_lower_BOL",				m_feta_el_CHP_Pint_lower_BOL);
			info.AddValue("m_fd_CHP",					m_fd_CHP);
			info.AddValue("m_fTheta_Grenz",					m_fTheta_Grenz);
			info.AddValue("m_fP_min",					m_fP_min);
			info.AddValue("m_feta_el_CHP",					m_feta_el_CHP);
			info.AddValue("m_feta_th_CHP",					m_feta_th_CHP);
			info.AddValue("m_feta_w_th_CHP",					m_feta_w_th_CHP);
			info.AddValue("m_fP_el_CHP",					m_fP_el_CHP);
			info.AddValue("m_fP_th_CHP_w",					m_fP_th_CHP_w);
			info.AddValue("m_bFuelCellModulates",					m_bFuelCellModulates);
			info.AddValue("m_bFuelCellModulatesWithUnknownEtas",					m_bFuelCellModulatesWithUnknownEtas);
			info.AddValue("m_fP_el_CHP_Pint_lower",					m_fP_el_CHP_Pint_lower);
			info.AddValue("m_fP_w_th_CHP_Pint_lower",					m_fP_w_th_CHP_Pint_lower);
			info.AddValue("m_fP_star_th_CHP",					m_fP_star_th_CHP);
			info.AddValue("m_feta_w_CHP_Pint_lower",					m_feta_w_CHP_Pint_lower);
			info.AddValue("m_feta_el_CHP_Pint_lower",					m_feta_el_CHP_Pint_lower);
			info.AddValue("m_fP_min_design",					m_fP_min_design);
			info.AddValue("m_fChi_mod_op",					m_fChi_mod_op);
			info.AddValue("m_fP_w_outg",					m_fP_w_outg);
			info.AddValue("m_fP_el_CHP_Pint_op",					m_fP_el_CHP_Pint_op);
			info.AddValue("m_feta_th_CHP_m",					m_feta_th_CHP_m);
			info.AddValue("m_fP_th_CHP_m",					m_fP_th_CHP_m);
			info.AddValue("m_fW_f_CHP_a",					m_fW_f_CHP_a);

			info.AddValue("m_fCO2",								m_fCO2);

			// Written unconditionally, although the reader loads it only from 49936 on. The
			// current version constant must stay at or above every threshold used by the reader.
			info.AddValue("m_fP_el_CHP_Pint_lower_design",						m_fP_el_CHP_Pint_lower_design);
		}   // GetObjectData()

		
		#endregion  // =====================================================


	}	// class P9CombinedHeatPowerGeneration
	// =============================================================================
};
