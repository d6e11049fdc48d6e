/*
 * Holds the settings of a steam-generation HVAC component derived from P0ComponentHVAC: an Int16
 * construction-type code, an energy-source name and the float ff_m_ac_f. Inside the library, an
 * instance can be created with an ID, a name and an owning building. Cloning goes through the copy
 * constructor. Binary serialization writes a version stamp, the base data and the three fields.
 */
using System;
using System.Security.Permissions;
using System.Text;
using System.Xml;
using System.Xml.Linq; //to Create, Load and Save XML Files in LINQ
using System.Runtime.InteropServices;  // for ClassInterface
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;
using System.Runtime.Serialization.Formatters.Soap; 

using DIN18599DataModel.P0GeneralModel;

using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P7Cooling
{
    /// <summary>
    /// ClassInterfaceType.AutoDual generates a dual COM interface from the class, so every public
    /// member here becomes part of it.
    /// </summary>
    [Serializable, 
    ClassInterface(ClassInterfaceType.AutoDual), 
    ComVisible(true)]
    /// <summary>
    /// Dampferzeugung
    /// </summary>
    public class P7ACSteamMoistener : P0ComponentHVAC, ISerializable, ICloneable

    {
        #region ICloneable Members
        public override P0BaseClass CloneLeaf()
        {
            return new P7ACSteamMoistener(this);
        }
        public object Clone()
        {
            return CloneThis();
        }
        public P7ACSteamMoistener CloneThis()
        {
            return new P7ACSteamMoistener(this);
        }
        #endregion
        /// <summary>
        /// GetObjectData writes this stamp, but the deserializing constructor does not read it
        /// back; it sets 10702 again.
        /// </summary>
        int m_SerVersionP7ACSteamMoistener = 10702;

        #region Member variables
        Int16 m_enumSteamGeneration;        // Wie ist die Bauweise des Dampferzeugers
        string m_strEnergySource;
        float m_ff_m_ac_f ;

        #endregion //Member variables

        //copy constructor
        public P7ACSteamMoistener(P7ACSteamMoistener pExistingObject):base(pExistingObject)
        {
            // When the source is null, the fields stay at their defaults: code zero, source null
            // and ff_m_ac_f zero.
            if (pExistingObject == null)
            {
                return;
            }
            this.m_enumSteamGeneration = pExistingObject.m_enumSteamGeneration;
            m_strEnergySource = pExistingObject.m_strEnergySource;
            m_ff_m_ac_f = pExistingObject.m_ff_m_ac_f;
        }

        public P7ACSteamMoistener()
        {
        }
        ~P7ACSteamMoistener()
        {
        }

        #region Constructors

        /// <summary>
        /// Sets the inherited strObjectID from the label and strName from pstrUser, then links the
        /// owning building through SetBuildOwnerTo.
        /// </summary>
        internal P7ACSteamMoistener(string pstrLabel, string pstrUser, DIN18599Building pDIN18599Building)
        {
            strObjectID = pstrLabel;
            strName = pstrUser;
            SetBuildOwnerTo(pDIN18599Building);
        }
        /// <summary>
        /// This goes through the property setter rather than the field, so the setter's
        /// empty-to-null rule applies.
        /// </summary>
        internal void ResetEnergySource()
        {
            strEnergySource = null;
        }
        /// <summary>
        /// Hides the base Reset and does not call it, so only ff_m_ac_f is cleared; the code and
        /// the energy source are kept.
        /// </summary>
        public new void Reset()
        {
            m_ff_m_ac_f = 0.0f;
        }
        internal void SetBuildOwnerTo(DIN18599Building pDIN18599Building)
        {
            m_Building = pDIN18599Building;
        }
        #endregion

        public Int16 enumSteamGeneration
        {
            get
            {
                return m_enumSteamGeneration;
            }
            set
            {
                m_enumSteamGeneration = value;	
            }
        }

        public string strEnergySource
        {
            get
            {
                return m_strEnergySource;
            }
            set
            {
                // Both null and an empty string are stored as null, so readers only need to test
                // for null. For example, setting "" and then reading returns null.
                if ((value == null) || (value == ""))
                    m_strEnergySource = null;
                else
                    m_strEnergySource = value;	
            }
        }

        public float ff_m_ac_f //monatliche Verteilverluste im Bilanzfenster Kühlung
        {
            get
            {
                return m_ff_m_ac_f;
            }
            set
            {
                m_ff_m_ac_f = value;	
            }
        }

        #region Serialization
        /// <summary>
        /// Reads the three fields by the same names GetObjectData writes. The version entry is not
        /// read.
        /// </summary>
        protected P7ACSteamMoistener(SerializationInfo info, StreamingContext context): base(info, context)
        {
            m_enumSteamGeneration = info.GetInt16("m_enumSteamGeneration");
            m_strEnergySource = info.GetString("m_strEnergySource");
            m_ff_m_ac_f = info.GetSingle("m_ff_m_ac_f");
            // The stamp is set here instead of being read, so whatever stamp the stream holds has
            // no effect.
            m_SerVersionP7ACSteamMoistener = 10702;
        }

        /// <summary>
        /// The version entry comes first, then the base data, then the three fields under the names
        /// the deserializing constructor expects.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP7ACSteamMoistener", m_SerVersionP7ACSteamMoistener);
            base.GetObjectData(info, context);
            info.AddValue("m_enumSteamGeneration", m_enumSteamGeneration);
            info.AddValue("m_strEnergySource", m_strEnergySource);
            info.AddValue("m_ff_m_ac_f", m_ff_m_ac_f);
        }

        #endregion //Serialization

    }//end of class P7ACSteamMoistener
}//namespace
