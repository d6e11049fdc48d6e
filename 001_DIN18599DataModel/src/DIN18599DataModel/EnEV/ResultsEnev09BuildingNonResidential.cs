/*
 * Holds the non-residential results of one EnEV calculation for readers in .NET and, through the
 * AutoDual class interface, in COM, and has no logic of its own. Scalars are plain float and bool
 * fields. Every object-valued member is created by its field initializer, so a new instance
 * already has containers to fill rather than nulls. Each property is a bare get/set pair, so
 * nothing is validated, derived or kept consistent between members; whoever computes the results
 * must write every related value.
 */
using DIN18599DataModel.EnEV.Supplement2;
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.EnEV
{
	/// <summary>
	/// Non-residential part of the EnEV 2009/2013/2016 results. Net, final and primary energy are
	/// held apart for the actual building (_Exist) and the reference building (_Reference); final
	/// energy also per energy source (key = energy source ID, value =
	/// ResultsEnEVEnergySummaryFinalEnergy).
	/// </summary>
	[ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
	public class ResultsEnev09BuildingNonResidential
	{
		/// <summary>
		/// The scalars fQ_p_max and fQ_p_exist sit beside the objects Q_p_max and Q_p_exist further
		/// down, and the class links neither pair, so writing one leaves the other unchanged.
		/// </summary>
		private float m_fQ_p_max;
		private float m_fQ_p_exist;
		private float m_fQ_p_max_neu;
		/// <summary>
		/// fFactorX and fA_NGF exist only in this class, and the residential class has fA_N and
		/// fH_T_max in their place. The two classes share no base type, so code handling both must
		/// branch.
		/// </summary>
		private float m_fFactorX;
		private float m_fV_e;
		private float m_fA_NGF;
		private float m_fA;
		private float m_fH_T_exist;
		private float m_fH_T_Ref_KfW;
		/// <summary>
		/// Starts false and is never derived here from the mean U-value members below, so a result
		/// that was never filled reads as false.
		/// </summary>
		private bool m_bIsMaxMeanUValueNotExceeded;
		private ResultsEnEVPrimaryEnergy m_Q_p_exist = new ResultsEnEVPrimaryEnergy();
		private ResultsEnEVPrimaryEnergy m_Q_p_max = new ResultsEnEVPrimaryEnergy();
		/// <summary>
		/// Low- and normal-temperature values are separate objects. A setter replaces the whole
		/// object, so references read earlier keep pointing at the old one.
		/// </summary>
		private ResultsEnEV09MeanUandA m_MeanUValueLowTemperature = new ResultsEnEV09MeanUandA();
		private ResultsEnEV09MeanUandA m_MeanUValueNormalTemperature = new ResultsEnEV09MeanUandA();
		/// <summary>
		/// Normal temperature limits before the EnEV 2016 tightening; the Supplement 2 check of
		/// halls higher than 4 m with decentral heating reads them.
		/// </summary>
		private ResultsEnEV09MeanUandA m_MeanUValueNormalTemperatureNotTightened = new ResultsEnEV09MeanUandA();
		/// <summary>
		/// The Exist block and the Reference block below mirror each other member for member, and
		/// any comparison between them depends on both sides having been filled.
		/// </summary>
		private ResultsEnEVEnergySummary m_NetEnergy_Exist = new ResultsEnEVEnergySummary();
		private ResultsEnEVEnergySummary m_FinalEnergy_Exist = new ResultsEnEVEnergySummary();
		private SOLRETECHashtable m_htFinalEnergyByEnergySource_Exist = new SOLRETECHashtable();
		private ResultsEnEVEnergySummary m_PrimaryEnergy_Exist = new ResultsEnEVEnergySummary();
		private ResultsEnEVEnergySummary m_NetEnergy_Reference = new ResultsEnEVEnergySummary();
		private ResultsEnEVEnergySummary m_FinalEnergy_Reference = new ResultsEnEVEnergySummary();
		private SOLRETECHashtable m_htFinalEnergyByEnergySource_Reference = new SOLRETECHashtable();
		private ResultsEnEVEnergySummary m_PrimaryEnergy_Reference = new ResultsEnEVEnergySummary();
		/// <summary>
		/// Same result type as in the residential class. Its Clear resets values and lists but
		/// leaves ResultsGEG24 untouched, so that object is cleared on its own before a rerun.
		/// </summary>
		private Supplement2Result m_Supplement2 = new Supplement2Result();
		/// <summary>
		/// Power from renewables generated in the building (EnEV §5) that was used to cover the
		/// electricity demand: per month, per month and use, and per use for the year.
		/// </summary>
		private P0MonthlyValue m_UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5 = new P0MonthlyValue();
		/// <summary>
		/// The monthly share uses ResultsEnEVEnergySummaryFinalEnergy and the yearly total uses
		/// ResultsEnEVEnergySummary. The residential class uses ResultsEnEVFinalEnergyMonthly and
		/// ResultsEnEVFinalEnergy for the same pair, so the two are not interchangeable.
		/// </summary>
		private ResultsEnEVEnergySummaryFinalEnergy m_UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly = new ResultsEnEVEnergySummaryFinalEnergy();
		private ResultsEnEVEnergySummary m_UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total = new ResultsEnEVEnergySummary();

		/// <summary>
		/// Empty, because the field initializers, which run before this body, give every member its
		/// starting value.
		/// </summary>
		public ResultsEnev09BuildingNonResidential()
		{
		}
		/// <summary>
		/// Like every property here, this stores the value as given, negative or NaN included, and
		/// nothing else is recomputed when it changes.
		/// </summary>
		public float fQ_p_max
		{
			get { return m_fQ_p_max; }
			set { m_fQ_p_max = value; }
		}
		public float fQ_p_exist
		{
			get { return m_fQ_p_exist; }
			set { m_fQ_p_exist = value; }
		}
		public float fQ_p_max_neu
		{
			get { return m_fQ_p_max_neu; }
			set { m_fQ_p_max_neu = value; }
		}
		public float fFactorX
		{
			get { return m_fFactorX; }
			set { m_fFactorX = value; }
		}
		/// <summary>
		/// Assigning null is accepted, and the getter then returns null, so the instance created by
		/// the field initializer is lost.
		/// </summary>
		public ResultsEnEVPrimaryEnergy Q_p_exist
		{
			get { return m_Q_p_exist; }
			set { m_Q_p_exist = value; }
		}
		public ResultsEnEVPrimaryEnergy Q_p_max
		{
			get { return m_Q_p_max; }
			set { m_Q_p_max = value; }
		}
		public float fV_e
		{
			get { return m_fV_e; }
			set { m_fV_e = value; }
		}
		public float fA_NGF
		{
			get { return m_fA_NGF; }
			set { m_fA_NGF = value; }
		}
		public float fA
		{
			get { return m_fA; }
			set { m_fA = value; }
		}
		public float fH_T_exist
		{
			get { return m_fH_T_exist; }
			set { m_fH_T_exist = value; }
		}
		public float fH_T_Ref_KfW
		{
			get { return m_fH_T_Ref_KfW; }
			set { m_fH_T_Ref_KfW = value; }
		}
		public bool bIsMaxMeanUValueNotExceeded
		{
			get { return m_bIsMaxMeanUValueNotExceeded; }
			set { m_bIsMaxMeanUValueNotExceeded = value; }
		}
		public ResultsEnEV09MeanUandA MeanUValueLowTemperature
		{
			get { return m_MeanUValueLowTemperature; }
			set { m_MeanUValueLowTemperature = value; }
		}
		public ResultsEnEV09MeanUandA MeanUValueNormalTemperature
		{
			get { return m_MeanUValueNormalTemperature; }
			set { m_MeanUValueNormalTemperature = value; }
		}
		public ResultsEnEV09MeanUandA MeanUValueNormalTemperatureNotTightened
		{
			get { return m_MeanUValueNormalTemperatureNotTightened; }
			set { m_MeanUValueNormalTemperatureNotTightened = value; }
		}
		public ResultsEnEVEnergySummary NetEnergy_Exist
		{
			get { return m_NetEnergy_Exist; }
			set { m_NetEnergy_Exist = value; }
		}
		public ResultsEnEVEnergySummary FinalEnergy_Exist
		{
			get { return m_FinalEnergy_Exist; }
			set { m_FinalEnergy_Exist = value; }
		}
		/// <summary>
		/// Replacing the table swaps the whole per-energy-source map, and entries added to the old
		/// table through an earlier reference no longer reach this result.
		/// </summary>
		public SOLRETECHashtable htFinalEnergyByEnergySource_Exist
		{
			get { return m_htFinalEnergyByEnergySource_Exist; }
			set { m_htFinalEnergyByEnergySource_Exist = value; }
		}
		public ResultsEnEVEnergySummary PrimaryEnergy_Exist
		{
			get { return m_PrimaryEnergy_Exist; }
			set { m_PrimaryEnergy_Exist = value; }
		}
		public ResultsEnEVEnergySummary NetEnergy_Reference
		{
			get { return m_NetEnergy_Reference; }
			set { m_NetEnergy_Reference = value; }
		}
		public ResultsEnEVEnergySummary FinalEnergy_Reference
		{
			get { return m_FinalEnergy_Reference; }
			set { m_FinalEnergy_Reference = value; }
		}
		public SOLRETECHashtable htFinalEnergyByEnergySource_Reference
		{
			get { return m_htFinalEnergyByEnergySource_Reference; }
			set { m_htFinalEnergyByEnergySource_Reference = value; }
		}
		public ResultsEnEVEnergySummary PrimaryEnergy_Reference
		{
			get { return m_PrimaryEnergy_Reference; }
			set { m_PrimaryEnergy_Reference = value; }
		}
		public Supplement2Result Supplement2
		{
			get { return m_Supplement2; }
			set { m_Supplement2 = value; }
		}
		public P0MonthlyValue UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5
		{
			get { return m_UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5; }
			set { m_UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5 = value; }
		}
		public ResultsEnEVEnergySummaryFinalEnergy UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly
		{
			get { return m_UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly; }
			set { m_UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly = value; }
		}
		public ResultsEnEVEnergySummary UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total
		{
			get { return m_UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total; }
			set { m_UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total = value; }
		}
	}
}
