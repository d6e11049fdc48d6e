using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599Enumerations
{
	/// <summary>
	/// Orientation class of a surface in 45° sectors, clockwise from north, as
	/// Utilities.GetOrientation returns it (as short) for the solar tables of part 5.
	/// </summary>
	[ComVisible(true)]
	public enum Orientation : short
	{
		north = 0,
		northeast = 1,
		east = 2,
		southeast = 3,
		southsouth = 4,
		southwest = 5,
		west = 6,
		northwest = 7,
	}
}
