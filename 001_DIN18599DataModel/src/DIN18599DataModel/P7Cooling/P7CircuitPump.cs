/*
 * Holds one pump type of the cold distribution: the electrical pump power, the pipe friction
 * gradient, the surcharge factor for single resistances, seven named pressure drops, and the
 * coolant's heat capacity, density and characteristic value. Every pressure value has a standard
 * flag, and each of the seven named drops also has an Int16 selection code. Reset zeroes only the
 * flagged pressure values, so a later calculation can refill them while values the user entered
 * stay. CanBeDeleted ties removal to the inherited reference count. The copy constructor, the
 * serialization constructor and GetObjectData each handle the same full field set, so a new field
 * must be added to all three.
 */
using System;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P7Cooling
{
    /// <summary>
    /// Pump type of the cold distribution [P7 Pumpe]: the building keeps one object per pump type in
    /// P7CircuitPumps, and the P7CircuitPumpComponent objects refer to it by ID (reference
    /// counted). It holds the pressure drops of the hydraulic circuit and the coolant properties.
    /// Every pressure drop has a standard flag: when it is set, the calculator writes the standard
    /// value (Standard_R, Standard_deltap_... in P7Calculator) into the field for each run.
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P7CircuitPump : P0ComponentHVAC, ISerializable, ICloneable
    {
        /// <summary>
        /// Overrides the base class's leaf clone, so a clone requested through a P0BaseClass
        /// reference is still a complete P7CircuitPump built by the copy constructor.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P7CircuitPump(this);
        }

        /// <summary>
        /// ICloneable entry point: it returns the same copy as CloneThis, typed as object, so
        /// callers must cast it back to P7CircuitPump.
        /// </summary>
        public object Clone()
        {
            return CloneThis();
        }

        /// <summary>
        /// Typed variant for callers that need a P7CircuitPump without a cast; all three clone
        /// methods end in the copy constructor.
        /// </summary>
        public P7CircuitPump CloneThis()
        {
            return new P7CircuitPump(this);
        }

        /// <summary>
        /// Format number written with each saved pump type under its own key; the deserialization
        /// constructor reads this key before any other field of the class.
        /// </summary>
        private int m_SerVersionP7CircuitPump = 10702;

        /// <summary>elektrische Leistung der Pumpe</summary>
        private float m_fP_Pump;
        /// <summary>
        /// Every standard flag starts true, so a pump type made with the ID/name constructor takes
        /// all its values from the standard until the user clears a flag.
        /// </summary>
        private bool m_bP_Pump_Standard = true;
        /// <summary>Rohrreibungsdruckgefälle</summary>
        private float m_fR;
        private bool m_bR_Standard = true;
        /// <summary>Zuschlagsfaktor für Einzelwiderstände</summary>
        private float m_fz;
        private bool m_bz_Standard = true;
        /// <summary>Druckverlust Wärmeübertrager Erzeuger</summary>
        private float m_fdeltap_WUeE;
        private bool m_bdeltap_WUeE_Standard = true;
        /// <summary>
        /// Selection code kept next to the generator heat-exchanger pressure drop; like the other
        /// enum fields, it is only stored, copied and saved in this class.
        /// </summary>
        private Int16 m_enumWUeE;
        /// <summary>Druckverlust Kältemaschine/Tauscher</summary>
        private float m_fdeltap_KT;
        private bool m_bdeltap_KT_Standard = true;
        private Int16 m_enumKT;
        /// <summary>Druckverlust Wärmeübertrager</summary>
        private float m_fdeltap_WUe;
        private bool m_bdeltap_WUe_Standard = true;
        private Int16 m_enumWUe;
        /// <summary>Druckverlust im ungünstigsten Strang (Übergabe)</summary>
        private float m_fdeltap_UeG;
        private bool m_bdeltap_UeG_Standard = true;
        private Int16 m_enumUeG;
        /// <summary>Druckverlust Reststromventil</summary>
        private float m_fdeltap_RSV;
        private bool m_bdeltap_RSV_Standard = true;
        private Int16 m_enumRSV;
        /// <summary>Druckverlust Wärmeübertrager Verbraucher</summary>
        private float m_fdeltap_WUeV;
        private bool m_bdeltap_WUeV_Standard = true;
        private Int16 m_enumWUeV;
        /// <summary>Druckverlust Regelventil</summary>
        private float m_fdeltap_RV;
        private bool m_bdeltap_RV_Standard = true;
        private Int16 m_enumRV;
        /// <summary>spezifische Wärmekapazität des Kälteträgers [kJ/(kgK)]; Wasser, wo keiner angegeben ist</summary>
        private float m_fc_cl = 4.18f;
        /// <summary>Dichte des Kälteträgers [kg/m³]; Wasser, wo keiner angegeben ist</summary>
        private float m_frho_cl = 1000f;
        /// <summary>Kennwert des Kälteträgers für die Pumpenleistung (Standard_P_Pump)</summary>
        private float m_fny_cl;
        /// <summary>
        /// spezifische elektrische Pumpenleistung für die Auslegung; -1 marks a design value that
        /// has not been set, the same as the other design values of Part 7.
        /// </summary>
        private float m_fP_d_spez_design = -1;

        /// <summary>
        /// Copy-Konstruktor: für SR.Clone() und für explizites Clonen
        /// </summary>
        public P7CircuitPump(P7CircuitPump pExistingObject)
            : base(pExistingObject)
        {
            // With a null source only the base copy runs, and every field keeps its initializer:
            // standard flags true, c_cl 4.18, rho_cl 1000, P_d_spez_design -1 and all other
            // numbers 0.
            if (pExistingObject == null)
                return;
            // Every field is a float, bool or Int16, so the copy shares no state with the source;
            // a field left out here would fall back to its initializer value in clones.
            m_fP_Pump = pExistingObject.m_fP_Pump;
            m_bP_Pump_Standard = pExistingObject.m_bP_Pump_Standard;
            m_fR = pExistingObject.m_fR;
            m_bR_Standard = pExistingObject.m_bR_Standard;
            m_fz = pExistingObject.m_fz;
            m_bz_Standard = pExistingObject.m_bz_Standard;
            m_fdeltap_WUeE = pExistingObject.m_fdeltap_WUeE;
            m_bdeltap_WUeE_Standard = pExistingObject.m_bdeltap_WUeE_Standard;
            m_enumWUeE = pExistingObject.m_enumWUeE;
            m_fdeltap_KT = pExistingObject.m_fdeltap_KT;
            m_bdeltap_KT_Standard = pExistingObject.m_bdeltap_KT_Standard;
            m_enumKT = pExistingObject.m_enumKT;
            m_fdeltap_WUe = pExistingObject.m_fdeltap_WUe;
            m_bdeltap_WUe_Standard = pExistingObject.m_bdeltap_WUe_Standard;
            m_enumWUe = pExistingObject.m_enumWUe;
            m_fdeltap_UeG = pExistingObject.m_fdeltap_UeG;
            m_bdeltap_UeG_Standard = pExistingObject.m_bdeltap_UeG_Standard;
            m_enumUeG = pExistingObject.m_enumUeG;
            m_fdeltap_RSV = pExistingObject.m_fdeltap_RSV;
            m_bdeltap_RSV_Standard = pExistingObject.m_bdeltap_RSV_Standard;
            m_enumRSV = pExistingObject.m_enumRSV;
            m_fdeltap_WUeV = pExistingObject.m_fdeltap_WUeV;
            m_bdeltap_WUeV_Standard = pExistingObject.m_bdeltap_WUeV_Standard;
            m_enumWUeV = pExistingObject.m_enumWUeV;
            m_fdeltap_RV = pExistingObject.m_fdeltap_RV;
            m_bdeltap_RV_Standard = pExistingObject.m_bdeltap_RV_Standard;
            m_enumRV = pExistingObject.m_enumRV;
            // The coolant values are copied even while they still hold the water defaults, so a
            // clone of a pump type with a user-set coolant keeps that coolant.
            m_fc_cl = pExistingObject.m_fc_cl;
            m_frho_cl = pExistingObject.m_frho_cl;
            m_fny_cl = pExistingObject.m_fny_cl;
            m_fP_d_spez_design = pExistingObject.m_fP_d_spez_design;
        }

        /// <summary>
        /// Leaves every field of this class at its initializer value.
        /// </summary>
        public P7CircuitPump()
        {
        }

        ~P7CircuitPump()
        {
        }

        /// <summary>
        /// Constructor for Object, called by DIN18599Building.NewP7CircuitPump
        /// </summary>
        internal P7CircuitPump(string pID, string pName)
        {
            // Only ID and name are set; all pressure drops stay 0 and all standard flags true
            // until a calculation or the user fills them.
            strObjectID = pID;
            strName = pName;
        }

        /// <summary>
        /// A pump type cannot be deleted while any pump component refers to it.
        /// </summary>
        public bool CanBeDeleted()
        {
            // The count is inherited from the base class. A count of 0 or below allows deletion
            // and 1 or more blocks it; for example, two pump components referring to this type
            // give a count of 2 and the result false.
            if (iReferenceCount > 0)
                return false;
            return true;
        }

        /// <summary>
        /// The values taken from the standard are written again by every calculation, so they are
        /// cleared here; values given by the user (standard flag not set) stay.
        /// </summary>
        public void Reset()
        {
            // Example: R flagged with 250 becomes 0, while z not flagged with 1.3 stays 1.3.
            // fP_Pump, the coolant values and the design value are not touched here, whatever the
            // state of bP_Pump_Standard.
            if (m_bR_Standard) m_fR = 0;
            if (m_bz_Standard) m_fz = 0;
            if (m_bdeltap_WUeE_Standard) m_fdeltap_WUeE = 0;
            if (m_bdeltap_KT_Standard) m_fdeltap_KT = 0;
            if (m_bdeltap_WUe_Standard) m_fdeltap_WUe = 0;
            if (m_bdeltap_UeG_Standard) m_fdeltap_UeG = 0;
            if (m_bdeltap_RSV_Standard) m_fdeltap_RSV = 0;
            if (m_bdeltap_WUeV_Standard) m_fdeltap_WUeV = 0;
            if (m_bdeltap_RV_Standard) m_fdeltap_RV = 0;
        }

        /// <summary>
        /// The setters store any value without a range check, so zero or negative powers and
        /// pressures are kept as given.
        /// </summary>
        public float fP_Pump { get { return m_fP_Pump; } set { m_fP_Pump = value; } }
        public bool bP_Pump_Standard { get { return m_bP_Pump_Standard; } set { m_bP_Pump_Standard = value; } }
        /// <summary>Rohrreibungsdruckgefälle</summary>
        public float fR { get { return m_fR; } set { m_fR = value; } }
        /// <summary>
        /// Clearing a standard flag keeps whatever value the field holds at that moment, including
        /// one last written from the standard, because Reset then skips the field.
        /// </summary>
        public bool bR_Standard { get { return m_bR_Standard; } set { m_bR_Standard = value; } }
        /// <summary>Zuschlagsfaktor für Einzelwiderstände</summary>
        public float fz { get { return m_fz; } set { m_fz = value; } }
        public bool bz_Standard { get { return m_bz_Standard; } set { m_bz_Standard = value; } }
        /// <summary>Druckverlust Wärmeübertrager Erzeuger</summary>
        public float fdeltap_WUeE { get { return m_fdeltap_WUeE; } set { m_fdeltap_WUeE = value; } }
        public bool bdeltap_WUeE_Standard { get { return m_bdeltap_WUeE_Standard; } set { m_bdeltap_WUeE_Standard = value; } }
        /// <summary>
        /// The selection code that goes with the pressure drop above; unlike the value, Reset never
        /// clears it.
        /// </summary>
        public Int16 enumWUeE { get { return m_enumWUeE; } set { m_enumWUeE = value; } }
        /// <summary>Druckverlust Kältemaschine/Tauscher</summary>
        public float fdeltap_KT { get { return m_fdeltap_KT; } set { m_fdeltap_KT = value; } }
        public bool bdeltap_KT_Standard { get { return m_bdeltap_KT_Standard; } set { m_bdeltap_KT_Standard = value; } }
        public Int16 enumKT { get { return m_enumKT; } set { m_enumKT = value; } }
        /// <summary>Druckverlust Wärmeübertrager</summary>
        public float fdeltap_WUe { get { return m_fdeltap_WUe; } set { m_fdeltap_WUe = value; } }
        public bool bdeltap_WUe_Standard { get { return m_bdeltap_WUe_Standard; } set { m_bdeltap_WUe_Standard = value; } }
        public Int16 enumWUe { get { return m_enumWUe; } set { m_enumWUe = value; } }
        /// <summary>Druckverlust im ungünstigsten Strang (Übergabe)</summary>
        public float fdeltap_UeG { get { return m_fdeltap_UeG; } set { m_fdeltap_UeG = value; } }
        public bool bdeltap_UeG_Standard { get { return m_bdeltap_UeG_Standard; } set { m_bdeltap_UeG_Standard = value; } }
        public Int16 enumUeG { get { return m_enumUeG; } set { m_enumUeG = value; } }
        /// <summary>Druckverlust Reststromventil</summary>
        public float fdeltap_RSV { get { return m_fdeltap_RSV; } set { m_fdeltap_RSV = value; } }
        public bool bdeltap_RSV_Standard { get { return m_bdeltap_RSV_Standard; } set { m_bdeltap_RSV_Standard = value; } }
        public Int16 enumRSV { get { return m_enumRSV; } set { m_enumRSV = value; } }
        /// <summary>Druckverlust Wärmeübertrager Verbraucher</summary>
        public float fdeltap_WUeV { get { return m_fdeltap_WUeV; } set { m_fdeltap_WUeV = value; } }
        public bool bdeltap_WUeV_Standard { get { return m_bdeltap_WUeV_Standard; } set { m_bdeltap_WUeV_Standard = value; } }
        public Int16 enumWUeV { get { return m_enumWUeV; } set { m_enumWUeV = value; } }
        /// <summary>Druckverlust Regelventil</summary>
        public float fdeltap_RV { get { return m_fdeltap_RV; } set { m_fdeltap_RV = value; } }
        public bool bdeltap_RV_Standard { get { return m_bdeltap_RV_Standard; } set { m_bdeltap_RV_Standard = value; } }
        public Int16 enumRV { get { return m_enumRV; } set { m_enumRV = value; } }
        /// <summary>
        /// Setting c_cl or rho_cl replaces the water defaults, and nothing in this class restores
        /// them.
        /// </summary>
        public float fc_cl { get { return m_fc_cl; } set { m_fc_cl = value; } }
        public float frho_cl { get { return m_frho_cl; } set { m_frho_cl = value; } }
        /// <summary>
        /// Defaults to 0, and Reset does not clear it.
        /// </summary>
        public float fny_cl { get { return m_fny_cl; } set { m_fny_cl = value; } }
        /// <summary>
        /// Reads back as -1 until it is set, so code that uses it must treat -1 as "not set" before
        /// using it as a power.
        /// </summary>
        public float fP_d_spez_design { get { return m_fP_d_spez_design; } set { m_fP_d_spez_design = value; } }

        // construction for deserialization (standard procedure in .NET) preferred over explicite method (Loadingmethod)
        protected P7CircuitPump(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // SerializationInfo looks keys up by name, so the read order need not match
            // GetObjectData; a stream that lacks any of these keys makes SerializationInfo throw a
            // SerializationException.
            int iSerVersion = info.GetInt32("m_SerVersionP7CircuitPump");
            m_fP_Pump = info.GetSingle("m_fP_Pump");
            m_bP_Pump_Standard = info.GetBoolean("m_bP_Pump_Standard");
            m_fR = info.GetSingle("m_fR");
            m_bR_Standard = info.GetBoolean("m_bR_Standard");
            m_fz = info.GetSingle("m_fz");
            m_bz_Standard = info.GetBoolean("m_bz_Standard");
            m_fdeltap_WUeE = info.GetSingle("m_fdeltap_WUeE");
            m_bdeltap_WUeE_Standard = info.GetBoolean("m_bdeltap_WUeE_Standard");
            m_enumWUeE = info.GetInt16("m_enumWUeE");
            m_fdeltap_KT = info.GetSingle("m_fdeltap_KT");
            m_bdeltap_KT_Standard = info.GetBoolean("m_bdeltap_KT_Standard");
            m_enumKT = info.GetInt16("m_enumKT");
            m_fdeltap_WUe = info.GetSingle("m_fdeltap_WUe");
            m_bdeltap_WUe_Standard = info.GetBoolean("m_bdeltap_WUe_Standard");
            m_enumWUe = info.GetInt16("m_enumWUe");
            m_fdeltap_UeG = info.GetSingle("m_fdeltap_UeG");
            m_bdeltap_UeG_Standard = info.GetBoolean("m_bdeltap_UeG_Standard");
            m_enumUeG = info.GetInt16("m_enumUeG");
            m_fdeltap_RSV = info.GetSingle("m_fdeltap_RSV");
            m_bdeltap_RSV_Standard = info.GetBoolean("m_bdeltap_RSV_Standard");
            m_enumRSV = info.GetInt16("m_enumRSV");
            m_fdeltap_WUeV = info.GetSingle("m_fdeltap_WUeV");
            m_bdeltap_WUeV_Standard = info.GetBoolean("m_bdeltap_WUeV_Standard");
            m_enumWUeV = info.GetInt16("m_enumWUeV");
            m_fdeltap_RV = info.GetSingle("m_fdeltap_RV");
            m_bdeltap_RV_Standard = info.GetBoolean("m_bdeltap_RV_Standard");
            m_enumRV = info.GetInt16("m_enumRV");
            // The saved coolant values replace the water defaults, including a value of 0 if that
            // is what was saved.
            m_fc_cl = info.GetSingle("m_fc_cl");
            m_frho_cl = info.GetSingle("m_frho_cl");
            m_fny_cl = info.GetSingle("m_fny_cl");
            // A design value saved while still unset comes back as -1 and keeps its "not set"
            // meaning.
            m_fP_d_spez_design = info.GetSingle("m_fP_d_spez_design");
        }

        // implementation of the ISerializable interface
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // The version key goes in before the base data and this class's own fields; every key
            // written here must be read under the same string by the deserialization constructor.
            info.AddValue("m_SerVersionP7CircuitPump", m_SerVersionP7CircuitPump);
            base.GetObjectData(info, context);
            info.AddValue("m_fP_Pump", m_fP_Pump);
            info.AddValue("m_bP_Pump_Standard", m_bP_Pump_Standard);
            info.AddValue("m_fR", m_fR);
            info.AddValue("m_bR_Standard", m_bR_Standard);
            info.AddValue("m_fz", m_fz);
            info.AddValue("m_bz_Standard", m_bz_Standard);
            info.AddValue("m_fdeltap_WUeE", m_fdeltap_WUeE);
            info.AddValue("m_bdeltap_WUeE_Standard", m_bdeltap_WUeE_Standard);
            info.AddValue("m_enumWUeE", m_enumWUeE);
            info.AddValue("m_fdeltap_KT", m_fdeltap_KT);
            info.AddValue("m_bdeltap_KT_Standard", m_bdeltap_KT_Standard);
            info.AddValue("m_enumKT", m_enumKT);
            info.AddValue("m_fdeltap_WUe", m_fdeltap_WUe);
            info.AddValue("m_bdeltap_WUe_Standard", m_bdeltap_WUe_Standard);
            info.AddValue("m_enumWUe", m_enumWUe);
            info.AddValue("m_fdeltap_UeG", m_fdeltap_UeG);
            info.AddValue("m_bdeltap_UeG_Standard", m_bdeltap_UeG_Standard);
            info.AddValue("m_enumUeG", m_enumUeG);
            info.AddValue("m_fdeltap_RSV", m_fdeltap_RSV);
            info.AddValue("m_bdeltap_RSV_Standard", m_bdeltap_RSV_Standard);
            info.AddValue("m_enumRSV", m_enumRSV);
            info.AddValue("m_fdeltap_WUeV", m_fdeltap_WUeV);
            info.AddValue("m_bdeltap_WUeV_Standard", m_bdeltap_WUeV_Standard);
            info.AddValue("m_enumWUeV", m_enumWUeV);
            info.AddValue("m_fdeltap_RV", m_fdeltap_RV);
            info.AddValue("m_bdeltap_RV_Standard", m_bdeltap_RV_Standard);
            info.AddValue("m_enumRV", m_enumRV);
            info.AddValue("m_fc_cl", m_fc_cl);
            info.AddValue("m_frho_cl", m_frho_cl);
            info.AddValue("m_fny_cl", m_fny_cl);
            // The design value is written as is, -1 included, so the "not set" state survives a
            // save and load.
            info.AddValue("m_fP_d_spez_design", m_fP_d_spez_design);
        }
    }
}
