/*
 * Holds one year of net energy results as twelve P2NetEnergyPerMonth entries indexed 0 to 11, plus
 * three monthly series t_x, t_x_nutz and t_x_we. Callers fill the months, then call AddUp to store
 * their sum in the inherited fValue; Reset clears each month and sets fValue back to zero. The
 * type code given at construction is passed to every month this class creates. Cloning and
 * CloneOnlyMonthlyResults build new month objects rather than sharing them.
 */
using System;
using System.Xml.Serialization;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P2HeatingCooling
{
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class P2NetEnergyAnnual  : P0ResultsBaseClass, ISerializable, System.ICloneable {
		#region constructors
        private int m_SerVersionP2NetEnergyAnnual = 10702;

        /// <summary>
        /// The month array already has 12 empty slots from its field initializer. This fills each
        /// slot with type code 0, then Reset clears the months and zeroes fValue.
        /// </summary>
        public P2NetEnergyAnnual() {
            for (short i = 0; i < 12; i++) {
                m_Q_b_mth[i] = new P2NetEnergyPerMonth(i, 0);
            }
            t_x = new P0MonthlyValue();
            t_x_nutz = new P0MonthlyValue();
            t_x_we = new P0MonthlyValue();
            Reset();
        }

        /// <summary>
        /// Unlike the default constructor, this one does not call Reset, so fValue is left as the
        /// base class sets it.
        /// </summary>
        public P2NetEnergyAnnual(short pTypeNetEnergy) {
			m_enumTypeNetEnergy = pTypeNetEnergy;

            for (short i = 0; i < 12; i++) {
                m_Q_b_mth[i] = new P2NetEnergyPerMonth(i, pTypeNetEnergy);
            }
            t_x = new P0MonthlyValue();
            t_x_nutz = new P0MonthlyValue();
            t_x_we = new P0MonthlyValue();
        }
	
		public Object Clone()
		{
			return CloneThis();
		}

		/// <summary>
		/// clone creation
		/// </summary>
		public P2NetEnergyAnnual CloneThis() {
			return new P2NetEnergyAnnual(this);
		}

        /// <summary>
        /// Returns a new 12-element array of month copies without the annual wrapper. When the
        /// month array is null, it returns twelve new months carrying the current type code
        /// instead.
        /// </summary>
        public P2NetEnergyPerMonth[] CloneOnlyMonthlyResults() {
            P2NetEnergyPerMonth[] pNewLoc = new P2NetEnergyPerMonth[12];
            if (m_Q_b_mth != null) {
                for (short i = 0; i < 12; i++) {
                    pNewLoc[i] = new P2NetEnergyPerMonth(m_Q_b_mth[i]);
                }
            }
            else {
                for (short i = 0; i < 12; i++) {
                    pNewLoc[i] = new P2NetEnergyPerMonth(i, m_enumTypeNetEnergy);
                }
            }
            return pNewLoc;
        }

        public P2NetEnergyAnnual(P2NetEnergyAnnual pSource) : base(pSource) {
            // The type code is copied first so that the null-array fallback below creates months
            // with the source's type code.
            this.enumTypeNetEnergy = pSource.enumTypeNetEnergy;
            if (pSource.m_Q_b_mth != null) {
                for (short i = 0; i < 12; i++) {
                    m_Q_b_mth[i] = new P2NetEnergyPerMonth(pSource.m_Q_b_mth[i]);
                }
            }
            else {
                for (short i = 0; i < 12; i++) {
                    m_Q_b_mth[i] = new P2NetEnergyPerMonth(i, m_enumTypeNetEnergy);
                }
            }
            // Each series gets a new P0MonthlyValue from its copy constructor, so the clone does
            // not hold the source's instances.
            t_x = new P0MonthlyValue(pSource.t_x);
            t_x_nutz = new P0MonthlyValue(pSource.t_x_nutz);
            t_x_we = new P0MonthlyValue(pSource.t_x_we);
        }

		public override void Reset()
		{
            float pTempLoc = 0.0F;
            // Requires all twelve entries to be non-null, which the constructors ensure but the
            // indexer setter and the Q_b_mth setter do not.
            for (short pIntLoc = 0; pIntLoc < 12; ++pIntLoc) {
                m_Q_b_mth[pIntLoc].Reset();
            }
			fValue = pTempLoc;
		}

		public override void AddUp()
		{
            // Sums months 0 to 11 in order into fValue; for example, monthly values 10 and 20 with
            // zeros elsewhere give 30. The total is not updated automatically, so AddUp must be
            // called again after any month changes.
            float pTempLoc = m_Q_b_mth[0].fValue;
            pTempLoc += m_Q_b_mth[1].fValue;
            pTempLoc += m_Q_b_mth[2].fValue;
            pTempLoc += m_Q_b_mth[3].fValue;
            pTempLoc += m_Q_b_mth[4].fValue;
            pTempLoc += m_Q_b_mth[5].fValue;
            pTempLoc += m_Q_b_mth[6].fValue;
            pTempLoc += m_Q_b_mth[7].fValue;
            pTempLoc += m_Q_b_mth[8].fValue;
            pTempLoc += m_Q_b_mth[9].fValue;
            pTempLoc += m_Q_b_mth[10].fValue;
            pTempLoc += m_Q_b_mth[11].fValue;
            fValue = pTempLoc;
		}

		#endregion constructors

		#region member variables
        /// <summary>
        /// Type code passed to every P2NetEnergyPerMonth this class constructs; it is stored as a
        /// short, not as an enum type.
        /// </summary>
        private short m_enumTypeNetEnergy;
        // monthly net energy
        [NonSerialized]
        private P2NetEnergyPerMonth[] m_Q_b_mth = new P2NetEnergyPerMonth[12];
        private P0MonthlyValue m_t_x;
        private P0MonthlyValue m_t_x_nutz;
        private P0MonthlyValue m_t_x_we;
        #endregion member variables

		#region structs, enums, events
		#endregion structs, enums, events
        #region properties
        public short enumTypeNetEnergy {
            get { return m_enumTypeNetEnergy; }
            set { m_enumTypeNetEnergy = value; }
        }

        /// <summary>
        /// For XML serialization, the array is written as a Q_b_mth element with one
        /// P2NetEnergyPerMonth item per month. The setter replaces the array without checking its
        /// length.
        /// </summary>
        [XmlArray("Q_b_mth")]
        [XmlArrayItem("P2NetEnergyPerMonth", typeof(P2NetEnergyPerMonth))]
        public P2NetEnergyPerMonth[] Q_b_mth {
            get { return m_Q_b_mth; }
            set { m_Q_b_mth = value; }
        }

        public P2NetEnergyPerMonth this[Int32 index] {
            // Out-of-range indexes return null on get and are ignored on set; for example,
            // this[12] yields null. A set can store null, which Reset and AddUp would then
            // dereference.
            get { return ((index < 0) || (index > 11)) ? null : m_Q_b_mth[index]; }
            set {
                if ((index < 0) || (index > 11))
                    return;
                m_Q_b_mth[index] = (P2NetEnergyPerMonth)value;
            }
        }
        public P0MonthlyValue t_x {
            get { return m_t_x; }
            set { m_t_x = value; }
        }
        public P0MonthlyValue t_x_nutz {
            get { return m_t_x_nutz; }
            set { m_t_x_nutz = value; }
        }
        public P0MonthlyValue t_x_we {
            get { return m_t_x_we; }
            set { m_t_x_we = value; }
        }
		#endregion properties
		#region serialization & resource, deserialization, deserialization
        protected P2NetEnergyAnnual(SerializationInfo info, StreamingContext context) : base(info, context) {
            this.m_enumTypeNetEnergy = info.GetInt16("m_enumTypeNetEnergy");
            // Restores the month array exactly as stored, so its length is whatever was written.
            // The version tag is not read, and the field is reset to 10702 below.
            this.m_Q_b_mth = (P2NetEnergyPerMonth[])info.GetValue("m_Q_b_mth", typeof(P2NetEnergyPerMonth[]));
            this.m_t_x = (P0MonthlyValue)info.GetValue("m_t_x", typeof(P0MonthlyValue));
            this.m_t_x_nutz = (P0MonthlyValue)info.GetValue("m_t_x_nutz", typeof(P0MonthlyValue));
            this.m_t_x_we = (P0MonthlyValue)info.GetValue("m_t_x_we", typeof(P0MonthlyValue));

            this.m_SerVersionP2NetEnergyAnnual = 10702;
		}

		/// <summary>
		/// Declared new to hide the base method. Because the class lists ISerializable again, the
		/// interface call from the formatter maps to this method, which writes the version, then
		/// the base data, then this class's members.
		/// </summary>
		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
            info.AddValue("m_SerVersionP2NetEnergyAnnual",
                          this.m_SerVersionP2NetEnergyAnnual);
            base.GetObjectData(info, context);
            info.AddValue("m_enumTypeNetEnergy", this.m_enumTypeNetEnergy);
            // The month array is written explicitly even though its field is marked NonSerialized.
            // That attribute only affects field-based serialization, not this custom
            // GetObjectData.
            info.AddValue("m_Q_b_mth", this.m_Q_b_mth);
            info.AddValue("m_t_x", this.m_t_x);
            info.AddValue("m_t_x_nutz", this.m_t_x_nutz);
            info.AddValue("m_t_x_we", this.m_t_x_we);
        }
		#endregion serialization & resource, deserialization
    }
}
