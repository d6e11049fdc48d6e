using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel.Results;

namespace DIN18599DataModel.EnEV
{
	/// <summary>
	/// Mean U-values (sum of U*A over sum of A) of the thermal envelope, one group per kind of
	/// construction element, for the zones whose heating set point falls into one temperature class.
	/// Held per zone (ResultsEnEV09Zone.MeanUValues, P0ZoneResultsParameter.MeanUValue) and per building
	/// (low and normal temperature).
	/// </summary>
	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisibleAttribute(true)]
	public class ResultsEnEV09MeanUandA
	{
		private ResultsEnEV09MeanUandASingleCategory	m_OpaqueCEsToOutside				= new ResultsEnEV09MeanUandASingleCategory();	// opaque construction elements against outside air
		private ResultsEnEV09MeanUandASingleCategory	m_TransparentFenestrationSystems	= new ResultsEnEV09MeanUandASingleCategory();	// windows, glazed doors
		private ResultsEnEV09MeanUandASingleCategory	m_CurtainWalls						= new ResultsEnEV09MeanUandASingleCategory();	// curtain walls
		private ResultsEnEV09MeanUandASingleCategory	m_Rooflights						= new ResultsEnEV09MeanUandASingleCategory();	// glass roofs, light bands, rooflights
		private ArrayList								m_alConsideredZones					= new ArrayList();	// IDs (string) of the zones summed up here
		private float									m_ftheta_i_h_setpoint				= 0.0f;				// heating set point [°C]

		public ResultsEnEV09MeanUandA()
		{
		}

		public ResultsEnEV09MeanUandASingleCategory OpaqueCEsToOutside
		{
			get { return m_OpaqueCEsToOutside; }
			set { m_OpaqueCEsToOutside = value; }
		}
		public ResultsEnEV09MeanUandASingleCategory TransparentFenestrationSystems
		{
			get { return m_TransparentFenestrationSystems; }
			set { m_TransparentFenestrationSystems = value; }
		}
		public ResultsEnEV09MeanUandASingleCategory CurtainWalls
		{
			get { return m_CurtainWalls; }
			set { m_CurtainWalls = value; }
		}
		public ResultsEnEV09MeanUandASingleCategory Rooflights
		{
			get { return m_Rooflights; }
			set { m_Rooflights = value; }
		}
		/// <summary>
		/// IDs of the zones whose elements are summed up here; callers append, nothing here clears it.
		/// </summary>
		public ArrayList alConsideredZones
		{
			get { return m_alConsideredZones; }
			set { m_alConsideredZones = value; }
		}
		public float ftheta_i_h_setpoint
		{
			get { return m_ftheta_i_h_setpoint; }
			set { m_ftheta_i_h_setpoint = value; }
		}
	}

	/// <summary>
	/// One group of the mean U-value check: the sums of A and U*A, the resulting mean U-value and
	/// its limit. The calculators set MeanUValue = fSumUmultA / fSumA and compare it with
	/// MaxMeanUValue; nothing here keeps the three in step.
	/// </summary>
	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisibleAttribute(true)]
	public class ResultsEnEV09MeanUandASingleCategory
	{
		private float	m_fSumA							= 0.0f;		// sum of areas [m²]
		private float	m_fSumUmultA					= 0.0f;		// sum of U * A [W/K]
		private float	m_MeanUValue					= 0.0f;		// mean U-value [W/(m²K)]
		private float	m_MaxMeanUValue					= 0.0f;		// maximum mean U-value [W/(m²K)]
		private bool	m_bIsMaxMeanUValueNotExceeded	= false;
		/// <summary>
		/// Result lines of the elements counted in this group. The line class is not serializable,
		/// so the list is not stored with the zone.
		/// </summary>
		[NonSerialized]
		private List<P0LineOfResultsHTorUQuer> m_ElementsConsideredInThisGroup = new List<P0LineOfResultsHTorUQuer>();

		public ResultsEnEV09MeanUandASingleCategory()
		{
		}

		public float fSumA
		{
			get { return m_fSumA; }
			set { m_fSumA = value; }
		}
		public float fSumUmultA
		{
			get { return m_fSumUmultA; }
			set { m_fSumUmultA = value; }
		}
		public float MeanUValue
		{
			get { return m_MeanUValue; }
			set { m_MeanUValue = value; }
		}
		public float MaxMeanUValue
		{
			get { return m_MaxMeanUValue; }
			set { m_MaxMeanUValue = value; }
		}
		public bool bIsMaxMeanUValueNotExceeded
		{
			get { return m_bIsMaxMeanUValueNotExceeded; }
			set { m_bIsMaxMeanUValueNotExceeded = value; }
		}
		[ComVisible(false)]
		public List<P0LineOfResultsHTorUQuer> ElementsConsideredInThisGroup
		{
			get { return m_ElementsConsideredInThisGroup; }
			set { m_ElementsConsideredInThisGroup = value; }
		}
	}
}
