using System;
using System.Xml.Serialization;
using System.Runtime.Serialization;
namespace DIN18599DataModel.P0GeneralModel
{
    /// <summary>
    /// Summary description for P0BaseClass.
    /// </summary>
    /// <remarks>
    /// <para>
    /// This is the basic data model structure that we use here in order to work with the documents.
    /// </para>
    /// </remarks>
    [Serializable]
    [System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class P0BaseClass : ISerializable, ICloneable
    {
        #region local variables
        /// <summary>
        /// the building associated with this instance
        /// </summary>
        protected DIN18599Building m_Building;
        /// <summary>
        /// our Id associated with the P0Base type
        /// </summary>
        protected short m_sTypeIDClass;
        /// <summary>
        /// deep cloning - leaf element
        /// </summary>
        public virtual P0BaseClass CloneLeaf()
        {
            // Returns a plain P0BaseClass even when called on a derived instance that does not
            // override it, so derived classes override this to keep their own type and fields.
            return new P0BaseClass(this);
        }
        #endregion
        #region serialization
        /// <summary>
        /// pointer on the version of serialization
        /// </summary>
        /// <returns>In case of upwards/downwards compatibility problems, we need this information</returns>
        protected int m_iSerVersion = 10702;
        #endregion
        #region values
        /// <summary>
        /// Values information, never reset
        /// </summary>
        protected string m_strObjectID = Guid.NewGuid().ToString();
        /// <summary>
        /// Descriptive name of the instance
        /// </summary>
        protected string m_strName = "";
        /// <summary>
        /// varaible to hold additioaln infromation if the user wants to add additional info, but these will not be edited or considered in any way by the proram
        /// </summary>
        protected string m_strAdditionalInfo = "";
        #endregion
        #region inits
        /// <summary>
        /// empty initializing constructor for comVisibility
        /// </summary>
        public P0BaseClass()
        {
            // nothing to do here
        }
        /// <summary>
        /// initializing constructor
        /// </summary>
        public P0BaseClass(string pName)
        {
            // The object ID is not passed here, so it keeps the new GUID from its field
            // initializer.
            this.m_strName = pName;
        }
        /// <summary>
        /// initializing constructor
        /// </summary>
        public P0BaseClass(string pID, string pName)
        {
            // Replaces the generated GUID; the caller must keep this ID unique, because equality
            // is decided by the ID alone.
            this.m_strObjectID = pID;
            this.m_strName = pName;
        }
        /// <summary>
        /// initializing constructor
        /// </summary>
        public P0BaseClass(DIN18599Building pBuild, string pID, string pName)
        {
            this.m_Building = pBuild;
            this.m_strObjectID = pID;
            this.m_strName = pName;
        }
        /// <summary>
        /// initializing constructor
        /// </summary>
        public P0BaseClass(string pID, string pName, short pTypeIDClass)
        {
            this.m_strObjectID = pID;
            this.m_strName = pName;
            this.m_sTypeIDClass = pTypeIDClass;
        }
        /// <summary>
        /// initializing constructor
        /// </summary>
        public P0BaseClass(DIN18599Building pBuild, string pID, string pName, short pTypeIDClass)
        {
            this.m_Building = pBuild;
            this.m_strObjectID = pID;
            this.m_strName = pName;
            this.m_sTypeIDClass = pTypeIDClass;
        }
        /// <summary>
        /// copy constructor
        /// </summary>
        public P0BaseClass(P0BaseClass pSource)
        {
            // A null source leaves every field at its initializer, so the copy gets a fresh GUID
            // and an empty name.
            if (pSource == null)
                return;
            // The copy keeps the same ID, so it compares equal to its source under Equals and ==.
            this.m_strObjectID = pSource.m_strObjectID;
            this.m_strName = pSource.m_strName;
            // The building reference is shared with the source, not cloned.
            this.m_Building = pSource.m_Building;
            this.m_sTypeIDClass = pSource.m_sTypeIDClass;
            this.m_strAdditionalInfo = pSource.m_strAdditionalInfo;
        }
        #endregion
        #region cloning
        /// <summary>
        /// cloning function (inherited from IClonable, needed for COM visibility)
        /// </summary>
        public object Clone()
        {
            // Always creates a P0BaseClass, because CloneThis is not virtual; to keep the runtime
            // type of a derived object use CloneLeaf.
            return this.CloneThis();
        }
        /// <summary>
        /// deep cloning - non virtual version
        /// </summary>
        public P0BaseClass CloneThis()
        {
            return new P0BaseClass(this);
        }
        #endregion
        #region comparison
        /// <summary>
        /// comparing
        /// </summary>
        public override bool Equals(object obj)
        {
            // Only the object ID is compared; name, type ID, building and additional info are
            // ignored.
            if (!(obj is P0BaseClass))
                return false;
            P0BaseClass x = (P0BaseClass)obj;
            // Both sides of the OR test the same thing, so this is a single comparison of the IDs.
            if (this.m_strObjectID != x.m_strObjectID || this.m_strObjectID != x.m_strObjectID)
                return false;
            return true;
        }

        /// <summary>
        /// comparison
        /// </summary>
        public static bool operator ==(P0BaseClass x, P0BaseClass y)
        {
            // The cast to object avoids calling this operator again; two nulls count as equal, and
            // exactly one null counts as unequal.
            if ((object)x == null)
                return ((object)y == null);
            return x.Equals(y);
        }

        /// <summary>
        /// comparison
        /// </summary>
        public static bool operator !=(P0BaseClass x, P0BaseClass y)
        {
            return !(x == y);
        }

        /// <summary>
        /// comparison
        /// </summary>
        public override int GetHashCode()
        {
            // Uses the hash of the object ID, so two objects that are equal by ID have the same
            // hash code and act as the same key in a hash table.
            return this.m_strObjectID == null ? 0 : this.m_strObjectID.GetHashCode();
        }
        #endregion
        #region public properties
        /// <summary>
        /// string identification
        /// </summary>
        /// <remarks>
        /// <para>
        /// The part of the application that calculates the
        /// values have to make sure that the ID is unique.
        /// </para>
        /// </remarks>
        public string strObjectID
        {
            get
            {
                return this.m_strObjectID;
            }
            set
            {
                this.m_strObjectID = value;
            }
        }
        /// <summary>
        /// name
        /// </summary>
        public string strName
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
        /// associated Building
        /// </summary>
        [XmlIgnore]
        public DIN18599Building Building
        {
            get
            {
                return this.m_Building;
            }
            set
            {
                this.m_Building = value;
            }
        }
        /// <summary>
        /// get the exact Typ of the instance, each document has an ID that is unique
        /// </summary>
        public short sTypeIDClass
        {
            get
            {
                return this.m_sTypeIDClass;
            }
            set
            {
                this.m_sTypeIDClass = value;
            }
        }
        /// <summary>
        /// variable to hold additional information
        /// </summary>
        public string strAdditionalInfo
        {
            get
            {
                return this.m_strAdditionalInfo;
            }
            set
            {
                this.m_strAdditionalInfo = value;
            }
        }
        #endregion
        #region CheckConsistency
        /// <summary>
        /// check consistency of ojbects that are on the tree already
        /// </summary>
        public virtual bool CheckConsistency()
        {
            // The base class has nothing to check; derived classes override this to add their own
            // checks.
            return true;
        }
        #endregion
        #region serialization
        /// <summary>
        /// deserializing constructor - need to be present to be compatible with ISerializable
        /// </summary>
        protected P0BaseClass(SerializationInfo info, StreamingContext ctxt)
        {
            // All fields are required here, so a stream that lacks one of them makes the matching
            // Get call throw.
            this.m_strObjectID = info.GetString("m_strObjectID");
            this.m_strName = info.GetString("m_strName");
            this.m_sTypeIDClass = info.GetInt16("m_sTypeIDClass");
            // The building is read back through the formatter's object graph, so objects that
            // shared one building before saving share it again after loading.
            this.m_Building = (DIN18599Building)info.GetValue("m_Building", typeof(DIN18599Building));
            this.m_strAdditionalInfo = info.GetString("m_strAdditionalInfo");
            //
            this.m_iSerVersion = 10702;
        }

        /// <summary>
        /// deserializing constructor - need to be present to be compatible with ISerializable
        /// </summary>
        protected P0BaseClass(SerializationInfo info, StreamingContext ctxt, short aTypeIDClass)
        {
            #region some attributes introduced later are optional, because older files need to be compatible
            // Each field is read on its own, so a field missing from an older file leaves its
            // initializer value instead of stopping the load.
            try
            {
                this.m_strObjectID = info.GetString("m_strObjectID");
            }
            catch { }
            try
            {
                this.m_strName = info.GetString("m_strName");
            }
            catch { }
            // Reads the ID and name a second time; since the key is the same, this gives the same
            // result as the first read.
            try
            {
                this.m_strObjectID = info.GetString("m_strObjectID");
            }
            catch { }
            try
            {
                this.m_strName = info.GetString("m_strName");
            }
            catch { }
            try
            {
                this.m_sTypeIDClass = info.GetInt16("m_sTypeIDClass");
            }
            catch { }
            try
            {
                this.m_Building = (DIN18599Building)info.GetValue("m_Building", typeof(DIN18599Building));
            }
            catch { }
            try
            {
                this.m_strAdditionalInfo = info.GetString("m_strAdditionalInfo");
            }
            catch { }
            #endregion
            //
            this.m_iSerVersion = 10702;
        }

        /// <summary>
        /// need to be present to be compatible with ISerializable
        /// </summary>
        [System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // The version is written under a class-specific key, so base and derived classes can
            // each store their own version in the same SerializationInfo.
            info.AddValue("m_SerVersionP0BaseClass", this.m_iSerVersion);
            //
            info.AddValue("m_strObjectID", this.m_strObjectID);
            info.AddValue("m_strName", this.m_strName);
            info.AddValue("m_sTypeIDClass", this.m_sTypeIDClass);
            info.AddValue("m_Building", this.m_Building);
            info.AddValue("m_strAdditionalInfo", this.m_strAdditionalInfo);
        }
        #endregion
        #region overrides
        /// <summary>
        /// more precise conversion to string
        /// </summary>
        public override string ToString()
        {
            return this.m_strName;
        }
        #endregion
    }
}
