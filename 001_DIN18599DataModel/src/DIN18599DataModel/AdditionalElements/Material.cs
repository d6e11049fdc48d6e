namespace DIN18599DataModel.AdditionalElements
{
    using System;
    using System.Text;
    using System.Runtime.Serialization;
    using System.Runtime.InteropServices;

    using DIN18599DataModel.P0GeneralModel;
    using DIN18599DataModel.LCA;

    /// <summary>
    /// Summary description for Material.
    /// </summary>
    [Serializable]
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    public class Material : P0BaseClass, ISerializable, ICloneable
    {
        #region private fields
        /// <summary>
        /// Version number written with every serialized material. Deserialization reads it back but
        /// does not act on it.
        /// </summary>
        private int m_SerVersionMaterial = 1;
        /// <summary>
        /// Defaults to "NotDefined" rather than empty. Code that checks for an unset category has
        /// to compare against this text.
        /// </summary>
        private string m_CategoryID = "NotDefined";
        /// <summary>
        /// Density is held as a string, not a number. Callers must parse it before calculating with
        /// it, and it starts out empty.
        /// </summary>
        private string m_Density = "";
        private float m_Lambda = 0.0f;
        private float m_LowerMu = 0.0f;
        private float m_UpperMu = 0.0f;
        /// <summary>
        /// Every new instance gets its own LCA data object, so the property is non-null unless a
        /// caller assigns null or deserialization supplies null.
        /// </summary>
        private LCACalculationData m_theLCACalculationData = new LCACalculationData();
        #endregion

        #region properties

        /// <summary>
        /// Gets or sets the CategoryID of the material
        /// </summary>
        public string CategoryID
        {
            get { return m_CategoryID; }
            set { m_CategoryID = value; }
        }
        /// <summary>
        /// Gets or sets the density of the material
        /// </summary>
        public string Density
        {
            get { return m_Density; }
            set { m_Density = value; }
        }
        /// <summary>
        /// Gets or sets the thermal conductivity of the material
        /// </summary>
        public float Lambda
        {
            get { return m_Lambda; }
            set { m_Lambda = value; }
        }
        /// <summary>
        /// Gets or sets the lower vapour diffusion resistance value of the material
        /// </summary>
        public float LowerMu
        {
            get { return m_LowerMu; }
            set { m_LowerMu = value; }
        }
        /// <summary>
        /// Gets or sets the upper vapour diffusion resistance value of the material
        /// </summary>
        public float UpperMu
        {
            get { return m_UpperMu; }
            set { m_UpperMu = value; }
        }

        /// <summary>
        /// Get or set the LCA calculation data
        /// </summary>
        public LCACalculationData theLCACalculationData
        {
            get { return m_theLCACalculationData; }
            set { m_theLCACalculationData = value; }
        }

        #endregion

        #region public constructors
        /// <summary>
        /// Constructor
        /// </summary>
        /// <remarks>blank constructor</remarks>
        public Material()
        {
        }
        /// <summary>
        /// Constructor for a standard material
        /// </summary>
        /// <param name="pID">The ID of the material</param>
        /// <param name="pName">The name of the material</param>
        /// <param name="pCategoryID">see types</param>
        /// <param name="pDensity">see types</param>
        /// <param name="pLambda">see types</param>
        /// <param name="pLowerMu">see types</param>
        /// <param name="pUpperMu">see types</param>
        public Material(string pID,
            string pName,
            string pCategoryID,
            string pDensity,
            float pLambda,
            float pLowerMu,
            float pUpperMu
            ):
    		   base(pID,pName)
        {
            CategoryID = pCategoryID;
            Density = pDensity;
            Lambda = pLambda;
            LowerMu = pLowerMu;
            UpperMu = pUpperMu;
        }
        /// <returns>Clone of this instance as object</returns>
        public object Clone()
        {
            // Returns a deep copy through the copy constructor, so changes to the clone's LCA data
            // do not affect the source.
            return new Material(this);
        }

        /// <returns>Clone of this instance as Material type</returns>
        public Material CloneThis()
        {
            return new Material(this);
        }

        /// <summary>
        /// Constructor from existing instance including deep cloning
        /// </summary>
        /// <param name="pExist">Existing instance of the same type</param>
        public Material(Material pExist)
            : base(pExist)
        {
            // The base constructor has already copied the base-class state before these
            // assignments run.
            this.CategoryID = pExist.CategoryID;
            this.Density = pExist.Density;
            this.Lambda = pExist.Lambda;
            this.LowerMu = pExist.LowerMu;
            this.UpperMu = pExist.UpperMu;

            // When the source has no LCA data, the copy keeps the fresh object from the field
            // initializer instead of null. A clone can therefore differ from its source in this
            // respect.
            if (pExist.theLCACalculationData != null)
            {
                this.theLCACalculationData = pExist.theLCACalculationData.CloneThis();
            }
        }

        /// <summary>
        /// Constructor from serialized data
        /// </summary>
        /// <param name="info">Serialization info</param>
        /// <param name="ctxt">Streaming context</param>
        protected Material(SerializationInfo info, StreamingContext ctxt)
            : base(info, ctxt)
        {
            // The base class has already read its own entries from the same info object.
            // Material's keys must not collide with base-class keys.
            int version = info.GetInt32("m_SerVersionMaterial");
            this.CategoryID = info.GetString("CategoryID");
            this.Density = info.GetString("Density");
            this.Lambda = info.GetSingle("Lambda");
            this.LowerMu = info.GetSingle("LowerMu");
            this.UpperMu = info.GetSingle("UpperMu");
            // The LCA data is restored as a nested serialized object. If null was stored, the
            // property becomes null.
            this.theLCACalculationData = (LCACalculationData)info.GetValue("theLCACalculationData", typeof(LCACalculationData));
        }

        /// <summary>
        /// Serialization to the file system
        /// </summary>
        /// <param name="info">Serialization info</param>
        /// <param name="context">Streaming context</param>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // The base class writes first so that both levels share one SerializationInfo. The
            // keys below must stay distinct from the base-class keys.
            base.GetObjectData(info, context);

            info.AddValue("m_SerVersionMaterial", m_SerVersionMaterial);
            info.AddValue("CategoryID", this.CategoryID);
            info.AddValue("Density", this.Density);
            info.AddValue("Lambda", this.Lambda);
            info.AddValue("LowerMu", this.LowerMu);
            info.AddValue("UpperMu", this.UpperMu);
            info.AddValue("theLCACalculationData", this.theLCACalculationData);
        }
        #endregion
    }
}
