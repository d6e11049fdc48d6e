using System;
using System.Xml.Linq;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Soap;
using System.Runtime.InteropServices;
using System.Linq;


namespace DIN18599DataModel.P4Lighting
{
    /// <summary>
    /// The class "P4FenestrationSystemSubstituteForSimple2D" generates a daylight opening for the simple rectangular
    /// daylighting opening, and for trapezia.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P4FenestrationSystemSubstituteForSimple2D : P0BaseClass, ISerializable, System.ICloneable
    {
		// serialization version description

		// 20000: new
		// 30012: for EnEV 2009 new pieces of information was needed and hs been added

        protected short m_enumOrientation = 1;
		///<summary>
		/// description of the shape and the amount of daylight available in the room
		///</summary>
		protected short m_enumP4FacadeModel;

		/// <summary>
		/// the total area of the fenestration systems of the facade
		/// </summary>
        protected float m_fA;

		/// <summary>
		/// The point of origination for the trapez model
		/// </summary>
		protected Vector m_Origin = new Vector();
		/// <summary>
		/// Substitutional façade width
		/// </summary>
		protected float m_fw;
		/// <summary>
		/// Substitutional façade height
		/// </summary>
		protected float m_fh;

        /// <summary>
        /// the shading system of the façade
        /// </summary>
        protected DIN18599DataModel.P0GeneralModel.P0ShadingSystem m_ShadingSystem;

        /// <summary>
        /// the obstruction in front of the façade
		/// </summary>
        protected DIN18599DataModel.P0GeneralModel.P0Obstruction m_Obstruction;


        /// <summary>
        /// the definition of the daylight volume or area associated with this façade
        /// </summary>
        protected P0DaylightArea m_DaylightArea;

		/// <summary>
		/// effective transmittance of the glazing for daylight
		/// </summary>
        protected float m_ftau_eff_D65_SNA;


		/// <summary>
		/// a product of the correction factors k_1, k_2 and k_3
		/// </summary>
		protected float m_fk_1_mult_fk_2_mult_fk_3;

		/// <summary>
		/// the glazing type
		/// </summary>
		protected short m_enumEnEVGlazingType;

		/// <summary>
		/// starting with EnEV2009 more information is available for the proper calculation of the daylight
		/// </summary>
		protected short m_enumEnEV09FenestrationSystemType = 0;
		/// <summary>
		/// starting with EnEV2009
		/// </summary>
		protected float m_fI_V_design = -1.0f;


        /// <summary>
        /// All three clone methods go through the copy constructor, which deep-copies the origin,
        /// shading, obstruction and daylight area.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P4FenestrationSystemSubstituteForSimple2D(this);
        }

        #region ICloneable Members

        public new object Clone()
        {
            return new P4FenestrationSystemSubstituteForSimple2D(this);
        }


        public P4FenestrationSystemSubstituteForSimple2D CloneThis()
        {
            return new P4FenestrationSystemSubstituteForSimple2D(this);
        }

		#endregion





		// serialization version description
    // 20000: new
    // 30012: for EnEV 2009 new pieces of information was needed and hs been added
    protected int m_SerVersion = 40099;

		/// <summary>
		/// copy constructor
		/// </summary>
		public P4FenestrationSystemSubstituteForSimple2D( P4FenestrationSystemSubstituteForSimple2D pExistingObject ) : base((P0BaseClass)pExistingObject)
		{
			// A null source leaves the defaults: orientation 1, an empty origin vector and null
			// sub-objects.
			if (pExistingObject==null) 
			{
				return;
			}


			m_enumOrientation = pExistingObject.m_enumOrientation ;
			m_enumP4FacadeModel = pExistingObject.m_enumP4FacadeModel ;
			m_fA = pExistingObject.m_fA ;
			// Each sub-object is copied into a new instance so a clone can be edited without
			// changing the source; a null stays null.
			if (pExistingObject.m_Origin!=null) m_Origin = new Vector(pExistingObject.m_Origin);
			m_fw = pExistingObject.m_fw ;
			m_fh	= pExistingObject.m_fh ;
			if (pExistingObject.m_ShadingSystem!=null)
				m_ShadingSystem = new DIN18599DataModel.P0GeneralModel.P0ShadingSystem(pExistingObject.m_ShadingSystem );
			if (pExistingObject.m_Obstruction!=null)
				m_Obstruction = new DIN18599DataModel.P0GeneralModel.P0Obstruction(pExistingObject.m_Obstruction );
			// The copy uses the P0DaylightArea copy constructor.
			if (pExistingObject.m_DaylightArea!=null)
				m_DaylightArea = new DIN18599DataModel.P0GeneralModel.P0DaylightArea(pExistingObject.m_DaylightArea );
			m_ftau_eff_D65_SNA = pExistingObject.m_ftau_eff_D65_SNA ;
			m_fk_1_mult_fk_2_mult_fk_3 = pExistingObject.m_fk_1_mult_fk_2_mult_fk_3 ;
			m_enumEnEVGlazingType = pExistingObject.m_enumEnEVGlazingType ;
			m_enumEnEV09FenestrationSystemType = pExistingObject.m_enumEnEV09FenestrationSystemType ;
			m_fI_V_design = pExistingObject.m_fI_V_design ;
		}


		public P4FenestrationSystemSubstituteForSimple2D() : base()
        {

		}

        /// <summary>
        /// creates a substitutional fenestration system from the fenestration systems of a construction element,
        /// roof lights are not considered
        /// </summary>
        /// <param name="pLD">the lighting domain</param>
        /// <param name="pCE">the construction element</param>
        public P4FenestrationSystemSubstituteForSimple2D(P4LightingDomain pLD, P0ConstructionElement pCE)
            : base()
        {

          
            // The daylight area starts out empty and is not derived from the construction element.
            m_DaylightArea = new P0DaylightArea();

            m_strObjectID = Utilities.GetID();
            m_strName = pCE.strName;

            // Value 9 in the optional Part 4 orientation works as "not given", in which case the
            // element's own orientation is used.
            if (pCE.enumOptionalOrientationOfFenestrationSystemsForCalculationAccordingPart4 != 9)
                m_enumOrientation = pCE.enumOptionalOrientationOfFenestrationSystemsForCalculationAccordingPart4;
            else
                m_enumOrientation = pCE.enumOrientation;
            // Only non-roof-light openings are summed, and the first such opening supplies the
            // facade model, shading, obstruction, glazing and transmittance for the whole
            // substitute.
            float fA = 0.0f;
						P0FenestrationSystem pFenestrationSystem = null;
            foreach (P0FenestrationSystem pFS in pCE.FenestrationSystems)
            {
                // Roof light domes and sheds are skipped because this substitute models only the
                // facade.
                if (pFS is P0RoofLightDome || pFS is P0RoofLightShed) continue;
                fA += pFS.fA;
                if (pFenestrationSystem==null) 
                {
                    pFenestrationSystem = pFS;
                }
            }

			m_fA = fA;
			// The height is the band between the two lighting-domain heights fh_St and fh_Br. The
			// width is chosen so that w·h equals the summed area; for example, A = 6 m² with fh_St
			// 2.8 and fh_Br 0.8 gives h = 2 and w = 3.
			m_fh		= pLD.fh_St - pLD.fh_Br ;
			// Below 0.01 both dimensions are set to zero, which avoids dividing by a near-zero
			// height.
			if(m_fh <0.01f) 
			{
				m_fh = 0.0f;
				m_fw = 0.0f;
			}
			else 
			{
				m_fw	= m_fA/m_fh;
			}

			m_Origin.X = 0.0f;
			// The opening's lower edge is placed at fh_Br.
			m_Origin.Y = pLD.fh_Br;

            // Without a facade opening the facade model and the references below keep their defaults.
            if (pFenestrationSystem == null) return;
            m_enumP4FacadeModel = pFenestrationSystem.enumP4FacadeModel;
            // These references are shared with the source opening, not copied, unlike in the copy
            // constructor.
            m_ShadingSystem = pFenestrationSystem.ShadingSystem;
            m_Obstruction = pFenestrationSystem.Obstruction;
            m_ftau_eff_D65_SNA = pFenestrationSystem.ResultsParameter.ftau_eff_D65_SNA;
            // The product k1·k2·k3 is the ratio of the effective to the nominal transmittance; for
            // example, 0.45 / 0.6 gives 0.75. At or below 0.0001 the division is skipped and a
            // fixed 0.5355 is used.
            if (pFenestrationSystem.ResultsParameter.ftau_D_65_SNA > 0.0001f)
            {
                m_fk_1_mult_fk_2_mult_fk_3 = pFenestrationSystem.ResultsParameter.ftau_eff_D65_SNA / pFenestrationSystem.ResultsParameter.ftau_D_65_SNA;
            }
            else
            {
                m_fk_1_mult_fk_2_mult_fk_3 = 0.5355f;
            }
            m_enumEnEVGlazingType = pFenestrationSystem.Window.enumEnEVGlazingType;

		}


        

		/// <summary>
		/// The default orientation is 1, and the constructor that takes a construction element
		/// overrides it.
		/// </summary>
		public short  enumOrientation{ get { return  m_enumOrientation; } set { m_enumOrientation = value; } }
		/// <summary>
		/// the daylighting volume of the fassade - chosen model
		/// </summary>
		public short  enumP4FacadeModel{ get { return  m_enumP4FacadeModel; } set { m_enumP4FacadeModel = value; } }

		/// <summary>
		/// the total area of the facade available for the fenestration systems
		/// </summary>
		public float fA{ get { return  m_fA; } set { m_fA = value; } }
		/// <summary>
		/// The setter stores the given reference, so the caller and this object share one Vector.
		/// </summary>
		public Vector Origin{ get { return  m_Origin; } set { m_Origin = value; } }

		/// <summary>
		/// an avarage width of the space
		/// </summary>
		public float fw{ get { return  m_fw; } set { m_fw = value; } }
		/// <summary>
		/// an avarage height of the space
		/// </summary>
		public float fh{ get { return  m_fh; } set { m_fh = value; } }

        /// <summary>
        /// the shading system of the façade
        /// </summary>
        public DIN18599DataModel.P0GeneralModel.P0ShadingSystem ShadingSystem { get { return m_ShadingSystem; } set { m_ShadingSystem = value; } }

		/// <summary>
		/// the obstruction in front of the façade
		/// </summary>
        public DIN18599DataModel.P0GeneralModel.P0Obstruction Obstruction { get { return m_Obstruction; } set { m_Obstruction = value; } }

        /// <summary>
        /// the definition of the daylight volume or area associated with this façade
        /// </summary>
        public P0DaylightArea DaylightArea { get { return m_DaylightArea; } set { m_DaylightArea = value; } }

        /// <summary>
        /// see m_ftau_eff_D65_SNA
        /// </summary>
        public float ftau_eff_D65_SNA { get { return m_ftau_eff_D65_SNA; } set { m_ftau_eff_D65_SNA = value; } }

        /// <summary>
        /// see m_fk_1_mult_fk_2_mult_fk_3
        /// </summary>
        public float fk_1_mult_fk_2_mult_fk_3
        {
            get { return m_fk_1_mult_fk_2_mult_fk_3; }
            set
            {
                m_fk_1_mult_fk_2_mult_fk_3 = value; 
            }
        }

        /// <summary>
        /// the glazing type
        /// </summary>
        public short enumEnEVGlazingType { get { return m_enumEnEVGlazingType; } set { m_enumEnEVGlazingType = value; } }

		/// <summary>
		/// starting with EnEV 2009
		/// </summary>
		public short enumEnEV09FenestrationSystemType {get { return m_enumEnEV09FenestrationSystemType; } set { m_enumEnEV09FenestrationSystemType = value; }}
		/// <summary>
		/// starting with EnEV 2009
		/// </summary>
		public float fI_V_design {get { return m_fI_V_design; } set { m_fI_V_design = value; }}
        

        /// <summary>
        /// deserialization constructor
        /// </summary>
        protected P4FenestrationSystemSubstituteForSimple2D(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
			// The field default of 40099 is replaced here, so a loaded object reports the version
			// found in the file.
			m_SerVersion = 0;

            //~ katalog-version wird eingelesen, (ist ggf. noch nicht vorhanden)

			SerializationInfoEnumerator enumerator = info.GetEnumerator();
			while (enumerator.MoveNext())
			{
				// Without this key the file is read as version 0.
				if(enumerator.Current.Name.Equals("m_SerVersionP4FenestrationSystemSubstituteForSimple2D"))
				{
					m_SerVersion = info.GetInt32("m_SerVersionP4FenestrationSystemSubstituteForSimple2D");
					break;
				}
			}



			m_enumOrientation			= info.GetInt16("m_enumOrientation");

			m_enumP4FacadeModel			= info.GetInt16("m_enumP4FacadeModel");
			m_fA						= info.GetSingle("m_fA");
			// The vector and the three sub-objects go through their own serialization and can come
			// back null.
			m_Origin					= (Vector)info.GetValue("m_Origin", typeof(Vector));
			m_fw						= info.GetSingle("m_fw");
			m_fh						= info.GetSingle("m_fh");



			m_ShadingSystem				= (DIN18599DataModel.P0GeneralModel.P0ShadingSystem)info.GetValue("m_ShadingSystem", typeof(DIN18599DataModel.P0GeneralModel.P0ShadingSystem));
			m_Obstruction				= (DIN18599DataModel.P0GeneralModel.P0Obstruction)info.GetValue("m_Obstruction", typeof(DIN18599DataModel.P0GeneralModel.P0Obstruction));
            m_DaylightArea              = (DIN18599DataModel.P0GeneralModel.P0DaylightArea)info.GetValue("m_DaylightArea", typeof(DIN18599DataModel.P0GeneralModel.P0DaylightArea));
			m_ftau_eff_D65_SNA			= info.GetSingle("m_ftau_eff_D65_SNA");
			// Version-0 files may or may not contain these two entries, so a missing entry is
			// caught and set to 0.
			if(this.m_SerVersion == 0 )
			{
				try
				{
					m_fk_1_mult_fk_2_mult_fk_3	= info.GetSingle("m_fk_1_mult_fk_2_mult_fk_3");
				}
				catch
				{
					m_fk_1_mult_fk_2_mult_fk_3 = 0;
				}
				try
				{
					m_enumEnEVGlazingType	= info.GetInt16("m_enumEnEVGlazingType");
				}
				catch
				{
					m_enumEnEVGlazingType = 0;
				}
			}
			else
			{
				m_fk_1_mult_fk_2_mult_fk_3			= info.GetSingle("m_fk_1_mult_fk_2_mult_fk_3");
				m_enumEnEVGlazingType	= info.GetInt16("m_enumEnEVGlazingType");
			}
			// The two EnEV 2009 fields exist only from 30012 on; older files keep the defaults 0
			// and -1.
			if(m_SerVersion >= 30012)
			{
				m_enumEnEV09FenestrationSystemType	= info.GetInt16("m_enumEnEV09FenestrationSystemType");
				m_fI_V_design	= info.GetSingle("m_fI_V_design");
			}

			// up to date
			m_SerVersion			 = 30012;
        }

		/// <summary>
		/// serialize object
		/// </summary>
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// A new instance writes 40099 here, which is still >= 30012, so the reader takes the
			// full path.
			info.AddValue("m_SerVersionP4FenestrationSystemSubstituteForSimple2D", m_SerVersion);
			base.GetObjectData (info, context);
			
			// save all members variable in the temporary serialization context
			info.AddValue("m_enumOrientation", m_enumOrientation);
			info.AddValue("m_enumP4FacadeModel", m_enumP4FacadeModel);
			info.AddValue("m_fA", m_fA);
			info.AddValue("m_Origin", m_Origin);
			info.AddValue("m_fw", m_fw);
			info.AddValue("m_fh", m_fh);
			info.AddValue("m_ShadingSystem", m_ShadingSystem);
			info.AddValue("m_Obstruction", m_Obstruction);
            info.AddValue("m_DaylightArea", m_DaylightArea);
			info.AddValue("m_ftau_eff_D65_SNA", m_ftau_eff_D65_SNA);
			info.AddValue("m_fk_1_mult_fk_2_mult_fk_3", m_fk_1_mult_fk_2_mult_fk_3);
			info.AddValue("m_enumEnEVGlazingType", m_enumEnEVGlazingType);
			info.AddValue("m_enumEnEV09FenestrationSystemType", m_enumEnEV09FenestrationSystemType);
			info.AddValue("m_fI_V_design", m_fI_V_design);
		}
	}
}
