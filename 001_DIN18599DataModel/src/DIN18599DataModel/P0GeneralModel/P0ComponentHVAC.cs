using System;
using System.Runtime.Serialization;
using static DIN18599DataModel.DIN18599Enumerations.P0Enums;
using DIN18599DataModel.P0GeneralModel.Results;
namespace DIN18599DataModel.P0GeneralModel
{
    /// <summary>
    /// Base class for active components or more precise circuits of HVAC
    /// </summary>
    /// <remarks>
    /// <para>
    /// object of this class correspond to one HVAC circuit within a building.
    /// </para>
    /// </remarks>
    [Serializable]
    [System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class P0ComponentHVAC : P0BaseClass, ISerializable, ICloneable
    {
        #region local variables
        /// <summary>
        /// component type as read from older files
        /// </summary>
        protected short m_sType;
        /// <summary>
        /// reference counter, decreased every time a reference is not used any more
        /// </summary>
        protected int m_iReferenceCount = 0;
        #endregion
        #region deep cloning
        /// <summary>
        /// deep cloning - leaf element
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            // Returns the component type, so the parent ID and the reference count survive cloning
            // through a base reference.
            return new P0ComponentHVAC(this);
        }
        #endregion
        #region serialization
        /// <summary>
        /// our overloaded serialization number
        /// </summary>
        private int m_iSerVersionComponentHVAC = 40099;
        #endregion
        #region private variables
        /// <summary>
        /// ID of the parent instance
        /// </summary>
        protected string m_strParentID = "";
        #endregion
        #region initialization
        /// <summary>
        /// initializing constructor
        /// </summary>
        public P0ComponentHVAC()
        {
            // nothing to do here
        }
        /// <summary>
        /// copy constructor
        /// </summary>
        public P0ComponentHVAC(P0ComponentHVAC pSource)
            : base(pSource)
        {
            this.m_strParentID = pSource.m_strParentID;
            // The clone starts with the source's reference count, not with 0.
            this.m_iReferenceCount = pSource.m_iReferenceCount;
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
        /// deep cloning - non virtual version
        /// </summary>
        public P0ComponentHVAC CloneThis()
        {
            return new P0ComponentHVAC(this);
        }
        #endregion
        #region public properties
        /// <summary>
        /// reference counter, decreased every time a reference is not used any more
        /// </summary>
        public short iReferenceCount
        {
            get
            {
                // The stored value is an int but is shown as a short, so counts above 32767 wrap
                // around when read.
                return (short)m_iReferenceCount;
            }
            set
            {
                m_iReferenceCount = value;
            }
        }
        /// <summary>
        /// name of the component (the name of P0BaseClass, as the P5..P8 components call it)
        /// </summary>
        public string strObjectName
        {
            get
            {
                return this.m_strName;
            }
            set
            {
                this.m_strName = value;
            }
        }
        /// <summary>
        /// string associated to the Id of the parent instance
        /// </summary>
        public string strParentID
        {
            get
            {
                return this.m_strParentID;
            }
            set
            {
                this.m_strParentID = value;
            }
        }
        #endregion
        #region serialization
        /// <summary>
        /// deserializing constructor - need to be present to be compatible with ISerializable
        /// </summary>
        protected P0ComponentHVAC(SerializationInfo info, StreamingContext ctxt)
            : base(info, ctxt)
        {
            // Required key, so loading a component saved without it throws before any fallback
            // runs.
            int aSerVersion = info.GetInt32("m_SerVersionP0ComponentHVAC");
            // Version 0 files may store the count under a class-qualified key; the plain key is
            // tried when that read throws.
            if (aSerVersion == 0)
            {
                try
                {
                    this.m_iReferenceCount = info.GetInt32("P0ComponentHVAC+m_iReferenceCount");
                }
                catch
                {
                    this.m_iReferenceCount = info.GetInt32("m_iReferenceCount");
                }
            }
            else
            {
                this.m_iReferenceCount = info.GetInt32("m_iReferenceCount");
            }
            // Files before 30043 have no parent ID and keep the empty default.
            if (aSerVersion >= 30043)
            {
                this.m_strParentID = info.GetString("m_strParentID");
            }
            // The legacy type is kept only for older files, so that P0CircuitHVAC can turn it into
            // its circuit type; newer files leave it at 0.
            if (aSerVersion < 40099)
            {
                this.m_sType = info.GetInt16("m_enumType");
            }
        }

        /// <summary>
        /// need to be present to be compatible with ISerializable
        /// </summary>
        [System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Written first, then the base fields, then this class's own fields; reading uses
            // keys, not positions, so the order has no effect on loading.
            info.AddValue("m_SerVersionP0ComponentHVAC", this.m_iSerVersionComponentHVAC);
            //
            base.GetObjectData(info, context);
            //
            info.AddValue("m_iReferenceCount", this.m_iReferenceCount);
            // m_sType is not written, so it only lives in files older than 40099.
            info.AddValue("m_strParentID", this.m_strParentID);
        }
        #endregion
    }
}
