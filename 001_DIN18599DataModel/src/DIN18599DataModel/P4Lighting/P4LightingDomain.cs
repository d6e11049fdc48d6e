using System;
using System.Collections;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using System.Xml.Serialization;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting.Results;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;

namespace DIN18599DataModel.P4Lighting
{
    /// <summary>
    /// Lighting domain of a zone (DIN V 18599-4, Beleuchtungsbereich): area, room geometry, the
    /// artificial lighting and lighting control it uses (kept by the building, linked and saved with their IDs),
    /// the daylight input, the facades (construction elements) or their Simple2D substitutes, and
    /// the values taken from its user profile. The calculated values and the results are not
    /// saved.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P4LightingDomain : P0BaseClass, ISerializable, System.ICloneable
    {
        public override P0BaseClass CloneLeaf()
        {
            return new P4LightingDomain(this);
        }

        #region ICloneable Members

        public new object Clone()
        {
            return new P4LightingDomain(this);
        }

        public new P4LightingDomain CloneThis()
        {
            return new P4LightingDomain(this);
        }

        #endregion

        private int m_SerVersionP4LightingDomain = 10703;

        #region input data
        /// <summary>ID of the user profile of the lighting domain</summary>
        protected string m_strIDUserProfile = "";
        /// <summary>calculation mode of the domain (P4Enums.OperationMode)</summary>
        protected Int16 m_enumMode = 0;
        /// <summary>0: room index k from the room geometry, 1: given room index fk_AL</summary>
        protected Int16 m_enumRoomIndex = 0;
        /// <summary>area of the lighting domain A [m²]</summary>
        protected float m_fA = 0;
        /// <summary>daylit area A_TL given from outside [m²]; -1 when not given</summary>
        protected float m_fA_TL_design = -1;
        /// <summary>maintained illuminance given for the domain [lx]; -1 when the user profile applies</summary>
        protected float m_fE_m_design = -1;
        /// <summary>maintenance factor given for the domain; -1 when not given</summary>
        protected float m_fWF_design = -1;
        /// <summary>factor of the constant lighting control</summary>
        protected float m_fC_KLR = 1;
        /// <summary>constant lighting control (Konstantlichtregelung)</summary>
        protected bool m_bHasConstantLightingControlMode = false;
        /// <summary>room depth a_R [m]</summary>
        protected float m_fa_R = 0;
        /// <summary>room width b_R [m]</summary>
        protected float m_fb_R = 0;
        /// <summary>room height h_R [m]</summary>
        protected float m_fh_R = 0;
        /// <summary>height of the working plane h_Ne [m]</summary>
        protected float m_fh_Ne = 0;
        /// <summary>height of the luminaire plane h_Pe [m]</summary>
        protected float m_fh_Pe = 0;
        /// <summary>parapet height h_Br [m]</summary>
        protected float m_fh_Br = 0;
        /// <summary>lintel height h_St [m]</summary>
        protected float m_fh_St = 0;
        /// <summary>room index k given by the user</summary>
        protected float m_fk_AL = 0;
        /// <summary>reduction factor for the visual task area k_A</summary>
        protected float m_fk_A = 1;
        /// <summary>presence factor C_A</summary>
        protected float m_fC_A = 0;
        /// <summary>partial operation factor F_t</summary>
        protected float m_fF_t = 1;
        /// <summary>share of the lighting energy that becomes an internal heat source</summary>
        protected float m_fmu_L = 1;
        /// <summary>number of equal rooms the domain stands for</summary>
        protected Int16 m_sMultiplierForTypicalRooms = 1;
        /// <summary>keeps the construction element list when the building rebinds references</summary>
        protected bool m_SkipUpdatingReferencesWhileCloningForThisLightingDomain = false;
        /// <summary>monthly share of the daylit area given from outside (F_TL)</summary>
        protected P0MonthlyValue m_F_TL_design = new P0MonthlyValue();
        protected string m_strArtificialLightingID = "";
        protected string m_strLightingControlID = "";
        protected P4Daylighting m_Daylighting = new P4Daylighting();
        /// <summary>P0ConstructionElement objects of the zone whose windows light the domain</summary>
        protected ArrayList m_ConstructionElements = new ArrayList();
        /// <summary>P4FenestrationSystemSubstituteForSimple2D objects (mode Simple2D)</summary>
        protected ArrayList m_alFsSubstitutesForSimple2D = new ArrayList();
        #endregion

        #region references (saved from version 10703 on) and results (not saved)
        protected P4ArtificialLighting m_ArtificialLighting;
        protected P4LightingControl m_LightingControl;
        protected P0Zone m_ParentZone;
        [NonSerialized]
        protected P4BoundingPolygon m_BoundingPolygon;
        [NonSerialized]
        protected P4LightingDomainResultsParameter m_ResultsParameterLightingDomain = new P4LightingDomainResultsParameter();
        [NonSerialized]
        protected float[] m_t_eff_Tag_Tl = new float[12];
        /// <summary>specific electric power of the lighting p [W/m²]</summary>
        protected float m_fp;
        /// <summary>daylit area A_TL [m²]</summary>
        protected float m_fA_TL;
        /// <summary>area without daylight A_KTL [m²]</summary>
        protected float m_fA_k_TL;
        /// <summary>daylight supply factor of the domain, weighted by the daylit areas</summary>
        protected float m_fC_TL_Vers;
        /// <summary>operating hours at day t_Tag [h]</summary>
        protected float m_ft_Tag;
        /// <summary>operating hours at night t_Nacht [h]</summary>
        protected float m_ft_Nacht;
        /// <summary>effective day hours of the area without daylight [h]</summary>
        protected float m_t_eff_Tag_KTl;
        /// <summary>effective night hours [h]</summary>
        protected float m_t_eff_Nacht;
        #endregion

        #region constructors
        /// <summary>
        /// copy constructor: the construction elements are the zone's own objects and are taken
        /// over as references (the building rebinds them by ID); daylight input, substitutes and
        /// monthly design values are copied. Results are not copied.
        /// </summary>
        public P4LightingDomain(P4LightingDomain pExistingObject) : base((P0BaseClass)pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_strIDUserProfile = pExistingObject.m_strIDUserProfile;
            m_enumMode = pExistingObject.m_enumMode;
            m_enumRoomIndex = pExistingObject.m_enumRoomIndex;
            m_fA = pExistingObject.m_fA;
            m_fA_TL_design = pExistingObject.m_fA_TL_design;
            m_fE_m_design = pExistingObject.m_fE_m_design;
            m_fWF_design = pExistingObject.m_fWF_design;
            m_fC_KLR = pExistingObject.m_fC_KLR;
            m_bHasConstantLightingControlMode = pExistingObject.m_bHasConstantLightingControlMode;
            m_fa_R = pExistingObject.m_fa_R;
            m_fb_R = pExistingObject.m_fb_R;
            m_fh_R = pExistingObject.m_fh_R;
            m_fh_Ne = pExistingObject.m_fh_Ne;
            m_fh_Pe = pExistingObject.m_fh_Pe;
            m_fh_Br = pExistingObject.m_fh_Br;
            m_fh_St = pExistingObject.m_fh_St;
            m_fk_AL = pExistingObject.m_fk_AL;
            m_fk_A = pExistingObject.m_fk_A;
            m_fC_A = pExistingObject.m_fC_A;
            m_fF_t = pExistingObject.m_fF_t;
            m_fmu_L = pExistingObject.m_fmu_L;
            m_sMultiplierForTypicalRooms = pExistingObject.m_sMultiplierForTypicalRooms;
            m_SkipUpdatingReferencesWhileCloningForThisLightingDomain = pExistingObject.m_SkipUpdatingReferencesWhileCloningForThisLightingDomain;
            if (pExistingObject.m_F_TL_design != null)
                m_F_TL_design = new P0MonthlyValue(pExistingObject.m_F_TL_design);
            m_strArtificialLightingID = pExistingObject.m_strArtificialLightingID;
            m_strLightingControlID = pExistingObject.m_strLightingControlID;
            m_ArtificialLighting = pExistingObject.m_ArtificialLighting;
            m_LightingControl = pExistingObject.m_LightingControl;
            m_ParentZone = pExistingObject.m_ParentZone;
            if (pExistingObject.m_Daylighting != null)
                m_Daylighting = new P4Daylighting(pExistingObject.m_Daylighting);
            if (pExistingObject.m_ConstructionElements != null)
                m_ConstructionElements = new ArrayList(pExistingObject.m_ConstructionElements);
            m_alFsSubstitutesForSimple2D = new ArrayList();
            if (pExistingObject.m_alFsSubstitutesForSimple2D != null)
                foreach (P4FenestrationSystemSubstituteForSimple2D pSubst in pExistingObject.m_alFsSubstitutesForSimple2D)
                    m_alFsSubstitutesForSimple2D.Add(new P4FenestrationSystemSubstituteForSimple2D(pSubst));
        }

        public P4LightingDomain() : base()
        {
        }

        public P4LightingDomain(string pID, string pName) : base(pID, pName)
        {
        }
        #endregion

        #region methods
        /// <summary>
        /// Takes over the user profile: its ID and the lighting values it gives for the domain
        /// (height of the working plane, visual task area, presence, partial operation and the
        /// operating hours at day and night).
        /// </summary>
        public void SetUserProfile(P10UserProfile pUserProfile)
        {
            if (pUserProfile == null)
                return;
            m_strIDUserProfile = pUserProfile.strObjectID;
            m_fh_Ne = pUserProfile.fh_Ne;
            m_fk_A = pUserProfile.fk_A;
            m_fC_A = pUserProfile.fC_A_m;
            m_fF_t = pUserProfile.fF_t_n;
            m_ft_Tag = pUserProfile.ft_day;
            m_ft_Nacht = pUserProfile.ft_night;
        }
        #endregion

        #region properties
        /// <summary>ID of the user profile of the lighting domain</summary>
        public string strIDUserProfile { get { return m_strIDUserProfile; } set { m_strIDUserProfile = value; } }
        /// <summary>calculation mode of the domain (P4Enums.OperationMode)</summary>
        public Int16 enumMode { get { return m_enumMode; } set { m_enumMode = value; } }
        /// <summary>0: room index k from the room geometry, 1: given room index fk_AL</summary>
        public Int16 enumRoomIndex { get { return m_enumRoomIndex; } set { m_enumRoomIndex = value; } }
        /// <summary>area of the lighting domain A [m²]</summary>
        public float fA { get { return m_fA; } set { m_fA = value; } }
        /// <summary>daylit area A_TL given from outside [m²]; -1 when not given</summary>
        public float fA_TL_design { get { return m_fA_TL_design; } set { m_fA_TL_design = value; } }
        /// <summary>maintained illuminance given for the domain [lx]; -1 when the user profile applies</summary>
        public float fE_m_design { get { return m_fE_m_design; } set { m_fE_m_design = value; } }
        /// <summary>maintenance factor given for the domain; -1 when not given</summary>
        public float fWF_design { get { return m_fWF_design; } set { m_fWF_design = value; } }
        /// <summary>factor of the constant lighting control</summary>
        public float fC_KLR { get { return m_fC_KLR; } set { m_fC_KLR = value; } }
        /// <summary>constant lighting control (Konstantlichtregelung)</summary>
        public bool bHasConstantLightingControlMode { get { return m_bHasConstantLightingControlMode; } set { m_bHasConstantLightingControlMode = value; } }
        /// <summary>room depth a_R [m]</summary>
        public float fa_R { get { return m_fa_R; } set { m_fa_R = value; } }
        /// <summary>room width b_R [m]</summary>
        public float fb_R { get { return m_fb_R; } set { m_fb_R = value; } }
        /// <summary>room height h_R [m]</summary>
        public float fh_R { get { return m_fh_R; } set { m_fh_R = value; } }
        /// <summary>height of the working plane h_Ne [m]</summary>
        public float fh_Ne { get { return m_fh_Ne; } set { m_fh_Ne = value; } }
        /// <summary>height of the luminaire plane h_Pe [m]</summary>
        public float fh_Pe { get { return m_fh_Pe; } set { m_fh_Pe = value; } }
        /// <summary>parapet height h_Br [m]</summary>
        public float fh_Br { get { return m_fh_Br; } set { m_fh_Br = value; } }
        /// <summary>lintel height h_St [m]</summary>
        public float fh_St { get { return m_fh_St; } set { m_fh_St = value; } }
        /// <summary>room index k given by the user</summary>
        public float fk_AL { get { return m_fk_AL; } set { m_fk_AL = value; } }
        /// <summary>reduction factor for the visual task area k_A</summary>
        public float fk_A { get { return m_fk_A; } set { m_fk_A = value; } }
        /// <summary>presence factor C_A</summary>
        public float fC_A { get { return m_fC_A; } set { m_fC_A = value; } }
        /// <summary>partial operation factor F_t</summary>
        public float fF_t { get { return m_fF_t; } set { m_fF_t = value; } }
        /// <summary>share of the lighting energy that becomes an internal heat source</summary>
        public float fmu_L { get { return m_fmu_L; } set { m_fmu_L = value; } }
        /// <summary>number of equal rooms the domain stands for</summary>
        public Int16 sMultiplierForTypicalRooms { get { return m_sMultiplierForTypicalRooms; } set { m_sMultiplierForTypicalRooms = value; } }
        /// <summary>keeps the construction element list when the building rebinds references</summary>
        public bool SkipUpdatingReferencesWhileCloningForThisLightingDomain { get { return m_SkipUpdatingReferencesWhileCloningForThisLightingDomain; } set { m_SkipUpdatingReferencesWhileCloningForThisLightingDomain = value; } }
        public P0MonthlyValue F_TL_design { get { return m_F_TL_design; } set { m_F_TL_design = value; } }
        public string ArtificialLightingID { get { return m_strArtificialLightingID; } set { m_strArtificialLightingID = value; } }
        public string LightingControlID { get { return m_strLightingControlID; } set { m_strLightingControlID = value; } }
        /// <summary>artificial lighting of the building used by the domain; setting it sets the ID</summary>
        [XmlIgnore]
        public P4ArtificialLighting ArtificialLighting
        {
            get { return m_ArtificialLighting; }
            set
            {
                m_ArtificialLighting = value;
                m_strArtificialLightingID = (value == null) ? "" : value.strObjectID;
            }
        }
        /// <summary>lighting control of the building used by the domain; setting it sets the ID</summary>
        [XmlIgnore]
        public P4LightingControl LightingControl
        {
            get { return m_LightingControl; }
            set
            {
                m_LightingControl = value;
                m_strLightingControlID = (value == null) ? "" : value.strObjectID;
            }
        }
        public P4Daylighting Daylighting { get { return m_Daylighting; } set { m_Daylighting = value; } }
        public ArrayList ConstructionElements { get { return m_ConstructionElements; } set { m_ConstructionElements = value; } }
        public ArrayList alFsSubstitutesForSimple2D { get { return m_alFsSubstitutesForSimple2D; } set { m_alFsSubstitutesForSimple2D = value; } }
        [XmlIgnore]
        public P0Zone ParentZone { get { return m_ParentZone; } set { m_ParentZone = value; } }
        /// <summary>floor polygon of the domain (polygonal mode)</summary>
        [XmlIgnore]
        public P4BoundingPolygon BoundingPolygon { get { return m_BoundingPolygon; } set { m_BoundingPolygon = value; } }
        public P4LightingDomainResultsParameter ResultsParameterLightingDomain { get { return m_ResultsParameterLightingDomain; } set { m_ResultsParameterLightingDomain = value; } }
        /// <summary>effective day hours of the daylit area per month [h]</summary>
        [ComVisible(false)]
        public float[] t_eff_Tag_Tl { get { return m_t_eff_Tag_Tl; } set { m_t_eff_Tag_Tl = value; } }
        /// <summary>specific electric power of the lighting p [W/m²]</summary>
        public float fp { get { return m_fp; } set { m_fp = value; } }
        /// <summary>daylit area A_TL [m²]</summary>
        public float fA_TL { get { return m_fA_TL; } set { m_fA_TL = value; } }
        /// <summary>area without daylight A_KTL [m²]</summary>
        public float fA_k_TL { get { return m_fA_k_TL; } set { m_fA_k_TL = value; } }
        /// <summary>daylight supply factor of the domain, weighted by the daylit areas</summary>
        public float fC_TL_Vers { get { return m_fC_TL_Vers; } set { m_fC_TL_Vers = value; } }
        /// <summary>operating hours at day t_Tag [h]</summary>
        public float ft_Tag { get { return m_ft_Tag; } set { m_ft_Tag = value; } }
        /// <summary>operating hours at night t_Nacht [h]</summary>
        public float ft_Nacht { get { return m_ft_Nacht; } set { m_ft_Nacht = value; } }
        /// <summary>effective day hours of the area without daylight [h]</summary>
        public float t_eff_Tag_KTl { get { return m_t_eff_Tag_KTl; } set { m_t_eff_Tag_KTl = value; } }
        /// <summary>effective night hours [h]</summary>
        public float t_eff_Nacht { get { return m_t_eff_Nacht; } set { m_t_eff_Nacht = value; } }
        #endregion

        #region serialization
        protected P4LightingDomain(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP4LightingDomain");
            m_strIDUserProfile = info.GetString("m_strIDUserProfile");
            m_enumMode = info.GetInt16("m_enumMode");
            m_enumRoomIndex = info.GetInt16("m_enumRoomIndex");
            m_fA = info.GetSingle("m_fA");
            m_fA_TL_design = info.GetSingle("m_fA_TL_design");
            m_fE_m_design = info.GetSingle("m_fE_m_design");
            m_fWF_design = info.GetSingle("m_fWF_design");
            m_fC_KLR = info.GetSingle("m_fC_KLR");
            m_bHasConstantLightingControlMode = info.GetBoolean("m_bHasConstantLightingControlMode");
            m_fa_R = info.GetSingle("m_fa_R");
            m_fb_R = info.GetSingle("m_fb_R");
            m_fh_R = info.GetSingle("m_fh_R");
            m_fh_Ne = info.GetSingle("m_fh_Ne");
            m_fh_Pe = info.GetSingle("m_fh_Pe");
            m_fh_Br = info.GetSingle("m_fh_Br");
            m_fh_St = info.GetSingle("m_fh_St");
            m_fk_AL = info.GetSingle("m_fk_AL");
            m_fk_A = info.GetSingle("m_fk_A");
            m_fC_A = info.GetSingle("m_fC_A");
            m_fF_t = info.GetSingle("m_fF_t");
            m_fmu_L = info.GetSingle("m_fmu_L");
            m_sMultiplierForTypicalRooms = info.GetInt16("m_sMultiplierForTypicalRooms");
            m_SkipUpdatingReferencesWhileCloningForThisLightingDomain = info.GetBoolean("m_SkipUpdatingReferencesWhileCloningForThisLightingDomain");
            m_F_TL_design = (P0MonthlyValue)info.GetValue("m_F_TL_design", typeof(P0MonthlyValue));
            m_strArtificialLightingID = info.GetString("m_strArtificialLightingID");
            m_strLightingControlID = info.GetString("m_strLightingControlID");
            m_Daylighting = (P4Daylighting)info.GetValue("m_Daylighting", typeof(P4Daylighting));
            m_ConstructionElements = (ArrayList)info.GetValue("m_ConstructionElements", typeof(ArrayList));
            m_alFsSubstitutesForSimple2D = (ArrayList)info.GetValue("m_alFsSubstitutesForSimple2D", typeof(ArrayList));
            if (iSerVersion >= 10703)
            {
                m_ArtificialLighting = (P4ArtificialLighting)info.GetValue("m_ArtificialLighting", typeof(P4ArtificialLighting));
                m_LightingControl = (P4LightingControl)info.GetValue("m_LightingControl", typeof(P4LightingControl));
                m_ParentZone = (P0Zone)info.GetValue("m_ParentZone", typeof(P0Zone));
            }
            // results are not saved; field initializers do not run on deserialization
            m_ResultsParameterLightingDomain = new P4LightingDomainResultsParameter();
            m_t_eff_Tag_Tl = new float[12];
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP4LightingDomain", m_SerVersionP4LightingDomain);
            base.GetObjectData(info, context);
            info.AddValue("m_strIDUserProfile", m_strIDUserProfile);
            info.AddValue("m_enumMode", m_enumMode);
            info.AddValue("m_enumRoomIndex", m_enumRoomIndex);
            info.AddValue("m_fA", m_fA);
            info.AddValue("m_fA_TL_design", m_fA_TL_design);
            info.AddValue("m_fE_m_design", m_fE_m_design);
            info.AddValue("m_fWF_design", m_fWF_design);
            info.AddValue("m_fC_KLR", m_fC_KLR);
            info.AddValue("m_bHasConstantLightingControlMode", m_bHasConstantLightingControlMode);
            info.AddValue("m_fa_R", m_fa_R);
            info.AddValue("m_fb_R", m_fb_R);
            info.AddValue("m_fh_R", m_fh_R);
            info.AddValue("m_fh_Ne", m_fh_Ne);
            info.AddValue("m_fh_Pe", m_fh_Pe);
            info.AddValue("m_fh_Br", m_fh_Br);
            info.AddValue("m_fh_St", m_fh_St);
            info.AddValue("m_fk_AL", m_fk_AL);
            info.AddValue("m_fk_A", m_fk_A);
            info.AddValue("m_fC_A", m_fC_A);
            info.AddValue("m_fF_t", m_fF_t);
            info.AddValue("m_fmu_L", m_fmu_L);
            info.AddValue("m_sMultiplierForTypicalRooms", m_sMultiplierForTypicalRooms);
            info.AddValue("m_SkipUpdatingReferencesWhileCloningForThisLightingDomain", m_SkipUpdatingReferencesWhileCloningForThisLightingDomain);
            info.AddValue("m_F_TL_design", m_F_TL_design);
            info.AddValue("m_strArtificialLightingID", m_strArtificialLightingID);
            info.AddValue("m_strLightingControlID", m_strLightingControlID);
            info.AddValue("m_Daylighting", m_Daylighting);
            info.AddValue("m_ConstructionElements", m_ConstructionElements);
            info.AddValue("m_alFsSubstitutesForSimple2D", m_alFsSubstitutesForSimple2D);
            info.AddValue("m_ArtificialLighting", m_ArtificialLighting);
            info.AddValue("m_LightingControl", m_LightingControl);
            info.AddValue("m_ParentZone", m_ParentZone);
        }
        #endregion
    }
}
