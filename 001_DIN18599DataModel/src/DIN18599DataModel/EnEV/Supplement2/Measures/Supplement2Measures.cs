using System;
using System.Xml;
using System.Xml.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.EnEV.Supplement2.Measures
{
	[ClassInterface(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
	public abstract class Supplement2Measure
	{
		#region private memberfields:	m_enumTypeMeasure, paValue, m_strGeneratorID
		/// <summary>
		/// Type codes are set by the subclass constructors: 1 solar thermal, 2 CHP with biogas, 3
		/// CHP with other fuels, 4 biomass, 5 heat pump, 6 heat recovery, 7 renewable cooling, 8
		/// especially efficient system, 9 district heating/cooling, 10 photovoltaics. Most
		/// parameterless constructors leave it at 0. The public setter lets XML reading restore it.
		/// </summary>
		private short m_enumTypeMeasure = 0;
		/// <summary>
		/// The share is a fraction, not a percent, so 0.15 means 15 %. The constructors and fPA
		/// write it.
		/// </summary>
		protected float paValue = 0;
		private float m_fDG = 0;//Nachgeschaltete Generatoren
		private float m_fZeta_AV = 0;//Verteilungsverluste
		private float m_fRatioAbsorptionCooling = 0;//Absorption Kühlung
		private string m_strGeneratorID = "";
		private string m_strGeneratorName = "";
		private string m_strAdditionalInformation = "";
		#endregion
		#region public memberfunctions:	Supplement2Measure, fQ_outg_renewable_BEG	
		//optional
		public Supplement2Measure()
		{
		}
		/// <summary>
		/// Besonderheit EnEV09 bei EHZ-Berechnung, hier gebe ich den gesamten Ertrag zurück (fH#_gen)
		/// </summary>
		public virtual float fQ_outg_renewable_BEG
		{
			set { this.m_fQ_outg_renewable_BEG = value; }
			get { return this.m_fQ_outg_renewable_BEG; }
		}
		/// <summary>
		/// Only used where a subclass does not override the property. Every override below computes
		/// the value from its own outputs and ignores assignments.
		/// </summary>
		private float m_fQ_outg_renewable_BEG;
		//obligat
		public short enumTypeMeasure
		{
			set { this.m_enumTypeMeasure = value; }
			get { return this.m_enumTypeMeasure; }
		}
		/// <summary>
		/// This is written as an XML attribute and read back through the setter.
		/// </summary>
		[XmlAttribute]
		public virtual float fPA
		{
			set { this.paValue = value; }
			get { return this.paValue; }
		}

		public float fDG
		{
			set { this.m_fDG = value; }
			get { return this.m_fDG; }
		}
		public float fZeta_AV
		{
			set { this.m_fZeta_AV = value; }
			get { return this.m_fZeta_AV; }
		}
		public float fRatioAbsorptionCooling
		{
			set { this.m_fRatioAbsorptionCooling = value; }
			get { return this.m_fRatioAbsorptionCooling; }
		}
		public string strGeneratorID
		{
			set { this.m_strGeneratorID = value; }
			get { return this.m_strGeneratorID; }
		}
		public string strGeneratorName
		{
			set { this.m_strGeneratorName = value; }
			get { return this.m_strGeneratorName; }
		}
		public string strAdditionalInformation
		{
			set { this.m_strAdditionalInformation = value; }
			get { return this.m_strAdditionalInformation; }
		}
		#endregion
	}//public Supplement2Measure

	#region public Supplement2MeasureBiomassBoiler
	/// <summary>
	/// Biomass boiler, type 4. Default share is 15 % for existing and 50 % for new public
	/// buildings. The gas share is 25 % and 50 % respectively.
	/// </summary>
	[Serializable, ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
	public class Supplement2MeasureBiomassBoiler : Supplement2Measure
	{
		#region protected memberfields: m_fPA_gas, m_fQ_outg_Bio_Oel, m_fQ_outg_Bio_fest, m_fQ_outg_Bio_gas	
		private float m_fPA_gas;
		private float m_fQ_outg_Bio_Oel = 0; // Beheizung mit Biomasse, Umgebungsenergie Oel 
		private float m_fQ_outg_Bio_fest = 0; // Beheizung mit Biomasse, Umgebungsenergie festes Material
		private float m_fQ_outg_Bio_gas = 0; // Beheizung mit Biomasse, Umgebungsenergie Biogas gemischt
		private float m_fa_Bio;   // Anteil fossil erzeugter Wärme, Gleichung 4149 
		private float m_fDG_oel = 0;//Nachgeschaltete Generatoren durch Heizkessel mit Biomasse Oel
		private float m_fDG_fest = 0;//Nachgeschaltete Generatoren durch Heizkessel mit Biomasse fest
		private float m_fDG_gas = 0;//Nachgeschaltete Generatoren durch Heizkessel mit Biomasse Gas
		#endregion
		#region public memberfunctions: Supplement2MeasureBiomassBoiler, fQ_outg_renewable_BEG
		/// <summary>
		/// XML reading uses this constructor. It leaves the share and the gas share at 0; the share
		/// and the type code come back through their setters.
		/// </summary>
		public Supplement2MeasureBiomassBoiler()
		{
		}//public Supplement2MeasureBiomassBoiler()

		public Supplement2MeasureBiomassBoiler(bool bIsExistingPublicBuilding)
		{
			this.enumTypeMeasure = 4; // Biomasse 
			if (bIsExistingPublicBuilding == true)
			{
				this.paValue = (float)0.15; //15 % bei Bestand
				this.m_fPA_gas = 0.25F; //25 % bei Bestand, Gasanteil
			}
			else
			{
				this.paValue = (float)0.5; //50 % bei Neubau
				this.m_fPA_gas = 0.5F; //50 % bei Neubau, Gasanteil
			}
		}//public Supplement2MeasureBiomassBoiler(bool bIsExistingPublicBuilding)

		/////////////////////////
		//fQ_outg_renewable_BEG
		/// <summary>
		/// Gibt die residual Energiee zurück, die Biomasse kann ja noch erweitert werden z.B. noch Gas beinhalten
		/// </summary>
		public override float fQ_outg_renewable_BEG
		{
			set { }
			// Only solid and gas biomass count, not fQ_outg_Bio_Oel. For example, solid 1000, gas
			// 500 and oil 300 give 1500. Assignments are ignored.
			get { return this.fQ_outg_Bio_fest + this.fQ_outg_Bio_gas; }
		}
		#endregion
		#region public variables: fPA_gas, fQ_outg_Bio_Oel, fQ_outg_Bio_fest, fQ_outg_Bio_gas
		/// <summary>
		/// This property is read-only, so XmlSerializer does not write it. It holds only what the
		/// two-argument constructor set.
		/// </summary>
		public float fPA_gas
		{
			get
			{
				return this.m_fPA_gas;
			}
		}

		//Anteil von Outg in Wärme zurückewandeln, bspw zur Heizung
		public float fQ_outg_Bio_Oel
		{
			set
			{
				this.m_fQ_outg_Bio_Oel = value;
			}
			get { return this.m_fQ_outg_Bio_Oel; }
		}

		// Anteil von Outg in Wärme zurückewandeln, bspw zur Heizung
		public float fQ_outg_Bio_fest
		{
			set
			{
				this.m_fQ_outg_Bio_fest = value;
			}
			get { return this.m_fQ_outg_Bio_fest; }
		}

		// Anteil von Outg in Wärme zurückewandeln, bspw zur Heizung
		public float fQ_outg_Bio_gas
		{
			set
			{
				this.m_fQ_outg_Bio_gas = value;
			}
			get { return this.m_fQ_outg_Bio_gas; }
		}


		//Faktor fossil erzeugter Wärme
		public float fa_Bio
		{
			set { this.m_fa_Bio = value; }
			get { return this.m_fa_Bio; }
		}

		public float fDG_oel
		{
			set { this.m_fDG_oel = value; }
			get { return this.m_fDG_oel; }
		}
		public float fDG_fest
		{
			set { this.m_fDG_fest = value; }
			get { return this.m_fDG_fest; }
		}
		public float fDG_gas
		{
			set { this.m_fDG_gas = value; }
			get { return this.m_fDG_gas; }
		}
		#endregion
	}//public class Supplement2MeasureBiomassBoiler
	#endregion

	#region public Supplement2MeasureCoGenBiogas
	/// <summary>
	/// CHP with biogas, type 2. Default share is 25 % for existing and 30 % for new public
	/// buildings.
	/// </summary>
	[Serializable, ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
	public class Supplement2MeasureCoGenBiogas : Supplement2Measure
	{
		#region protected memberfields: m_fQ_outg_CHP, m_fQ_outg_HP, m_fQ_c_outg_Bio_gas, m_fQ_outg_Gas_KWK
		//initialize in the case that they will not be set 
		private float m_fQ_outg_CHP = 0;//Output energy CHP
		private float m_fQ_outg_HP = 0;//Output energy HP
		private float m_fQ_c_outg_Bio_gas = 0;
		private float m_fQ_outg_Gas_KWK = 0;
		//not initialized since it could have been set previously 
		private float m_fa_Bio;   // Anteil solar erzeugter Wärme, Gleichung 4149 
		#endregion
		#region public memberfunctions: Supplement2MeasureCoGenBiogas, fQ_outg_renewable_BEG
		/// <summary>
		/// Leaves the share and the type code at 0 for XML reading to restore.
		/// </summary>
		public Supplement2MeasureCoGenBiogas()
		{
		}//public Supplement2MeasureCoGenBiogas()

		public Supplement2MeasureCoGenBiogas(bool bIsExistingPublicBuilding)
		{
			this.enumTypeMeasure = 2; // KWK Biogas
			if (bIsExistingPublicBuilding == true)
			{
				this.paValue = (float)0.25; //25 % bei Bestand
			}
			else
			{
				this.paValue = (float)0.30; //30 % bei Neubau
			}
		}//Supplement2MeasureCoGenBiogas(bool bIsExistingPublicBuilding)
		/////////////////////////
		//fQ_outg_renewable_BEG
		/// <summary>
		/// Gibt die residual Energiee zurück, die Biomasse kann ja noch erweitert werden z.B. noch Gas beinhalten
		/// </summary>
		public override float fQ_outg_renewable_BEG
		{
			set { }
			// All four outputs count, including the heat pump part. For example, 100 + 200 + 50 +
			// 25 gives 375. Assignments are ignored.
			get { return this.fQ_c_outg_Bio_gas + this.fQ_outg_CHP + this.fQ_outg_Gas_KWK + this.fQ_outg_HP; }
		}
		#endregion
		#region public variables: fQ_outg_CHP, fQ_outg_HP, fQ_c_outg_Bio_gas, fa_Bio, fQ_outg_Gas_KWK
		//Anteil von Outg in Wärme zurückewandeln, bspw zur Heizung
		public float fQ_outg_CHP
		{
			set
			{
				this.m_fQ_outg_CHP = value;
			}
			get { return this.m_fQ_outg_CHP; }
		}
		//Anteil von Outg in Wärme zurückewandeln, bspw zur Heizung
		public float fQ_outg_HP
		{
			set
			{
				this.m_fQ_outg_HP = value;
			}
			get { return this.m_fQ_outg_HP; }
		}
		//Anteil von Outg in Wärme zurückewandeln, bspw zur Heizung
		public float fQ_c_outg_Bio_gas
		{
			set
			{
				this.m_fQ_c_outg_Bio_gas = value;
			}
			get { return this.m_fQ_c_outg_Bio_gas; }
		}
		//Faktor solar erzeugter Wärme
		public float fa_Bio
		{
			set { this.m_fa_Bio = value; }
			get { return this.m_fa_Bio; }
		}

		public float fQ_outg_Gas_KWK
		{
			set
			{
				this.m_fQ_outg_Gas_KWK = value;
			}
			get { return this.m_fQ_outg_Gas_KWK; }
		}

		#endregion
	}//public class Supplement2MeasureCoGenBiogas
	#endregion

	#region public Supplement2MeasureCoGenOther
	[Serializable, ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
	public class Supplement2MeasureCoGenOther : Supplement2Measure
	{
		#region protected memberfields				
		private float m_fQ_outg_GasKWK = 0;//Output energy GasKWK, alt fQ_outg_Gas
		private float m_fQ_outg_OilKWK = 0;//Output energy OilKWK, alt fQ_outg_Oel
		private float m_fQ_outg_SolidKWK = 0;//Output energy SolidKWK, alt fQ_outg_fest
		private float m_fa_Bio;


		#endregion
		#region public memberfunctions: Supplement2MeasureCoGenOther, fQ_outg_renewable_BEG
		public Supplement2MeasureCoGenOther(){}//public Supplement2MeasureCoGenOther()
		/// <summary>
		/// The share depends only on bIsFuelCell: 0.4 for a fuel cell, otherwise 0.5. This holds
		/// for both existing and new buildings. Type 3.
		/// </summary>
		public Supplement2MeasureCoGenOther(bool bIsExistingPublicBuilding, bool bIsFuelCell = false)
		{
			this.enumTypeMeasure = 3; // KWK weitere Brennstoffe 
			if (bIsExistingPublicBuilding == true)
			{
				if (bIsFuelCell == true)
					this.paValue = (float)0.4;//40 % bei Bestand
				else
					this.paValue = (float)0.5;// 50 % bei Bestand
			}
			else
			{
				if (bIsFuelCell == true)
					this.paValue = (float)0.4;//40 % bei Neubau
				else
					this.paValue = (float)0.5;// 50 % bei Neubau
			}
		}//Supplement2MeasureCoGenOther(bool bIsExistingPublicBuilding, bool bIsFuelCell=false)
	
		/////////////////////////
		//fQ_outg_renewable_BEG
		/// <summary>
		/// Gibt die residual Energiee zurück, die Biomasse kann ja noch erweitert werden z.B. noch Gas beinhalten
		/// </summary>
		public override float fQ_outg_renewable_BEG
		{
			set { }
			// Gas and solid fuel outputs count, but the oil output fQ_outg_OilKWK does not.
			get { return this.fQ_outg_GasKWK + this.fQ_outg_SolidKWK; }
		}
		//Flag für Heizung/Klima
		public bool IsForHeating { get; set; }
		//Flag für TWW
		public bool IsForDHW { get; set; }
		#endregion
		#region public variables: fQ_outg_GasKWK, fQ_outg_OilKWK, fQ_outg_SolidKWK, fa_Bio
		//Anteil von Outg in Wärme zurückewandeln, bspw zur Heizung
		public float fQ_outg_GasKWK
		{
			set
			{
				this.m_fQ_outg_GasKWK = value;
			}
			get { return this.m_fQ_outg_GasKWK; }
		}

		//Anteil von Outg in Wärme zurückewandeln, bspw zur Heizung
		public float fQ_outg_OilKWK
		{
			set
			{
				this.m_fQ_outg_OilKWK = value;
			}
			get { return this.m_fQ_outg_OilKWK; }
		}

		//Anteil von Outg in Wärme zurückewandeln, bspw zur Heizung
		public float fQ_outg_SolidKWK
		{
			set
			{
				this.m_fQ_outg_SolidKWK = value;
			}
			get { return this.m_fQ_outg_SolidKWK; }
		}

		//Faktor solar erzeugter Wärme
		public float fa_Bio
		{
			set { this.m_fa_Bio = value; }
			get { return this.m_fa_Bio; }
		}
		#endregion
	}//public class Supplement2MeasureCoGenOther
	#endregion
	#region public Supplement2MeasureDistrictHeatingCooling
	/// <summary>
	/// District heating/cooling, type 9. Its share is set by callers and round-trips through XML.
	/// The constructor leaves it at 0.
	/// </summary>
	[Serializable, ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
	public class Supplement2MeasureDistrictHeatingCooling : Supplement2Measure
	{
		#region public memberfunctions: Supplement2MeasureDistrictHeatingCooling
		public Supplement2MeasureDistrictHeatingCooling()
		{
			this.enumTypeMeasure = 9; // Fernwärme/-kälte			
		}//Supplement2MeasureDistrictHeatingCooling()

		/// <summary>
		/// in %/100
		/// </summary>
		public float fEG
		{
			get;
			set;
		}

		//Flag für Heizung/Klima
		public bool IsForHeating
		{
			get;
			set;
		}
		//Flag für TWW
		public bool IsForDHW
		{
			get;
			set;
		}

		//Flag für Klima
		public bool IsForCooling
		{
			get;
			set;
		}
		#endregion

		#region public variables
		[XmlAttribute]
		public override float fPA
		{
			set { this.paValue = value; }
			get { return this.paValue; }
		}
		////////////////////////
		//fQ_outg_renewable_BEG
		/// <summary>
		/// Für EnEV16 zusammengefasst
		/// </summary>
		public override float fQ_outg_renewable_BEG
		{
			set { }
			// Sums only the renewable parts of district heat and cold, not the totals fQ_outg_NFW
			// and fQ_outg_FK. For example, 300 + 120 gives 420.
			get { return this.fQ_outg_renewable_NFW + this.fQ_outg_renewable_FK; }
		}
		//////////////
		//Ausgangswerte
		//Wärmeerzeugung
		public float fQ_outg_NFW { get; set; }
		public float fQ_outg_renewable_NFW { get; set; }
		//Kälteerzeugung
		public float fQ_outg_FK { get; set; }
		public float fQ_outg_renewable_FK { get; set; }
		/////////
		//Faktoren
		//für Wärme
		public float fDG_NFW { get; set; }
		//für Kälte
		public float fDG_FK { get; set; }
		#endregion
	}//public class Supplement2MeasureDistrictHeatingCooling
	#endregion
	#region public Supplement2MeasureElectricity
	/// <summary>
	/// Photovoltaics, type 10, with a 15 % share. Because the only constructor sets both, they
	/// survive XML reading.
	/// </summary>
	[Serializable, ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
	public class Supplement2MeasureElectricity : Supplement2Measure
	{		
		#region public variables
		/// <summary>
		/// The monthly series are created up front, so a new measure never holds null here.
		/// </summary>
		public P0MonthlyValue PVVerfuegbar { get; set; } = new P0MonthlyValue();
		public P0MonthlyValue PVAnrechenbar { get; set; } = new P0MonthlyValue();
		public P0MonthlyValue PVAngerechnet { get; set; } = new P0MonthlyValue();
		#endregion

		#region public memberfunctions: Supplement2MeasureElectricity, fQ_outg_renewable_BEG
		//Konstruktor für Standard Supplement2Measure Photovoltaik
		public Supplement2MeasureElectricity() : base()
		{
			this.enumTypeMeasure = 10; // Photovoltaik			
			this.paValue = (float)0.15; //15 %	
		}//public Supplement2MeasureElectricity()

		/////////////////////////
		//fQ_outg_renewable_BEG
		/// <summary>
		/// Für EnEV16 zusammengefasst 
		/// </summary>
		public override float fQ_outg_renewable_BEG
		{
			set { }
			// Only the PV output counts; fP_Total does not enter.
			get { return this.fQ_outg_PV; }
		}
		#endregion
		#region public fields
		public float fQ_outg_PV { get; set; }
		public float fP_Total { get; set; }		
		#endregion
	}//public class Supplement2MeasureElectricity
	#endregion

	#region public Supplement2MeasureEnEV
	/// <summary>
	/// Especially efficient system, type 8. The primary energy share is 15 % for both building
	/// states. The transmission loss share fPA_HT is 10 % for existing and 15 % for new buildings.
	/// </summary>
	[Serializable, ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
	public class Supplement2MeasureEnEV : Supplement2Measure
	{
		#region protected memberfields		
		//initialized  
		private float m_fQP_Ist = 0;
		//initialized  
		private float m_fQP_Ref = 0;
		//initialized  
		private float m_fHT_Ist = 0;
		//initialized  
		private float m_fHT_Max = 0;
		//initialized  
		private float m_fHT_Ref = 0;
		//initialized  
		private float m_fDG_QP = 0;
		//initialized  
		private float m_fEG_QP = 0;
		//initialized  
		private float m_fDG_HT = 0;
		//initialized  
		private float m_fEG_HT = 0;
		private float m_fPA_HT;
		//initialize
		private ResultsEnEV09MeanUandA m_MeanUValueLowTemperature = new ResultsEnEV09MeanUandA();
		//initialize
		private ResultsEnEV09MeanUandA m_MeanUValueNormalTemperature = new ResultsEnEV09MeanUandA();
		//initialize
		private ResultsEnEV09MeanUandA m_MeanUValueNormalTemperatureRoomHeightOver4mAndDecentralHallHeating = new ResultsEnEV09MeanUandA();
		#endregion
		#region public memberfunctions		
		/// <summary>
		/// Leaves fPA_HT and the share at 0.
		/// </summary>
		public Supplement2MeasureEnEV()
		{
		}//public Supplement2MeasureEnEV()

		public Supplement2MeasureEnEV(bool bIsExistingPublicBuilding, bool bIsNewPublicBuilding)
		{
			if (bIsExistingPublicBuilding == true)
			{
				this.m_fPA_HT = (float)0.1; //10 % bei Bestand		
				this.paValue = (float)0.15; //15 % bei Bestand
			}
			else
			{
				this.m_fPA_HT = (float)0.15; // 15 % bei Neubau	
				this.paValue = (float)0.15; //15 % bei Neubau
			}
			this.enumTypeMeasure = 8; // besonders effiziente Anlage	
		}//public Supplement2MeasureEnEV(bool bIsExistingPublicBuilding, bool bIsNewPublicBuilding)
		#endregion
		#region public variables		
		//Primärenergie nach EnEV-Modell
		public float fQP_Ist
		{
			set { this.m_fQP_Ist = value; }
			get { return this.m_fQP_Ist; }
		}
		//Referenzwert Primärenergie nach EnEV-Modell
		public float fQP_Ref
		{
			set { this.m_fQP_Ref = value; }
			get { return this.m_fQP_Ref; }
		}
		//Zusätzlicher Transmissionswärmeverlust aus Tabelle
		public float fHT_Ist
		{
			set { this.m_fHT_Ist = value; }
			get { return this.m_fHT_Ist; }
		}
		//max. zusätzlicher Transmissionswärmeverlust aus Tabelle
		public float fHT_Max
		{
			set { this.m_fHT_Max = value; }
			get { return this.m_fHT_Max; }
		}

		//Referemzwert Transmissionswärmeverlust aus Tabelle
		public float fHT_Ref
		{
			set { this.m_fHT_Ref = value; }
			get { return this.m_fHT_Ref; }
		}
		//Aufwandszahl über PE der aktuellen Wärmeerzeugung
		public float fDG_QP
		{
			set { this.m_fDG_QP = value; }
			get { return this.m_fDG_QP; }
		}
		//Reduktion der Primärenergie über Techniksteigerung
		public float fEG_QP
		{
			set { this.m_fEG_QP = value; }
			get { return this.m_fEG_QP; }
		}
		//Aufwandszahl über HT der aktuellen Wärmeerzeugung
		public float fDG_HT
		{
			set { this.m_fDG_HT = value; }
			get { return this.m_fDG_HT; }
		}
		//Reduktion des Transmissionswärmeverlustes über die Anlagenkonfiguration
		public float fEG_HT
		{
			set { this.m_fEG_HT = value; }
			get { return this.m_fEG_HT; }
		}

		/// <summary>
		/// direct table in DIN V 4108-9
		/// </summary>
		public ResultsEnEV09MeanUandA MeanUValueLowTemperature
		{
			set { this.m_MeanUValueLowTemperature = value; }
			get { return this.m_MeanUValueLowTemperature; }
		}
		/// <summary>
		/// direct table in DIN V 4108-9  
		/// </summary>
		public ResultsEnEV09MeanUandA MeanUValueNormalTemperature
		{
			set { this.m_MeanUValueNormalTemperature = value; }
			get { return this.m_MeanUValueNormalTemperature; }
		}
		/// <summary>
		/// direct table in DIN V 4108-9  
		/// </summary>
		public ResultsEnEV09MeanUandA MeanUValueNormalTemperatureRoomHeightOver4mAndDecentralHallHeating
		{
			set { this.m_MeanUValueNormalTemperatureRoomHeightOver4mAndDecentralHallHeating = value; }
			get { return this.m_MeanUValueNormalTemperatureRoomHeightOver4mAndDecentralHallHeating; }
		}
		public float fPA_HT
		{
			set { this.m_fPA_HT = value; }
			get { return this.m_fPA_HT; }
		}
		#endregion
	}//public class Supplement2MeasureEnEV
	#endregion
	#region public Supplement2MeasureHeatPump
	/// <summary>
	/// Heat pump, type 5. Default share is 15 % for existing and 50 % for new public buildings.
	/// </summary>
	[Serializable, ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
	public class Supplement2MeasureHeatPump : Supplement2Measure
	{
		#region protected memberfields:		
		//not initialized since it could have been set previously 
		private float m_fQ_outg_WP;////Output energy HP, alt fQ_outg_WP		
		private float m_fSPRgen_t_a;
		#endregion
		#region public memberfunctions: Supplement2MeasureHeatPump
		public Supplement2MeasureHeatPump()
		{
		}//public Supplement2MeasureHeatPump()

		public Supplement2MeasureHeatPump(bool bIsExistingPublicBuilding)
		{
			if (bIsExistingPublicBuilding == true)
			{
				this.paValue = (float)0.15; //15 % bei Bestand
			}
			else
			{
				this.paValue = (float)0.5; //50 % bei Neubau
			}
			this.enumTypeMeasure = 5; // Wärmepumpe
		}//public Supplement2MeasureHeatPump(bool bIsExistingPublicBuilding)
		#endregion
		#region public variables
		/// <summary>
		/// fQ_outg_renewable_BEG is not overridden in this class. It holds only what callers assign
		/// and does not follow this output.
		/// </summary>
		public float fQ_outg_WP
		{
			set { this.m_fQ_outg_WP = value; }
			get { return this.m_fQ_outg_WP; }
		}

		public float fSPRgen_t_a
		{
			set { this.m_fSPRgen_t_a = value; }
			get { return this.m_fSPRgen_t_a; }
		}
		#endregion
	}//public class Supplement2MeasureHeatPump
	#endregion

	//////////////////////////
	//Wärmerückgewinnung
	//////////////////////////
	#region public Supplement2MeasureHeatRecovery
	[Serializable, ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
	public class Supplement2MeasureHeatRecovery : Supplement2Measure
	{
		#region protected memberfields:			
		//not initialized since it could have been set previously 
		private float m_fQ_outg_mitWRG;//Output Enerige with WRG Bus 
		#endregion
		#region public memberfunctions: Supplement2MeasureHeatRecovery
		public Supplement2MeasureHeatRecovery()
		{
		}//public Supplement2MeasureHeatRecovery()

		/// <summary>
		/// Heat recovery, type 6. Both building states get the same 50 % share.
		/// </summary>
		public Supplement2MeasureHeatRecovery(bool bIsExistingPublicBuilding)
		{
			if (bIsExistingPublicBuilding == true)
			{
				this.paValue = (float)0.5; //50.0 % bei Bestand
			}
			else
			{
				this.paValue = (float)0.5; //50.0 % bei Neubau
			}
			this.enumTypeMeasure = 6; // Bus Wärme
		}//public Supplement2MeasureHeatRecovery(bool bIsExistingPublicBuilding)
		#endregion
		#region public  variables
		//Ausgabeenergie bei Verwendung von Wärmerückgewinnung
		public float fQ_outg_mitWRG
		{
			// The renewable yield is not overridden here, so this output does not feed
			// fQ_outg_renewable_BEG.
			set { this.m_fQ_outg_mitWRG = value; }
			get { return this.m_fQ_outg_mitWRG; }
		}
		#endregion
	}//public class Supplement2MeasureHeatRecovery
	#endregion
	
	//////////////////////////
	//Regenerative Kühlung
	//////////////////////////
	#region public Supplement2MeasureRegCooling
	[Serializable, ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
	public class Supplement2MeasureRegCooling : Supplement2Measure
	{
		#region protected memberfields	
		//not initialized since it could have been set previously 
		private float m_fQ_outg_regK;
		#endregion
		#region public memberfunctions: Supplement2MeasureRegCooling
		public Supplement2MeasureRegCooling()
		{
		}
		/// <summary>
		/// Renewable cooling, type 7. Default share is 15 % for existing and 50 % for new public
		/// buildings.
		/// </summary>
		public Supplement2MeasureRegCooling(bool bIsExistingPublicBuilding)
		{
			if (bIsExistingPublicBuilding == true)
			{
				this.paValue = (float)0.15; //15 % bei Bestand
			}
			else
			{
				this.paValue = (float)0.5; //50 % bei Neubau
			}
			this.enumTypeMeasure = 7;
		}
		////////////////////////
		/// fQ_outg_renewable_BEG
		/// <summary>
		/// Für EHZ-Berechnung
		/// </summary>
		public override float fQ_outg_renewable_BEG
		{
			set { }
			// Equals fQ_outg_regK, and assignments are ignored.
			get { return this.m_fQ_outg_regK; }
		}
		#endregion
		#region public variables
		//Ausgabeenergie regenerative Kühlung
		public float fQ_outg_regK
		{
			set { this.m_fQ_outg_regK = value; }
			get { return this.m_fQ_outg_regK; }
		}
		#endregion
	}//public class Supplement2MeasureRegCooling
	#endregion

	//////////////////////////
	//Solare Maßnahmen
	//////////////////////////
	#region public Supplement2MeasureSolar
	[Serializable, ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
	public class Supplement2MeasureSolar : Supplement2Measure
	{
		#region protected memberfields			
		//not initialized since it could have been set previously 
		private float m_fQ_Solar;
		private float m_fQ_h_sol;
		private float m_fQ_w_sol;
		private float m_fQ_c_outg_sol;
		#endregion
		#region public memberfunctions: Supplement2MeasureSolar, fQ_outg_renewable_BEG
		//Konstruktor für Standard Supplement2Measure Solar
		public Supplement2MeasureSolar() : base()
		{			
			// Solar thermal, type 1, with a 15 % share for new and existing buildings. The
			// parameterless constructor sets both, so they survive XML reading.
			this.enumTypeMeasure = 1; // Solarthermisch.			
			this.paValue = (float)0.15; //15 %	bei Neubau und bei Bestand
		}//public Supplement2MeasureSolar()

		/////////////////////////
		//fQ_outg_renewable_BEG
		/// <summary>
		/// Für EnEV16 zusammefasst als Mittelwert
		/// </summary>
		public override float fQ_outg_renewable_BEG
		{
			set { }
			// Only the total fQ_Solar counts. The heating, DHW and cooling parts below are not
			// added.
			get { return this.m_fQ_Solar; }
		}
		#endregion
		#region public variables: fQ_Solar, fQ_h_sol, fQ_w_sol, fQ_c_outg_sol
		//Ausgabeenergie Solaranlage
		public float fQ_Solar
		{
			set { this.m_fQ_Solar = value; }
			get { return this.m_fQ_Solar; }
		}
		//////////////////////
		//Anteil an nutzbarer
		/// <summary>
		/// heizen
		/// </summary>
		public float fQ_h_sol
		{
			set { this.m_fQ_h_sol = value; }
			get { return this.m_fQ_h_sol;  }
		}

		/// <summary>
		/// TWW
		/// </summary>
		public float fQ_w_sol
		{
			set { this.m_fQ_w_sol = value; }
			get { return this.m_fQ_w_sol; }
		}
		/// <summary>
		/// Kühlen
		/// </summary>
		public float fQ_c_outg_sol
		{
			set { this.m_fQ_c_outg_sol = value; }
			get { return this.m_fQ_c_outg_sol; }
		}
		/// <summary>
		/// A_c,tot (NGF) required for function
		/// </summary>
		public float fA_c_total {
			get;
			set; }
		/// <summary>
		/// A_c,required(NGF 1-100%) 
		/// </summary>
		public float fA_c_required { get; set; }
		#endregion
	}//public class Supplement2MeasureSolar
	#endregion
}//namespace DIN18599DataModel.EnEV.Supplement2.Measures
