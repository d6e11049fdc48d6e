/*
 * Holds three production values (WEA, PV and CHP) on top of P0ResultsBaseClass. AddUp sets the
 * inherited fValue to their sum, and Reset zeroes all four. Cloning goes through the copy
 * constructor. Binary serialization writes a version stamp, the base data and the three values;
 * the CHP value is stored under the key m_f_prod_CHP on both the write and the read side.
 */
using System;
using System.Security.Permissions;


using System.Runtime.InteropServices;  // for ClassInterface
using System.Runtime.Serialization.Formatters.Binary;
using System.Runtime.Serialization;


using DIN18599DataModel.P0GeneralModel;

using DIN18599DataModel.DIN18599Enumerations; 


namespace DIN18599DataModel.P9Renewable
{
    [Serializable, 
     ClassInterface(ClassInterfaceType.AutoDual), 
     ComVisible(true)] 
    class P9ResultsRenewable : P0ResultsBaseClass, ISerializable, ICloneable
    {
        #region ICloneable Members
            public object Clone()
            {
                  return CloneThis();
            }
            public P9ResultsRenewable CloneThis()
            {
                  return new P9ResultsRenewable(this);
            }
        #endregion

        int m_SerVersionP9ResultsRenewable = 30072;

        #region Member Variables
        /// <summary>
        /// NonSerialized does not limit what GetObjectData writes, because that method adds these
        /// three values explicitly.
        /// </summary>
        [NonSerialized]private float  m_fQ_f_prod_WEA;
        [NonSerialized]private float  m_fQ_f_prod_PV;
        [NonSerialized]private float  m_fQ_f_prod_CHP;
        #endregion //Member Variables

        //copy constructor
          public P9ResultsRenewable(P9ResultsRenewable pExistingObject):base(pExistingObject)
          {
            // When the source is null, the three values stay at zero.
            if (pExistingObject == null) 
                return;

                // copy the P9ResultsRenewable part 
                m_fQ_f_prod_WEA = pExistingObject.m_fQ_f_prod_WEA;
                m_fQ_f_prod_PV = pExistingObject.m_fQ_f_prod_PV;
                m_fQ_f_prod_CHP = pExistingObject.m_fQ_f_prod_CHP;
          }

        public P9ResultsRenewable():base()
        {
        }

          ~P9ResultsRenewable()
          {
          }

          public override void AddUp()
          {
            // For example, WEA 120, PV 300 and CHP 80 give an fValue of 500. fValue is recomputed
            // from the fields on each call, so a value assigned to it directly is overwritten.
            fValue = (m_fQ_f_prod_WEA + m_fQ_f_prod_PV + m_fQ_f_prod_CHP);
          }//void AddUp
        
          /// <summary>
          /// All three inputs and the sum are zeroed, so a following AddUp yields 0 until new
          /// values are set.
          /// </summary>
          public override void Reset()
          {
              m_fQ_f_prod_WEA = 0.0f;
            m_fQ_f_prod_PV = 0.0f;
            m_fQ_f_prod_CHP = 0.0f;
            fValue = 0.0f;
          }//void Reset
        
        public float Q_f_prod_WEA
        {

            get
            {
                return m_fQ_f_prod_WEA;
            }
            set
            {
                m_fQ_f_prod_WEA  = value;	
            }
        }
          
        public float Q_f_prod_PV
        {

            get
            {
                return m_fQ_f_prod_PV;
            }
            set
            {
                m_fQ_f_prod_PV  = value;	
            }
        }
          
        public float Q_f_prod_CHP
        {

            get
            {
                return m_fQ_f_prod_CHP;
            }
            set
            {
                m_fQ_f_prod_CHP  = value;	
            }
        }
          
        #region Serialization
        protected P9ResultsRenewable(SerializationInfo info, StreamingContext context):base(info,context)
        {
            // The field keeps its initializer of 30072 whatever stamp the stream holds.
            int siVersion = info.GetInt32("m_SerVersionP9ResultsRenewable");

            m_fQ_f_prod_WEA = info.GetSingle("m_fQ_f_prod_WEA");
            m_fQ_f_prod_PV = info.GetSingle("m_fQ_f_prod_PV");
            // The CHP key differs from the field name. GetObjectData writes the same key, so the
            // two must be changed together.
            m_fQ_f_prod_CHP = info.GetSingle("m_f_prod_CHP");
            
        }

        /// <summary>
        /// The version entry comes first, then the base data, then the three values.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP9ResultsRenewable" , m_SerVersionP9ResultsRenewable);
            base.GetObjectData(info,context);
            info.AddValue("m_fQ_f_prod_WEA" , m_fQ_f_prod_WEA);
            info.AddValue("m_fQ_f_prod_PV" , m_fQ_f_prod_PV);
            info.AddValue("m_f_prod_CHP" , m_fQ_f_prod_CHP);
        }

        #endregion //Serialization

    }//end of class P9ResultsRenewable


}
