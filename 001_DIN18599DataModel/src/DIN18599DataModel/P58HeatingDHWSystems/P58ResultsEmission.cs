/*
 * Holds one set of emission-stage energy figures as floats, sums them into the inherited fValue in
 * AddUp, and carries them through cloning and .NET serialization. Callers fill the components,
 * call AddUp, then read fValue; Reset zeroes the components before reuse. AddUp picks one of two
 * sums: a positive _ replaces str, ctr and emb, otherwise those three are added. The copy
 * constructor, the serialization constructor and GetObjectData each list every field by hand, so a
 * new field has to be added in all three, and in Reset where it should be cleared.
 */
using System;
using System.Linq;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Because the class is Serializable and implements ISerializable, the formatter calls
    /// GetObjectData to write and the protected SerializationInfo constructor to read. ComVisible
    /// with AutoDual exposes the public members to COM clients through a dual interface.
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P58ResultsEmission:DIN18599DataModel.P0GeneralModel.P0ResultsBaseClass, ISerializable, ICloneable
    {
        public object Clone()
        {
            // Returns the typed copy as object to satisfy ICloneable.
            return CloneThis();
        }

        public P58ResultsEmission CloneThis()
        {
            // The fields of this class are floats, so the copy holds their values; what the base
            // part copies depends on the base copy constructor.
            return new P58ResultsEmission(this);
        }
        // #####################for Serialisation on 08.10.2013
        const int m_cnstSerializationVersion = 40046;

        public P58ResultsEmission(P58ResultsEmission pExistingObject)
            : base(pExistingObject)
        {
            // The base constructor has already run with the same argument; a null source leaves
            // every float here at its default of zero.
            if (pExistingObject == null) return;
            str = pExistingObject.str;
            str_1 = pExistingObject.str_1;
            str_2 = pExistingObject.str_2;
            ctr = pExistingObject.ctr;
            ctr_1 = pExistingObject.ctr_1;
            ctr_2 = pExistingObject.ctr_2;
            emb = pExistingObject.emb;
            emb_1 = pExistingObject.emb_1;
            emb_2 = pExistingObject.emb_2;
            rad = pExistingObject.rad;
            im = pExistingObject.im;
            im_ctr = pExistingObject.im_ctr;
            im_emt = pExistingObject.im_emt;
            hydr = pExistingObject.hydr;
            roomaut = pExistingObject.roomaut;
            int_inc = pExistingObject.int_inc;
            // _ is copied too, so a clone takes the same AddUp branch as its source.
            _ = pExistingObject._;
        }

        public P58ResultsEmission()
        {
        }
        ~P58ResultsEmission()
        {
        }
        public override void Reset()
        {
            // Only these sixteen components are zeroed here; fValue gets a new value on the next
            // AddUp.
            str = 0;
            ctr = 0;
            emb = 0;
            rad = 0;
            im = 0;
            im_ctr = 0;
            im_emt = 0;
            hydr = 0;
            roomaut = 0;
            int_inc = 0;
            ctr_1 = 0;
            ctr_2 = 0;
            str_1 = 0;
            str_2 = 0;
            emb_1 = 0;
            emb_2 = 0;
        }

        /// <summary>
        /// compute resulting energy demand of Produce - should be over-epxresses in inherit classes
        /// </summary>
        public override void AddUp()
        {
            // because im_hagn = im_ctr + im_emt;
            // im double counted!    user input = im + im_ctr + im_emt
            // hence set computed im = im_ctr + im_emt;
            // before adding up
            if (im <= 0.0F)
            {
                // im is overwritten in place, so once it is positive, later calls keep it even if
                // im_ctr or im_emt change; a negative im is replaced as well. Example: im 0,
                // im_ctr 2, im_emt 3 gives im 5.
                im = im_ctr + im_emt;
            }

            // A positive _ takes the place of str + ctr + emb; a zero or negative _ falls back to
            // the three separate parts. int_inc and the _1/_2 fields are never part of either sum.
            if (_ > 0.0F)
            {
                // Example: _ 10, rad 4, im 5, hydr 6, roomaut 7 gives fValue 32, whatever str, ctr
                // and emb hold.
                fValue = _ + rad + im + hydr + roomaut;
            }
            else
            {
                // Example: str 1, ctr 2, emb 3, rad 4, im 5, hydr 6, roomaut 7 gives fValue 28.
                fValue = str + ctr + emb + rad + im + hydr + roomaut;
            }
        }


        /// <summary>
        /// Each property is a plain get/set over its m_ field with no checks, so values of any sign
        /// are stored as given.
        /// </summary>
        public float str
        {
            get { return m_str; }
            set { m_str = value; }
        }
        public float str_1
        {
            get { return m_str_1; }
            set { m_str_1 = value; }
        }
        public float str_2
        {
            get { return m_str_2; }
            set { m_str_2 = value; }
        }
        public float ctr
        {
            get { return m_ctr; }
            set { m_ctr = value; }
        }
        public float ctr_1
        {
            get { return m_ctr_1; }
            set { m_ctr_1 = value; }
        }
        public float ctr_2
        {
            get { return m_ctr_2; }
            set { m_ctr_2 = value; }
        }
        public float emb
        {
            get { return m_emb; }
            set { m_emb = value; }
        }
        public float emb_1
        {
            get { return m_emb_1; }
            set { m_emb_1 = value; }
        }
        public float emb_2
        {
            get { return m_emb_2; }
            set { m_emb_2 = value; }
        }
        public float rad
        {
            get { return m_rad; }
            set { m_rad = value; }
        }
        public float im
        {
            get { return m_im; }
            set { m_im= value; }
        }
        public float im_ctr
        {
            get { return m_im_ctr; }
            set { m_im_ctr = value; }
        }
        public float im_emt
        {
            get { return m_im_emt; }
            set { m_im_emt = value; }
        }
        public float hydr
        {
            get { return m_hydr; }
            set { m_hydr = value; }
        }
        public float roomaut
        {
            get { return m_roomaut; }
            set { m_roomaut = value; }
        }
        public float int_inc
        {
            get { return m_int_inc; }
            set { m_int_inc = value; }
        }
        /// <summary>
        /// This property feeds the first branch of AddUp and is the only value the reading
        /// constructor treats as optional.
        /// </summary>
        public float _
        {
            get { return m__; }
            set { m__ = value; }
        }
        /// <summary>
        /// The serialization keys are strings matching these field names; changing a key string
        /// stops existing streams from loading that field, since GetSingle throws when a name is
        /// missing.
        /// </summary>
        private float m_str = 0;
        private float m_ctr = 0;
        private float m_emb = 0;
        private float m_rad = 0;
        private float m_im = 0;
        private float m_im_ctr = 0;
        private float m_im_emt = 0;
        private float m_hydr = 0;
        private float m_roomaut = 0;
        private float m_int_inc = 0;

        private float m_ctr_1 = 0;
        private float m_ctr_2 = 0;
        private float m_str_1 = 0;
        private float m_str_2 = 0;
        private float m_emb_1 = 0;
        private float m_emb_2 = 0;

        private float m__ = 0;    // neue Version

        // ------------------------------------------------------------------------------------------------
        #region serialization

        protected P58ResultsEmission(SerializationInfo p_oInfo, StreamingContext p_oContext)
            : base(p_oInfo, p_oContext)
        {
            // -------------------------------------------------------------------
            // De-Serialise: read back from disk in the order written (down below)
            // -------------------------------------------------------------------

            int iStoredSerializationVersion = p_oInfo.GetInt32("m_SerVersionP58ResultsEmission");

            // Every key read here without a lookup must be in the stream, or GetSingle throws and
            // the whole object fails to load.
            m_str = p_oInfo.GetSingle("m_str");
            m_str_1 = p_oInfo.GetSingle("m_str_1");
            m_str_2 = p_oInfo.GetSingle("m_str_2");

            m_ctr = p_oInfo.GetSingle("m_ctr");
            m_ctr_1 = p_oInfo.GetSingle("m_ctr_1");
            m_ctr_2 = p_oInfo.GetSingle("m_ctr_2");

            m_emb = p_oInfo.GetSingle("m_emb");
            m_emb_1 = p_oInfo.GetSingle("m_emb_1");
            m_emb_2 = p_oInfo.GetSingle("m_emb_2");

            m_rad = p_oInfo.GetSingle("m_rad");

            m_im = p_oInfo.GetSingle("m_im");
            m_im_ctr = p_oInfo.GetSingle("m_im_ctr");
            m_im_emt = p_oInfo.GetSingle("m_im_emt");

            m_hydr = p_oInfo.GetSingle("m_hydr");
            m_roomaut = p_oInfo.GetSingle("m_roomaut");
            m_int_inc = p_oInfo.GetSingle("m_int_inc");

            // Older streams do not contain "m__" and would throw on a direct read, so the key is
            // looked up first. m__ keeps its default of 0 for them and AddUp falls back to
            // str + ctr + emb.
            foreach (SerializationEntry oEntry in p_oInfo)
            {
                // The scan runs over all entries, base-class ones included, and stops at the first
                // match.
                if (oEntry.Name == "m__")
                {
                    m__ = p_oInfo.GetSingle("m__");
                    break;
                }
            }
        }
        /// <summary>
        /// Serialisation
        /// </summary>
        /// <param name="info"></param>
        /// <param name="context"></param>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // The version is written first and read before any field on load. m__ is read back on
            // load whenever its key is present in the stream.
            info.AddValue("m_SerVersionP58ResultsEmission", m_cnstSerializationVersion);

            // Base fields go into the same SerializationInfo, so the key names here must not clash
            // with those of the base class.
            base.GetObjectData(info, context);

            info.AddValue("m_str", m_str);
            info.AddValue("m_str_1", m_str_1);
            info.AddValue("m_str_2", m_str_2);

            info.AddValue("m_ctr", m_ctr);
            info.AddValue("m_ctr_1", m_ctr_1);
            info.AddValue("m_ctr_2", m_ctr_2);

            info.AddValue("m_emb", m_emb);
            info.AddValue("m_emb_1", m_emb_1);
            info.AddValue("m_emb_2", m_emb_2);

            info.AddValue("m_rad", m_rad);

            info.AddValue("m_im", m_im);
            info.AddValue("m_im_ctr", m_im_ctr);
            info.AddValue("m_im_emt", m_im_emt);

            info.AddValue("m_hydr", m_hydr);
            info.AddValue("m_roomaut", m_roomaut);
            info.AddValue("m_int_inc", m_int_inc);

            // The reading constructor picks this key up only when it is present in the stream.
            info.AddValue("m__", m__);
        }

        #endregion serialization

    }
}
