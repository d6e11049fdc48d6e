using System;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P0GeneralModel
{
    /// <summary>
    /// base class of all results
    /// </summary>
    [Serializable, System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P0ResultsBaseClass : ISerializable, ICloneable
    {
        /// <summary>
        /// Written but never read back; deserialization sets this fixed number.
        /// </summary>
        private int m_SerVersionP0ResultsBaseClass = 10702;
        #region members
        /// <summary>
        /// all these results hold the attribute "fValue", so handle it here in the base class
        /// </summary>
        protected float m_fValue;
        #endregion
        #region Constructors
        /// <summary>
        /// default constructor
        /// </summary>
        public P0ResultsBaseClass()
        { }
        #endregion
        #region Clone
        /// <summary>
        /// cloning
        /// </summary>
        public object Clone()
        {
            return this.CloneThis();
        }
        /// <summary>
        /// cloning
        /// </summary>
        public P0ResultsBaseClass CloneThis()
        {
            // Creates a base object only; derived types hide this with new, so a call through a
            // base reference returns a plain P0ResultsBaseClass.
            P0ResultsBaseClass ret = new P0ResultsBaseClass(this);
            return ret;
        }
        /// <summary>
        /// copy constructor
        /// </summary>
        public P0ResultsBaseClass(P0ResultsBaseClass pExistingObject)
        {
            // Throws on a null argument, so the null checks in derived copy constructors are never
            // reached with null.
            this.m_fValue = pExistingObject.m_fValue;
        }
        #endregion
        #region Properties
        public float fValue
        {
            get { return m_fValue; }
            set { this.m_fValue = value; }
        }
        #endregion
        #region public Methods
        /// <summary>
        /// resets "fValue" to 0
        /// </summary>
        public virtual void Reset()
        {
            m_fValue = 0;
        }
        /// <summary>
        /// not defined
        /// </summary>
        public virtual void AddUp()
        {
        }
        #endregion
        #region serialization
        /// <summary>
        /// dserialization constructor
        /// </summary>
        protected P0ResultsBaseClass(SerializationInfo info, StreamingContext context)
        {
            try
            {
                // A missing key leaves fValue at 0 instead of failing to load; derived types do
                // not use this fallback for their own fields.
                m_fValue = info.GetSingle("m_fValue");
            }
            catch
            {
                m_fValue = 0;
            }
            m_SerVersionP0ResultsBaseClass = 10702;
        }
        /// <summary>
        /// serialization method
        /// </summary>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Derived classes hide this method with new instead of overriding it, so the
            // serializer calls the one that ISerializable maps for the runtime type.
            info.AddValue("m_SerVersionP0ResultsBaseClass", m_SerVersionP0ResultsBaseClass);
            info.AddValue("m_fValue", this.m_fValue);
        }
        #endregion
        /// <summary>
        /// converts into formatted text
        /// </summary>
        public override string ToString()
        {
            // Example: 1234.5 gives "1,234.50" under an English culture; the separators follow the
            // current culture.
            return m_fValue.ToString("n2");
        }
    }
}
