/*
 * Holds one month's net energy result, split into an operating-day part and a non-operating-day
 * part, each a sinks-and-sources object that carries the same month and energy type. It derives
 * from P0ResultsBaseClass and passes the base part on in copying and in serialization.
 * GetObjectData writes this class's version, the base entries and its own fields. The
 * serialization constructor reads the fields back by name without checking the version. Reset and
 * AddUp are overridden with empty bodies, so calling them on this class changes nothing.
 */
using System;
using System.Runtime.InteropServices;

using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;

using System.Runtime.Serialization;

namespace DIN18599DataModel.P2HeatingCooling
{
    #region energy demand





    /// <summary>
    /// energy demand of upper building part
    /// </summary>
    [Serializable()]
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class P2NetEnergyPerMonth : P0ResultsBaseClass, System.Runtime.Serialization.ISerializable, System.ICloneable
    {
        /// <summary>
        /// 
        /// </summary>
        private short m_enumTypeNetEnergy;

        /// <summary>
        /// serialization version
        /// </summary>
        private int m_SerVersionP2NetEnergyPerMonth = 10702;

        
        /// <summary>
        /// useful energy
        /// </summary>
        [NonSerialized]
        private P2ResultsSinksAndSources m_Q_b_nutz;

        /// <summary>
        /// 
        /// </summary>
        [NonSerialized]
        private P2ResultsSinksAndSources m_Q_b_we;

        /// <summary>
        /// month
        /// </summary>
        private short m_sMonth;

      	
        /// <summary>
        /// None of the constructors in this class assign this field, so it is null until it is set
        /// through the property below.
        /// </summary>
        private P2ResultsSinksAndSources m_Q_b_wb_NaturalVentilation;

        
		/// <summary>
		/// Plain get and set of the reference; the object is shared with the caller, not copied.
		/// </summary>
		public P2ResultsSinksAndSources Q_b_wb_NaturalVentilation
        {
            get { return this.m_Q_b_wb_NaturalVentilation; }
            set { this.m_Q_b_wb_NaturalVentilation = value; }
        }

        

		#region File Menu Commands

        /// <summary>
        /// 
        /// </summary>
        public P2NetEnergyPerMonth()
        {
        }



        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public object Clone()
        {
            // Returns CloneThis as object for ICloneable.
            return (object)CloneThis();
        }

        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public P2NetEnergyPerMonth CloneThis()
        {
            // The copy constructor builds new sinks-and-sources objects, so the clone does not
            // share them with this instance.
            return new P2NetEnergyPerMonth(this);
        }

        #endregion

		/// <summary>
		/// copy constructor
		/// </summary>
		/// <param name="pSource">other energy demand</param>
		public P2NetEnergyPerMonth(P2NetEnergyPerMonth pSource) : base(pSource)
		{
            // The base constructor copies the inherited result state first. Month and energy type
            // are then copied as values, and the two result objects are rebuilt through their own
            // copy constructors.
            this.m_sMonth			= pSource.m_sMonth;
            this.m_enumTypeNetEnergy = pSource.m_enumTypeNetEnergy;
			this.m_Q_b_nutz				= new P2ResultsSinksAndSources(pSource.m_Q_b_nutz);
            this.m_Q_b_we				= new P2ResultsSinksAndSources(pSource.m_Q_b_we);
		}

		#region Konstruktor

		/// <summary>
		/// constructor
		/// </summary>
		/// <param name="pMonth"></param>
		/// <param name="pTypeNetEnergy"></param>
		public P2NetEnergyPerMonth(short pMonth, short pTypeNetEnergy) 
		{
            // Month and energy type are stored both here and, through the calls below, in each of
            // the two result objects.
            this.m_sMonth		= pMonth;
            this.m_enumTypeNetEnergy = pTypeNetEnergy;
			// Both result objects take the same month and energy type, and differ only in the
			// operating case: Q_b_nutz holds the operating days, Q_b_we the non-operating days.
			this.m_Q_b_nutz			= new P2ResultsSinksAndSources(pMonth,  pTypeNetEnergy, (short)P2Enums.Operating.Operating); 
			this.m_Q_b_we			= new P2ResultsSinksAndSources(pMonth,  pTypeNetEnergy, (short)P2Enums.Operating.NonOperating); 
		}



		/// <summary>
		/// 
		/// </summary>
		public override void Reset()
		{

		}

		/// <summary>
		/// 
		/// </summary>
		public override void AddUp()
		{

		}

		#endregion

        #region Properties

        /// <summary>
        /// Get/Set
        /// </summary>
        public short enumTypeNetEnergy
        {
            set
            {
                this.m_enumTypeNetEnergy = value;
            }
            get
            {
                return this.m_enumTypeNetEnergy;
            }
        }

        /// <summary>
        /// Get/Set
        /// </summary>
        public P2ResultsSinksAndSources Q_b_nutz
        {
            set
            {
                this.m_Q_b_nutz = value;
            }
            get
            {
                return this.m_Q_b_nutz;
            }
        }

        /// <summary>
        /// Get/Set
        /// </summary>
        public P2ResultsSinksAndSources Q_b_we
        {
            set
            {
                this.m_Q_b_we = value;
            }
            get
            {
                return this.m_Q_b_we;
            }
        }

        /// <summary>
        /// Get/Set
        /// </summary>
        public short sMonth
        {
            set
            {
                this.m_sMonth = value;
            }
            get
            {
                return this.m_sMonth;
            }
        }


        #endregion

        #region Serialisation



        /// <summary>
        /// 
        /// </summary>
        /// <param name="info"></param>
        /// <param name="context"></param>
        protected P2NetEnergyPerMonth(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            // The version key written by GetObjectData is not read here; all four keys are read
            // unconditionally, so data missing one of them throws.
            this.m_enumTypeNetEnergy = (short)info.GetInt16("m_enumTypeNetEnergy"); // 10702
            // Although marked NonSerialized, this field is still read here and written by
            // GetObjectData, because serialization goes through ISerializable.
            this.m_Q_b_nutz			= (P2ResultsSinksAndSources)info.GetValue("m_Q_b_nutz", typeof(P2ResultsSinksAndSources)); // 10702
            this.m_Q_b_we			= (P2ResultsSinksAndSources)info.GetValue("m_Q_b_we", typeof(P2ResultsSinksAndSources)); // 10702
            this.m_sMonth			= (short)info.GetInt16("m_sMonth"); // 10702

            // Whatever the stored data held, the object then reports version 10702, so saving it
            // again writes 10702.
            this.m_SerVersionP2NetEnergyPerMonth = 10702;			
        }


        /// <summary>
        /// 
        /// </summary>
        /// <param name="info"></param>
        /// <param name="context"></param>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// Entries are looked up by name when read, so writing the version before the base
			// entries is not a matter of order.
			info.AddValue("m_SerVersionP2NetEnergyPerMonth", this.m_SerVersionP2NetEnergyPerMonth); // 10702

			// Because this class lists ISerializable itself, the formatter's call lands on this
			// hiding method, which must call base.GetObjectData to keep the inherited entries in
			// the data.
			base.GetObjectData(info, context);

            info.AddValue("m_enumTypeNetEnergy", this.m_enumTypeNetEnergy); // 10702


            info.AddValue("m_Q_b_nutz", (object)(this.m_Q_b_nutz)); // 10702
            info.AddValue("m_Q_b_we", (object)(this.m_Q_b_we)); // 10702
            info.AddValue("m_sMonth",(short)(this.m_sMonth)); // 10702
		}

		#endregion
	}
    #endregion
}
