/*
 * Holds the input data of one heat pump generator. The kind and control codes are stored as
 * shorts. The manufacturer data comes in three forms: a DIN EN 14825 block, per-kind data classes,
 * and the heat pump's own heating and DHW point lists. Source and sink auxiliary values are each
 * paired with a flag saying whether the standard value applies. The DataPerBinHeating and
 * DataPerBinDHW getters tie the point data together: when the per-bin standard flag is off they
 * pick a data class by kind and fall back to the heat pump's own list. The copy constructor
 * deep-clones the nested data, binary serialization writes and reads each field by name, and the
 * monthly recovered motor heat is neither copied nor stored, so copies and loaded objects start
 * with a new P0MonthlyValue.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using System.Collections;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Heat pump object of DIN V 18599-5/-8 (the catalogue entry heat pump components refer to): kind,
    /// drive and control of the heat pump, the manufacturer's data (per bin and after DIN EN
    /// 14825), and the auxiliary data of the source and sink side, each with its Standard flag.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58HeatGeneratorHeatPump : P58Generator, ISerializable, ICloneable
    {
        /// <summary>
        /// Written first by GetObjectData; the deserialization constructor never reads it back and
        /// resets it to the same constant.
        /// </summary>
        private int m_SerVersionP58HeatGeneratorHeatPump = 10702;

        /// <summary>
        /// The six kind codes are raw shorts and nothing here checks them against their
        /// enumerations, so any short value is accepted.
        /// </summary>
        protected short m_enumHeatPumpType;
        protected short m_enumHeatPumpDrive;
        protected short m_enumBrineSourceType;
        protected short m_enumAirToAirHeatPumpType;
        protected short m_enumAbsorptionHeatPumpType;
        protected short m_enumControlTypeHeatPump;
        protected bool m_bOutputCapacityIsRelative;
        /// <summary>
        /// Every _Standard flag starts true, so a new heat pump uses standard values until a caller
        /// clears the flag; the paired value field is stored either way.
        /// </summary>
        protected bool m_bDataPerBin_Standard = true;
        /// <summary>
        /// Starts as an empty object, so callers can read it without a null check; only the setter
        /// or deserialization can leave it null.
        /// </summary>
        protected P58HeatGeneratorHeatPumpData14825 m_Data14825 = new P58HeatGeneratorHeatPumpData14825();
        /// <summary>
        /// Entries are expected to be P58HeatGeneratorHeatPumpDataClass objects: GetDataClassPerBin
        /// casts each entry to that type, and the copy constructor casts it to P0BaseClass.
        /// </summary>
        protected ArrayList m_DataClasses = new ArrayList();
        /// <summary>
        /// The heat pump's own point lists. DataPerBinHeating and DataPerBinDHW return them when
        /// the standard flag is set or when no matching data class yields points.
        /// </summary>
        protected ArrayList m_DataPerBinHeating = new ArrayList();
        protected ArrayList m_DataPerBinDHW = new ArrayList();
        protected bool m_bPhi_prim_aux_Standard = true;
        protected float m_fPhi_prim_aux;
        protected bool m_bPhi_sek_aux_Standard = true;
        protected float m_fPhi_sek_aux;
        protected bool m_bVdot_prim_Standard = true;
        protected float m_fVdot_prim;
        protected bool m_bVdot_sek_Standard = true;
        protected float m_fVdot_sek;
        protected float m_fdeltap_prim;
        protected float m_fdeltap_sek;
        protected float m_feta_aux;
        protected bool m_bp_rd_mot_Standard = true;
        protected float m_fp_rd_mot;
        protected bool m_bdeltatheta_M_Standard = true;
        protected float m_fdeltatheta_M;
        protected float m_ftheta_upper_hp;
        /// <summary>
        /// Summed by AddUp; neither copied by the copy constructor nor written by GetObjectData.
        /// </summary>
        protected P0MonthlyValue m_fQ_rd_mot_g = new P0MonthlyValue();

        /// <summary>
        /// Lets code that holds the object as a P0BaseClass get a deep copy through the copy
        /// constructor, the same way the copy constructor clones list entries.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P58HeatGeneratorHeatPump(this);
        }

        /// <summary>
        /// Because the class lists ICloneable itself, ICloneable.Clone maps to this method rather
        /// than the hidden base one, so calls through the interface also return a full heat pump
        /// copy.
        /// </summary>
        public new object Clone()
        {
            return CloneThis();
        }

        public new P58HeatGeneratorHeatPump CloneThis()
        {
            return new P58HeatGeneratorHeatPump(this);
        }

        #region Constructors

        /// <summary>
        /// Deep copy: value fields are copied, the 14825 block is rebuilt through its own copy
        /// constructor, and each entry of the three lists is cloned with CloneLeaf, so no nested
        /// object is shared with the source.
        /// </summary>
        public P58HeatGeneratorHeatPump(P58HeatGeneratorHeatPump pExistingObject)
            : base(pExistingObject)
        {
            // base(pExistingObject) has already run with the same argument; a null source leaves
            // every field at its initializer value.
            if (pExistingObject == null)
                return;
            // m_fQ_rd_mot_g is not among the copied fields, so the copy keeps the new
            // P0MonthlyValue from its initializer.
            m_enumHeatPumpType = pExistingObject.m_enumHeatPumpType;
            m_enumHeatPumpDrive = pExistingObject.m_enumHeatPumpDrive;
            m_enumBrineSourceType = pExistingObject.m_enumBrineSourceType;
            m_enumAirToAirHeatPumpType = pExistingObject.m_enumAirToAirHeatPumpType;
            m_enumAbsorptionHeatPumpType = pExistingObject.m_enumAbsorptionHeatPumpType;
            m_enumControlTypeHeatPump = pExistingObject.m_enumControlTypeHeatPump;
            m_bOutputCapacityIsRelative = pExistingObject.m_bOutputCapacityIsRelative;
            m_bDataPerBin_Standard = pExistingObject.m_bDataPerBin_Standard;
            // If the source block is null, the copy keeps its new empty block instead of becoming
            // null.
            if (pExistingObject.m_Data14825 != null) m_Data14825 = new P58HeatGeneratorHeatPumpData14825(pExistingObject.m_Data14825);
            // Each entry must be a P0BaseClass or the cast throws InvalidCastException. A data
            // class entry clones its own points in turn, so the copy shares no point with the
            // source.
            foreach (P0BaseClass oItem in pExistingObject.m_DataClasses) m_DataClasses.Add(oItem.CloneLeaf());
            foreach (P0BaseClass oItem in pExistingObject.m_DataPerBinHeating) m_DataPerBinHeating.Add(oItem.CloneLeaf());
            foreach (P0BaseClass oItem in pExistingObject.m_DataPerBinDHW) m_DataPerBinDHW.Add(oItem.CloneLeaf());
            m_bPhi_prim_aux_Standard = pExistingObject.m_bPhi_prim_aux_Standard;
            m_fPhi_prim_aux = pExistingObject.m_fPhi_prim_aux;
            m_bPhi_sek_aux_Standard = pExistingObject.m_bPhi_sek_aux_Standard;
            m_fPhi_sek_aux = pExistingObject.m_fPhi_sek_aux;
            m_bVdot_prim_Standard = pExistingObject.m_bVdot_prim_Standard;
            m_fVdot_prim = pExistingObject.m_fVdot_prim;
            m_bVdot_sek_Standard = pExistingObject.m_bVdot_sek_Standard;
            m_fVdot_sek = pExistingObject.m_fVdot_sek;
            m_fdeltap_prim = pExistingObject.m_fdeltap_prim;
            m_fdeltap_sek = pExistingObject.m_fdeltap_sek;
            m_feta_aux = pExistingObject.m_feta_aux;
            m_bp_rd_mot_Standard = pExistingObject.m_bp_rd_mot_Standard;
            m_fp_rd_mot = pExistingObject.m_fp_rd_mot;
            m_bdeltatheta_M_Standard = pExistingObject.m_bdeltatheta_M_Standard;
            m_fdeltatheta_M = pExistingObject.m_fdeltatheta_M;
            m_ftheta_upper_hp = pExistingObject.m_ftheta_upper_hp;
        }

        /// <summary>
        /// Does not set enGenerationType itself; the internal constructor below is the one that
        /// marks the object as a heat pump generator.
        /// </summary>
        public P58HeatGeneratorHeatPump()
        {
        }

        /// <summary>
        /// Sets the object ID and name kept in base fields and the generation type; all fields
        /// declared here keep their initializer values.
        /// </summary>
        internal P58HeatGeneratorHeatPump(string pID, string pName)
        {
            m_strObjectID = pID;
            m_strName = pName;
            enGenerationType = P58Enums.HgHeatGenerationType.HeatPump;
        }

        #endregion //Constructors

        #region Methods

        /// <summary>
        /// Forms the annual sum of the heat recovered from the drive motor.
        /// </summary>
        public void AddUp()
        {
            m_fQ_rd_mot_g.AddUp();
        }

        /// <summary>
        /// The data class of the given kind (P58Enums.HpHeatPumpDataClassType); null if the heat
        /// pump has none.
        /// </summary>
        public P58HeatGeneratorHeatPumpDataClass GetDataClassPerBin(short pDataClassType)
        {
            // Scans in list order, so with duplicate kinds the first entry wins and an empty list
            // gives null. Every entry is cast to the data class type, so any other object in
            // DataClasses throws InvalidCastException.
            foreach (P58HeatGeneratorHeatPumpDataClass oDataClass in m_DataClasses)
            {
                if (oDataClass.enumDataClassType == pDataClassType)
                    return oDataClass;
            }
            return null;
        }

        /// <summary>
        /// The operating points of the data class of the given kind; null if the manufacturer gave
        /// none of that kind.
        /// </summary>
        public ArrayList GetDataPerBin(short pDataClassType)
        {
            // Returns the data class's own list, not a copy, so changes to the result change the
            // data class; a class whose DataPerBin was set to null also yields null.
            P58HeatGeneratorHeatPumpDataClass oDataClass = GetDataClassPerBin(pDataClassType);
            if (oDataClass == null)
                return null;
            return oDataClass.DataPerBin;
        }

        #endregion //Methods

        #region Properties of the kind

        /// <summary>
        /// Typed view of the same short as enumHeatPumpType. The cast does not check the value, so
        /// an undefined code comes back as an unnamed enum value.
        /// </summary>
        public P58Enums.HpHeatPumpType enHeatPumpType
        {
            get { return (P58Enums.HpHeatPumpType)m_enumHeatPumpType; }
            set { m_enumHeatPumpType = (short)value; }
        }

        #endregion //Properties of the kind

        #region Properties

        /// <summary>Kind of heat pump (P58Enums.HpHeatPumpType).</summary>
        public short enumHeatPumpType
        {
            get { return m_enumHeatPumpType; }
            set { m_enumHeatPumpType = value; }
        }

        /// <summary>Drive of the heat pump (P58Enums.HpHeatPumpDrive).</summary>
        public short enumHeatPumpDrive
        {
            get { return m_enumHeatPumpDrive; }
            set { m_enumHeatPumpDrive = value; }
        }

        public short enumBrineSourceType
        {
            get { return m_enumBrineSourceType; }
            set { m_enumBrineSourceType = value; }
        }

        public short enumAirToAirHeatPumpType
        {
            get { return m_enumAirToAirHeatPumpType; }
            set { m_enumAirToAirHeatPumpType = value; }
        }

        public short enumAbsorptionHeatPumpType
        {
            get { return m_enumAbsorptionHeatPumpType; }
            set { m_enumAbsorptionHeatPumpType = value; }
        }

        public short enumControlTypeHeatPump
        {
            get { return m_enumControlTypeHeatPump; }
            set { m_enumControlTypeHeatPump = value; }
        }

        public bool bOutputCapacityIsRelative
        {
            get { return m_bOutputCapacityIsRelative; }
            set { m_bOutputCapacityIsRelative = value; }
        }

        /// <summary>True: the operating points come from the standard tables, false: from the manufacturer.</summary>
        public bool bDataPerBin_Standard
        {
            get { return m_bDataPerBin_Standard; }
            set { m_bDataPerBin_Standard = value; }
        }

        /// <summary>Manufacturer's data after DIN EN 14825.</summary>
        public P58HeatGeneratorHeatPumpData14825 Data14825
        {
            get { return m_Data14825; }
            set { m_Data14825 = value; }
        }

        /// <summary>Manufacturer's operating points by kind (P58HeatGeneratorHeatPumpDataClass).</summary>
        public ArrayList DataClasses
        {
            get { return m_DataClasses; }
            set { m_DataClasses = value; }
        }

        /// <summary>Operating points used for heating (P58HeatGeneratorHeatPumpDataPerBin); with the
        /// manufacturer's data those of its single stage data class, or of the highest stage of a
        /// multi stage or steadily controlled heat pump, where it gives them.</summary>
        public ArrayList DataPerBinHeating
        {
            // Example: with the flag false and m_enumControlTypeHeatPump equal to
            // HpHeatPumpExternalDataType.SingleStage, the SingleStage_HeatingOnly class is looked
            // up; any other code looks up MultiStageMax_HeatingOnly. If the flag is true, the
            // class is missing or its list is null, the ?? operator returns m_DataPerBinHeating.
            get { return (m_bDataPerBin_Standard ? null : GetDataPerBin((short)(m_enumControlTypeHeatPump == (short)P58Enums.HpHeatPumpExternalDataType.SingleStage ? P58Enums.HpHeatPumpDataClassType.SingleStage_HeatingOnly : P58Enums.HpHeatPumpDataClassType.MultiStageMax_HeatingOnly))) ?? m_DataPerBinHeating; }
            // Writes only the heat pump's own list. While the flag is false and a matching data
            // class has points, the getter still returns the class's points, not the value just
            // set.
            set { m_DataPerBinHeating = value; }
        }

        /// <summary>Operating points used for DHW (P58HeatGeneratorHeatPumpDataPerBin); with the
        /// manufacturer's data those of its DHW data class, where it gives them.</summary>
        public ArrayList DataPerBinDHW
        {
            // Same rule as for heating, but with the single DHW data class kind, independent of
            // the control type.
            get { return (m_bDataPerBin_Standard ? null : GetDataPerBin((short)P58Enums.HpHeatPumpDataClassType.DHW)) ?? m_DataPerBinDHW; }
            // A value set here is returned by the getter only when no DHW data class supplies
            // points.
            set { m_DataPerBinDHW = value; }
        }

        /// <summary>
        /// The Standard flags from here on are only stored, copied and serialized in this class;
        /// only bDataPerBin_Standard is read, by the two point getters, so acting on the others is
        /// up to callers.
        /// </summary>
        public bool bPhi_prim_aux_Standard
        {
            get { return m_bPhi_prim_aux_Standard; }
            set { m_bPhi_prim_aux_Standard = value; }
        }

        /// <summary>Auxiliary power of the source side in W.</summary>
        public float fPhi_prim_aux
        {
            get { return m_fPhi_prim_aux; }
            set { m_fPhi_prim_aux = value; }
        }

        public bool bPhi_sek_aux_Standard
        {
            get { return m_bPhi_sek_aux_Standard; }
            set { m_bPhi_sek_aux_Standard = value; }
        }

        /// <summary>Auxiliary power of the sink side in W.</summary>
        public float fPhi_sek_aux
        {
            get { return m_fPhi_sek_aux; }
            set { m_fPhi_sek_aux = value; }
        }

        public bool bVdot_prim_Standard
        {
            get { return m_bVdot_prim_Standard; }
            set { m_bVdot_prim_Standard = value; }
        }

        public float fVdot_prim
        {
            get { return m_fVdot_prim; }
            set { m_fVdot_prim = value; }
        }

        public bool bVdot_sek_Standard
        {
            get { return m_bVdot_sek_Standard; }
            set { m_bVdot_sek_Standard = value; }
        }

        public float fVdot_sek
        {
            get { return m_fVdot_sek; }
            set { m_fVdot_sek = value; }
        }

        /// <summary>
        /// fdeltap_prim, fdeltap_sek and feta_aux have no Standard flag, unlike the auxiliary
        /// powers and volume flows around them.
        /// </summary>
        public float fdeltap_prim
        {
            get { return m_fdeltap_prim; }
            set { m_fdeltap_prim = value; }
        }

        public float fdeltap_sek
        {
            get { return m_fdeltap_sek; }
            set { m_fdeltap_sek = value; }
        }

        public float feta_aux
        {
            get { return m_feta_aux; }
            set { m_feta_aux = value; }
        }

        public bool bp_rd_mot_Standard
        {
            get { return m_bp_rd_mot_Standard; }
            set { m_bp_rd_mot_Standard = value; }
        }

        /// <summary>Share of the drive energy recovered as heat (combustion engine driven heat pumps).</summary>
        public float fp_rd_mot
        {
            get { return m_fp_rd_mot; }
            set { m_fp_rd_mot = value; }
        }

        public bool bdeltatheta_M_Standard
        {
            get { return m_bdeltatheta_M_Standard; }
            set { m_bdeltatheta_M_Standard = value; }
        }

        /// <summary>Temperature difference of the condenser in K.</summary>
        public float fdeltatheta_M
        {
            get { return m_fdeltatheta_M; }
            set { m_fdeltatheta_M = value; }
        }

        /// <summary>Highest flow temperature of the heat pump in °C.</summary>
        public float ftheta_upper_hp
        {
            get { return m_ftheta_upper_hp; }
            set { m_ftheta_upper_hp = value; }
        }

        /// <summary>Monthly heat recovered from the drive motor.</summary>
        public P0MonthlyValue fQ_rd_mot_g
        {
            // The setter replaces the instance that AddUp works on; setting null makes AddUp throw
            // NullReferenceException.
            get { return m_fQ_rd_mot_g; }
            set { m_fQ_rd_mot_g = value; }
        }

        #endregion //Properties

        #region Serialization

        /// <summary>
        /// The formatter calls this constructor when loading a heat pump. Each Get call throws
        /// SerializationException if its name is missing, so data lacking any of these keys cannot
        /// be loaded, and the names must match those written in GetObjectData.
        /// </summary>
        protected P58HeatGeneratorHeatPump(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_enumHeatPumpType = info.GetInt16("m_enumHeatPumpType");
            m_enumHeatPumpDrive = info.GetInt16("m_enumHeatPumpDrive");
            m_enumBrineSourceType = info.GetInt16("m_enumBrineSourceType");
            m_enumAirToAirHeatPumpType = info.GetInt16("m_enumAirToAirHeatPumpType");
            m_enumAbsorptionHeatPumpType = info.GetInt16("m_enumAbsorptionHeatPumpType");
            m_enumControlTypeHeatPump = info.GetInt16("m_enumControlTypeHeatPump");
            m_bOutputCapacityIsRelative = info.GetBoolean("m_bOutputCapacityIsRelative");
            m_bDataPerBin_Standard = info.GetBoolean("m_bDataPerBin_Standard");
            // The block and the lists come back as stored, so they can be null if null was
            // written, unlike after the default constructor.
            m_Data14825 = (P58HeatGeneratorHeatPumpData14825)info.GetValue("m_Data14825", typeof(P58HeatGeneratorHeatPumpData14825));
            m_DataClasses = (ArrayList)info.GetValue("m_DataClasses", typeof(ArrayList));
            m_DataPerBinHeating = (ArrayList)info.GetValue("m_DataPerBinHeating", typeof(ArrayList));
            m_DataPerBinDHW = (ArrayList)info.GetValue("m_DataPerBinDHW", typeof(ArrayList));
            m_bPhi_prim_aux_Standard = info.GetBoolean("m_bPhi_prim_aux_Standard");
            m_fPhi_prim_aux = info.GetSingle("m_fPhi_prim_aux");
            m_bPhi_sek_aux_Standard = info.GetBoolean("m_bPhi_sek_aux_Standard");
            m_fPhi_sek_aux = info.GetSingle("m_fPhi_sek_aux");
            m_bVdot_prim_Standard = info.GetBoolean("m_bVdot_prim_Standard");
            m_fVdot_prim = info.GetSingle("m_fVdot_prim");
            m_bVdot_sek_Standard = info.GetBoolean("m_bVdot_sek_Standard");
            m_fVdot_sek = info.GetSingle("m_fVdot_sek");
            m_fdeltap_prim = info.GetSingle("m_fdeltap_prim");
            m_fdeltap_sek = info.GetSingle("m_fdeltap_sek");
            m_feta_aux = info.GetSingle("m_feta_aux");
            m_bp_rd_mot_Standard = info.GetBoolean("m_bp_rd_mot_Standard");
            m_fp_rd_mot = info.GetSingle("m_fp_rd_mot");
            m_bdeltatheta_M_Standard = info.GetBoolean("m_bdeltatheta_M_Standard");
            m_fdeltatheta_M = info.GetSingle("m_fdeltatheta_M");
            m_ftheta_upper_hp = info.GetSingle("m_ftheta_upper_hp");
            // Not stored, so it restarts empty; the stored version number is not read but reset to
            // the current constant.
            m_fQ_rd_mot_g = new P0MonthlyValue();
            m_SerVersionP58HeatGeneratorHeatPump = 10702;
        }

        /// <summary>
        /// Because the class lists ISerializable again, the formatter calls this method rather than
        /// the base method it hides. It writes the version first, then the base fields through
        /// base.GetObjectData, then the fields declared here.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP58HeatGeneratorHeatPump", m_SerVersionP58HeatGeneratorHeatPump);
            base.GetObjectData(info, context);
            info.AddValue("m_enumHeatPumpType", m_enumHeatPumpType);
            info.AddValue("m_enumHeatPumpDrive", m_enumHeatPumpDrive);
            info.AddValue("m_enumBrineSourceType", m_enumBrineSourceType);
            info.AddValue("m_enumAirToAirHeatPumpType", m_enumAirToAirHeatPumpType);
            info.AddValue("m_enumAbsorptionHeatPumpType", m_enumAbsorptionHeatPumpType);
            info.AddValue("m_enumControlTypeHeatPump", m_enumControlTypeHeatPump);
            info.AddValue("m_bOutputCapacityIsRelative", m_bOutputCapacityIsRelative);
            info.AddValue("m_bDataPerBin_Standard", m_bDataPerBin_Standard);
            info.AddValue("m_Data14825", m_Data14825);
            info.AddValue("m_DataClasses", m_DataClasses);
            info.AddValue("m_DataPerBinHeating", m_DataPerBinHeating);
            info.AddValue("m_DataPerBinDHW", m_DataPerBinDHW);
            info.AddValue("m_bPhi_prim_aux_Standard", m_bPhi_prim_aux_Standard);
            info.AddValue("m_fPhi_prim_aux", m_fPhi_prim_aux);
            info.AddValue("m_bPhi_sek_aux_Standard", m_bPhi_sek_aux_Standard);
            info.AddValue("m_fPhi_sek_aux", m_fPhi_sek_aux);
            info.AddValue("m_bVdot_prim_Standard", m_bVdot_prim_Standard);
            info.AddValue("m_fVdot_prim", m_fVdot_prim);
            info.AddValue("m_bVdot_sek_Standard", m_bVdot_sek_Standard);
            info.AddValue("m_fVdot_sek", m_fVdot_sek);
            info.AddValue("m_fdeltap_prim", m_fdeltap_prim);
            info.AddValue("m_fdeltap_sek", m_fdeltap_sek);
            info.AddValue("m_feta_aux", m_feta_aux);
            info.AddValue("m_bp_rd_mot_Standard", m_bp_rd_mot_Standard);
            info.AddValue("m_fp_rd_mot", m_fp_rd_mot);
            info.AddValue("m_bdeltatheta_M_Standard", m_bdeltatheta_M_Standard);
            info.AddValue("m_fdeltatheta_M", m_fdeltatheta_M);
            info.AddValue("m_ftheta_upper_hp", m_ftheta_upper_hp);
        }

        #endregion //Serialization
    }
}
