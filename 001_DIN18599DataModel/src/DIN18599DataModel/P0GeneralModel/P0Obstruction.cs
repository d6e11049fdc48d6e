using System;
using System.Runtime.Serialization;


namespace DIN18599DataModel.P0GeneralModel
{
    /// <summary>
    /// contain P0Objecstruction
    /// </summary>
    [Serializable, System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P0Obstruction : P0BaseClass, ISerializable, ICloneable
    {
        /// <summary>
        /// Written under its own key but not read back; deserialization sets this fixed number.
        /// </summary>
        private int m_SerVersionP0Obstruction = 10702;
        #region members
        // reduction factor for thermal aperture due to visual aperture
        protected float m_fgamma_V_hA;
        // reduction factor for light aperture due to visual aperture
        protected float m_fgamma_V_lV;
        // reduction factor for visua aperture (left side)
        protected float m_fgamma_V_vA_left;
        // reduction factor for visua aperture (right side)
        protected float m_fgamma_V_vA_right;
        // thickness of fassade
        protected P0Window m_WindowDoubleSkinFacade;
        // thickness of atrium in this building zone 
        protected float m_fa_IN_AT = 1;
        // height of atrium 
        protected float m_fb_IN_AT = 1;
        // height of interision
        protected float m_fh_IN_AT;
        // atrium-properties
        protected P0Window m_WindowAtrium;
        // solar protection factor 
        protected float m_fI_V;
        // solar protection factor of outer solar protection device
        protected float m_fI_V_hA;
        // solar protection factor of inner solar protection device
        protected float m_fI_V_lV;
        // solar protection factor of visual aperture 
        protected float m_fI_V_vA;
        // fenceness-correction-factor
        protected float m_fwi;
        // solarprotection between double skin glasfassade
        protected float m_fI_V_GDF;
        // solar protection factor of atrium
        protected float m_fI_V_In_At;
        #endregion
        #region Constructors
        /// <summary>
        /// default constructor
        /// </summary>
        public P0Obstruction()
        { }
        /// <summary>
        /// constructor with ID, name
        /// </summary>
        public P0Obstruction(string pID, string pName)
        {
            // All factors keep their defaults: 0, or 1 for fa_IN_AT and fb_IN_AT.
            m_strObjectID = pID;
            m_strName = pName;
        }
        #region Clone
        /// <summary>
        /// cloning
        /// </summary>
        public object Clone()
        {
            return this.CloneThis();
        }
        /// <summary>
        /// cloning
        /// </summary>
        public P0Obstruction CloneThis()
        {
            // Uses the copy constructor, so the two P0Window members are shared with the source,
            // not cloned.
            P0Obstruction lP0Obstruction = new P0Obstruction(this);
            return lP0Obstruction;
        }
        public override P0BaseClass CloneLeaf()
        {
            // Same copy as CloneThis, typed as the base class for callers that work with
            // P0BaseClass.
            P0BaseClass lLeaf = new P0Obstruction(this);
            return lLeaf;
        }
        /// <summary>
        /// copy constructor
        /// </summary>
        internal P0Obstruction(P0Obstruction pExistingObject)
            : base(pExistingObject)
        {
            // This check comes after base(pExistingObject) has already run with the same argument.
            if (pExistingObject == null)
                return;
            this.m_fgamma_V_hA = pExistingObject.m_fgamma_V_hA;
            this.m_fgamma_V_lV = pExistingObject.m_fgamma_V_lV;
            this.m_fgamma_V_vA_left = pExistingObject.m_fgamma_V_vA_left;
            this.m_fgamma_V_vA_right = pExistingObject.m_fgamma_V_vA_right;
            // Reference copy: the clone and the source share this P0Window, so a change to one
            // shows in both.
            this.m_WindowDoubleSkinFacade = pExistingObject.m_WindowDoubleSkinFacade;
            this.m_fa_IN_AT = pExistingObject.m_fa_IN_AT;
            this.m_fb_IN_AT = pExistingObject.m_fb_IN_AT;
            this.m_fh_IN_AT = pExistingObject.m_fh_IN_AT;
            // Reference copy like the double skin facade window; clone it on its own when an
            // independent copy is needed.
            this.m_WindowAtrium = pExistingObject.m_WindowAtrium;
            this.m_fI_V = pExistingObject.m_fI_V;
            this.m_fI_V_hA = pExistingObject.m_fI_V_hA;
            this.m_fI_V_lV = pExistingObject.m_fI_V_lV;
            this.m_fI_V_vA = pExistingObject.m_fI_V_vA;
            this.m_fwi = pExistingObject.m_fwi;
            this.m_fI_V_GDF = pExistingObject.m_fI_V_GDF;
            this.m_fI_V_In_At = pExistingObject.m_fI_V_In_At;
        }
        #endregion
        #endregion
        #region Properties
        /// <summary>
        /// reduction factor for thermal aperture due to visual aperture
        /// </summary>
        public float fgamma_V_hA
        {
            get { return m_fgamma_V_hA; }
            set { this.m_fgamma_V_hA = value; }
        }
        /// <summary>
        /// reduction factor for light aperture due to visual aperture
        /// </summary>
        public float fgamma_V_lV
        {
            get { return m_fgamma_V_lV; }
            set { this.m_fgamma_V_lV = value; }
        }
        /// <summary>
        /// reduction factor for visua aperture (left side)
        /// </summary>
        public float fgamma_V_vA_left
        {
            get { return m_fgamma_V_vA_left; }
            set { this.m_fgamma_V_vA_left = value; }
        }
        /// <summary>
        /// reduction factor for visua aperture (right side)
        /// </summary>
        public float fgamma_V_vA_right
        {
            get { return m_fgamma_V_vA_right; }
            set { this.m_fgamma_V_vA_right = value; }
        }
        /// <summary>
        /// thickness of fassade
        /// </summary>
        public P0Window WindowDoubleSkinFacade
        {
            get { return m_WindowDoubleSkinFacade; }
            set { this.m_WindowDoubleSkinFacade = value; }
        }
        /// <summary>
        /// thickness of atrium in this building zone 
        /// </summary>
        public float fa_IN_AT
        {
            get { return m_fa_IN_AT; }
            set { this.m_fa_IN_AT = value; }
        }
        /// <summary>
        /// width of atrium property 
        /// </summary>
        public float fb_IN_AT
        {
            get { return m_fb_IN_AT; }
            set { this.m_fb_IN_AT = value; }
        }
        /// <summary>
        /// height of interision
        /// </summary>
        public float fh_IN_AT
        {
            get { return m_fh_IN_AT; }
            set { this.m_fh_IN_AT = value; }
        }
        /// <summary>
        /// atrium-properties
        /// </summary>
        public P0Window WindowAtrium
        {
            get { return m_WindowAtrium; }
            set { this.m_WindowAtrium = value; }
        }
        /// <summary>
        /// solar protection factor 
        /// </summary>
        public float fI_V
        {
            get { return m_fI_V; }
            set { this.m_fI_V = value; }
        }
        /// <summary>
        /// solar protection factor of outer solar protection device
        /// </summary>
        public float fI_V_hA
        {
            get { return m_fI_V_hA; }
            set { this.m_fI_V_hA = value; }
        }
        /// <summary>
        /// solar protection factor of inner solar protection device
        /// </summary>
        public float fI_V_lV
        {
            get { return m_fI_V_lV; }
            set { this.m_fI_V_lV = value; }
        }
        /// <summary>
        /// solar protection factor of visual aperture 
        /// </summary>
        public float fI_V_vA
        {
            get { return m_fI_V_vA; }
            set { this.m_fI_V_vA = value; }
        }
        /// <summary>
        /// fenceness-correction-factor
        /// </summary>
        public float fwi
        {
            get { return m_fwi; }
            set { this.m_fwi = value; }
        }
        /// <summary>
        /// solarprotection between double skin glasfassade
        /// </summary>
        public float fI_V_GDF
        {
            get { return m_fI_V_GDF; }
            set { this.m_fI_V_GDF = value; }
        }
        /// <summary>
        /// solar protection factor of atrium
        /// </summary>
        public float fI_V_In_At
        {
            get { return m_fI_V_In_At; }
            set { this.m_fI_V_In_At = value; }
        }
        #endregion
        #region serialization
        /// <summary>
        /// deserialization constructor
        /// </summary>
        protected P0Obstruction(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            this.m_fgamma_V_hA = info.GetSingle("m_fgamma_V_hA");
            this.m_fgamma_V_lV = info.GetSingle("m_fgamma_V_lV");
            this.m_fgamma_V_vA_left = info.GetSingle("m_fgamma_V_vA_left");
            this.m_fgamma_V_vA_right = info.GetSingle("m_fgamma_V_vA_right");
            // Either window may be stored as null and comes back as null; callers must check
            // before use.
            this.m_WindowDoubleSkinFacade = (P0Window)info.GetValue("m_WindowDoubleSkinFacade", typeof(P0Window));
            this.m_fa_IN_AT = info.GetSingle("m_fa_IN_AT");
            this.m_fb_IN_AT = info.GetSingle("m_fb_IN_AT");
            this.m_fh_IN_AT = info.GetSingle("m_fh_IN_AT");
            this.m_WindowAtrium = (P0Window)info.GetValue("m_WindowAtrium", typeof(P0Window));
            this.m_fI_V = info.GetSingle("m_fI_V");
            this.m_fI_V_hA = info.GetSingle("m_fI_V_hA");
            this.m_fI_V_lV = info.GetSingle("m_fI_V_lV");
            this.m_fI_V_vA = info.GetSingle("m_fI_V_vA");
            this.m_fwi = info.GetSingle("m_fwi");
            this.m_fI_V_GDF = info.GetSingle("m_fI_V_GDF");
            this.m_fI_V_In_At = info.GetSingle("m_fI_V_In_At");
            // Any stored version is ignored; the object reports this fixed number after loading.
            m_SerVersionP0Obstruction = 10702;
        }
        /// <summary>
        /// serialization method
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Every key written here is read by name on loading, so renaming one breaks reading of
            // saved data.
            info.AddValue("m_SerVersionP0Obstruction", m_SerVersionP0Obstruction);
            base.GetObjectData(info, context);
            info.AddValue("m_fgamma_V_hA", m_fgamma_V_hA);
            info.AddValue("m_fgamma_V_lV", m_fgamma_V_lV);
            info.AddValue("m_fgamma_V_vA_left", m_fgamma_V_vA_left);
            info.AddValue("m_fgamma_V_vA_right", m_fgamma_V_vA_right);
            info.AddValue("m_WindowDoubleSkinFacade", m_WindowDoubleSkinFacade);
            info.AddValue("m_fa_IN_AT", m_fa_IN_AT);
            info.AddValue("m_fb_IN_AT", m_fb_IN_AT);
            info.AddValue("m_fh_IN_AT", m_fh_IN_AT);
            info.AddValue("m_WindowAtrium", m_WindowAtrium);
            info.AddValue("m_fI_V", m_fI_V);
            info.AddValue("m_fI_V_hA", m_fI_V_hA);
            info.AddValue("m_fI_V_lV", m_fI_V_lV);
            info.AddValue("m_fI_V_vA", m_fI_V_vA);
            info.AddValue("m_fwi", m_fwi);
            info.AddValue("m_fI_V_GDF", m_fI_V_GDF);
            info.AddValue("m_fI_V_In_At", m_fI_V_In_At);
        }
        #endregion
    }
}
