using System;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// Ground heat transfer input of one construction element (DIN EN ISO 13370), kept in
	/// P0ConstructionElement.DIN13370Ground; the ground itself is described for the whole
	/// building by DIN13370GroundProperties.
	/// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class DIN13370GroundPropertiesConstructionElement : ISerializable, ICloneable
	{
		#region serialization
		/// <summary>
		/// version of serialization
		/// </summary>
		private int m_SerVersionDIN13370GroundPropertiesConstructionElement = 10702;
		#endregion
		#region members
		// kind of ground contact of the element (DIN18599Enumerations.P2Enums.ConstructionElementToGroundType)
		protected short m_enumConstructionElementToGroundType = (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementToGroundType.NotDefined;
		// exposed perimeter P of the floor slab [m]
		protected float m_fP;
		// a detailed calculation of the heat transfer to ground is needed because of high losses
		protected bool m_bHasHighLosses;
		// the heat transfer to ground of this element need not be calculated (no warning if it is missing)
		protected bool m_bNotNecessaryToBeConsidered;
		#endregion
		#region init
		/// <summary>
		/// empty initializing constructor for comVisibility
		/// </summary>
		public DIN13370GroundPropertiesConstructionElement()
		{
		}
		/// <summary>
		/// copy constructor
		/// </summary>
		public DIN13370GroundPropertiesConstructionElement(DIN13370GroundPropertiesConstructionElement pExistingObject)
		{
			if (pExistingObject == null)
				return;
			this.m_enumConstructionElementToGroundType = pExistingObject.m_enumConstructionElementToGroundType;
			this.m_fP = pExistingObject.m_fP;
			this.m_bHasHighLosses = pExistingObject.m_bHasHighLosses;
			this.m_bNotNecessaryToBeConsidered = pExistingObject.m_bNotNecessaryToBeConsidered;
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
		public DIN13370GroundPropertiesConstructionElement CloneThis()
		{
			return new DIN13370GroundPropertiesConstructionElement(this);
		}
		#endregion
		#region public properties
		/// <summary>
		/// kind of ground contact of the element (DIN18599Enumerations.P2Enums.ConstructionElementToGroundType)
		/// </summary>
		public short enumConstructionElementToGroundType
		{
			get { return this.m_enumConstructionElementToGroundType; }
			set { this.m_enumConstructionElementToGroundType = value; }
		}
		/// <summary>
		/// exposed perimeter P of the floor slab [m]
		/// </summary>
		public float fP
		{
			get { return this.m_fP; }
			set { this.m_fP = value; }
		}
		/// <summary>
		/// a detailed calculation of the heat transfer to ground is needed because of high losses
		/// </summary>
		public bool bHasHighLosses
		{
			get { return this.m_bHasHighLosses; }
			set { this.m_bHasHighLosses = value; }
		}
		/// <summary>
		/// the heat transfer to ground of this element need not be calculated (no warning if it is missing)
		/// </summary>
		public bool bNotNecessaryToBeConsidered
		{
			get { return this.m_bNotNecessaryToBeConsidered; }
			set { this.m_bNotNecessaryToBeConsidered = value; }
		}
		/// <summary>
		/// kind of ground contact of the element
		/// </summary>
		public DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementToGroundType enConstructionElementToGroundType
		{
			get { return (DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementToGroundType)this.m_enumConstructionElementToGroundType; }
			set { this.m_enumConstructionElementToGroundType = (short)value; }
		}
		#endregion
		#region serialization
		/// <summary>
		/// deserializing constructor - need to be present to be compatible with ISerializable
		/// </summary>
		protected DIN13370GroundPropertiesConstructionElement(SerializationInfo info, StreamingContext context)
		{
			this.m_enumConstructionElementToGroundType = info.GetInt16("m_enumConstructionElementToGroundType");
			this.m_fP = info.GetSingle("m_fP");
			this.m_bHasHighLosses = info.GetBoolean("m_bHasHighLosses");
			this.m_bNotNecessaryToBeConsidered = info.GetBoolean("m_bNotNecessaryToBeConsidered");
			this.m_SerVersionDIN13370GroundPropertiesConstructionElement = 10702;
		}
		/// <summary>
		/// need to be present to be compatible with ISerializable
		/// </summary>
		[System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionDIN13370GroundPropertiesConstructionElement", this.m_SerVersionDIN13370GroundPropertiesConstructionElement);
			info.AddValue("m_enumConstructionElementToGroundType", this.m_enumConstructionElementToGroundType);
			info.AddValue("m_fP", this.m_fP);
			info.AddValue("m_bHasHighLosses", this.m_bHasHighLosses);
			info.AddValue("m_bNotNecessaryToBeConsidered", this.m_bNotNecessaryToBeConsidered);
		}
		#endregion
	}
}
