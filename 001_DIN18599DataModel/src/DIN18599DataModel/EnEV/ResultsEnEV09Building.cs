using System.Runtime.InteropServices;

namespace DIN18599DataModel.EnEV
{
	/// <summary>
	/// Whole-building results of the EnEV 2009/2013/2016 proofs (DIN18599Building.ResultsEnEV09 and
	/// ResultsEnEV13), with the residential and non-residential parts beside them. Like
	/// ResultsGEG20Building it is not serializable; the building does not store it.
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class ResultsEnEV09Building
	{
		private float m_fQ_p_max = 0F;
		private float m_fQ_p_exist = 0F;
		/// <summary>
		/// Maximum primary energy of the reference building for new buildings; the calculators add
		/// the zones up here.
		/// </summary>
		private float m_fQ_p_max_neu = 0F;
		/// <summary>
		/// Summed first, then divided by fQ_p_max_neu and clamped to 0..1 by the calculator.
		/// </summary>
		private float m_fFactorX = 0F;

		private float m_fA_NGF = 0F;
		private float m_fA_N = 0F;
		private float m_fV_e_Residential = 0F;
		private float m_fV_e_NonRes = 0F;

		private bool m_bSimplifiedCalculationForNRBuildingsIsApplied = false;

		private ResultsEnEVPrimaryEnergy m_Q_p_exist = new ResultsEnEVPrimaryEnergy();
		private ResultsEnEVPrimaryEnergy m_Q_p_max = new ResultsEnEVPrimaryEnergy();
		private ResultsEnev09BuildingResidential m_Residential = new ResultsEnev09BuildingResidential();
		private ResultsEnev09BuildingNonResidential m_NonResidential = new ResultsEnev09BuildingNonResidential();

		public ResultsEnEV09Building()
		{
		}

		public float fQ_p_max
		{
			get { return this.m_fQ_p_max; }
			set { this.m_fQ_p_max = value; }
		}
		public float fQ_p_exist
		{
			get { return this.m_fQ_p_exist; }
			set { this.m_fQ_p_exist = value; }
		}
		public float fQ_p_max_neu
		{
			get { return this.m_fQ_p_max_neu; }
			set { this.m_fQ_p_max_neu = value; }
		}
		public float fFactorX
		{
			get { return this.m_fFactorX; }
			set { this.m_fFactorX = value; }
		}
		public ResultsEnEVPrimaryEnergy Q_p_exist
		{
			get { return this.m_Q_p_exist; }
			set { this.m_Q_p_exist = value; }
		}
		public ResultsEnEVPrimaryEnergy Q_p_max
		{
			get { return this.m_Q_p_max; }
			set { this.m_Q_p_max = value; }
		}
		public float fA_NGF
		{
			get { return this.m_fA_NGF; }
			set { this.m_fA_NGF = value; }
		}
		public float fA_N
		{
			get { return this.m_fA_N; }
			set { this.m_fA_N = value; }
		}
		public float fV_e_Residential
		{
			get { return this.m_fV_e_Residential; }
			set { this.m_fV_e_Residential = value; }
		}
		public float fV_e_NonRes
		{
			get { return this.m_fV_e_NonRes; }
			set { this.m_fV_e_NonRes = value; }
		}
		public bool bSimplifiedCalculationForNRBuildingsIsApplied
		{
			get { return this.m_bSimplifiedCalculationForNRBuildingsIsApplied; }
			set { this.m_bSimplifiedCalculationForNRBuildingsIsApplied = value; }
		}
		public ResultsEnev09BuildingResidential Residential
		{
			get { return this.m_Residential; }
			set { this.m_Residential = value; }
		}
		public ResultsEnev09BuildingNonResidential NonResidential
		{
			get { return this.m_NonResidential; }
			set { this.m_NonResidential = value; }
		}
	}
}
