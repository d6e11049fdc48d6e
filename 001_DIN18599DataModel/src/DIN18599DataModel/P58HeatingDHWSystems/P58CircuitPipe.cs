using System;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
	/// <summary>
	/// This class implements the standard kernel class <see cref="P58CircuitPipe"/>.
	/// </summary>
	[Serializable]
	[ComVisible(true)]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	public class P58CircuitPipe : P0ComponentHVAC, System.Runtime.Serialization.ISerializable, ICloneable
	{
		#region Private Members
		/// <summary>
		/// Serialized object ID
		/// </summary>
		private int m_iSerVersion=10702;
		/// <summary>
		/// Pipe Insulation According EN 12828 Table A2
		/// </summary>
		private float m_fU;
		/// <summary>
		/// Pipe Configuration According Table 5.2 Implementation Monograph
		/// </summary>
		private short m_enumPipeInsulation = 2;
		#endregion
		#region Cloning Operations
		/// <summary>
		/// This virtual member function provides an interface to clone the data
		/// class with deriving the exact data class type.
		/// </summary>
		/// <returns><see cref="P0BaseClass"/> object reference that points to
		/// the cloned class.</returns>
		public override P0BaseClass CloneLeaf()
		{
			return new P58CircuitPipe(this);
		}
		/// <summary>
		/// This member function provides a hook for generic cloning
		/// applications.
		/// </summary>
		/// <returns>Cloned object of this class.</returns>
		public object Clone()
		{
			return CloneThis();
		}
		/// <summary>
		/// This member function clones an object of this class and returns
		/// this new object in a typed way.
		/// </summary>
		/// <returns>Cloned object of this class.</returns>
		public P58CircuitPipe CloneThis()
		{
			return new P58CircuitPipe(this);
		}
		#endregion
		#region Construction and Destruction
		/// <summary>
		/// This constructor derives a new object instance from 
		/// <paramref name="pExistingObject"/>.
		/// </summary>
		/// <param name="pExistingObject">Existing instance to derive new instance
		/// from.</param>
		public P58CircuitPipe(P58CircuitPipe pExistingObject) : base(pExistingObject)
		{
			// ... with compatible runtime type.
			if(pExistingObject == null) {
				// A null source leaves the field initializer values in place, so
				// m_enumPipeInsulation stays 2 and m_fU stays 0.
				return;
			}

			// Copy members.
			m_fU = pExistingObject.m_fU;
			// Both members are value types, so the copy shares no state with the source. A new
			// field must be added here, in the deserialization constructor and in GetObjectData.
			m_enumPipeInsulation = pExistingObject.m_enumPipeInsulation;
		}
		/// <summary>
		/// This constructor creates an empty object of this class.
		/// </summary>
		public P58CircuitPipe()
		{

		}
		/// <summary>
		/// This destructor provides a hook for proper destruction of this
		/// class.
		/// </summary>
		~P58CircuitPipe()
		{

		}

		/// <summary>
		/// This internal constructor creates a new data and component
		/// instance of this class.
		/// </summary>
		/// <param name="strNewObjectID">Object ID to be used for this new object in
		/// hexadecimal form.</param>
		/// <param name="strCreatorID">Object ID of component that refers on this new instance
		/// at time of creation.</param>
		internal P58CircuitPipe(string strNewObjectID, string strCreatorID)
		{
			m_strObjectID = strNewObjectID;
			m_strName = strCreatorID;
		}

		/// <summary>
		/// This member function indicates whether this object can be deleted over the
		/// user interface.
		/// </summary>
		/// <returns>Indication whether the data record can be deleted or not.</returns>
		public bool CanBeDeleted()
		{
			// A pipe cannot be deleted while it is still referenced. The count is raised and
			// lowered by the Pipe and strPipeID setters of P58CircuitPipeComponent.
			if(iReferenceCount > 0) {
				return false;
			}
			else {
				return true;
			}
		}

		#endregion
		#region Public Data Access
		/// <summary>
		/// Pipe insulation according DIN EN 12828, table 11.10
		/// </summary>
		public float fU
		{
			get { return m_fU; }
			set { m_fU = value; } 
		}

		/// <summary>
		/// Configuration of pipe
		/// </summary>
		public short enumPipeInsulation
		{
			get { return m_enumPipeInsulation; }
			set { m_enumPipeInsulation = value; }
		}
 
		#endregion
		#region Serialization and Deserialization
		/// <summary>
		/// This constructor provides an implementation required by the interface
		/// <see cref="System.Runtime.Serialization.ISerializable"/> to permit
		/// deserialization.
		/// </summary>
		/// <param name="info">Target object of serialization.</param>
		/// <param name="context">Further serialization context.</param>
		protected P58CircuitPipe(System.Runtime.Serialization.SerializationInfo info,
			System.Runtime.Serialization.StreamingContext context) : base(info, context)
		{
			// No version check is made, so both keys must be present in the stream or
			// SerializationInfo throws.
			m_fU = info.GetSingle("m_fU");
			m_enumPipeInsulation = info.GetInt16("m_enumPipeInsulation");

			// Whatever version was stored, the loaded object reports the current one, so a later
			// save writes 10702.
			m_iSerVersion = 10702;
		}

		/// <summary>
		/// This member function performs my serialization.
		/// </summary>
		/// <param name="info">Target object of serialization.</param>
		/// <param name="context">Further serialization context.</param>
		public void GetObjectData(System.Runtime.Serialization.SerializationInfo info,
			System.Runtime.Serialization.StreamingContext context) {

			// The version key carries the class name so it cannot clash with keys that
			// base.GetObjectData writes into the same SerializationInfo.
			info.AddValue("m_SerVersionP58CircuitPipe", m_iSerVersion);
			base.GetObjectData(info, context);
			info.AddValue("m_fU", m_fU);
			info.AddValue("m_enumPipeInsulation", m_enumPipeInsulation);
		}
		#endregion
	}
}
