using System;
using System.Runtime.Serialization;
namespace DIN18599DataModel.P0GeneralModel
{
    /// <summary>
    /// Summary description for P0CircuitRelation.
    /// </summary>
    [Serializable]
    [System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class P0CircuitRelation : ISerializable, ICloneable
    {
        /// <summary>
        /// cloning function (inherited from IClonable, needed for COM visibility)
        /// </summary>
        public object Clone()
        {
            return this.CloneThis();
        }
        /// <summary>
        /// deep cloning - non virtual version
        /// </summary>
        public P0CircuitRelation CloneThis()
        {
            // Copies only the circuit ID and contribution; the version field keeps its
            // initializer.
            return new P0CircuitRelation(this);
        }
        #region serialization
        /// <summary>
        /// pointer on the version of serialization
        /// </summary>
        /// <returns>In case of upwards/downwards compatibility problems, we need this information</returns>
        private int m_iSerVersion = 10702;
        #endregion
        #region initialization
        /// <summary>
        /// copy constructor
        /// </summary>
        public P0CircuitRelation(P0CircuitRelation pExistingObject)
        {
            // A null source gives an empty relation: a null circuit ID and a contribution of 0.
            if (pExistingObject == null)
                return;
            this.m_strCircuitID = pExistingObject.m_strCircuitID;
            // The contribution is stored as given; the code does no range or sum check.
            this.m_fContribution = pExistingObject.m_fContribution;
        }

        /// <summary>
        /// initializing constructor - need to be present to be compatible with ISerializable
        /// </summary>
        public P0CircuitRelation()
        {
        }
        /// <summary>
        /// destructor
        /// </summary>
        ~P0CircuitRelation()
        {
        }
        #endregion
        #region local data definition
        /// <summary>
        /// string associated to the Id of the circuit, we want to relate
        /// </summary>
        private string m_strCircuitID;
        /// <summary>
        /// the contribution of the referenced instance
        /// </summary>
        private float m_fContribution;
        #endregion
        #region public access to local variables
        /// <summary>
        /// string associated to the Id of the circuit, we want to relate
        /// </summary>
        public string strCircuitID
        {
            get
            {
                return this.m_strCircuitID;
            }
            set
            {
                this.m_strCircuitID = value;
            }
        }
        /// <summary>
        /// the contribution of the referenced instance
        /// </summary>
        public float fContribution
        {
            get
            {
                return this.m_fContribution;
            }
            set
            {
                this.m_fContribution = value;
            }
        }
        #endregion
        #region serialization
        /// <summary>
        /// deserializing constructor - need to be present to be compatible with ISerializable
        /// </summary>
        protected P0CircuitRelation(SerializationInfo info, StreamingContext ctxt)
        {
            // The written version number is never read, so both keys must exist in every file that
            // is loaded.
            this.m_strCircuitID = info.GetString("m_strCircuitID");
            this.m_fContribution = info.GetSingle("m_fContribution");
            this.m_iSerVersion = 10702;
        }

        /// <summary>
        /// need to be present to be compatible with ISerializable
        /// </summary>
        [System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // The version is written under the key m_SerVersionP0CircuitRelation.
            info.AddValue("m_SerVersionP0CircuitRelation", this.m_iSerVersion);
            //
            info.AddValue("m_strCircuitID", this.m_strCircuitID);
            info.AddValue("m_fContribution", this.m_fContribution);
        }
        #endregion
    }
}
