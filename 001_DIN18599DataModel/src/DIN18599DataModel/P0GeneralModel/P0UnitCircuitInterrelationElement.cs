using System;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// This the lowest-level element of a P0UnitCircuitInterrelationMatrix.
	/// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisible(true)]
	public class P0UnitCircuitInterrelationElement : P0BaseClass, System.Runtime.Serialization.ISerializable, System.ICloneable
	{
		#region "Custom functions"

		/// <summary>
		/// Returns a copy made by the copy constructor, which also duplicates the attached matrix,
		/// if any.
		/// </summary>
		public override P0BaseClass CloneLeaf()
		{
			return new P0UnitCircuitInterrelationElement(this);
		}

		#endregion


		/// <summary>
		/// Interface method ICloneable
		/// </summary>
		/// <returns>Clone of this</returns>
		public object Clone()
		{
			return CloneThis();
		}
		
		/// <summary>
		/// class-specific cloning method
		/// </summary>
		/// <returns></returns>
		public P0UnitCircuitInterrelationElement CloneThis()
		{
			return new P0UnitCircuitInterrelationElement(this);
		}

		/// <summary>
		/// Saved under the key "m_SerVersionP0UnitCircuitInterrelationElement" but never read back
		/// on load.
		/// </summary>
		private int m_SerVersionInterrelationElement      = 10702; // for write permanent
		#region Attributes and Properties
		
		// controlled equipment
		private	string	m_strIDUnit;
		
		// energy generation	
		private string m_strIDCircuit;

		/// <summary>
		/// Relative contribution of this circuit to the unit. [-]
		/// Is 1 in case of a direct convective unit. To ensure upward compatibility with
		/// other setting (e.g. time shares of radiant energy), more complex structures are not
		/// assured.
		/// </summary>
		private float m_fContribution;		

		/// <summary>
		/// Public field, not a property; the copy constructor gives a clone its own copy of this
		/// matrix instead of sharing it.
		/// </summary>
		public P0UnitCircuitInterrelationMatrix m_P0UnitCircuitInterrelationMatrix;
		#endregion






		/// <summary>
		/// Main copy constructor
		/// </summary>
		/// <param name="pExistingObject"></param>
		public P0UnitCircuitInterrelationElement(P0UnitCircuitInterrelationElement pExistingObject)
			: base(pExistingObject) 
		{
			// check
			if((P0BaseClass)pExistingObject == null)
				return;

			// copy components
			this.m_strIDUnit      = pExistingObject.m_strIDUnit;		
			this.m_strIDCircuit   = pExistingObject.m_strIDCircuit;		
			this.m_fContribution  = pExistingObject.m_fContribution;		

			// A null matrix stays null in the copy; otherwise a separate matrix is built with its
			// copy constructor.
			if(pExistingObject.m_P0UnitCircuitInterrelationMatrix != null)
				m_P0UnitCircuitInterrelationMatrix = new P0UnitCircuitInterrelationMatrix(pExistingObject.m_P0UnitCircuitInterrelationMatrix);

		}




		/// <summary>
		/// Constructor
		/// </summary>
		public P0UnitCircuitInterrelationElement() : base()
		{
		}

		/// <summary>
		/// Constructor
		/// </summary>
		public P0UnitCircuitInterrelationElement(string pIDUnit, string pIDCircuit, float pContribution)
		{
			// copy components
			this.m_strIDUnit      = pIDUnit;		
			// The contribution is taken unchecked; nothing here keeps it in a 0 to 1 range.
			this.m_strIDCircuit   = pIDCircuit;		
			this.m_fContribution  = pContribution;	
		}
		/// <summary>
		/// Constructor
		/// </summary>
		public P0UnitCircuitInterrelationElement(string pIDUnit, string pIDCircuit)
		{
			// copy components
			this.m_strIDUnit      = pIDUnit;		
			this.m_strIDCircuit   = pIDCircuit;		
			// Without a given share the circuit counts as the full contribution, 1, as for a
			// direct convective unit.
			this.m_fContribution  = 1;//[KonVal] hard coded value 	
		}

		#region Properties
		public string strIDUnit
		{
			get {return m_strIDUnit;}
			set {m_strIDUnit = (string)value;}
		}
		public string strIDCircuit
		{
			get {return m_strIDCircuit;}
			set {m_strIDCircuit = (string)value;}
		}
		public float		fContribution
		{
			get {return m_fContribution;}
			set {m_fContribution = (float)value;}
		}
		#endregion	// Properties

		#region Serialization constructor & GetObjectData (for binary (de)serialization)

		/// <summary>
		/// Serialization constructor
		/// </summary>
		/// <param name="info"></param>
		/// <param name="context"></param>
		protected P0UnitCircuitInterrelationElement (System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
			: base (info, context) 
		{
			this.m_strIDUnit = info.GetString("m_strIDUnit");
			this.m_strIDCircuit = info.GetString("m_strIDCircuit");
			this.m_fContribution = info.GetSingle("m_fContribution");
			// The matrix is always read, so the key must exist even when the saved value was null.
			this.m_P0UnitCircuitInterrelationMatrix = (P0UnitCircuitInterrelationMatrix)info.GetValue("m_P0UnitCircuitInterrelationMatrix", typeof(P0UnitCircuitInterrelationMatrix));

			m_SerVersionInterrelationElement=10702;
		}

		/// <summary>
		/// Interface method of ISerializable
		/// The caller of this method checks permission thus no attributes are needed.
		/// </summary>
		/// <param name="info"></param>
		/// <param name="context"></param>
		public void GetObjectData
			(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
		{
			// save version number of this class
			info.AddValue("m_SerVersionP0UnitCircuitInterrelationElement", m_SerVersionInterrelationElement);

			// call Base class function
			base.GetObjectData(info, context);

			// write other values
			info.AddValue("m_strIDUnit",m_strIDUnit);
			info.AddValue("m_strIDCircuit",m_strIDCircuit);
			info.AddValue("m_fContribution",m_fContribution);
			// Null is allowed here and comes back as null from GetValue on load.
			info.AddValue("m_P0UnitCircuitInterrelationMatrix",m_P0UnitCircuitInterrelationMatrix);
		}
		#endregion
	}
}
