/*
 * Holds the inputs and monthly results of one cooling-generator component in a building model, and
 * links it to a P7ColdGenerator by ID rather than by object reference. The Generator and
 * strGeneratorID setters resolve IDs through the owning building and adjust the generator's
 * iReferenceCount, so a building must be bound (SetBuilding or the internal constructor) before
 * either is used. Copies come from the copy constructor, which deep-copies the monthly series and
 * the LCA data. Binary serialization writes a version number first, and the reading constructor
 * uses it to decide which keys exist. Reset and AddUp act on the same six monthly result series.
 */
using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;
using System.Xml.Schema;
using System.Text;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.Serialization; 
using DIN18599DataModel.LCA;  

namespace DIN18599DataModel.P7Cooling
{
    #region Class P7ColdGeneratorComponent

    /// <summary>
    /// COM-visible with an auto-dual interface and marked serializable. Because ISerializable and
    /// ICloneable are listed again here, calls through those interfaces reach this class's own new
    /// GetObjectData and Clone instead of the base versions.
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [Serializable()] 
    public class P7ColdGeneratorComponent : DIN18599DataModel.P0GeneralModel.P0ComponentHVAC, ISerializable ,System.ICloneable
    {

        #region Member variables -----------------------------------------------

        /// <summary>
        /// ID of the linked cold generator. The setters store "" when unlinking, while a fresh
        /// instance holds null; Reset and CloneThisLeaf skip their lookups only for null.
        /// </summary>
        protected String m_strGeneratorID;
        /// <summary>
        /// The strEnergySource setter stores null for empty input, but the strEnergySourceProd
        /// setter stores "" for the same input, so a check for an unset value differs between the
        /// two fields.
        /// </summary>
        protected String m_strEnergySource;
        protected String m_strEnergySourceProd;
        protected short m_enumSystem;
        /// <summary>
        /// Each *_ExternalData flag sits beside the value it belongs to (PLV_AV, EER, zeta); in
        /// this class the flags are only stored, copied and serialized.
        /// </summary>
        protected bool m_bPLV_AV_ExternalData;
        protected float m_fPLV_AV;
        protected bool m_bEER_ExternalData;
        protected float m_fEER;
        protected float m_fSEER;
        protected bool m_bzeta_ExternalData;
        protected float m_fzeta;
        protected float m_fzeta_AV;
        protected float m_fq_R_elektr;
        protected float m_ff_m_ac_f;
        protected float m_fQdot_C_therm;
        protected float m_fQdot_R_outg;
        protected float m_fQ_C_f_R_elektr_a;
        protected float m_ff_C_Bestand;
        protected float m_fEER_Bestand;
        protected Int16 m_enumMultiProcessingSystemType;
        protected short m_enumFreeCooling;
        protected short m_enumFreeReCooling;
        protected Boolean m_bFreeCoolingServerRoomHighLoad;
        /// <summary>
        /// Backing field for theLCACalculationData. It is null unless set or loaded from data of
        /// version 49904 or later, and the copy constructor gives each copy its own CloneThis
        /// result.
        /// </summary>
        private LCACalculationData m_theSpaceLCACalculationData;

        /// <summary>
        /// The monthly series start as fresh empty instances. Reset and AddUp call into six of them
        /// without null checks, so they rely on these fields never being null.
        /// </summary>
        protected P0MonthlyValue m_fQ_C_f_elektr = new P0MonthlyValue();
        protected P0MonthlyValue m_fQ_C_outg = new P0MonthlyValue();
        protected P0MonthlyValue m_fQ_C_f_R_elektr = new P0MonthlyValue();
        protected P0MonthlyValue m_fQ_C_f_therm = new P0MonthlyValue();
        protected P0MonthlyValue m_fQ_C_outg_therm = new P0MonthlyValue();
        protected P0MonthlyValue m_ft_R_op = new P0MonthlyValue();
        protected P0MonthlyValue m_Q_aux_C_f_therm = new P0MonthlyValue();

        /// <summary>
        /// The factors start at 1 and their _design counterparts at -1. On load, ff_SP is read from
        /// version 30454 on and the Par, Seq, R_av and R_FC pairs from 30468 on; older data keeps
        /// these initial values.
        /// </summary>
        protected float m_ff_SP = 1;
        protected float m_ff_Par = 1;
        protected float m_ff_Seq = 1;
        protected float m_ff_Par_design = -1;
        protected float m_ff_Seq_design = -1;
        protected float m_ff_R_av = 1;
        protected float m_ff_R_av_design = -1;
        protected float m_ff_R_FC = 1;
        protected float m_ff_R_FC_design = -1;
        protected float m_ff_FC = 1;
        protected float m_ff_FC_design = -1;

        #endregion

        #region Interface IClonable

        /// <summary>
        /// Overrides the base cloning hook so that cloning through P0BaseClass produces this exact
        /// type via the copy constructor; each derived chiller overrides it again for its own type.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P7ColdGeneratorComponent(this);
        }

        /// <summary>
        /// Hides the inherited Clone. Because ICloneable is listed again on the class,
        /// ICloneable.Clone on this type lands here and returns a typed copy as object.
        /// </summary>
        public new object Clone()
        {
            return CloneThis();
        }

        public P7ColdGeneratorComponent CloneThis()
        {
            return new P7ColdGeneratorComponent(this);
        }
        #endregion

        #region Serialization / Deserialization ------------------------------------------------

        /// <summary>
        /// Written under m_SerVersionP7ColdGeneratorComponent ahead of the base data, and compared
        /// against the thresholds in the reading constructor. A new key needs a higher number here
        /// and a matching version check when reading.
        /// </summary>
        protected int iserializationVersion = 49904;

        protected P7ColdGeneratorComponent(SerializationInfo info, StreamingContext context) :
            base(info, context)
        {
            // Stays 0 when the key is absent, which selects the oldest layout: float arrays for
            // the monthly series and none of the version-gated keys.
            int iSerializationVersion = 0;

            // The key is looked for by name first because SerializationInfo.GetInt32 throws
            // SerializationException for a missing name, and data written before the version key
            // existed must still load.
            SerializationInfoEnumerator enumerator = info.GetEnumerator();
            while (enumerator.MoveNext())
            {
                if (enumerator.Current.Name.Equals("m_SerVersionP7ColdGeneratorComponent"))
                {
                    iSerializationVersion = (int)info.GetInt32("m_SerVersionP7ColdGeneratorComponent");
                    break;
                }
            }

            // These keys are read without a version check, so data of every version must contain
            // them.
            m_strGeneratorID = (String)info.GetString("m_strGeneratorID");
            m_strEnergySource = (String)info.GetString("m_strEnergySource");
            m_enumSystem = (short)info.GetInt16("m_enumSystem");
            m_fEER = (float)info.GetSingle("m_fEER");
            m_fSEER = (float)info.GetSingle("m_fSEER");
            m_fzeta = (float)info.GetSingle("m_fzeta");
            m_fzeta_AV = (float)info.GetSingle("m_fzeta_AV");
            m_fq_R_elektr = (float)info.GetSingle("m_fq_R_elektr");
            m_ff_m_ac_f = (float)info.GetSingle("m_ff_m_ac_f");
            m_fQdot_C_therm = (float)info.GetSingle("m_fQdot_C_therm");
            this.m_fQdot_R_outg = (float)info.GetSingle("m_fQdot_R_outg");
            m_fQ_C_f_R_elektr_a = (float)info.GetSingle("m_fQ_C_f_R_elektr_a");

            // Before version 10901 the monthly series were stored as plain float arrays. Months 0
            // to 11 are copied into the preinitialized P0MonthlyValue fields, so an array with
            // fewer than 12 entries throws IndexOutOfRangeException. No array is read for
            // m_fQ_C_outg_therm, so it keeps its empty initial series.
            if (iSerializationVersion < 10901)
            {
                float[] temp_fQ_C_f_elektr = (float[])info.GetValue("m_fQ_C_f_elektr", typeof(float[]));
                float[] temp_fQ_C_outg = (float[])info.GetValue("m_fQ_C_outg", typeof(float[]));
                float[] temp_fQ_C_f_R_elektr = (float[])info.GetValue("m_fQ_C_f_R_elektr", typeof(float[]));
                float[] temp_fQ_C_f_therm = (float[])info.GetValue("m_fQ_C_f_therm", typeof(float[]));
                float[] temp_ft_R_op = (float[])info.GetValue("m_ft_R_op", typeof(float[]));
                for (short m = 0; m <= 11; m++)
                {
                    this.m_fQ_C_f_elektr[m] = temp_fQ_C_f_elektr[m];
                    this.m_fQ_C_outg[m] = temp_fQ_C_outg[m];
                    this.m_fQ_C_f_R_elektr[m] = temp_fQ_C_f_R_elektr[m];
                    this.m_fQ_C_f_therm[m] = temp_fQ_C_f_therm[m];
                    this.m_ft_R_op[m] = temp_ft_R_op[m];
                }
            }
            else
            {
                // From version 10901 on the series are stored as P0MonthlyValue objects, and each
                // one replaces the field's initial instance.
                this.m_fQ_C_f_elektr = (P0MonthlyValue)info.GetValue("m_fQ_C_f_elektr", typeof(P0MonthlyValue));
                this.m_fQ_C_outg = (P0MonthlyValue)info.GetValue("m_fQ_C_outg", typeof(P0MonthlyValue));
                this.m_fQ_C_f_R_elektr = (P0MonthlyValue)info.GetValue("m_fQ_C_f_R_elektr", typeof(P0MonthlyValue));
                this.m_fQ_C_f_therm = (P0MonthlyValue)info.GetValue("m_fQ_C_f_therm", typeof(P0MonthlyValue));
                this.m_fQ_C_outg_therm = (P0MonthlyValue)info.GetValue("m_fQ_C_outg_therm", typeof(P0MonthlyValue));
                this.m_ft_R_op = (P0MonthlyValue)info.GetValue("m_ft_R_op", typeof(P0MonthlyValue));
            }

            // The version gates add up. Data written at version V supplies every key whose
            // threshold is at or below V, and every field above that keeps its initializer. For
            // example, data at 30400 loads fPLV_AV but leaves ff_SP at 1 and Q_aux_C_f_therm
            // empty.
            if (iSerializationVersion >= 20001)
            {
                this.m_ff_C_Bestand = (float)info.GetSingle("m_ff_C_Bestand");
                this.m_fEER_Bestand = (float)info.GetSingle("m_fEER_Bestand");
                this.m_bEER_ExternalData = (Boolean)info.GetBoolean("m_bEER_ExternalData");
                this.m_bzeta_ExternalData = (Boolean)info.GetBoolean("m_bzeta_ExternalData");
            }

            if (iSerializationVersion >= 30400)
            {
                this.m_fPLV_AV = (float)info.GetSingle("m_fPLV_AV");
                this.m_bPLV_AV_ExternalData = (Boolean)info.GetBoolean("m_bPLV_AV_ExternalData");
            }
            if (iSerializationVersion >= 30454)
            {
                this.m_Q_aux_C_f_therm = (P0MonthlyValue)info.GetValue("m_Q_aux_C_f_therm", typeof(P0MonthlyValue));
                this.m_ff_SP = (float)info.GetSingle("m_ff_SP");
            }

            if (iSerializationVersion >= 30468)
            {
                this.m_ff_Seq = (float)info.GetSingle("m_ff_Seq");
                this.m_ff_Seq_design = (float)info.GetSingle("m_ff_Seq_design");
                this.m_ff_Par = (float)info.GetSingle("m_ff_Par");
                this.m_ff_Par_design = (float)info.GetSingle("m_ff_Par_design");
                this.m_enumMultiProcessingSystemType = (short)info.GetInt16("m_enumMultiProcessingSystemType");
                this.m_ff_R_av = (float)info.GetSingle("m_ff_R_av");
                this.m_ff_R_av_design = (float)info.GetSingle("m_ff_R_av_design");
                this.m_ff_R_FC = (float)info.GetSingle("m_ff_R_FC");
                this.m_ff_R_FC_design = (float)info.GetSingle("m_ff_R_FC_design");
                this.m_enumFreeCooling = (short)info.GetInt16("m_enumFreeCooling");
                this.m_enumFreeReCooling = (short)info.GetInt16("m_enumFreeReCooling");
                this.m_bFreeCoolingServerRoomHighLoad = (Boolean)info.GetBoolean("m_bFreeCoolingServerRoomHighLoad");
            }

            // Data older than 49901 leaves m_strEnergySourceProd null, a value the
            // strEnergySourceProd setter itself never stores.
            if (iSerializationVersion >= 49901)
            {
                this.m_strEnergySourceProd = (String)info.GetString("m_strEnergySourceProd");
            }

            if (iSerializationVersion >= 49904)
            {
                // Assigned through the property, which stores into m_theSpaceLCACalculationData.
                this.theLCACalculationData = (LCACalculationData)info.GetValue("theLCACalculationData", typeof(LCACalculationData));
            }

        }


        /// <summary>
        /// Hides the base GetObjectData. The formatter reaches it through the ISerializable listed
        /// again on this class. It writes the version key, then the base data, then every key of
        /// this class without version checks, so newly written data passes every gate in the
        /// reading constructor.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP7ColdGeneratorComponent", iserializationVersion);
            base.GetObjectData(info, context);

            info.AddValue("m_strGeneratorID", m_strGeneratorID);
            info.AddValue("m_strEnergySource", m_strEnergySource);
            info.AddValue("m_enumSystem", m_enumSystem);
            info.AddValue("m_bEER_ExternalData", m_bEER_ExternalData);
            info.AddValue("m_fEER", m_fEER);
            info.AddValue("m_fSEER", m_fSEER);
            info.AddValue("m_bzeta_ExternalData", m_bzeta_ExternalData);
            info.AddValue("m_fzeta", m_fzeta);
            info.AddValue("m_fzeta_AV", m_fzeta_AV);
            info.AddValue("m_fq_R_elektr", m_fq_R_elektr);
            info.AddValue("m_ff_m_ac_f", m_ff_m_ac_f);
            info.AddValue("m_fQdot_C_therm", m_fQdot_C_therm);
            info.AddValue("m_fQdot_R_outg", m_fQdot_R_outg);
            info.AddValue("m_ff_C_Bestand", m_ff_C_Bestand);
            info.AddValue("m_fEER_Bestand", m_fEER_Bestand);
            info.AddValue("m_fQ_C_f_R_elektr_a", m_fQ_C_f_R_elektr_a);
            // The monthly series are written as P0MonthlyValue objects, which matches the reading
            // branch for version 10901 and later.
            info.AddValue("m_fQ_C_f_elektr", m_fQ_C_f_elektr);
            info.AddValue("m_fQ_C_outg", m_fQ_C_outg);
            info.AddValue("m_fQ_C_f_R_elektr", m_fQ_C_f_R_elektr);
            info.AddValue("m_fQ_C_f_therm", m_fQ_C_f_therm);
            info.AddValue("m_fQ_C_outg_therm", m_fQ_C_outg_therm);
            info.AddValue("m_ft_R_op", m_ft_R_op);

            info.AddValue("m_fPLV_AV", m_fPLV_AV);
            info.AddValue("m_bPLV_AV_ExternalData", m_bPLV_AV_ExternalData);
            info.AddValue("m_Q_aux_C_f_therm", m_Q_aux_C_f_therm);
            info.AddValue("m_ff_SP", m_ff_SP);

            info.AddValue("m_ff_Par", m_ff_Par);
            info.AddValue("m_ff_Par_design", m_ff_Par_design);
            info.AddValue("m_ff_Seq", m_ff_Seq);
            info.AddValue("m_ff_Seq_design", m_ff_Seq_design);
            info.AddValue("m_enumMultiProcessingSystemType", m_enumMultiProcessingSystemType);
            info.AddValue("m_ff_R_av_design", m_ff_R_av_design);
            info.AddValue("m_ff_R_av", m_ff_R_av);
            info.AddValue("m_ff_R_FC_design", m_ff_R_FC_design);
            info.AddValue("m_ff_R_FC", m_ff_R_FC);
            info.AddValue("m_bFreeCoolingServerRoomHighLoad", m_bFreeCoolingServerRoomHighLoad);
            info.AddValue("m_enumFreeCooling", m_enumFreeCooling);
            info.AddValue("m_enumFreeReCooling", m_enumFreeReCooling);

            info.AddValue("m_strEnergySourceProd", m_strEnergySourceProd);

            info.AddValue("theLCACalculationData", theLCACalculationData);
        }
        #endregion


        #region Constructors/Destructors ---------------------------------------

        /// <summary>
        /// The base copy runs first. When the source is null, the body returns with only the field
        /// initializers in place. Numbers, flags and strings are assigned directly.
        /// m_strGeneratorID is copied straight into the field, so no lookup is made and the linked
        /// generator's iReferenceCount is not changed.
        /// </summary>
        public P7ColdGeneratorComponent(P7ColdGeneratorComponent pExistingObject) : 
            base(pExistingObject)
        {
            if (pExistingObject == null || pExistingObject == null)
            { return; }

            this.m_strGeneratorID = pExistingObject.m_strGeneratorID;
            this.m_strEnergySource = pExistingObject.m_strEnergySource;
            this.m_enumSystem = pExistingObject.m_enumSystem;
            this.m_bEER_ExternalData = pExistingObject.m_bEER_ExternalData;
            this.m_fEER = pExistingObject.m_fEER;
            this.m_fSEER = pExistingObject.m_fSEER;
            this.m_bzeta_ExternalData = pExistingObject.m_bzeta_ExternalData;
            this.m_fzeta = pExistingObject.m_fzeta;
            this.m_fzeta_AV = pExistingObject.m_fzeta_AV;
            this.m_fq_R_elektr = pExistingObject.m_fq_R_elektr;
            this.m_ff_m_ac_f = pExistingObject.m_ff_m_ac_f;
            this.m_fQdot_C_therm = pExistingObject.m_fQdot_C_therm;
            this.m_fQdot_R_outg = pExistingObject.m_fQdot_R_outg;
            this.m_ff_C_Bestand = pExistingObject.m_ff_C_Bestand;
            this.m_fEER_Bestand = pExistingObject.m_fEER_Bestand;
            this.m_fQ_C_f_R_elektr_a = pExistingObject.m_fQ_C_f_R_elektr_a;

            // Each series is deep-copied through the P0MonthlyValue copy constructor, so editing
            // the copy's series leaves the source's series unchanged. A null source series leaves
            // this object's own empty initializer in place.
            if (pExistingObject.m_fQ_C_f_elektr != null)
            { this.m_fQ_C_f_elektr = new P0MonthlyValue(pExistingObject.m_fQ_C_f_elektr); }

            if (pExistingObject.m_fQ_C_outg != null)
            { this.m_fQ_C_outg = new P0MonthlyValue(pExistingObject.m_fQ_C_outg); }

            if (pExistingObject.m_fQ_C_f_R_elektr != null)
            { this.m_fQ_C_f_R_elektr = new P0MonthlyValue(pExistingObject.m_fQ_C_f_R_elektr); }

            if (pExistingObject.m_fQ_C_f_therm != null)
            { this.m_fQ_C_f_therm = new P0MonthlyValue(pExistingObject.m_fQ_C_f_therm); }

            if (pExistingObject.m_fQ_C_outg_therm != null)
            { this.m_fQ_C_outg_therm = new P0MonthlyValue(pExistingObject.m_fQ_C_outg_therm); }

            if (pExistingObject.m_ft_R_op != null)
            { this.m_ft_R_op = new P0MonthlyValue(pExistingObject.m_ft_R_op); }

            this.m_fPLV_AV = pExistingObject.m_fPLV_AV;
            this.m_bPLV_AV_ExternalData = pExistingObject.m_bPLV_AV_ExternalData;
            if (pExistingObject.m_Q_aux_C_f_therm != null)
            { this.m_Q_aux_C_f_therm = new P0MonthlyValue(pExistingObject.m_Q_aux_C_f_therm); }
 
            this.m_ff_SP = pExistingObject.m_ff_SP;

            this.m_ff_Par = pExistingObject.m_ff_Par;
            this.m_ff_Par_design = pExistingObject.m_ff_Par_design;
            this.m_ff_Seq = pExistingObject.m_ff_Seq;
            this.m_ff_Seq_design = pExistingObject.m_ff_Seq_design;
            this.m_enumMultiProcessingSystemType = pExistingObject.m_enumMultiProcessingSystemType;
            this.m_ff_R_av_design = pExistingObject.m_ff_R_av_design;
            this.m_ff_R_av = pExistingObject.m_ff_R_av;
            this.m_ff_R_FC_design = pExistingObject.m_ff_R_FC_design;
            this.m_ff_R_FC = pExistingObject.m_ff_R_FC;
            this.m_ff_FC = pExistingObject.m_ff_FC;
            this.m_ff_FC_design = pExistingObject.m_ff_FC_design;
            this.m_bFreeCoolingServerRoomHighLoad = pExistingObject.m_bFreeCoolingServerRoomHighLoad;
            this.m_enumFreeCooling = pExistingObject.m_enumFreeCooling;
            this.m_enumFreeReCooling = pExistingObject.m_enumFreeReCooling;
            this.m_strEnergySourceProd = pExistingObject.m_strEnergySourceProd;

            // The LCA data is cloned so source and copy do not share it; a null source value
            // leaves the copy's field null.
            if (pExistingObject.theLCACalculationData != null)
            {this.theLCACalculationData = pExistingObject.theLCACalculationData.CloneThis(); }

        }


        /// <summary>
        /// Binds no building, so Generator, strGeneratorID, Reset and CloneThisLeaf reach
        /// Building.GetColdGenerator only after SetBuilding has been called.
        /// </summary>
        public P7ColdGeneratorComponent() { }

        ~P7ColdGeneratorComponent()
        {
        }


        /// <summary>
        /// Sets the ID and name fields inherited from the base, binds the building, then calls the
        /// virtual SetDefaults(). An override in a derived class runs at this point, before that
        /// derived constructor's body.
        /// </summary>
        internal P7ColdGeneratorComponent(string pstrGUID, string pstrName, DIN18599Building refBuilding)
        {
            this.m_strObjectID = pstrGUID;
            this.m_strName = pstrName;
            SetBuilding(refBuilding);
            SetDefaults();
        }


        /// <summary>
        /// Detaches the component from its generator and its energy source. Assigning null to
        /// Generator decrements the generator's iReferenceCount and sets the ID to "". The
        /// Generator != null check resolves the ID through the building first, so an ID that no
        /// longer resolves is left as it is.
        /// </summary>
        internal void CloneThisLeaf()
        { 
            if (m_strGeneratorID != null && Generator != null)
            {
                this.Generator = null;
            }
            this.m_strEnergySource = null;
        }


        /// <summary>
        /// Empty hook, called at the end of the internal constructor.
        /// </summary>
        protected virtual void SetDefaults()
        { 
        }


        /// <summary>
        /// Zeroes the computed annual values and resets the six monthly result series, then resets
        /// the linked generator if one resolves. Inputs such as fEER, fzeta, the f factors, and the
        /// Q_aux_C_f_therm series are left as they are.
        /// </summary>
        public void Reset()
        {

            this.m_fSEER = 0;
            this.m_fzeta_AV = 0;
            this.m_fq_R_elektr = 0;
            this.m_ff_m_ac_f = 0;
            this.m_fQdot_C_therm = 0;
            this.m_fQdot_R_outg = 0;
            this.m_fQ_C_f_R_elektr_a = 0;

            this.m_fQ_C_f_elektr.Reset();
            this.m_fQ_C_outg.Reset();
            this.m_fQ_C_f_R_elektr.Reset();
            this.m_fQ_C_f_therm.Reset();
            this.m_fQ_C_outg_therm.Reset();
            this.m_ft_R_op.Reset();

            // A null ID or an ID the building does not resolve skips the generator reset. The
            // check and the call each perform their own lookup.
            if (m_strGeneratorID != null && Generator != null)
            {
                this.Generator.Reset();
            }
        }


        /// <summary>
        /// Calls AddUp on the same six series that Reset clears; Q_aux_C_f_therm is not among them.
        /// </summary>
        public void AddUp()
        {
            this.m_fQ_C_f_elektr.AddUp();
            this.m_fQ_C_outg.AddUp();
            this.m_fQ_C_f_R_elektr.AddUp();
            this.m_fQ_C_f_therm.AddUp();
            this.m_fQ_C_outg_therm.AddUp();
            this.m_ft_R_op.AddUp();
        }


        #endregion

        #region Other member functions -----------------------------------------


        /// <summary>
        /// Every generator lookup in Generator, strGeneratorID, Reset and CloneThisLeaf goes
        /// through the building set here.
        /// </summary>
        internal void SetBuilding(DIN18599Building refBuilding)
        {
            this.Building = refBuilding;
        }


        /// <summary>
        /// Defaults that come from the building: the component is bound to it.
        /// </summary>
        protected void SetDefaults(DIN18599Building refBuilding)
        {
            SetBuilding(refBuilding);
        }


        #endregion

        #region Public properties ----------------------------------------------

        /// <summary>
        /// XmlIgnore keeps the resolved object out of XML, so only the ID is kept. The getter looks
        /// the generator up again on every call and returns whatever the building returns for this
        /// ID.
        /// </summary>
        [XmlIgnore()]
        public P7ColdGenerator Generator
        {
            get
            {
                return this.Building.GetColdGenerator(this.m_strGeneratorID);
            }
            set
            {
                // The previous link is released before the new one is stored, so assigning the
                // same generator again leaves its count unchanged: first -1, then +1.
                if (this.m_strGeneratorID != "" && this.m_strGeneratorID != null)
                {
                    //Decrement of formerly linked one
                    P7ColdGenerator myCoolingGenerator = this.Building.GetColdGenerator(this.m_strGeneratorID);
                    if (myCoolingGenerator != null)
                    {
                        // The old generator's count drops only if the ID still resolves in the
                        // building.
                        myCoolingGenerator.iReferenceCount--;
                    }
                }
                if (value == null)
                {
                    this.m_strGeneratorID = "";
                }
                else
                {
                    // The ID is taken from the generator object itself. The count is raised
                    // without checking whether the building knows that generator.
                    this.m_strGeneratorID = value.strObjectID;
                    value.iReferenceCount++;
                }
            }
        }


        public String strGeneratorID
        {
            get
            {
                return this.m_strGeneratorID;
            }
            set
            {
                P7ColdGenerator myCoolingGenerator;
                // Unlike the Generator setter, this setter also performs the lookup for an empty
                // ID. When linking, it increments only if the building resolves the new ID, and it
                // stores an unknown ID anyway. Example: changing from A to B decrements A and
                // increments B, while setting an unknown C decrements A and stores C with no
                // increment.
                if (this.m_strGeneratorID != null)
                {
                    //Decrement of formerly linked one
                    myCoolingGenerator = this.Building.GetColdGenerator(this.m_strGeneratorID);
                    if (myCoolingGenerator != null)
                    {
                        myCoolingGenerator.iReferenceCount--;
                    }
                }

                // Both null and "" unlink, and "" is stored in either case.
                if (value == null || value == "")
                {
                    this.m_strGeneratorID = "";
                }
                else
                {
                    this.m_strGeneratorID = value;
                    myCoolingGenerator = this.Building.GetColdGenerator(this.m_strGeneratorID);
                    if (myCoolingGenerator != null)
                    {
                        myCoolingGenerator.iReferenceCount++;
                    }
                }

            }

        }


        // Primary energy source for cooling
        public String strEnergySource
        {
            get
            {
                return this.m_strEnergySource;
            }
            set
            {
                if (value == null || value == "")
                { this.m_strEnergySource = null; }
                else
                { this.m_strEnergySource = value; }
            }
        }


        // Primary energy source for cooling production
        public String strEnergySourceProd
        {
            get
            {
                return this.m_strEnergySourceProd;
            }
            set
            {
                if (value == null || value == "")
                { m_strEnergySourceProd = ""; }
                else
                { m_strEnergySourceProd = value; }
            }
        }
        
        
        // Combined system for cooling or extra system for high temperature cooling
        public short enumSystem
        {
            get
            {
                return this.m_enumSystem;
            }
            set
            {
                this.m_enumSystem = value;
            }
        }


        /// <summary>
        /// Loaded only from version 30400 on, together with fPLV_AV; older data leaves false and 0.
        /// </summary>
        public bool bPLV_AV_ExternalData
        {
            get
            {
                return this.m_bPLV_AV_ExternalData;
            }
            set
            {
                this.m_bPLV_AV_ExternalData = value;
            }
        }

        public float fPLV_AV
        {
            get
            {
                return this.m_fPLV_AV;
            }
            set
            {
                this.m_fPLV_AV = value;
            }
        }
        
        
        public bool bEER_ExternalData
        {
            get
            {
                return this.m_bEER_ExternalData;
            }
            set
            {
                this.m_bEER_ExternalData = value;
            }
        }
        
        
        // EER = Factor/COP standard operating point
        public float fEER
        {
            get
            {
                return this.m_fEER;
            }
            set
            {
                this.m_fEER = value;
            }
        }

        // SEER = final energy/primary energy
        // Primary energy assumes mains (use multiplication factor to change) 
        public float fSEER
        {
            get
            {
                return this.m_fSEER;
            }
            set
            {
                this.m_fSEER = value;
            }
        }

        // Auxiliary energy ration  = auxiliary energy / m_fQCCSenk = Q_C_f - Q_R
        public bool bzeta_ExternalData
        {
            get
            {
                return this.m_bzeta_ExternalData;
            }
            set
            {
                this.m_bzeta_ExternalData = value;
            }
        }

        public float fzeta
        {
            get
            {
                return this.m_fzeta;
            }
            set
            {
                this.m_fzeta = value;
            }
        }


        // Auxiliary energy ratio from monthly shares in annual auxiliary consumptions
        public float fzeta_AV
        {
            get
            {
                return this.m_fzeta_AV;
            }
            set
            {
                this.m_fzeta_AV = value;
            }
        }


        // Annual cooling heat from cooling storage or regeneration from plant
        public float fq_R_elektr
        {
            get
            {
                return this.m_fq_R_elektr;
            }
            set
            {
                this.m_fq_R_elektr = value;
            }
        }

        
        // mass flow of auxiliary air
        public float ff_m_ac_f
        {
            get
            {
                return this.m_ff_m_ac_f;
            }
            set
            {
                this.m_ff_m_ac_f = value;
            }
        }

        
        // Cooling power
        public float fQdot_C_therm
        {
            get
            {
                return this.m_fQdot_C_therm;
            }
            set
            {
                this.m_fQdot_C_therm = value;
            }
        }

        
        // Heat output
        public float fQdot_R_outg
        {
            get
            {
                return this.m_fQdot_R_outg;
            }
            set
            {
                this.m_fQdot_R_outg = value;
            }
        }
        
        
        public float fQ_C_f_R_elektr_a
        {
            get
            {
                return this.m_fQ_C_f_R_elektr_a;
            }
            set
            {
                this.m_fQ_C_f_R_elektr_a = value;
            }
        }
        
        
        /// <summary>
        /// ff_C_Bestand and fEER_Bestand are loaded only from version 20001 on, together with the
        /// EER and zeta external-data flags. Older data leaves them at 0 and false.
        /// </summary>
        public float ff_C_Bestand
        {
            get
            {
                return this.m_ff_C_Bestand;
            }
            set
            {
                this.m_ff_C_Bestand = value;
            }
        }
        
        
        public float fEER_Bestand
        {
            get
            {
                return this.m_fEER_Bestand;
            }
            set
            {
                this.m_fEER_Bestand = value;
            }
        }
        
        
        // Monthly final energy consumption shares for cooling
        public P0MonthlyValue fQ_C_f_elektr
        {
            // The monthly setters store the instance they receive, so caller and component share
            // it. Assigning null makes Reset and AddUp throw NullReferenceException on that
            // series.
            get
            {
                return this.m_fQ_C_f_elektr;
            }
            set
            {
                this.m_fQ_C_f_elektr = value;
            }
        }
    
        
        // Final heat consumption for cooling @ in heat supplier
        public P0MonthlyValue fQ_C_outg
        {
            get
            {
                return this.m_fQ_C_outg;
            }
            set
            {
                this.m_fQ_C_outg = value;
            }
        }

        
        public P0MonthlyValue fQ_C_f_R_elektr
        {
            get
            {
                return this.m_fQ_C_f_R_elektr;
            }
            set
            {
                this.m_fQ_C_f_R_elektr = value;
            }
        }


        // Monthly cooling heat share from heat supplier or produced
        public P0MonthlyValue fQ_C_f_therm
        {
            get
            {
                return this.m_fQ_C_f_therm;
            }
            set
            {
                this.m_fQ_C_f_therm = value;
            }
        }

        
        // usable heat output in monthly average
        public P0MonthlyValue fQ_C_outg_therm
        {
            get
            {
                return this.m_fQ_C_outg_therm;
            }
            set
            {
                this.m_fQ_C_outg_therm = value;
            }
        }


        // cooling system operating hours
        public P0MonthlyValue ft_R_op
        {
            get
            {
                return this.m_ft_R_op;
            }
            set
            {
                this.m_ft_R_op = value;
            }
        }

        // cooling heat
        public P0MonthlyValue Q_aux_C_f_therm
        {
            // Loaded from version 30454 on. Reset and AddUp leave this series alone.
            get
            {
                return this.m_Q_aux_C_f_therm;
            }
            set
            {
                this.m_Q_aux_C_f_therm = value;
            }
        }
        
        
        // demand coverage factor of the cooling system
        public float ff_SP
        {
            get
            {
                return this.m_ff_SP;
            }
            set
            {
                this.m_ff_SP = value;
            }
        }

        /// <summary>
        /// Loaded from version 30468 on, as are enumFreeCooling, enumFreeReCooling and
        /// bFreeCoolingServerRoomHighLoad; older data leaves them at 0 and false.
        /// </summary>
        public Int16 enumMultiProcessingSystemType
        {
            get
            {
                return this.m_enumMultiProcessingSystemType;
            }
            set
            {
                this.m_enumMultiProcessingSystemType = value;
            }
        }
        
        public float ff_Par
        {
            get
            {
                return this.m_ff_Par;
            }
            set
            {
                this.m_ff_Par = value;
            }
        }

        public float ff_Seq
        {
            get
            {
                return this.m_ff_Seq;
            }
            set
            {
                this.m_ff_Seq = value;
            }
        }

        public float ff_Par_design
        {
            get
            {
                return this.m_ff_Par_design;
            }
            set
            {
                this.m_ff_Par_design = value;
            }
        }

        public float ff_Seq_design
        {
            get
            {
                return this.m_ff_Seq_design;
            }
            set
            {
                this.m_ff_Seq_design = value;
            }
        } 
        
        public float ff_R_av
        {
            get
            {
                return this.m_ff_R_av;
            }
            set
            {
                this.m_ff_R_av = value;
            }
        }


        public float ff_R_av_design
        {
            get
            {
                return this.m_ff_R_av_design;
            }
            set
            {
                this.m_ff_R_av_design = value;
            }
        }

        
        public float ff_R_FC
        {
            get
            {
                return this.m_ff_R_FC;
            }
            set
            {
                this.m_ff_R_FC = value;
            }
        }


        public float ff_R_FC_design
        {
            get
            {
                return this.m_ff_R_FC_design;
            }
            set
            {
                this.m_ff_R_FC_design = value;
            }
        }

        
        
        public float ff_FC
        {
            get
            {
                return this.m_ff_FC;
            }
            set
            {
                this.m_ff_FC = value;
            }
        }


        public float ff_FC_design
        {
            get
            {
                return this.m_ff_FC_design;
            }
            set
            {
                this.m_ff_FC_design = value;
            }
        }

        public short enumFreeCooling
        {
            get
            {
                return this.m_enumFreeCooling;
            }
            set
            {
                this.m_enumFreeCooling = value;
            }
        }


        public short enumFreeReCooling
        {
            get
            {
                return this.m_enumFreeReCooling;
            }
            set
            {
                this.m_enumFreeReCooling = value;
            }
        }

        public Boolean bFreeCoolingServerRoomHighLoad
        {
            get
            {
                return this.m_bFreeCoolingServerRoomHighLoad;
            }
            set
            {
                this.m_bFreeCoolingServerRoomHighLoad = value;
            }
        }


        /// <summary>
        /// The setter stores the reference it is given. Only the copy constructor makes a separate
        /// copy.
        /// </summary>
        public LCACalculationData theLCACalculationData
        {
            get
            {
                return this.m_theSpaceLCACalculationData;
            }
            set
            {
                this.m_theSpaceLCACalculationData = value;
            }
        }

        #endregion
    }
    #endregion
}
