/*
 * Holds a set of independent yes/no flags that callers set and later read, with no logic between
 * them: every flag starts false, and no flag is ever derived from or checked against another. For
 * example, IsHeated is not computed from IsHeatedStatic or IsHeatedByAC, and HasRenewables is not
 * computed from its PV, Wind or CHP variants. Whoever fills the object must keep related flags
 * consistent. The class is exposed to COM, so COM clients can create it and read or write each
 * flag as a property.
 */
namespace CyvaNo
{
	/// <summary>
	/// AutoDual makes COM generate a dual interface from the public members, so adding, removing or
	/// reordering properties changes the interface COM clients see.
	/// </summary>
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisible(true)]
	public class ControlVariablesForChapterVisibilities
	{
		/// <summary>
		/// A public parameterless constructor is needed for COM clients to create the object; it
		/// sets nothing, so every flag starts false.
		/// </summary>
		public ControlVariablesForChapterVisibilities()
		{}

		bool mIsResidential;
		public bool IsResidential
		{
			get { return this.mIsResidential; }
			set { this.mIsResidential = value; }
		}

		bool mIsNonResidential;

		public bool IsNonResidential
		{
			get { return this.mIsNonResidential; }
			set { this.mIsNonResidential = value; }
		}

		bool mIsHeated;

		public bool IsHeated
		{
			get { return this.mIsHeated; }
			set { this.mIsHeated = value; }
		}

		bool mIsHeatedStatic;

		public bool IsHeatedStatic
		{
			get { return this.mIsHeatedStatic; }
			set { this.mIsHeatedStatic = value; }
		}

		bool mIsHeatedByAC;

		public bool IsHeatedByAC
		{
			get { return this.mIsHeatedByAC; }
			set { this.mIsHeatedByAC = value; }
		}

		/// <summary>
		/// The residential and non-residential variants are stored apart from IsHeatedByAC; setting
		/// one does not change the others.
		/// </summary>
		bool mIsHeatedByAC_Res;

		public bool IsHeatedByAC_Res
		{
			get { return this.mIsHeatedByAC_Res; }
			set { this.mIsHeatedByAC_Res = value; }
		}

		bool mIsHeatedByAC_NonRes;

		public bool IsHeatedByAC_NonRes
		{
			get { return this.mIsHeatedByAC_NonRes; }
			set { this.mIsHeatedByAC_NonRes = value; }
		}

		bool mIsCooled;
		
		public bool IsCooled
		{
			get { return this.mIsCooled; }
			set { this.mIsCooled = value; }
		}

		bool mIsCooledStatic;

		public bool IsCooledStatic
		{
			get { return this.mIsCooledStatic; }
			set { this.mIsCooledStatic = value; }
		}

		bool mIsCooledByAC;

		public bool IsCooledByAC
		{
			get { return this.mIsCooledByAC; }
			set { this.mIsCooledByAC = value; }
		}

		/// <summary>
		/// The cooling by AC flags follow the same pattern as the heating ones: three separate
		/// values that nothing keeps in step.
		/// </summary>
		bool mIsCooledByAC_Res;
		
		public bool IsCooledByAC_Res
		{
			get { return this.mIsCooledByAC_Res; }
			set { this.mIsCooledByAC_Res = value; }
		}

		bool mIsCooledByAC_NonRes;

		public bool IsCooledByAC_NonRes
		{
			get { return this.mIsCooledByAC_NonRes; }
			set { this.mIsCooledByAC_NonRes = value; }
		}

		bool mIsMechanicallyVentilated;

		public bool IsMechanicallyVentilated
		{
			get { return this.mIsMechanicallyVentilated; }
			set { this.mIsMechanicallyVentilated = value; }
		}

		bool mHasHumdification;

		public bool HasHumdification
		{
			get { return this.mHasHumdification; }
			set { this.mHasHumdification = value; }
		}

		bool mHasDHW;

		public bool HasDHW
		{
			get { return this.mHasDHW; }
			set { this.mHasDHW = value; }
		}

		bool mHasLighting;

		public bool HasLighting
		{
			get { return this.mHasLighting; }
			set { this.mHasLighting = value; }
		}

		bool mHasDistrictHeatingOrCooling;

		public bool HasDistrictHeatingOrCooling
		{
			get { return this.mHasDistrictHeatingOrCooling; }
			set { this.mHasDistrictHeatingOrCooling = value; }
		}

		/// <summary>
		/// HasRenewables is its own stored flag; setting HasRenewables_PV, HasRenewables_Wind or
		/// HasRenewables_CHP leaves it unchanged.
		/// </summary>
		bool mHasRenewables;

		public bool HasRenewables
		{
			get { return this.mHasRenewables; }
			set { this.mHasRenewables = value; }
		}

		bool mHasRenewables_PV;

		public bool HasRenewables_PV
		{
			get { return this.mHasRenewables_PV; }
			set { this.mHasRenewables_PV = value; }
		}

		bool mHasRenewables_Wind;

		public bool HasRenewables_Wind
		{
			get { return this.mHasRenewables_Wind; }
			set { this.mHasRenewables_Wind = value; }
		}

		bool mHasRenewables_CHP;

		public bool HasRenewables_CHP
		{
			get { return this.mHasRenewables_CHP; }
			set { this.mHasRenewables_CHP = value; }
		}
	}
}
