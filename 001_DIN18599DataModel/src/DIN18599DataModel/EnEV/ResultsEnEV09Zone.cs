using System;
using System.Xml.Serialization;
using System.Runtime.InteropServices; 
using System.Security;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.LCA;

namespace DIN18599DataModel.EnEV
{
	/// <summary>
	/// Per-zone result record exposed to COM. Marked [Serializable] without ISerializable, so
	/// fields are stored by name and renaming or retyping a field changes what saved data can be
	/// read back.
	/// </summary>
	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)] //Visual Basic can only access COM classes, which are exposed via IDispatch interface
	[ComVisibleAttribute(true)]
	public class ResultsEnEV09Zone
	{

		private	float					m_fV_e			= 0.0f;	// volume of treated [m³]
		private	float					m_fA_Ve			= 0.0f;	// net floor area [m²]
		private bool					m_bConsiderHeating		= false;
		private bool					m_bConsiderCooling		= false;
		private	bool					m_bConsiderSteam		= false;
		private	bool					m_bConsiderDHW			= false;
		private	bool					m_bConsiderLigthing		= false;
		private	bool					m_bConsiderAuxVentilation		= false;
		private	string					m_strUserIDForSimplifiedCalculation = "";



		/// <summary>
		/// Created eagerly so callers can read the zone's primary energy without a null check; the
		/// setter can still replace it with null.
		/// </summary>
		private	ResultsEnEVPrimaryEnergy		m_Q_p_zone				= new ResultsEnEVPrimaryEnergy();	// primary energy for a zone in kWh/a
		/// <summary>
		/// No initializer, so it starts at 0 like the other float fields.
		/// </summary>
		private	float					m_fH_T;							// specific transmission loss of the building [W/(m²K)]
		private	float					m_fH_T_Ref_KfW				= 0.0f;		// specific transmission loss of the building [W/(m²K)] without thermal bridging for reference calculation for KfW funding
		private	float					m_fA;							// area of the building envelope [m²]
		private	float					m_fH_T_strich;					// through EnEV modified specific transmission loss [W/(m²K)]
		private	ResultsEnEV09MeanUandA	m_MeanUValues				= new ResultsEnEV09MeanUandA();	// mean U-Value AU / A_U
		private	float					m_fA_N;							// area of envelope surface adjacent to exterior air [m²]
		/// <summary>
		/// Together with the skip flag below, this marks how the zone is treated in the H'_T
		/// calculation; the two flags are independent and both default to false.
		/// </summary>
		private	bool					m_bIsExtensionZoneAccordingEnEVArticle9Chapter5		= false;	// indicates whether a zone is an extension zone within the H'_T calculation scheme 
		private	bool					m_bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5		= false;	// flag set to skip this zone for H'_T calculation
		/// <summary>
		/// The SkipChangeToReference flags all default to false, so by default every plant
		/// component of the zone is switched to the reference equipment for the reference
		/// calculation.
		/// </summary>
		private	bool					m_bSkipChangeToReference_Heating_GenerationUnit		= false;	// indicates whether plant equipment should not be changed to reference for this zone for heating
		private	bool					m_bSkipChangeToReference_Heating_Distribution		= false;	// indicates whether plant equipment should not be changed to reference for this zone for heating
		private	bool					m_bSkipChangeToReference_DHW_GenerationUnit			= false;	// indicates whether plant equipment should not be changed to reference for this zone for DHW
		private	bool					m_bSkipChangeToReference_DHW_Distribution			= false;	// indicates whether plant equipment should not be changed to reference for this zone for DHW
		private	bool					m_bSkipChangeToReference_AC_Heating_GenerationUnit	= false;	// indicates whether plant equipment should not be changed to reference for this zone for AC Heating
		private	bool					m_bSkipChangeToReference_AC_Heating_Distribution	= false;	// indicates whether plant equipment should not be changed to reference for this zone for AC Heating
		private	bool					m_bSkipChangeToReference_AC_Cooling_GenerationUnit	= false;	// indicates whether plant equipment should not be changed to reference for this zone for AC Cooling
		private	bool					m_bSkipChangeToReference_AC_Cooling_Distribution	= false;	// indicates whether plant equipment should not be changed to reference for this zone for AC Cooling
		private	bool					m_bSkipChangeToReference_Cooling_GenerationUnit		= false;	// indicates whether plant equipment should not be changed to reference for this zone for Cooling
		private	bool					m_bSkipChangeToReference_Cooling_Distribution		= false;	// indicates whether plant equipment should not be changed to reference for this zone for Cooling
		private	bool					m_bSkipChangeToReference_VentilationSystemWithHeatRecovery		= false;	// indicates whether a change to the default efficiency of the ventilation system with heat recovery should not be applied

		/// <summary>
		/// A public field rather than a property, so COM clients see it as a field and any caller
		/// can replace the instance.
		/// </summary>
		public					DIN18599DataModel.LCA.ResultsLCAPrimaryEnergyPerZoneNotionalBuilding	theResultsLCAPrimaryEnergyPerZoneNotionalBuilding = new ResultsLCAPrimaryEnergyPerZoneNotionalBuilding();			// results LCA for this zone for reference calculation

	#region methods
		/// <summary>
		/// Repeats the field initializers, so either place can be changed without altering the
		/// start state.
		/// </summary>
		public ResultsEnEV09Zone()
		{
			m_fA				= 0.0f;
			m_fV_e				= 0.0f;
			m_fA_Ve				= 0.0f;
			m_bConsiderHeating	= false;
			m_bConsiderCooling	= false;
			m_bConsiderSteam	= false;
			m_bConsiderDHW		= false;
			m_bConsiderLigthing	= false;
			m_bConsiderAuxVentilation = false;
		}


		/// <summary>
		/// volume of treated [m³]
		/// </summary>
		public float fV_e
		{
			get
			{
				return m_fV_e;
			}
			set
			{
				m_fV_e = value;
			}
		}

		/// <summary>
		/// net floor area [m²]
		/// </summary>
		public float fA_Ve
		{
			get
			{
				return m_fA_Ve;
			}
			set
			{
				m_fA_Ve = value;
			}
		}


		/// <summary>
		/// consider heating for this zone
		/// </summary>
		public bool bConsiderHeating
		{
			get
			{
				return m_bConsiderHeating;
			}
			set
			{
				m_bConsiderHeating = value;
			}
		}

		/// <summary>
		/// consider cooling for this zone
		/// </summary>
		public bool bConsiderCooling
		{
			get
			{
				return m_bConsiderCooling;
			}
			set
			{
				m_bConsiderCooling = value;
			}
		}


		/// <summary>
		/// consider steam for  this zone
		/// </summary>
		public bool bConsiderSteam
		{
			get
			{
				return m_bConsiderSteam;
			}
			set
			{
				m_bConsiderSteam = value;
			}
		}


		/// <summary>
		/// consider domestic hot water for this zone
		/// </summary>
		public bool bConsiderDHW
		{
			get
			{
				return m_bConsiderDHW;
			}
			set
			{
				m_bConsiderDHW = value;
			}
		}


		/// <summary>
		/// consider lighting for this zone
		/// </summary>
		public bool bConsiderLigthing
		{
			get
			{
				return m_bConsiderLigthing;
			}
			set
			{
				m_bConsiderLigthing = value;
			}
		}


		/// <summary>
		/// consider ventilation system for this zone
		/// </summary>
		public bool bConsiderAuxVentilation
		{
			get
			{
				return m_bConsiderAuxVentilation;
			}
			set
			{
				m_bConsiderAuxVentilation = value;
			}
		}


		/// <summary>
		/// user id which is submitted for the A_V / V_e / thermal envelope % calculation
		/// </summary>
		public string strUserIDForSimplifiedCalculation
		{
			get
			{
				return m_strUserIDForSimplifiedCalculation;
			}
			set
			{
				m_strUserIDForSimplifiedCalculation = value;
			}
		}


		/// <summary>
		/// get/set Q_p_zone
		/// </summary>
		public ResultsEnEVPrimaryEnergy Q_p_zone
		{
			get
			{
				return m_Q_p_zone;
			}
			set
			{
				m_Q_p_zone = value;
			}
		}


		/// <summary>
		/// specific transmission loss of the building [W/(m²K)]
		/// </summary>
		public float fH_T
		{
			get
			{
				return m_fH_T;
			}
			set
			{
				m_fH_T = value;
			}
		}


		/// <summary>
		/// The KfW reference value of H_T excludes thermal bridging; it defaults to 0 until the
		/// calculation sets it.
		/// </summary>
		public float fH_T_Ref_KfW
		{
			get
			{
				return m_fH_T_Ref_KfW;
			}
			set
			{
				m_fH_T_Ref_KfW = value;
			}
		}


		/// <summary>
		/// get/set the area of the building envelope [m²]
		/// </summary>
		public float fA
		{
			get
			{
				return m_fA;
			}
			set
			{
				m_fA = value;
			}
		}


		/// <summary>
		/// get/set modified specific transmission loss [W/(m²K)]
		/// </summary>
		public float fH_T_strich
		{
			get
			{
				return m_fH_T_strich;
			}
			set
			{
				m_fH_T_strich = value;
			}
		}


		/// <summary>
		/// Holds mean U-values together with their areas; created eagerly, so it is non-null unless
		/// a caller assigns null.
		/// </summary>
		public ResultsEnEV09MeanUandA MeanUValues
		{
			get
			{
				return m_MeanUValues;
			}
			set
			{
				m_MeanUValues = value;
			}
		}


		/// <summary>
		/// get/set area of envelope surface adjacent to exterior air [m²]
		/// </summary>
		public float fA_N
		{
			get
			{
				return m_fA_N;
			}
			set
			{
				m_fA_N = value;
			}
		}


		/// <summary>
		/// true if zone is an extension zone term added in EnEV 2014 for H'T calculation
		/// </summary>
		public bool bIsExtensionZoneAccordingEnEVArticle9Chapter5
		{
			get
			{
				return m_bIsExtensionZoneAccordingEnEVArticle9Chapter5;
			}
			set
			{
				m_bIsExtensionZoneAccordingEnEVArticle9Chapter5 = value;
			}
		}

		/// <summary>
		/// When true, the zone is left out of the H'_T calculation.
		/// </summary>
		public bool bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5
		{
			get
			{
				return m_bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5;
			}
			set
			{
				m_bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5 = value;
			}
		}

		public bool bSkipChangeToReference_Heating_GenerationUnit
		{
			get
			{
				return m_bSkipChangeToReference_Heating_GenerationUnit;
			}
			set
			{
				m_bSkipChangeToReference_Heating_GenerationUnit = value;
			}
		}
		public bool bSkipChangeToReference_Heating_Distribution
		{
			get
			{
				return m_bSkipChangeToReference_Heating_Distribution;
			}
			set
			{
				m_bSkipChangeToReference_Heating_Distribution = value;
			}
		}

		public bool bSkipChangeToReference_DHW_GenerationUnit
		{
			get
			{
				return m_bSkipChangeToReference_DHW_GenerationUnit;
			}
			set
			{
				m_bSkipChangeToReference_DHW_GenerationUnit = value;
			}
		}
		public bool bSkipChangeToReference_DHW_Distribution
		{
			get
			{
				return m_bSkipChangeToReference_DHW_Distribution;
			}
			set
			{
				m_bSkipChangeToReference_DHW_Distribution = value;
			}
		}

		public bool bSkipChangeToReference_AC_Heating_GenerationUnit
		{
			get
			{
				return m_bSkipChangeToReference_AC_Heating_GenerationUnit;
			}
			set
			{
				m_bSkipChangeToReference_AC_Heating_GenerationUnit = value;
			}
		}
		public bool bSkipChangeToReference_AC_Heating_Distribution
		{
			get
			{
				return m_bSkipChangeToReference_AC_Heating_Distribution;
			}
			set
			{
				m_bSkipChangeToReference_AC_Heating_Distribution = value;
			}
		}

		public bool bSkipChangeToReference_AC_Cooling_GenerationUnit
		{
			get
			{
				return m_bSkipChangeToReference_AC_Cooling_GenerationUnit;
			}
			set
			{
				m_bSkipChangeToReference_AC_Cooling_GenerationUnit = value;
			}
		}
		public bool bSkipChangeToReference_AC_Cooling_Distribution
		{
			get
			{
				return m_bSkipChangeToReference_AC_Cooling_Distribution;
			}
			set
			{
				m_bSkipChangeToReference_AC_Cooling_Distribution = value;
			}
		}

		public bool bSkipChangeToReference_Cooling_GenerationUnit
		{
			get
			{
				return m_bSkipChangeToReference_Cooling_GenerationUnit;
			}
			set
			{
				m_bSkipChangeToReference_Cooling_GenerationUnit = value;
			}
		}
		public bool bSkipChangeToReference_Cooling_Distribution
		{
			get
			{
				return m_bSkipChangeToReference_Cooling_Distribution;
			}
			set
			{
				m_bSkipChangeToReference_Cooling_Distribution = value;
			}
		}


		public bool bSkipChangeToReference_VentilationSystemWithHeatRecovery
		{
			get
			{
				return m_bSkipChangeToReference_VentilationSystemWithHeatRecovery;
			}
			set
			{
				m_bSkipChangeToReference_VentilationSystemWithHeatRecovery = value;
			}
		}




	#endregion
	}
}
