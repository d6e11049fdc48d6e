/*
 * Holds the auxiliary energy data of a heating emission: counts and type codes for controls,
 * actuators, fans and pumps; three power values with flags for standard values; a heat flow value;
 * a unit count; and two monthly value series. Reset and AddUp act on the monthly series, and Reset
 * also clears the inherited emission factors. Loading reads the version key only if it is present
 * and uses it to choose between an old float-array layout and serialized monthly value objects.
 * The object is then marked as current, so the next save writes the new layout.
 */
using System;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    // Datenklasse für Heizung-Lufterhitzung / Hilfsenergie Regelung, Pumpen, Ventilatoren
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P5HeatEmissionAuxiliary : P5EmissionData, System.Runtime.Serialization.ISerializable, ICloneable
    {
        protected short m_sNumControls;
        protected short m_enumActuatorType;
        protected short m_sNumFans;
        protected short m_enumFanSystemType;
        protected short m_sNumPumps;
        /// <summary>
        /// All three flags start true for a new object; loading and copying overwrite them from
        /// their source.
        /// </summary>
        protected bool m_bP_C_Standard = true;
        protected bool m_bP_V_Standard = true;
        protected bool m_bP_P_Standard = true;
        protected float m_fP_C;
        protected float m_fP_V;
        protected float m_fP_P;
        protected float m_fQdot_LH;
        /// <summary>
        /// Each series gets its own new instance from the initializer, which the copy and
        /// old-format loading paths rely on when they do not replace it.
        /// </summary>
        protected P0MonthlyValue m_fQ_C = new P0MonthlyValue();
        protected P0MonthlyValue m_fQ_VP = new P0MonthlyValue();
        protected short m_sNumUnits;
        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatEmissionAuxiliary(this);
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P5HeatEmissionAuxiliary CloneThis()
        {
            return (new P5HeatEmissionAuxiliary(this));
        }

        private int m_SerVersion = 10902;

        /// <summary>
        /// Each non-null monthly series is passed to a new P0MonthlyValue, so the clone never
        /// shares the source's series instance. A null source series leaves the clone with the
        /// fresh one from the field initializer.
        /// </summary>
        public P5HeatEmissionAuxiliary(P5HeatEmissionAuxiliary pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
            {
                return;
            }
            m_sNumControls = pExistingObject.m_sNumControls;
            m_enumActuatorType = pExistingObject.m_enumActuatorType;
            m_sNumFans = pExistingObject.m_sNumFans;
            m_enumFanSystemType = pExistingObject.m_enumFanSystemType;
            m_sNumPumps = pExistingObject.m_sNumPumps;
            m_bP_C_Standard = pExistingObject.m_bP_C_Standard;
            m_bP_V_Standard = pExistingObject.m_bP_V_Standard;
            m_bP_P_Standard = pExistingObject.m_bP_P_Standard;
            m_fP_C = pExistingObject.m_fP_C;
            m_fP_V = pExistingObject.m_fP_V;
            m_fP_P = pExistingObject.m_fP_P;
            m_fQdot_LH = pExistingObject.m_fQdot_LH;
            m_sNumUnits = pExistingObject.m_sNumUnits;
            if (pExistingObject.m_fQ_C != null)
            {
                m_fQ_C = new P0MonthlyValue(pExistingObject.m_fQ_C);
            }
            if (pExistingObject.m_fQ_VP != null)
            {
                m_fQ_VP = new P0MonthlyValue(pExistingObject.m_fQ_VP);
            }
        }

        /// <summary>
        /// Only this constructor calls InitDefaults; the copy and loading constructors take these
        /// values from their source.
        /// </summary>
        public P5HeatEmissionAuxiliary()
            : base()
        {
            InitDefaults();
        }

        ~P5HeatEmissionAuxiliary()
        {
        }

        /// <summary>
        /// Zeroes the three counts and two type codes. The power values, flags, heat flow and unit
        /// count are not touched.
        /// </summary>
        private void InitDefaults()
        {
            m_sNumControls = 0;
            m_sNumFans = 0;
            m_sNumPumps = 0;
            m_enumActuatorType = 0;
            m_enumFanSystemType = 0;
        }

        /// <summary>
        /// Hides the base Reset: it runs that first to zero the eight emission factors, then clears
        /// both monthly series.
        /// </summary>
        public void Reset()
        {
            base.Reset();
            m_fQ_C.Reset();
            m_fQ_VP.Reset();
        }

        /// <summary>
        /// Totals the two monthly series only; no inherited data is added up here.
        /// </summary>
        public void AddUp()
        {
            m_fQ_C.AddUp();
            m_fQ_VP.AddUp();
        }

        public short sNumControls
        {
            get { return (m_sNumControls); }
            set { m_sNumControls = value; }
        }

        public short enumActuatorType
        {
            get { return (m_enumActuatorType); }
            set { m_enumActuatorType = value; }
        }

        public short sNumFans
        {
            get { return (m_sNumFans); }
            set { m_sNumFans = value; }
        }

        public short enumFanSystemType
        {
            get { return (m_enumFanSystemType); }
            set { m_enumFanSystemType = value; }
        }

        public short sNumPumps
        {
            get { return (m_sNumPumps); }
            set { m_sNumPumps = value; }
        }

        public bool bP_C_Standard
        {
            get { return (m_bP_C_Standard); }
            set { m_bP_C_Standard = value; }
        }

        public bool bP_V_Standard
        {
            get { return (m_bP_V_Standard); }
            set { m_bP_V_Standard = value; }
        }

        public bool bP_P_Standard
        {
            get { return (m_bP_P_Standard); }
            set { m_bP_P_Standard = value; }
        }

        public float fP_C
        {
            get { return (m_fP_C); }
            set { m_fP_C = value; }
        }

        public float fP_V
        {
            get { return (m_fP_V); }
            set { m_fP_V = value; }
        }

        public float fP_P
        {
            get { return (m_fP_P); }
            set { m_fP_P = value; }
        }

        public float fQdot_LH
        {
            get { return (m_fQdot_LH); }
            set { m_fQdot_LH = value; }
        }

        public P0MonthlyValue fQ_C
        {
            get { return (m_fQ_C); }
            set { m_fQ_C = value; }
        }

        public P0MonthlyValue fQ_VP
        {
            get { return (m_fQ_VP); }
            set { m_fQ_VP = value; }
        }

        public short sNumUnits
        {
            get { return (m_sNumUnits); }
            set { m_sNumUnits = value; }
        }

        // Konstruktor beim Laden
        protected P5HeatEmissionAuxiliary(System.Runtime.Serialization.SerializationInfo data,
                                 System.Runtime.Serialization.StreamingContext pContext)
                : base(data, pContext)
        {
            // Zero means no version key was found. The enumeration is needed because GetInt32
            // throws SerializationException for a missing name.
            m_SerVersion = 0;
            System.Runtime.Serialization.SerializationInfoEnumerator enumerator = data.GetEnumerator();
            while (enumerator.MoveNext())
            {
                if (enumerator.Current.Name.Equals("m_SerVersionP5HeatEmissionAuxiliary"))
                {
                    m_SerVersion = data.GetInt32("m_SerVersionP5HeatEmissionAuxiliary");
                    break;
                }
            }

            // These keys are read for every version, so every stream must contain them.
            m_sNumControls = data.GetInt16("m_sNumControls");
            m_enumActuatorType = data.GetInt16("m_enumActuatorType");
            m_sNumFans = data.GetInt16("m_sNumFans");
            m_enumFanSystemType = data.GetInt16("m_enumFanSystemType");
            m_sNumPumps = data.GetInt16("m_sNumPumps");
            m_bP_C_Standard = data.GetBoolean("m_bP_C_Standard");
            m_bP_V_Standard = data.GetBoolean("m_bP_V_Standard");
            m_bP_P_Standard = data.GetBoolean("m_bP_P_Standard");
            m_fP_C = data.GetSingle("m_fP_C");
            m_fP_V = data.GetSingle("m_fP_V");
            m_fP_P = data.GetSingle("m_fP_P");
            m_fQdot_LH = data.GetSingle("m_fQdot_LH");
            // Example: a stream without a version key gives 0, so both series are rebuilt from
            // float arrays and the unit count below stays 0.
            if (m_SerVersion < 10901)
            {
                // Daten in altem Format laden, konvertieren und in neuem Format neu speichern
                float[] v1 = (float[])(data.GetValue("m_fQ_C", typeof(float[])));
                float[] v2 = (float[])(data.GetValue("m_fQ_VP", typeof(float[])));
                // Copies indices 0 to 11 into the series created by the field initializers. Each
                // array must have at least twelve elements, or an IndexOutOfRangeException
                // follows.
                for (short k = 0; k < 12; k++)
                {
                    m_fQ_C[k] = v1[k];
                    m_fQ_VP[k] = v2[k];
                }
            }
            else
            {
                m_fQ_C = (P0MonthlyValue)data.GetValue("m_fQ_C", typeof(P0MonthlyValue));
                m_fQ_VP = (P0MonthlyValue)data.GetValue("m_fQ_VP", typeof(P0MonthlyValue));
            }
            // The number of units is stored from version 10902 on; older files keep 0.
            if (m_SerVersion >= 10902)
            {
                m_sNumUnits = data.GetInt16("m_sNumUnits");
            }
            // Set after loading so GetObjectData writes 10902 and the object-based layout, which
            // completes the conversion of older streams.
            m_SerVersion = 10902;
        }

        // Methode für Serialisierung: Diese Funktion wird beim Speichern durch den Formatter aufgerufen.
        public new void GetObjectData(System.Runtime.Serialization.SerializationInfo info,
                                      System.Runtime.Serialization.StreamingContext context)
        {
            // Writes the version first, then the emission keys through base.GetObjectData, then
            // this class's keys. The monthly series are written as P0MonthlyValue objects, the
            // form the 10901 read path expects.
            info.AddValue("m_SerVersionP5HeatEmissionAuxiliary", m_SerVersion);
            base.GetObjectData(info, context);

            info.AddValue("m_sNumControls", m_sNumControls);
            info.AddValue("m_enumActuatorType", m_enumActuatorType);
            info.AddValue("m_sNumFans", m_sNumFans);
            info.AddValue("m_enumFanSystemType", m_enumFanSystemType);
            info.AddValue("m_sNumPumps", m_sNumPumps);
            info.AddValue("m_bP_C_Standard", m_bP_C_Standard);
            info.AddValue("m_bP_V_Standard", m_bP_V_Standard);
            info.AddValue("m_bP_P_Standard", m_bP_P_Standard);
            info.AddValue("m_fP_C", m_fP_C);
            info.AddValue("m_fP_V", m_fP_V);
            info.AddValue("m_fP_P", m_fP_P);
            info.AddValue("m_fQdot_LH", m_fQdot_LH);
            info.AddValue("m_fQ_C", m_fQ_C);
            info.AddValue("m_fQ_VP", m_fQ_VP);
            info.AddValue("m_sNumUnits", m_sNumUnits);
        }
    }
} // DIN18599DataModel.P58HeatingDHWSystems 
