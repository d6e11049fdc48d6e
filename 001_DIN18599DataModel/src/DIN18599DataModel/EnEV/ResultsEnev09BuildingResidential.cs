/*
 * Holds the residential results of one EnEV calculation as a COM-visible container with no logic.
 * It has floats for the scalar results and pre-created objects for primary energy, final energy,
 * the per-energy-source table, the renewable-obligation result and the used renewable power.
 * Properties only read or replace fields, so keeping pairs such as fQ_p_exist and Q_p_exist
 * consistent is left to the code that writes them.
 */
using DIN18599DataModel.EnEV.Supplement2;
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.EnEV
{
	/// <summary>
	/// Residential part of the EnEV 2009/2013/2016 results. Final energy is kept as a total
	/// (Qf_tot) and per energy source (htQfByEnergySource, key = energy source ID, value =
	/// ResultsEnEVFinalEnergyMonthly).
	/// </summary>
	[ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
	public class ResultsEnev09BuildingResidential
	{
		/// <summary>
		/// Same scalars as the non-residential class, except that fA_N and fH_T_max stand in place
		/// of fA_NGF and fFactorX, and there is no mean-U flag here.
		/// </summary>
		private float m_fQ_p_max;
		private float m_fQ_p_exist;
		private float m_fQ_p_max_neu;
		private float m_fV_e;
		private float m_fA_N;
		private float m_fH_T_exist;
		private float m_fH_T_max;
		private float m_fH_T_Ref_KfW;
		private float m_fA;
		private ResultsEnEVPrimaryEnergy m_Q_p_exist = new ResultsEnEVPrimaryEnergy();
		private ResultsEnEVPrimaryEnergy m_Q_p_max = new ResultsEnEVPrimaryEnergy();
		/// <summary>
		/// Nothing here sums the per-energy-source table into Qf_tot, so the calculator has to
		/// write both.
		/// </summary>
		private ResultsEnEVFinalEnergy m_Qf_tot = new ResultsEnEVFinalEnergy();
		private SOLRETECHashtable m_htQfByEnergySource = new SOLRETECHashtable();
		private Supplement2Result m_Supplement2 = new Supplement2Result();
		/// <summary>
		/// Power from renewables generated in the building (EnEV §5) that was used to cover the
		/// electricity demand: per month, per month and use, and per use for the year.
		/// </summary>
		private P0MonthlyValue m_UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5 = new P0MonthlyValue();
		/// <summary>
		/// This pair uses the final-energy types, not the summary types that the non-residential
		/// class uses for the same monthly and yearly values.
		/// </summary>
		private ResultsEnEVFinalEnergyMonthly m_UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly = new ResultsEnEVFinalEnergyMonthly();
		private ResultsEnEVFinalEnergy m_UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total = new ResultsEnEVFinalEnergy();

		/// <summary>
		/// Empty, because the field initializers create every object member, so getters return
		/// non-null until a setter stores null.
		/// </summary>
		public ResultsEnev09BuildingResidential()
		{
		}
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
		public float fA_N
		{
			get { return m_fA_N; }
			set { m_fA_N = value; }
		}
		public float fH_T_exist
		{
			get { return m_fH_T_exist; }
			set { m_fH_T_exist = value; }
		}
		public float fH_T_max
		{
			get { return m_fH_T_max; }
			set { m_fH_T_max = value; }
		}
		public float fH_T_Ref_KfW
		{
			get { return m_fH_T_Ref_KfW; }
			set { m_fH_T_Ref_KfW = value; }
		}
		public float fA
		{
			get { return m_fA; }
			set { m_fA = value; }
		}
		/// <summary>
		/// The setter swaps the whole object reference, dropping the previous instance rather than
		/// copying into it.
		/// </summary>
		public ResultsEnEVFinalEnergy Qf_tot
		{
			get { return m_Qf_tot; }
			set { m_Qf_tot = value; }
		}
		/// <summary>
		/// Stores whatever table is passed, null included, without copying it, so the caller and
		/// this result share one table from then on.
		/// </summary>
		public SOLRETECHashtable htQfByEnergySource
		{
			get { return m_htQfByEnergySource; }
			set { m_htQfByEnergySource = value; }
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
		public ResultsEnEVFinalEnergyMonthly UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly
		{
			get { return m_UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly; }
			set { m_UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Monthly = value; }
		}
		public ResultsEnEVFinalEnergy UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total
		{
			get { return m_UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total; }
			set { m_UsedPowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5PerEnergyShare_Total = value; }
		}
	}
}
