/*
 * Holds the settings of a cooling heat-recovery component on top of P7DistributionWithPump: a
 * heat-recovery kind, two temperatures, m_fVAussenluft and m_fP_el_av. CloneLeaf, Clone and
 * CloneThis all go through the copy constructor, which copies the base part first and then each
 * field. Binary serialization writes a version stamp ahead of the base data. On reading, that
 * stamp decides whether the heat-recovery kind was stored as an Int16 or as the enum itself.
 */
using System;

using System.Runtime.InteropServices;  // for ClassInterface  
using System.Runtime.Serialization;

using System.Xml.Serialization;

using DIN18599DataModel.P0GeneralModel;
using static DIN18599DataModel.DIN18599Enumerations.P7Enums;

namespace DIN18599DataModel.P7Cooling
{
    [Serializable, 
    ClassInterface(ClassInterfaceType.AutoDual), 
    ComVisible(true)]
    public class P7ACHeatRecovery : P7DistributionWithPump , ISerializable, ICloneable

    {
        #region ICloneable Members
        /// <summary>
        /// All three clone methods build the copy with the copy constructor, so a field added later
        /// must be copied there to survive cloning.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P7ACHeatRecovery(this);
        }
        public object Clone()
        {
            return CloneThis();
        }
        public P7ACHeatRecovery CloneThis()
        {
            return new P7ACHeatRecovery(this);
        }
        #endregion

        /// <summary>
        /// GetObjectData writes this as its first entry. The deserializing constructor compares the
        /// stored stamp with 40099 to choose how to read the heat-recovery kind.
        /// </summary>
        int m_SerVersionP7ACHeatRecovery = 40099;
		
		#region Member variables

		ACHeatRecovery m_enumHeatRecovery;
         /// <summary>
         /// The defaults of 16 and 18 apply only to objects built with the parameterless
         /// constructor; the copy constructor and the deserializing constructor overwrite them.
         /// </summary>
         float m_ftheta_VL = 16.0f;
         float m_ftheta_RL = 18.0f;
         float m_fVAussenluft;
         float m_fP_el_av;
        #endregion //Member variables
        				
		
        //copy constructor

        public P7ACHeatRecovery(P7ACHeatRecovery pExistingObject):base(pExistingObject)
		{
			// When the source is null, these fields keep their initializers: 16, 18, zero, zero
			// and the enum's default.
			if (pExistingObject == null) 
			{
				return;
			}

			m_enumHeatRecovery = pExistingObject.m_enumHeatRecovery;
			m_ftheta_VL = pExistingObject.m_ftheta_VL;
			m_ftheta_RL = pExistingObject.m_ftheta_RL;
			m_fVAussenluft = pExistingObject.m_fVAussenluft;
			m_fP_el_av = pExistingObject.m_fP_el_av;
		}

		public P7ACHeatRecovery()
		{
		}

        #region methods

              
        /// <summary>
        /// Because this is declared new, it hides the base Reset rather than overriding it, so it
        /// runs only when called through a P7ACHeatRecovery reference. It clears base state, zeroes
        /// fP_el_av and resets ResultsEnergyHeat. It leaves the kind, both temperatures and
        /// fVAussenluft unchanged.
        /// </summary>
        public new void Reset() 
        {
            base.Reset();
            m_fP_el_av = 0;
            ResultsEnergyHeat.Reset();
        }//void Reset
        #endregion //methods
		
		#region properties
        /// <summary>
        /// This is an integer view of the same field that enHeatRecovery exposes, and it is kept
        /// out of XML so only the enum property is written. The cast accepts any Int16, including
        /// one that matches no named member.
        /// </summary>
        [XmlIgnore]
        public Int16 enumHeatRecovery
        {
            get
            {
                return (Int16)m_enumHeatRecovery;
            }
            set 
            {
                m_enumHeatRecovery = (ACHeatRecovery)value;	
            }
        }
        
        public ACHeatRecovery enHeatRecovery
        {
            get
            {
                return m_enumHeatRecovery;
            }
            set
            {
                m_enumHeatRecovery = value;	
            }
        }
        
        public float ftheta_VL
        {
            get
            {
                return m_ftheta_VL;
            }
            set
            {
                m_ftheta_VL = value;	
            }
        }
        
        public float ftheta_RL
        {
            get
            {
                return m_ftheta_RL;
            }
            set
            {
                m_ftheta_RL = value;	
            }
        }
        
		public float fVAussenluft
		{
			get
			{
				return m_fVAussenluft;
			}
			set
			{
				m_fVAussenluft = value;	
			}
		}
        
		public float fP_el_av
		{
			get
			{
				return m_fP_el_av;
			}
			set
			{
				m_fP_el_av = value;	
			}
		}
        
		#endregion //properties

        #region Serialization
        protected P7ACHeatRecovery(SerializationInfo info, StreamingContext context): base(info, context)
        {
		    // The stamp goes into a local only. The field keeps its initializer, so a later save
		    // writes 40099 whatever stamp the stream held.
		    int siVersion = info.GetInt32("m_SerVersionP7ACHeatRecovery");
            m_ftheta_VL = info.GetSingle("m_ftheta_VL");
            m_ftheta_RL = info.GetSingle("m_ftheta_RL");
            m_fVAussenluft = info.GetSingle("m_fVAussenluft");
            m_fP_el_av = info.GetSingle("m_fP_el_av");

            // Streams stamped below 40099, for example 30000, hold the kind as an Int16. Streams
            // stamped 40099 or higher hold the enum value itself.
            if (siVersion < 40099)
                m_enumHeatRecovery = (ACHeatRecovery)info.GetInt16("m_enumHeatRecovery");
            else
                m_enumHeatRecovery = (ACHeatRecovery)info.GetValue("m_enumHeatRecovery",typeof(ACHeatRecovery));
        }

        /// <summary>
        /// The version entry comes first, then the base data, then the fields. The names must match
        /// those read in the deserializing constructor.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP7ACHeatRecovery", m_SerVersionP7ACHeatRecovery);
            base.GetObjectData(info, context);
            info.AddValue("m_enumHeatRecovery", m_enumHeatRecovery);
            info.AddValue("m_ftheta_VL", m_ftheta_VL);
            info.AddValue("m_ftheta_RL", m_ftheta_RL);
            info.AddValue("m_fVAussenluft", m_fVAussenluft);
            info.AddValue("m_fP_el_av", m_fP_el_av);
        }

        #endregion //Serialization

    }//end of class P7ACHeatRecovery

}//namespace
