/*
 * Stores one linear thermal bridge as two floats, fL and fPhi, on top of the ID and name handled
 * by P0BaseClass. Clone, CloneThis and the CloneLeaf override all go through the internal copy
 * constructor. Binary serialization writes the version tag, then the base data, then the two
 * floats.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P2HeatingCooling
{
    [Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisibleAttribute(true)]
	public class P2LinearThermalBridge : P0BaseClass, ISerializable, ICloneable
	{
		#region constructors
        private int m_SerVersionP2LinearThermalBridge = 10702;

		public P2LinearThermalBridge()
		{
		}
		
		public override P0BaseClass CloneLeaf()
		{
			// Lets code that holds only a P0BaseClass obtain a P2LinearThermalBridge copy through
			// the same copy constructor used by Clone.
			return new P2LinearThermalBridge(this);
		}

		public P2LinearThermalBridge(string pID, string pName, float pL, float pPhi) : base(pID, pName)
		{
			m_fL = pL;
			m_fPhi = pPhi;
		}
		public Object Clone()
		{
			return this.CloneThis();
		}

        /// <summary>
        /// clone creation
        /// </summary>
        public P2LinearThermalBridge CloneThis() {
			return new P2LinearThermalBridge(this);
		}

        internal P2LinearThermalBridge(P2LinearThermalBridge pExistingObject)
            : base(pExistingObject) {
			// The base copy constructor runs before this check; past it, a null source leaves both
			// floats at zero.
			if (pExistingObject == null) {
				return;
			}

            this.fL = pExistingObject.fL;
            this.fPhi = pExistingObject.fPhi;
        }
        #endregion constructors

        #region member variables
        private float m_fL;
        private float m_fPhi;
        #endregion member variables

		#region structs, enums, events
		#endregion
        #region properties
        public float fL {
            get { return m_fL; }
            set { m_fL = value; }
        }
        public float fPhi {
            get { return m_fPhi; }
            set { m_fPhi = value; }
        }
		#endregion
		#region serialization & resource, deserialization
		/// <summary>
		/// Deserialisierung
		/// </summary>
        protected P2LinearThermalBridge(SerializationInfo info, StreamingContext context) : base(info, context) {
            // Reads the m_fL and m_fPhi keys written by GetObjectData after the base constructor
            // has read its own data. The stored version tag is not read; the field is simply set
            // back to 10702.
            this.fL = info.GetSingle("m_fL");
            this.fPhi = info.GetSingle("m_fPhi");

            this.m_SerVersionP2LinearThermalBridge = 10702;
		}

		/// <summary>
		/// Method is called when serializing this container.
		/// </summary>
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
            // The class lists ISerializable again, so the formatter calls this method rather than
            // the base one. Calling base.GetObjectData keeps the base members in the stream that
            // the base deserialization constructor expects.
            info.AddValue("m_SerVersionP2LinearThermalBridge",
                          this.m_SerVersionP2LinearThermalBridge);

            base.GetObjectData(info, context);

            info.AddValue("m_fL", this.fL);
			info.AddValue("m_fPhi", this.fPhi);
		}
        #endregion serialization & resource, deserialization
    }
}
