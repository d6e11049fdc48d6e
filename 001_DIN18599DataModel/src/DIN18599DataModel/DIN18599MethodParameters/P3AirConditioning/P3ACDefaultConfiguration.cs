/*
 * Holds one default air-conditioning configuration: an identifier and a number, an annual
 * P3ACSpecificEnergyCharacteristics object and twelve monthly ones, four humidification and
 * heat-recovery settings stored as short codes, ten float values for the 14 °C and 22 °C cases,
 * and three Kälteverbund factors. Clone and CloneThis go through the copy constructor, which
 * builds new characteristic objects, so the copy shares no mutable state with its source. Binary
 * serialization runs through GetObjectData and the protected constructor, and both must use the
 * same key names. A stored version number lets the constructor skip the three Kälteverbund values
 * when it reads data written before version 30045.
 */
using System;
using System.Text;
using System.Runtime.Serialization;

namespace DIN18599DataModel.DIN18599MethodParameters.P3AirConditioning
{
    /// <summary>
    /// Serializable together with ISerializable makes the runtime formatter call GetObjectData when
    /// writing and the protected (SerializationInfo, StreamingContext) constructor when reading,
    /// instead of copying fields itself; the COM attributes expose the class with a dual class
    /// interface.
    /// </summary>
    [Serializable]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P3ACDefaultConfiguration : ISerializable, ICloneable
    {
        #region Clone Functions
        /// <summary>
        /// Returns the same deep copy as CloneThis, typed as object to satisfy ICloneable.
        /// </summary>
        public object Clone()
        {
            return CloneThis();
        }

        public P3ACDefaultConfiguration CloneThis()
        {
            return new P3ACDefaultConfiguration(this);
        }
        #endregion


        /// <summary>
        /// Version stamp written by GetObjectData. Field initializers run before any constructor
        /// body, so every instance writes 30045, including one just read from older data. The
        /// deserialization constructor reads the stored value into a local of the same name and
        /// never changes this field.
        /// </summary>
        int m_SerVersionP3ACDefaultConfiguration = 30045;

        #region attributes
        private string m_strID;

        /// <summary>
        /// Bezeichnung und Nummer der Konfiguration
        /// </summary>
        private short m_sNr;//17)

        public string strID
        {
            get { return m_strID; }
            set { m_strID = value; }
        }

        public short Nr
        {
            get { return m_sNr; }
            set { m_sNr = value; }
        }

        /// <summary>
        /// jahresspezifische spezifische Leistungen
        /// </summary>
        private P3ACSpecificEnergyCharacteristics m_AnnualCharacteristics = new P3ACSpecificEnergyCharacteristics();//18)
        //Jahreswerte

        /// <summary>
        /// monatlich spezifische Leistungen
        /// </summary>
        private P3ACSpecificEnergyCharacteristics[] m_MonthlyCharacteristics = new P3ACSpecificEnergyCharacteristics[12];//19)
        //Monatswerte für TGA DIN V 18599-10 Tabelle 11

        public P3ACSpecificEnergyCharacteristics AnnualCharacteristics
        {
            get { return m_AnnualCharacteristics; }
            set { m_AnnualCharacteristics = value; }
        }

        /// <summary>
        /// The setter takes the caller's array as it is, with no check on its length or on null
        /// entries; the parameterless constructor provides twelve non-null entries, indexed 0 to
        /// 11.
        /// </summary>
        public P3ACSpecificEnergyCharacteristics[] MonthlyCharacteristics
        {
            get { return m_MonthlyCharacteristics; }
            set { m_MonthlyCharacteristics = value; }
        }

        /// <summary>
        /// trID and strID both read and write m_strID, so setting either one changes the value the
        /// other returns.
        /// </summary>
        public string trID
        {
            get { return m_strID; }
            set { m_strID = value; }
        }

        //Automatische Luftbefeuchtung
        private short m_enumHumidificationRequirement;//21)

        /// <summary>
        /// These four settings are plain short codes: this class does not check their range or map
        /// them to an enum, it only copies them and serializes them as Int16.
        /// </summary>
        public short enumHumidificationRequirement
        {
            get { return m_enumHumidificationRequirement; }
            set { m_enumHumidificationRequirement = value; }
        }

        /// <summary>
        /// Art der Befeuchtung
        /// </summary>
        private short m_enumTypeHumidification;//22)

        public short enumTypeHumidification
        {
            get { return m_enumTypeHumidification; }
            set { m_enumTypeHumidification = value; }
        }

        /// <summary>
        /// Typ Luftrückführung
        /// </summary>
        private short m_enumTypeHeatRecovery;//23)

        public short enumTypeHeatRecovery
        {
            get { return m_enumTypeHeatRecovery; }
            set { m_enumTypeHeatRecovery = value; }
        }

        /// <summary>
        /// Rückwärmzahl
        /// </summary>
        private short m_enumHeatRecoveryRate;//24)

        public short enumHeatRecoveryRate
        {
            get { return m_enumHeatRecoveryRate; }
            set { m_enumHeatRecoveryRate = value; }
        }

        #region 14°C, 12h

        /// <summary>
        /// The ten float values in this region and the next are set only through their properties,
        /// the copy constructor or deserialization; a newly constructed instance holds 0 in each.
        /// </summary>
        private float m_t_H_r_14C_12h;//27)
        /// <summary>
        /// 	
        /// t_H_r_14C_12h
        /// </summary>
        public float t_H_r_14C_12h
        {
            get { return m_t_H_r_14C_12h; }
            set { m_t_H_r_14C_12h = value; }
        }

        private float m_t_St_r_14C_12h;//28)
        /// <summary>
        /// 	
        /// t_St_r_14C_12h
        /// </summary>
        public float t_St_r_14C_12h
        {
            get { return m_t_St_r_14C_12h; }
            set { m_t_St_r_14C_12h = value; }
        }

        private float m_t_C_r_14C_12h;//29)
        /// <summary>
        /// 	
        /// t_C_r_14C_12h
        /// </summary>
        public float t_C_r_14C_12h
        {
            get { return m_t_C_r_14C_12h; }
            set { m_t_C_r_14C_12h = value; }
        }

        private float m_t_Wrg_r_14C_12h;//30)
        /// <summary>
        /// 	
        /// lt_Wrg_r_14C_12h ,Lüftungsanlage
        /// </summary>
        public float t_Wrg_r_14C_12h
        {
            get { return m_t_Wrg_r_14C_12h; }
            set { m_t_Wrg_r_14C_12h = value; }
        }

        private float m_t_VB_r_14C_12h;//31)
        /// <summary>
        /// 	
        /// t_VB_r_14C_12h, Trinkwarmwasserbereitung
        /// </summary>
        public float t_VB_r_14C_12h
        {
            get { return m_t_VB_r_14C_12h; }
            set { m_t_VB_r_14C_12h = value; }
        }

        #endregion

        #region 22°C, 12h

        private float m_t_H_r_22C_12h;//35)
        /// <summary>
        /// 	
        /// t_H_r_22C_12h
        /// </summary>
        public float t_H_r_22C_12h
        {
            get { return m_t_H_r_22C_12h; }
            set { m_t_H_r_22C_12h = value; }
        }

        private float m_t_St_r_22C_12h;//36)
        /// <summary>
        /// 	
        /// t_St_r_22C_12h
        /// </summary>
        public float t_St_r_22C_12h
        {
            get { return m_t_St_r_22C_12h; }
            set { m_t_St_r_22C_12h = value; }
        }

        private float m_t_C_r_22C_12h;//37)
        /// <summary>
        /// 	
        /// t_C_r_22C_12h
        /// </summary>
        public float t_C_r_22C_12h
        {
            get { return m_t_C_r_22C_12h; }
            set { m_t_C_r_22C_12h = value; }
        }

        private float m_t_Wrg_r_22C_12h;//38)
        /// <summary>
        /// 	
        /// lt_Wrg_r_22C_12h ,Lüftungsanlage
        /// </summary>
        public float t_Wrg_r_22C_12h
        {
            get { return m_t_Wrg_r_22C_12h; }
            set { m_t_Wrg_r_22C_12h = value; }
        }

        private float m_t_VB_r_22C_12h;//39)
        /// <summary>
        /// 	
        /// t_VB_r_22C_12h, Trinkwarmwasserbereitung
        /// </summary>
        public float t_VB_r_22C_12h
        {
            get { return m_t_VB_r_22C_12h; }
            set { m_t_VB_r_22C_12h = value; }
        }
        #endregion

        #region Kälteverbund
        /// <summary>
        /// These three values are read back only from data stamped with version 30045 or later;
        /// when older data is read they stay 0.
        /// </summary>
        private float m_ff_IEC_18;
        public float ff_IEC_18
        {
            get { return m_ff_IEC_18; }
            set { m_ff_IEC_18 = value; }
        }

        private float m_fg_IEC_u;
        public float fg_IEC_u
        {
            get { return m_fg_IEC_u; }
            set { m_fg_IEC_u = value; }
        }
        private float m_fg_IEC_o;
        public float fg_IEC_o
        {
            get { return m_fg_IEC_o; }
            set { m_fg_IEC_o = value; }
        }
        #endregion
        #endregion


        #region constructors
        /// <summary>
        /// Copy constructor behind Clone. A null source makes it return at once, so the fields keep
        /// their initializer values: a new empty annual object and a 12-slot monthly array whose
        /// entries are all null. The parameterless constructor, by contrast, fills those slots.
        /// </summary>
        public P3ACDefaultConfiguration(P3ACDefaultConfiguration pExistingObject)
        {
            if (pExistingObject == null)
            {
                return;
            }
            this.m_strID = pExistingObject.m_strID;
            this.m_sNr = pExistingObject.m_sNr;
            // A null annual object in the source is not copied, so the copy keeps its own freshly
            // initialized object rather than null.
            if (pExistingObject.m_AnnualCharacteristics != null)
            {
                this.m_AnnualCharacteristics = new P3ACSpecificEnergyCharacteristics(pExistingObject.m_AnnualCharacteristics);
            }
            if (pExistingObject.m_MonthlyCharacteristics != null)
            {
                // The new array takes the source array's length, so a monthly array with a size
                // other than 12 is copied at that size.
                this.m_MonthlyCharacteristics = new P3ACSpecificEnergyCharacteristics[pExistingObject.m_MonthlyCharacteristics.Length];

                for (int i = 0; i < pExistingObject.m_MonthlyCharacteristics.Length; i++)
                {
                    // Each entry is copied through the copy constructor of
                    // P3ACSpecificEnergyCharacteristics, and a null source entry yields a new
                    // all-zero object. For example, a source with twelve entries in which entry 5
                    // is null gives a copy with twelve non-null entries.
                    this.m_MonthlyCharacteristics[i] = new P3ACSpecificEnergyCharacteristics(pExistingObject.m_MonthlyCharacteristics[i]);
                }
            }
            // Value-type fields and the immutable string are assigned directly; only the two
            // characteristic fields need new objects.
            this.m_enumHumidificationRequirement = pExistingObject.m_enumHumidificationRequirement;
            this.m_enumTypeHumidification = pExistingObject.m_enumTypeHumidification;
            this.m_enumTypeHeatRecovery = pExistingObject.m_enumTypeHeatRecovery;
            this.m_enumHeatRecoveryRate = pExistingObject.m_enumHeatRecoveryRate;
            this.m_t_H_r_14C_12h = pExistingObject.m_t_H_r_14C_12h;
            this.m_t_St_r_14C_12h = pExistingObject.m_t_St_r_14C_12h;
            this.m_t_C_r_14C_12h = pExistingObject.m_t_C_r_14C_12h;
            this.m_t_Wrg_r_14C_12h = pExistingObject.m_t_Wrg_r_14C_12h;
            this.m_t_VB_r_14C_12h = pExistingObject.m_t_VB_r_14C_12h;
            this.m_t_H_r_22C_12h = pExistingObject.m_t_H_r_22C_12h;
            this.m_t_St_r_22C_12h = pExistingObject.m_t_St_r_22C_12h;
            this.m_t_C_r_22C_12h = pExistingObject.m_t_C_r_22C_12h;
            this.m_t_Wrg_r_22C_12h = pExistingObject.m_t_Wrg_r_22C_12h;
            this.m_t_VB_r_22C_12h = pExistingObject.m_t_VB_r_22C_12h;
            this.m_ff_IEC_18 = pExistingObject.m_ff_IEC_18;
            this.m_fg_IEC_u = pExistingObject.m_fg_IEC_u;
            this.m_fg_IEC_o = pExistingObject.m_fg_IEC_o;
        }

        public P3ACDefaultConfiguration()
        {
            this.m_AnnualCharacteristics = new P3ACSpecificEnergyCharacteristics();
            // Fills all twelve slots of the initializer's array, so reading
            // MonthlyCharacteristics[i] for i from 0 to 11 on a new instance never returns null.
            for (short i = 0; i < 12; i++ )
            {
                this.m_MonthlyCharacteristics[i] = new P3ACSpecificEnergyCharacteristics();
            }
        }

        /// <summary>
        /// Deserialization constructor for Binary (De)Serialization. 
        /// </summary>
        /// <param name="info"></param>
        /// <param name="ctxt"></param>
        protected P3ACDefaultConfiguration(SerializationInfo info, StreamingContext ctxt)
        {
            // Read into a local that shadows the field; it is used only below, to decide whether
            // the Kälteverbund keys exist in this stream.
            int m_SerVersionP3ACDefaultConfiguration = info.GetInt32("m_SerVersionP3ACDefaultConfiguration");

            this.m_strID = (string)info.GetString("m_strID");
            this.m_sNr = (short)info.GetInt16("m_sNr");
            this.m_AnnualCharacteristics = (P3ACSpecificEnergyCharacteristics)info.GetValue("m_AnnualCharacteristics", typeof(P3ACSpecificEnergyCharacteristics));
            // The monthly array comes back with whatever length and contents were stored; nothing
            // here checks for twelve entries.
            this.m_MonthlyCharacteristics = (P3ACSpecificEnergyCharacteristics[])info.GetValue("m_MonthlyCharacteristics", typeof(P3ACSpecificEnergyCharacteristics[]));
            this.m_enumHumidificationRequirement = (short)info.GetInt16("m_enumHumidificationRequirement");
            this.m_enumTypeHumidification = (short)info.GetInt16("m_enumTypeHumidification");
            this.m_enumTypeHeatRecovery = (short)info.GetInt16("m_enumTypeHeatRecovery");
            this.m_enumHeatRecoveryRate = (short)info.GetInt16("m_enumHeatRecoveryRate");
            this.m_t_H_r_14C_12h = (float)info.GetSingle("m_t_H_r_14C_12h");
            this.m_t_St_r_14C_12h = (float)info.GetSingle("m_t_St_r_14C_12h");
            this.m_t_C_r_14C_12h = (float)info.GetSingle("m_t_C_r_14C_12h");
            this.m_t_Wrg_r_14C_12h = (float)info.GetSingle("m_t_Wrg_r_14C_12h");
            this.m_t_VB_r_14C_12h = (float)info.GetSingle("m_t_VB_r_14C_12h");
            this.m_t_H_r_22C_12h = (float)info.GetSingle("m_t_H_r_22C_12h");
            this.m_t_St_r_22C_12h = (float)info.GetSingle("m_t_St_r_22C_12h");
            this.m_t_C_r_22C_12h = (float)info.GetSingle("m_t_C_r_22C_12h");
            this.m_t_Wrg_r_22C_12h = (float)info.GetSingle("m_t_Wrg_r_22C_12h");
            this.m_t_VB_r_22C_12h = (float)info.GetSingle("m_t_VB_r_22C_12h");
            // Data written before version 30045 has no entries under these three names, and
            // SerializationInfo.GetSingle throws for a missing name, so this version gate keeps
            // older data readable. For example, a stored version of 30000 skips the block and
            // leaves all three values at 0.
            if (m_SerVersionP3ACDefaultConfiguration >= 30045)
            {
                this.m_ff_IEC_18 = (float)info.GetSingle("m_ff_IEC_18");
                this.m_fg_IEC_u = (float)info.GetSingle("m_fg_IEC_u");
                this.m_fg_IEC_o = (float)info.GetSingle("m_fg_IEC_o");
            }
        }

        /// <summary>
        /// Serialization function.
        /// </summary>
        /// <param name="info"></param>
        /// <param name="context"></param>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Every key written here must match a name read in the deserialization constructor;
            // renaming only one side makes reading fail for that value.
            info.AddValue("m_SerVersionP3ACDefaultConfiguration", m_SerVersionP3ACDefaultConfiguration);
            info.AddValue("m_strID", (string)this.m_strID);
            info.AddValue("m_sNr", (short)this.m_sNr);
            info.AddValue("m_AnnualCharacteristics", (P3ACSpecificEnergyCharacteristics) this.m_AnnualCharacteristics);
            info.AddValue("m_MonthlyCharacteristics", (P3ACSpecificEnergyCharacteristics[])this.m_MonthlyCharacteristics);
            info.AddValue("m_enumHumidificationRequirement", (short)this.m_enumHumidificationRequirement);
            info.AddValue("m_enumTypeHumidification", (short)this.m_enumTypeHumidification);
            info.AddValue("m_enumTypeHeatRecovery", (short)this.m_enumTypeHeatRecovery);
            info.AddValue("m_enumHeatRecoveryRate", (short)this.m_enumHeatRecoveryRate);
            info.AddValue("m_t_H_r_14C_12h", (float)this.m_t_H_r_14C_12h);
            info.AddValue("m_t_St_r_14C_12h", (float)this.m_t_St_r_14C_12h);
            info.AddValue("m_t_C_r_14C_12h", (float)this.m_t_C_r_14C_12h);
            info.AddValue("m_t_Wrg_r_14C_12h", (float)this.m_t_Wrg_r_14C_12h);
            info.AddValue("m_t_VB_r_14C_12h", (float)this.m_t_VB_r_14C_12h);
            info.AddValue("m_t_H_r_22C_12h", (float)this.m_t_H_r_22C_12h);
            info.AddValue("m_t_St_r_22C_12h", (float)this.m_t_St_r_22C_12h);
            info.AddValue("m_t_C_r_22C_12h", (float)this.m_t_C_r_22C_12h);
            info.AddValue("m_t_Wrg_r_22C_12h", (float)this.m_t_Wrg_r_22C_12h);
            info.AddValue("m_t_VB_r_22C_12h", (float)this.m_t_VB_r_22C_12h);
            // These three values are always written, and the version stamp written above is 30045,
            // so the reader's version gate reads them back.
            info.AddValue("m_ff_IEC_18", (float)this.m_ff_IEC_18);
            info.AddValue("m_fg_IEC_u", (float)this.m_fg_IEC_u);
            info.AddValue("m_fg_IEC_o", (float)this.m_fg_IEC_o);
            
        }
        #endregion
    }
}
