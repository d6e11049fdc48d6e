using System.Runtime.InteropServices;

namespace DIN18599DataModel.P0GeneralModel.Results
{
	/// <summary>
	/// Zone values for the heat transfer via the ground (DIN EN ISO 13370): per mode (heating h /
	/// cooling c, operating op / non-operating we times) the annual mean and amplitude of the
	/// inside temperature, the month of its minimum and the monthly inside temperatures. The
	/// calculator adds into the means, so P0ZoneResultsParameter creates a new object on reset.
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class DIN13370ResultsZone
	{
		public float ftheta_i_m_op_h { get; set; } = 0.0F;
		public float ftheta_i_m_we_h { get; set; } = 0.0F;
		public float ftheta_i_m_op_c { get; set; } = 0.0F;
		public float ftheta_i_m_we_c { get; set; } = 0.0F;

		public float fdeltatheta_i_op_h { get; set; } = 0.0F;
		public float fdeltatheta_i_we_h { get; set; } = 0.0F;
		public float fdeltatheta_i_op_c { get; set; } = 0.0F;
		public float fdeltatheta_i_we_c { get; set; } = 0.0F;

		public int IndexOfColdestMonth_op_h { get; set; } = 0;
		public int IndexOfColdestMonth_we_h { get; set; } = 0;
		public int IndexOfColdestMonth_op_c { get; set; } = 0;
		public int IndexOfColdestMonth_we_c { get; set; } = 0;

		public float[] theta_int_m_op_h { get; set; } = new float[12];
		public float[] theta_int_m_we_h { get; set; } = new float[12];
		public float[] theta_int_m_op_c { get; set; } = new float[12];
		public float[] theta_int_m_we_c { get; set; } = new float[12];
	}
}
