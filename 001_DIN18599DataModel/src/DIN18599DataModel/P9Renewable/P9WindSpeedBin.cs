/*
 * Stores one wind-speed bin: a mean speed fv and four monthly series f, P_Wind, P_WEA and t. The
 * copy constructor builds new P0MonthlyValue instances from the source's series, so a clone does
 * not share series objects with its original. Serialization writes a stamp, the speed and the four
 * series by name, and no base-class entries. The setters keep the given instance without copying
 * it.
 */
using System;
using System.Security.Permissions;

using System.Xml;
using System.Xml.Serialization;
using System.Xml.Linq; //to Create, Load and Save XML Files in LINQ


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
	public class P9WindSpeedBin : P0BaseClass, ISerializable, ICloneable
	{
        /// <summary>
        /// The deserializing constructor reads this stamp and then sets it to 1, so an object read
        /// from a stream writes 1 when saved again.
        /// </summary>
        int m_SerVersionP9WindSpeedBin = 30072;

        #region ICloneable Members
        public override P0BaseClass CloneLeaf()
        {
            return new P9WindSpeedBin(this);
        }
        public object Clone()
        {
            return CloneThis();
        }
        public P9WindSpeedBin CloneThis()
        {
            return new P9WindSpeedBin(this);
        }
        #endregion
        #region Member variables

        private float m_fv;	                    // mittlere v in m/s
        private P0MonthlyValue m_f = new P0MonthlyValue();	                    // relative Haeufigkeit von v
        private P0MonthlyValue m_P_Wind = new P0MonthlyValue();	                    // mittlere Leistung bei mittlerer Windgeschwindigkeit
        private P0MonthlyValue m_P_WEA = new P0MonthlyValue();	                    // mittlere elektrische Leistung der WEA
        private P0MonthlyValue m_t = new P0MonthlyValue();	                    // mittlere Einschaltdauer

        #endregion //Member variables

		//copy constructor
        public P9WindSpeedBin(P9WindSpeedBin pExistingObject):base(pExistingObject)
		{
			if (pExistingObject == null) 
			{
				return;
			}

			m_fv = pExistingObject.m_fv;
            // A null series in the source leaves this copy's freshly initialised empty series in
            // place, so a clone never holds a null series.
            if (pExistingObject.m_f != null)
                m_f = new P0MonthlyValue(pExistingObject.m_f);
            if (pExistingObject.m_P_Wind != null)
                m_P_Wind = new P0MonthlyValue(pExistingObject.m_P_Wind);
            if (pExistingObject.m_P_WEA != null)
                m_P_WEA = new P0MonthlyValue(pExistingObject.m_P_WEA);
            if (pExistingObject.m_t != null)
                m_t = new P0MonthlyValue(pExistingObject.m_t);
        }

		public P9WindSpeedBin()
		{
		}

        /// <summary>
        /// Sets only the speed; the four series start empty.
        /// </summary>
        public P9WindSpeedBin(float pfv) { m_fv = pfv; }

        #region Serialization
        protected P9WindSpeedBin(SerializationInfo info, StreamingContext context)
        {
            m_SerVersionP9WindSpeedBin = info.GetInt32("m_SerVersionP9WindSpeedBin");

            m_fv = info.GetSingle("m_fv");
            // A series saved as null reads back as null. Unlike the copy constructor, this path
            // can therefore leave a series null.
            m_f = info.GetValue("m_f", typeof(P0MonthlyValue)) as P0MonthlyValue;
            m_P_Wind = info.GetValue("m_P_Wind", typeof(P0MonthlyValue)) as P0MonthlyValue;
            m_P_WEA = info.GetValue("m_P_WEA", typeof(P0MonthlyValue)) as P0MonthlyValue;
            m_t = info.GetValue("m_t", typeof(P0MonthlyValue)) as P0MonthlyValue;

            #region Initialisierun, wenn in Datei nicht vorhanden

            // Overwrites the stamp just read, so a later GetObjectData writes 1 rather than the
            // value from the stream.
            m_SerVersionP9WindSpeedBin = 1;

            #endregion

        }

        /// <summary>
        /// Writes no base-class entries, which matches the deserializing constructor: it does not
        /// chain to a serialization constructor of the base.
        /// </summary>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP9WindSpeedBin", m_SerVersionP9WindSpeedBin);
            info.AddValue("m_fv", m_fv);
            info.AddValue("m_f", m_f);
            info.AddValue("m_P_Wind", m_P_Wind);
            info.AddValue("m_P_WEA", m_P_WEA);
            info.AddValue("m_t", m_t);
        }

        #endregion //Serialization

        public float fv 
          { 
              get
              {
                  return m_fv; 
              }
              set
              {
                  if (m_fv == value)
                      return;
                  m_fv = value;
              }
          }

        public P0MonthlyValue f 
          { 
              get
              {
                  return m_f; 
              }
              set
              {
                  // ReferenceEquals compares instances, not contents. Assigning a different series
                  // with equal monthly values therefore still replaces the stored one, and the new
                  // instance is kept as given.
                  if (ReferenceEquals(m_f, value))
                      return;
                  m_f = value;
              }
          }

        public P0MonthlyValue P_Wind
        {
            get
            {
                return m_P_Wind;
            }
            set
            {
                if (ReferenceEquals(m_P_Wind, value))
                    return;
                m_P_Wind = value;
            }
        }

        public P0MonthlyValue P_WEA
        {
            get
            {
                return m_P_WEA;
            }
            set
            {
                if (ReferenceEquals(m_P_WEA, value))
                    return;
                m_P_WEA = value;
            }
        }

        public P0MonthlyValue t
        {
            get
            {
                return m_t;
            }
            set
            {
                if (ReferenceEquals(m_t, value))
                    return;
                m_t = value;
            }
        }

    }//end of class P9WindSpeedBin
}//name space
