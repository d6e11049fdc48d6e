using System;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P0GeneralModel
{
    /// <summary>
    /// heat exchange area by 16BIMSchV and input tables
    /// </summary>
    [Serializable, System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P0HeatTransferringArea : P0ResultsBaseClass, ISerializable, ICloneable
    {
        /// <summary>
        /// Written first by GetObjectData under its own key; the deserialization constructor never
        /// reads it back and sets a fixed number instead.
        /// </summary>
        private int m_SerVersionP0HeatTransferringArea = 10807; 
        #region members
        /// <summary>
        /// heat exchange area, that is not connected with other units
        /// </summary>
        private float m_fA_D;
        /// <summary>
        /// heat exchange area, which is connected to external air
        /// </summary>
        private float m_fA_iu;        
        /// <summary>
        /// heat exchange area with adjacent building- or room units 
        /// </summary>
        private float m_fA_iz;
        /// <summary>
        /// heat exchange area with soil
        /// </summary>
        private float m_fA_s;
        #endregion
        #region Constructors
        /// <summary>
        /// copy constructor
        /// </summary>
        public P0HeatTransferringArea(P0HeatTransferringArea pExistingObject) : base(pExistingObject)
        {
            // A null source leaves all four areas at their default of 0, but the base copy
            // constructor reads the source first, so null still fails there before this check is
            // reached.
            if (pExistingObject == null) return;
            this.m_fA_D = pExistingObject.m_fA_D;
            this.m_fA_iu = pExistingObject.m_fA_iu;
            this.m_fA_iz = pExistingObject.m_fA_iz;
            this.m_fA_s = pExistingObject.m_fA_s;
        }
        /// <summary>
        /// constructor
        /// </summary>
        public P0HeatTransferringArea()
        {
            // fValue and all four areas start at 0, so AddUp on a fresh object gives 0.
            Reset();
        }
        #endregion
        #region Properties
        public float fA_D
        {
            get { return m_fA_D; }
            set { this.m_fA_D = value; }
        }
        public float fA_iu
        {
            get { return m_fA_iu; }
            set { this.m_fA_iu = value; }
        }
        public float fA_iz
        {
            get { return m_fA_iz; }
            set { this.m_fA_iz = value; }
        }
        public float fA_s
        {
            get { return m_fA_s; }
            set { this.m_fA_s = value; }
        }
        #endregion
        #region public Methods
        /// <summary>
        /// reset all values to 0
        /// </summary>
        public override void Reset()
        {
            fValue = 0;
            m_fA_D = 0;
            m_fA_iu = 0;
            m_fA_iz = 0;
            m_fA_s = 0;
        }
        /// <summary>
        /// adds all values together. "fValue" is valid afterwards
        /// </summary>
        public override void AddUp()
        {
            // fValue holds this sum only after AddUp; setting an area later does not update it.
            // Example: 10 + 20 + 5 + 15 gives fValue 50.
            fValue = m_fA_D + m_fA_iu + m_fA_iz + m_fA_s;
        }
        #endregion
        #region serialization
        /// <summary>
        /// deserialization constructor
        /// </summary>
        protected P0HeatTransferringArea(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
            : base(info, context)
        {
            // The stored version key is not read; any object loaded this way reports this fixed
            // number until it is saved again.
            m_SerVersionP0HeatTransferringArea = 10702;
            this.m_fA_D = info.GetSingle("m_fA_D");
            this.m_fA_iu = info.GetSingle("m_fA_iu");
            this.m_fA_iz = info.GetSingle("m_fA_iz");
            this.m_fA_s = info.GetSingle("m_fA_s");
        }
        /// <summary>
        /// serialization method
        /// </summary>
        public new void GetObjectData(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
        {
            // Key order is version, base fields, then the four areas; the deserialization
            // constructor reads areas by name, so only the names must stay stable.
            info.AddValue("m_SerVersionP0HeatTransferringArea", m_SerVersionP0HeatTransferringArea);
            base.GetObjectData(info, context);
            info.AddValue("m_fA_D", this.m_fA_D);
            info.AddValue("m_fA_iu", this.m_fA_iu);
            info.AddValue("m_fA_iz", this.m_fA_iz);
            info.AddValue("m_fA_s", this.m_fA_s);
        }
        #endregion
        /// <summary>
        /// cloning
        /// </summary>
        public new object Clone()
        {
            return this.CloneThis();
        }
        /// <summary>
        /// cloning
        /// </summary>
        public new P0HeatTransferringArea CloneThis()
        {
            // The copy constructor copies fValue through the base, so the clone keeps the last
            // AddUp result without summing again.
            P0HeatTransferringArea ret = new P0HeatTransferringArea(this);
            return ret;
        }
    }
}
