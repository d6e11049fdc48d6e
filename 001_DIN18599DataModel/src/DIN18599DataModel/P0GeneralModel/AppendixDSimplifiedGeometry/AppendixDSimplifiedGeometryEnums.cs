/*
 * Holds a COM-visible class whose nested short-backed enumeration lists three ways of assigning Ce
 * in a zone, numbered 0 to 2.
 */
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry
{
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class AppendixDSimplifiedGeometryEnums
	{
		[ComVisible(true)]
		public enum SimplifiedGeometryWayOfAssigningCeInZone : short
		{
			CeAutomaticallyAssigned = 0,
			CeNotInZone = 1,
			DetailledForThisCeGroup = 2,
		}
	}
}
