using System;
using System.Runtime.Serialization;

namespace DIN18599DataModel.EnEV
{
	/// <summary>
	/// Regulation-specific inputs of one zone (the zone counterpart of EnEVRelatedInput), kept in
	/// P0Zone.InputForEnEV.
	/// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class EnEVRelatedInputZone : ISerializable, ICloneable
	{
		#region serialization
		/// <summary>
		/// version of serialization
		/// </summary>
		private int m_SerVersionEnEVRelatedInputZone = 10702;
		#endregion
		#region members
		// the zone is an extension of the building according to EnEV §9 (5)
		protected bool m_bIsExtensionAccordingEnEVArticle9Chapter5;
		// the ventilation system of the zone is renewed with heat recovery
		protected bool m_bRenewalOfVentilationSystemWithHeatRecovery;
		// mode of the lighting domains of the reference zone if A_TL and F_TL are given from outside (DIN18599Enumerations.P10Enums.LightingViewMode_EnEV13SetPoint)
		protected short m_enumLDModeForReferenceBuildingIfA_TLandF_TL_external;
		// room height that decides the heating system of the reference zone [m]
		protected float m_fRoomHeightToDetermineReferenceHeatingSystem;
		// window area ratio f given by the user; -1 means not given
		protected float m_ff_Design = -1;
		#endregion
		#region init
		/// <summary>
		/// empty initializing constructor for comVisibility
		/// </summary>
		public EnEVRelatedInputZone()
		{
		}
		/// <summary>
		/// copy constructor
		/// </summary>
		public EnEVRelatedInputZone(EnEVRelatedInputZone pExistingObject)
		{
			if (pExistingObject == null)
				return;
			this.m_bIsExtensionAccordingEnEVArticle9Chapter5 = pExistingObject.m_bIsExtensionAccordingEnEVArticle9Chapter5;
			this.m_bRenewalOfVentilationSystemWithHeatRecovery = pExistingObject.m_bRenewalOfVentilationSystemWithHeatRecovery;
			this.m_enumLDModeForReferenceBuildingIfA_TLandF_TL_external = pExistingObject.m_enumLDModeForReferenceBuildingIfA_TLandF_TL_external;
			this.m_fRoomHeightToDetermineReferenceHeatingSystem = pExistingObject.m_fRoomHeightToDetermineReferenceHeatingSystem;
			this.m_ff_Design = pExistingObject.m_ff_Design;
		}
		#endregion
		#region cloning
		/// <summary>
		/// cloning function (inherited from IClonable, needed for COM visibility)
		/// </summary>
		public object Clone()
		{
			return this.CloneThis();
		}
		/// <summary>
		/// deep cloning
		/// </summary>
		public EnEVRelatedInputZone CloneThis()
		{
			return new EnEVRelatedInputZone(this);
		}
		#endregion
		#region public properties
		/// <summary>
		/// the zone is an extension of the building according to EnEV §9 (5)
		/// </summary>
		public bool bIsExtensionAccordingEnEVArticle9Chapter5
		{
			get { return this.m_bIsExtensionAccordingEnEVArticle9Chapter5; }
			set { this.m_bIsExtensionAccordingEnEVArticle9Chapter5 = value; }
		}
		/// <summary>
		/// the ventilation system of the zone is renewed with heat recovery
		/// </summary>
		public bool bRenewalOfVentilationSystemWithHeatRecovery
		{
			get { return this.m_bRenewalOfVentilationSystemWithHeatRecovery; }
			set { this.m_bRenewalOfVentilationSystemWithHeatRecovery = value; }
		}
		/// <summary>
		/// mode of the lighting domains of the reference zone if A_TL and F_TL are given from outside (DIN18599Enumerations.P10Enums.LightingViewMode_EnEV13SetPoint)
		/// </summary>
		public short enumLDModeForReferenceBuildingIfA_TLandF_TL_external
		{
			get { return this.m_enumLDModeForReferenceBuildingIfA_TLandF_TL_external; }
			set { this.m_enumLDModeForReferenceBuildingIfA_TLandF_TL_external = value; }
		}
		/// <summary>
		/// room height that decides the heating system of the reference zone [m]
		/// </summary>
		public float fRoomHeightToDetermineReferenceHeatingSystem
		{
			get { return this.m_fRoomHeightToDetermineReferenceHeatingSystem; }
			set { this.m_fRoomHeightToDetermineReferenceHeatingSystem = value; }
		}
		/// <summary>
		/// window area ratio f given by the user; -1 means not given
		/// </summary>
		public float ff_Design
		{
			get { return this.m_ff_Design; }
			set { this.m_ff_Design = value; }
		}
		#endregion
		#region serialization
		/// <summary>
		/// deserializing constructor - need to be present to be compatible with ISerializable
		/// </summary>
		protected EnEVRelatedInputZone(SerializationInfo info, StreamingContext context)
		{
			this.m_bIsExtensionAccordingEnEVArticle9Chapter5 = info.GetBoolean("m_bIsExtensionAccordingEnEVArticle9Chapter5");
			this.m_bRenewalOfVentilationSystemWithHeatRecovery = info.GetBoolean("m_bRenewalOfVentilationSystemWithHeatRecovery");
			this.m_enumLDModeForReferenceBuildingIfA_TLandF_TL_external = info.GetInt16("m_enumLDModeForReferenceBuildingIfA_TLandF_TL_external");
			this.m_fRoomHeightToDetermineReferenceHeatingSystem = info.GetSingle("m_fRoomHeightToDetermineReferenceHeatingSystem");
			this.m_ff_Design = info.GetSingle("m_ff_Design");
			this.m_SerVersionEnEVRelatedInputZone = 10702;
		}
		/// <summary>
		/// need to be present to be compatible with ISerializable
		/// </summary>
		[System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionEnEVRelatedInputZone", this.m_SerVersionEnEVRelatedInputZone);
			info.AddValue("m_bIsExtensionAccordingEnEVArticle9Chapter5", this.m_bIsExtensionAccordingEnEVArticle9Chapter5);
			info.AddValue("m_bRenewalOfVentilationSystemWithHeatRecovery", this.m_bRenewalOfVentilationSystemWithHeatRecovery);
			info.AddValue("m_enumLDModeForReferenceBuildingIfA_TLandF_TL_external", this.m_enumLDModeForReferenceBuildingIfA_TLandF_TL_external);
			info.AddValue("m_fRoomHeightToDetermineReferenceHeatingSystem", this.m_fRoomHeightToDetermineReferenceHeatingSystem);
			info.AddValue("m_ff_Design", this.m_ff_Design);
		}
		#endregion
	}
}
