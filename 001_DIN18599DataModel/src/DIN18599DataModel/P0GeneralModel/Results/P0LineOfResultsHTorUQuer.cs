/*
 * Holds one row of an H_T or mean-U table for a building element: its identity, its parent's
 * identity, and its U-value and area with their products, including the Fx-weighted and U-max
 * variants. Values are stored as given; nothing here computes the products from the factors.
 */
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P0GeneralModel.Results
{
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P0LineOfResultsHTorUQuer
	{
		public string strObjectID { set; get; } = "";
		public string strName { set; get; } = "";
		public string strIDofParentElement { set; get; } = "";
		public string strNameOfParentElement { set; get; } = "";
		/// <summary>
		/// Protected, so outside callers and the COM interface cannot reach it.
		/// </summary>
		protected string Note { set; get; } = "";
		public float fUValue { set; get; } = 0.0F; //[W/(m2K)]
		public float fArea { set; get; } = 0.0F; //[m2]
		public float fU_A { set; get; } = 0.0F; //[W/K]
		public float fFx { set; get; } = 0.0F; //[-]
		public float fFx_U_A { set; get; } = 0.0F; //[W/K]
		public float fUMax { set; get; } = 0.0F; //[W/(m2K)]
		public float fUmax_A { set; get; } = 0.0F; //[W/K]
		public float fFx_Umax_A { set; get; } = 0.0F; //[W/K]
	}
}
