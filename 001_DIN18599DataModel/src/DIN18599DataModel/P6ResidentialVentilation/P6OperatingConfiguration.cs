/*
 * Holds the operating options chosen for a residential ventilation system: on/off flags for
 * electrical preheating, reheating, a heat pump, an air-sink heat pump and the supply unit, plus
 * monthly target supply and exhaust air temperatures and two Int16 settings. The copy constructor
 * gives a clone its own monthly value objects, and Reset restores every field to the value its
 * initializer gives. Serialization is versioned: GetObjectData writes a version key before the
 * base data, and the streaming constructor reads each group of fields only when the stored version
 * is high enough.
 */
using DIN18599DataModel.P0GeneralModel;
using System;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P6ResidentialVentilation
{
    /// <summary>
    /// Class to specify which components and operating modes are selected
    /// in terms of DIN 18599 and the particular ventilation device settings.
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class P6OperatingConfiguration : P0BaseClass, ISerializable,ICloneable
    {
        /// <summary>
        /// Version that GetObjectData writes. The streaming constructor first overwrites it with
        /// the stored version and then sets it back to 20013.
        /// </summary>
        private int m_SerVersion = 20013;
        private bool m_bElectricalPreheating;
        private bool m_bReheating;

        /// <summary>
        /// Both monthly targets start as new objects, because Reset calls into them directly and
        /// needs them to be non-null. Assigning null through the setters breaks that precondition.
        /// </summary>
        private P0MonthlyValue m_ftheta_L_m_Zuluft = new P0MonthlyValue();
        private P0MonthlyValue m_ftheta_L_m_Abluft = new P0MonthlyValue();

        /// <summary>
        /// Starts at -1. Reset puts it back to -1, and it also stays -1 when the object is loaded
        /// from a stream older than version 20010. The same holds for m_enumHeatPumpRV.
        /// </summary>
        private Int16 m_sSystemAge = -1;

        private bool m_bHeatPump;
        private bool m_bHeatPumpSinkAir;



        private Int16 m_enumHeatPumpRV = -1;
        private bool m_bRVUnitSupply;

        public override P0BaseClass CloneLeaf()
        {
            return new P6OperatingConfiguration(this);
        }

        public object Clone()
        {
            return CloneThis();
        }
        public P6OperatingConfiguration CloneThis()
        {
            return new P6OperatingConfiguration(this);
        }
        /// <summary>
        /// With a null source, the constructor returns right after the base call, so every field
        /// keeps its initializer value. Monthly values are copied into new P0MonthlyValue instances
        /// so that clone and source never share one. If the source holds null, the clone keeps its
        /// own fresh instance.
        /// </summary>
        public P6OperatingConfiguration(P6OperatingConfiguration pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            bElectricalPreheating = pExistingObject.bElectricalPreheating;
            if (pExistingObject.ftheta_L_m_Zuluft != null)
                ftheta_L_m_Zuluft = new P0MonthlyValue(pExistingObject.ftheta_L_m_Zuluft);
            if (pExistingObject.ftheta_L_m_Abluft != null)
                ftheta_L_m_Abluft = new P0MonthlyValue(pExistingObject.ftheta_L_m_Abluft);
            sSystemAge = pExistingObject.sSystemAge;
            bHeatPump = pExistingObject.bHeatPump;
            bHeatPumpSinkAir = pExistingObject.bHeatPumpSinkAir;
            enumHeatPumpRV = pExistingObject.enumHeatPumpRV;
            bRVUnitSupply = pExistingObject.bRVUnitSupply;
            bReheating= pExistingObject.bReheating;
        }

        public P6OperatingConfiguration()
            : base()
        {
        }

        //deconstructor
        ~P6OperatingConfiguration()
        {
        }

        /// <summary>
        /// The monthly values are reset in place rather than replaced. Any other holder of the same
        /// P0MonthlyValue reference therefore sees the reset values too.
        /// </summary>
        public void Reset()
        {
            m_bElectricalPreheating = false;
            m_bReheating = false;

            m_ftheta_L_m_Zuluft.Reset();
            m_ftheta_L_m_Abluft.Reset();

            m_sSystemAge = -1;
            m_bHeatPump = false;
            m_bHeatPumpSinkAir = false;
            m_enumHeatPumpRV = -1;
            m_bRVUnitSupply = false;
        }

        public bool bElectricalPreheating
        {
            get { return m_bElectricalPreheating; }
            set { m_bElectricalPreheating = value; }
        }
        public bool bReheating
        {
            get { return m_bReheating; }
            set { m_bReheating = value; }
        }


        /// <summary>
        /// target supply air temperature for samer months
        /// </summary>
        public P0MonthlyValue ftheta_L_m_Zuluft
        {
            get { return m_ftheta_L_m_Zuluft; }
            set { m_ftheta_L_m_Zuluft = value; }
        }


        /// <summary>
        /// target exhaust air temperature for samer months
        /// </summary>
        public P0MonthlyValue ftheta_L_m_Abluft
        {
            get { return m_ftheta_L_m_Abluft; }
            set { m_ftheta_L_m_Abluft = value; }
        }

        public Int16 sSystemAge
        {
            get { return m_sSystemAge; }
            set { m_sSystemAge = value; }
        }
        public bool bHeatPump
        {
            get { return m_bHeatPump; }
            set { m_bHeatPump = value; }
        }
        public bool bHeatPumpSinkAir
        {
            get { return m_bHeatPumpSinkAir; }
            set { m_bHeatPumpSinkAir = value; }
        }
        public Int16 enumHeatPumpRV
        {
            get { return m_enumHeatPumpRV; }
            set { m_enumHeatPumpRV = value; }
        }
        public bool bRVUnitSupply
        {
            get { return m_bRVUnitSupply; }
            set { m_bRVUnitSupply = value; }
        }


        protected P6OperatingConfiguration(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // The version starts at 0, so a stream without the version key skips every block below
            // and keeps the initializer defaults. The code scans the enumerator instead of calling
            // GetInt32 directly, because GetInt32 throws when the key is missing.
            m_SerVersion = 0;
            System.Runtime.Serialization.SerializationInfoEnumerator SIEr = info.GetEnumerator();
            while (SIEr.MoveNext())
            {
                if (SIEr.Current.Name.Equals("m_SerVersionP6OperatingConfiguration"))
                {
                    m_SerVersion = info.GetInt32("m_SerVersionP6OperatingConfiguration");
                    break;
                }
            }
            if (m_SerVersion >= 20010)
            {
                m_bElectricalPreheating = info.GetBoolean("m_bElectricalPreheating");
                m_ftheta_L_m_Zuluft = (P0MonthlyValue)info.GetValue("m_ftheta_L_m_Zuluft", typeof(P0MonthlyValue));
                m_ftheta_L_m_Abluft = (P0MonthlyValue)info.GetValue("m_ftheta_L_m_Abluft", typeof(P0MonthlyValue));
                m_sSystemAge = info.GetInt16("m_sSystemAge");
                m_bHeatPump = info.GetBoolean("m_bHeatPump");
                m_bHeatPumpSinkAir = info.GetBoolean("m_bHeatPumpSinkAir");
                m_enumHeatPumpRV = info.GetInt16("m_enumHeatPumpRV");
                m_bRVUnitSupply = info.GetBoolean("m_bRVUnitSupply");
            }
            // Streams from versions 20010 to 20012 carry no m_bReheating entry, so the field stays
            // false for them.
            if (m_SerVersion >= 20013)
            {
                m_bReheating = info.GetBoolean("m_bReheating");
            }
            // Resetting the version means a later save is tagged 20013 and writes every field. For
            // example, an object read from a 20010 stream is written back as 20013 with
            // m_bReheating false.
            m_SerVersion = 20013;
        }

        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // The version key goes in before the base data and every field is written without any
            // condition, so a reader at version 20013 finds all the entries it asks for.
            info.AddValue("m_SerVersionP6OperatingConfiguration", m_SerVersion);
            base.GetObjectData(info, context);


            info.AddValue("m_bElectricalPreheating", m_bElectricalPreheating);
            info.AddValue("m_ftheta_L_m_Zuluft", m_ftheta_L_m_Zuluft);
            info.AddValue("m_ftheta_L_m_Abluft", m_ftheta_L_m_Abluft);
            info.AddValue("m_sSystemAge", m_sSystemAge);
            info.AddValue("m_bHeatPump", m_bHeatPump);
            info.AddValue("m_bHeatPumpSinkAir", m_bHeatPumpSinkAir);
            info.AddValue("m_enumHeatPumpRV", m_enumHeatPumpRV);
            info.AddValue("m_bRVUnitSupply", m_bRVUnitSupply);
            info.AddValue("m_bReheating", m_bReheating);
        }


    }
}
