using System;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Soap;
using System.Runtime.InteropServices;


namespace DIN18599DataModel.P4Lighting
{
    /// <summary>
    /// The class "P4LightingControl" describes the lighting control system
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P4LightingControl : P0BaseClass, ISerializable, System.ICloneable
    {
		// serialization version description
		// 20000: new
        /// <summary>
        /// number of references to this object
        /// </summary>
        protected int m_iReferenceCount;
        /// <summary>
        /// "Beleuchtungsregelung"
        ///	0: "dauernd Vorhalten" 
        ///	1: "nach Zeitablauf durch den Nutzer einschaltbar" (sofern Kunstlichtsituation vorhanden)
        ///	2: "automatisch nach Tageslichtabhängigkeit oder Bewegungsmelder"
        /// </summary>
        protected short m_enumC_prae_kon;
        /// <summary>
        /// the daylight depending control of the artificial lighting
        /// </summary>
        protected short m_enumDaylightDependingControl;



        /// <summary>
        /// Lighting control settings; the clone methods copy through the copy constructor,
        /// including the reference count.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P4LightingControl(this);
        }

        #region ICloneable Members

        public new object Clone()
        {
            return new P4LightingControl(this);
        }

        public P4LightingControl CloneThis()
        {
            return new P4LightingControl(this);
        }

        #endregion

        // serialization version description
        // 20000: new
        protected int m_SerVersion = 20000;

        /// <summary>
        /// copy constructor
        /// </summary>
        public P4LightingControl(P4LightingControl pExistingObject) : base((P0BaseClass)pExistingObject)
        {
            // A null source leaves both enums at 0.
            if (pExistingObject==null) 
            {
                return;
            }

            m_iReferenceCount = pExistingObject.m_iReferenceCount;
            m_enumC_prae_kon = pExistingObject.m_enumC_prae_kon;
            m_enumDaylightDependingControl = pExistingObject.m_enumDaylightDependingControl;
        }



        public P4LightingControl()
        : base()
        {
        }



        public P4LightingControl(string pID, string pName)
            : base()
        {
            m_strObjectID = pID;
            m_strName = pName;

        }

        /// <summary>
        /// Unlike the other constructors, this one sets both control enums at creation.
        /// </summary>
        public P4LightingControl(string pID, string pName, short penumC_prae_kon, short pEnumDaylightDependingControl)
            : base()
        {
            m_strObjectID = pID;
            m_strName = pName;
            m_enumC_prae_kon = penumC_prae_kon;
            m_enumDaylightDependingControl = pEnumDaylightDependingControl;

        }

        /// <summary>
        /// the number of objects (members, boundaries, etc. ) referring to this one.
        /// To create the right list in the MainTreeView it is necessary to count
        /// each members reference to a specific object.
        /// </summary>
        /// <value><c>short </c> the number of references</value>
        public short iReferenceCount { get { return (short)m_iReferenceCount; } set { m_iReferenceCount = value; } }

        /// <summary>
        /// for a description of this parameter, see <see cref="m_enumC_prae_kon"/>
        /// </summary>
        public short enumC_prae_kon { get { return m_enumC_prae_kon; } set { m_enumC_prae_kon = value; } }
        /// <summary>
        /// for a description of this parameter, see <see cref="m_enumDaylightDependingControl"/>
        /// </summary>
        public short enumDaylightDependingControl { get { return m_enumDaylightDependingControl; } set { m_enumDaylightDependingControl = value; } }

        /// <summary>
        /// deserialization constructor
        /// </summary>
        protected P4LightingControl(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // Files without the version key are read as version 0.
            m_SerVersion = 0;

            //~ katalog-version wird eingelesen, (ist ggf. noch nicht vorhanden)

            SerializationInfoEnumerator enumerator = info.GetEnumerator();
            while (enumerator.MoveNext())
            {
                if (enumerator.Current.Name.Equals("m_SerVersionP4LightingControl"))
                {
                    m_SerVersion = info.GetInt32("m_SerVersionP4LightingControl");
                    break;
                }
            }

            m_iReferenceCount = info.GetInt32("m_iReferenceCount");
            m_enumC_prae_kon = info.GetInt16("m_enumC_prae_kon");
            // Only files at version 20000 or later carry the daylight-dependent control; older
            // files leave it at 0.
            if (this.m_SerVersion >= 20000)
            {
                m_enumDaylightDependingControl = info.GetInt16("m_enumDaylightDependingControl");
            }


            // up to date
            m_SerVersion = 20000;
        }

        /// <summary>
        /// serialize object
        /// </summary>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // All fields are always written under this class's own version key.
            info.AddValue("m_SerVersionP4LightingControl", m_SerVersion);
            base.GetObjectData(info, context);

            // save all members variable in the temporary serialization context
            info.AddValue("m_iReferenceCount", m_iReferenceCount);
            info.AddValue("m_enumC_prae_kon", m_enumC_prae_kon);
            info.AddValue("m_enumDaylightDependingControl", m_enumDaylightDependingControl);
        }
    }
}
