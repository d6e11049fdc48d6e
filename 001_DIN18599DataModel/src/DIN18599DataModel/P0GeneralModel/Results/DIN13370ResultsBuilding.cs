using System.Runtime.InteropServices;

namespace DIN18599DataModel.P0GeneralModel.Results
{
	/// <summary>
	/// Building values for the heat transfer via the ground (DIN EN ISO 13370): the annual mean
	/// and amplitude of the outside temperature, the month of its minimum, the monthly equivalent
	/// outside temperatures and the ground properties used. The calculator adds the monthly
	/// temperatures into ftheta_e_m, so a new object is needed for each run.
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class DIN13370ResultsBuilding
	{
		public float ftheta_e_m { get; set; } = 0.0F;		//annual mean outside temperature [°C]
		public float fdeltatheta_e { get; set; } = 0.0F;	//amplitude of the monthly outside temperature [K]
		public int IndexOfColdestMonth { get; set; } = 0;	//0 = January
		public float[] theta_e_m { get; set; } = new float[12];	//monthly equivalent outside temperature [°C]
		public float flambda { get; set; } = 0.0F;			//thermal conductivity of the ground [W/(mK)]
		public float frhoc { get; set; } = 0.0F;			//heat capacity per volume of the ground [J/(m³K)]
		public float ff_w { get; set; } = 0.0F;				//wind shielding factor [-]
		public float fdelta { get; set; } = 0.0F;			//periodic penetration depth [m]
	}
}
