namespace DIN18599DataModel.AdditionalElements
{
    using System;
    using System.Text;
    using System.Runtime.Serialization;
    using System.Runtime.InteropServices;

    using DIN18599DataModel.DIN18599Enumerations;
    using DIN18599DataModel.P0GeneralModel;

    /// <summary>
    /// Summary description for LayerOfConstruction
    /// Handling of construction elements
    /// </summary>
    [Serializable]
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    public class LayerOfConstruction : ISerializable , ICloneable
    {
        #region private fields

        /// <summary>
        /// Written as the version entry when serializing; 1 added the compartment flag, which older
        /// data (version 0) lacks.
        /// </summary>
        private int m_SerVersionLayerOfConstruction = 1;
        private string m_strMaterialID;
        private bool m_bCompartmentLAyer = false;
        /// <summary>
        /// Defaults to 1.0, so a layer built without a fraction is treated as made entirely of
        /// strMaterialID.
        /// </summary>
        private float m_fFractionCompartment = 1.0f;
        /// <summary>
        /// Defaults to an empty string rather than null. Only the four-argument constructor sets it
        /// to a caller value, and that value may be null.
        /// </summary>
        private string m_strMaterialID_wood = "";
        private float m_fThickness = 0.0f;
        #endregion

        #region properties

        /// <summary>
        /// Get or set MaterialID
        /// </summary>
        public string strMaterialID
        {
            get
            {
                return m_strMaterialID;
            }
            set
            {
                m_strMaterialID = value;
            }
        }
        /// <summary>
        /// Get or set the boolean value if it is a compartment layer. 
        /// </summary>
        public bool bIsCompartmentLAyer
        {
            get
            {
                return m_bCompartmentLAyer;
            }
            set
            {
                m_bCompartmentLAyer = value;
            }
        }
        /// <summary>
        /// Get or set the compartment layer fraction i.e. it is applicable for compartement layers only
        /// </summary>
        public float fFractionCompartment
        {
            get
            {
                return m_fFractionCompartment;
            }
            set
            {
                m_fFractionCompartment = value;
            }
        }
        /// <summary>
        /// Get or set the MaterialID_RafterOrRip value. Applicable for roof elements only
        /// </summary>
        public string strMaterialID_RafterOrRip
        {
            get
            {
                return m_strMaterialID_wood;
            }
            set
            {
                m_strMaterialID_wood = value;
            }
        }
        /// <summary>
        /// Get or set the thickness of the layer
        /// </summary>
        public float fThickness
        {
            get
            {
                return m_fThickness;
            }
            set
            {
                m_fThickness = value;
            }
        }
        #endregion

        #region public constructors

        /// <summary>
        /// Blank constructor: leaves the material ID null, thickness 0, fraction 1.0 and the
        /// rafter/rib material empty.
        /// </summary>
        public LayerOfConstruction()
        {
        }
        /// <summary>
        /// Create an instance of the layer of construction. Note, you have to fill in the material ID for your own. It must exist in the construction database.
        /// </summary>
        /// <param name="pThickness">The thickness of the layer. Use SI units i.e. m,W/(mK),J/(kgK)...</param>
        /// <param name="pMaterialID">The ID of the material the layer has to consist of. It must exist in the construction database</param>
        public LayerOfConstruction(float pThickness, string pMaterialID)
        {
            // Assigns through the properties. Neither value is checked, so a zero or negative
            // thickness and a null ID are accepted as given.
            this.fThickness = pThickness;
            this.strMaterialID = pMaterialID;
        }

        /// <summary>
        /// Create an instance of the composed layer of construction. Note, you have to fill in the material ID for your own. It must exist in the construction database.
        /// </summary>
        /// <param name="pThickness">The thickness of the layer. Use SI units i.e. m,W/(mK),J/(kgK)...</param>
        /// <param name="pMaterialID">The ID of the material the layer has to consist of. It must exist in the construction database</param>
        /// <param name="pMaterialID_RafterOrRip">The MaterialID of the rafter or rip. This is only applicable to composed layers. It must exist in the construction database</param>
        /// <param name="pFractionCompartment">The fraction between materialID and the rafter/rip material. This is only applicable to composed layers.</param>
        public LayerOfConstruction(float pThickness, string pMaterialID, string pMaterialID_RafterOrRip, float pFractionCompartment)
        {
            this.fThickness = pThickness;
            this.strMaterialID = pMaterialID;
            this.strMaterialID_RafterOrRip = pMaterialID_RafterOrRip;
            this.fFractionCompartment = pFractionCompartment;
        }
        /// <summary>
        /// Return a clone of this instance, use this with type cast
        /// </summary>
        /// <returns>Clone of this instance as object</returns>
        public object Clone()
        {
            // Returns a separate instance through the copy constructor. The fields are value types
            // and strings, so the copy shares no mutable state with the source.
            return new LayerOfConstruction(this);
        }

        /// <summary>
        /// Return a clone of this instance, can be used directly
        /// </summary>
        /// <returns>Clone of this instance as LayerOfConstruction type</returns>
        public LayerOfConstruction CloneThis()
        {
            return new LayerOfConstruction(this);
        }

        /// <summary>
        /// Constructor from existing instance including deep cloning
        /// </summary>
        /// <param name="pExist">Existing instance of the same type</param>
        public LayerOfConstruction(LayerOfConstruction pExist)
        {
            // Copies thickness, material ID, rafter/rib material, fraction and compartment flag
            // from the source instance. pExist must not be null, because it is dereferenced here
            // without a check.
            this.fThickness = pExist.fThickness;
            this.strMaterialID = pExist.strMaterialID;
            this.strMaterialID_RafterOrRip = pExist.strMaterialID_RafterOrRip;
            this.fFractionCompartment = pExist.fFractionCompartment;
            this.bIsCompartmentLAyer = pExist.bIsCompartmentLAyer;
        }

        /// <summary>
        /// Constructor from serialized data
        /// </summary>
        /// <param name="info">Serialization info</param>
        /// <param name="ctxt">Streaming context</param>
        protected LayerOfConstruction(SerializationInfo info, StreamingContext ctxt)
        {
            // Keys must match the names written in GetObjectData exactly; a missing key makes the
            // info getters throw SerializationException. The compartment flag is read from
            // version 1 on.
            int version = info.GetInt32("m_SerVersionLayerOfConstruction");
            this.fThickness = info.GetSingle("fThickness");
            this.strMaterialID = info.GetString("strMaterialID");
            this.strMaterialID_RafterOrRip = info.GetString("strMaterialID_RafterOrRip");
            this.fFractionCompartment = info.GetSingle("fFractionCompartment");
            if (version >= 1)
                this.bIsCompartmentLAyer = info.GetBoolean("bIsCompartmentLAyer");
        }

        /// <summary>
        /// Serialization to the file system
        /// </summary>
        /// <param name="info">Serialization info</param>
        /// <param name="context">Streaming context</param>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // The names written here are the contract with the deserializing constructor. Renaming
            // a property does not rename its key, so keep the string literals unchanged.
            info.AddValue("m_SerVersionLayerOfConstruction", m_SerVersionLayerOfConstruction);

            info.AddValue("fThickness", this.fThickness);
            info.AddValue("strMaterialID", this.strMaterialID);
            info.AddValue("strMaterialID_RafterOrRip", this.strMaterialID_RafterOrRip);
            info.AddValue("fFractionCompartment", this.fFractionCompartment);
            info.AddValue("bIsCompartmentLAyer", this.bIsCompartmentLAyer);
        }
        #endregion
    }
}
