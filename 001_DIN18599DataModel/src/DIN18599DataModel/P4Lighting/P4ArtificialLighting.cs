using System;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Soap;
using System.Runtime.InteropServices;
using System.Linq;


namespace DIN18599DataModel.P4Lighting
{
    /// <summary>
    /// Lighting input record for one zone: lamp, lighting type, mode and efficacy factors. It is
    /// copied field by field and serialized under its own version key so older files still load.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P4ArtificialLighting : P0BaseClass, ISerializable, System.ICloneable
    {
		// serialization version description
		// 20000: new

		// the arttificial lighting mode: definded by enumArtificialLightingMode
        protected short m_enumArtificialLightingMode;

        // the lamp type: defined by enumLamp (lamps are defined in P4Lamp()
        protected short m_enumLamp;
		// the lighting type is defined by enumLigthingType
        protected short m_enumLigthingType;

		/// number of references to this object
		protected int m_iReferenceCount;
        ///efficacy factor of the artificial lighting regarding the illuminance level
        protected float m_fk_L = -1.0f;

		// efficacy factor of the artificial lighting regarding the lamps operating times 
		protected float m_feta_S = -1.0f;

		// efficacy factor of the artificial lighting regarding the artificial lighting control
		protected float m_feta_LB = -1.0f;

		/// <summary>
		/// Like the other float factors here, -1 is the "not set" marker, so a real value is never
		/// negative.
		/// </summary>
		protected float m_fp_external = -1.0f;


		/// new starting with DIN 18599-2011-12 according to the daylight and artificial lighting control system there
		/// is the possibility to relate the electricity consumption read from the lamps to the amount of light actually emitted
		/// An intensively dimmed artificial lighting might show an electricty consumption which is not much smaller
		/// than the consumption in case all lamps are switched on without any dimming. The parameter
		/// fp_Ist considers these effects
		/// not considered for a period of operation "reduced usage"
		protected float m_fp_Ist = -1.0f;

		/// the lamp reading ballast type can be choiced by the user, if a dimmable system is available. It results from
		/// not influencing the luminous intensity of the lamps by reading their power consumption but a system which
		/// corrects the correlation of the lamps power consumption and the luminous flux emitted
		protected short m_enumLampReadingBallastType;
		/// the two factors fk_BG and fk_BG_design correspond to the changes in the part load behavior
		/// (BG: Betriebsgerät, in seldomly use: E: Ergänzungsgerät). It is depended from the type of the ballast
		/// M8 equals M8 = ohne EVG/EVG
		/// M9 equlas MES (LDW) 
		/// M10 equlas MES (LED)
		/// the parameter refers to the measured efficacy of the lamps at their rated power during their operation
		/// the factor links the behavior of lamps while operating at the applied part load to the behavior at their
		/// rated power as a rate < 1 if it is as in M8
		/// and = 1 it is as calculated with the equation as proposed in DIN 18599-10-2020-05 for the in
		/// Germany state-of-the-art dimmable LED-Lamps
		protected float m_fk_BG = -1.0f;

		/// this is a second parameter which makes it possible to consider the energy demand for the
		/// ballasts of dimmable LED-lamps if they are not operated by dimmable ballasts of the kind M8,
		/// but read their power consumption
		/// this factor can only be used if the ballasts type M10 is selected
		/// if zero fk_BG is used for the calculation
		/// if 1 no deviation from fk_BG is applied
		/// if lower than one a rate as stated in DIN 18599-10: 2020-05, table 47 is derived from the input
		/// value and the percentage of the rated power for operating is stated in MS-Excel (DIN18599-4).
		/// if bigger than one the resulst are based on f = this value which is assumed to describe
		/// dimmable ballasts adequaltly
		protected float m_fk_BG_design = -1.0f;



        /// <summary>
        /// Every clone path builds a new object through the copy constructor, so a field added
        /// later must also be copied there or clones will silently lose it.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P4ArtificialLighting(this);
        }

        #region ICloneable Members

        public new object Clone()
        {
            return new P4ArtificialLighting(this);
        }

        public P4ArtificialLighting CloneThis()
        {
            return new P4ArtificialLighting(this);
        }

		#endregion

		// serialization version description
		//
        // 20000: new
		protected int m_SerVersion = 20000;


		/// <summary>
		/// copy constructor
		/// </summary>
        /// <param name="pExistingObject"></param>
		public P4ArtificialLighting( P4ArtificialLighting pExistingObject )
            : base( pExistingObject as P0BaseClass )
		{
			// A null source leaves the base-initialized defaults in place instead of throwing, so
			// cloning from null gives a blank object.
			if (pExistingObject==null) 
			{
				return;
			}

			// The reference count is copied as well, so a clone starts with the same count as its
			// source rather than zero.
			m_iReferenceCount = pExistingObject.m_iReferenceCount ;
            m_enumArtificialLightingMode = pExistingObject.m_enumArtificialLightingMode;
            m_enumLamp = pExistingObject.m_enumLamp ;
			m_enumLigthingType = pExistingObject.m_enumLigthingType ;
            m_fk_L = pExistingObject.m_fk_L ;
			m_feta_S = pExistingObject.m_feta_S ;
			m_feta_LB = pExistingObject.m_feta_LB ;
			m_fp_external = pExistingObject.m_fp_external ;
			m_fp_Ist = pExistingObject.m_fp_Ist ;
			m_enumLampReadingBallastType = pExistingObject.m_enumLampReadingBallastType ;
			m_fk_BG = pExistingObject.m_fk_BG ;
			m_fk_BG_design = pExistingObject.m_fk_BG_design ;
		}

		/// <summary>
		/// The parameterless constructor keeps the field initializers, so every float factor starts
		/// at -1 and every enum at 0.
		/// </summary>
		public P4ArtificialLighting () : base(  )
		{
		}

		public P4ArtificialLighting( string pID, string pName ) : base(  )
		{
			m_strObjectID = pID;
			m_strName		= pName		 ;
		}

		/// <summary>
		/// The constructor leaves fp_Ist, the ballast type, fk_BG and fk_BG_design at their
		/// defaults of -1 and 0.
		/// </summary>
		public P4ArtificialLighting(
			string pID ,
			string pName ,
			short pArtificialLightingMode, 
			float pp_external ,
			short pLamptype, 
			short pLightingType, 
			float peta_LB ,
			float peta_S, 
			float fk_L) : base( )
		{
			m_strObjectID = pID;
			m_strName		= pName		 ;
			m_enumArtificialLightingMode = pArtificialLightingMode;
			m_fp_external	 = pp_external;
			m_enumLamp = pLamptype;
			m_enumLigthingType = pLightingType;
			m_feta_LB = peta_LB;
            m_feta_S = peta_S;
            m_fk_L = fk_L;
		}


		/// <summary>
		/// the number of objects (members, boundaries, etc. ) referring to this one.
		/// To create the right list in the MainTreeView it is necessary to count
		/// each members reference to a specific object.
		/// </summary>
		/// <value><c>short </c> the number of references</value>
		public short  iReferenceCount{ get { return (short)m_iReferenceCount; } set { m_iReferenceCount = value; } }

		/// the artificial lighting mode
		public short  enumArtificialLightingMode{ get { return  m_enumArtificialLightingMode; } set { m_enumArtificialLightingMode = value; } }

		/// the lighting type
		public short  enumLigthingType{ get { return  m_enumLigthingType; } set { m_enumLigthingType = value; } }
		/// the lamp type
		public short  enumLamp{ get { return  m_enumLamp; } set { m_enumLamp = value; } }
		
		/// efficacy factor of the artificial lighting regarding the illuminance level
		public float fk_L{ get { return  m_fk_L; } set { m_fk_L = value; } }
		/// efficacy factor of the artificial lighting regarding the lamps operating times 
		public float feta_S{ get { return  m_feta_S; } set { m_feta_S = value; } }
		/// efficacy factor of the artificial lighting regarding the artificial lighting control
		public float feta_LB{ get { return  m_feta_LB; } set { m_feta_LB = value; } }
		/// external electrified power density of the lighting in W/m²
		public float fp_external{ get { return  m_fp_external; } set { m_fp_external = value; } }

		/// a parameter factoring the measured operating characteristics of a dimming control system
		/// regarding the electricity consumption read from the lamps to the amount of light actually emitted
		public float fp_Ist { get { return m_fp_Ist; } set { m_fp_Ist = value; } }
		/// declaration of the ballast type used for calculating the correlation between lamp power and 
		/// luminous intensity considering the way of dimming
		public short enumLampReadingBallastType { get { return m_enumLampReadingBallastType; } set { m_enumLampReadingBallastType = value; } }
		/// a factor to modify the correlation in case of fluorescent lamps and their
		/// ballasts type M8
		public float fk_BG { get { return m_fk_BG; } set { m_fk_BG = value; } }
		/// a factor bridging the gab between M8 and M10 (LED) type ballasts
		/// the input value is transformed into a correction factor for the correlation of 
		/// artificial lighting power and lumunous intensity at the working plane
		public float fk_BG_design { get { return m_fk_BG_design; } set { m_fk_BG_design = value; } }

        /// <summary>
        /// deserialization constructor
        /// </summary>
        protected P4ArtificialLighting(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // Files written before the version key existed carry no entry for it, so they are
            // treated as version 0.
            m_SerVersion = 0;

            //~ katalog-version wird eingelesen, (ist ggf. noch nicht vorhanden)

            SerializationInfoEnumerator enumerator = info.GetEnumerator();
            // SerializationInfo has no test for whether a key exists, and a missing key throws, so
            // the entries are scanned for the version name first.
            while (enumerator.MoveNext())
            {
                if (enumerator.Current.Name.Equals("m_SerVersionP4ArtificialLighting"))
                {
                    m_SerVersion = info.GetInt32("m_SerVersionP4ArtificialLighting");
                    break;
                }
            }

            // These fields are read unconditionally, so every supported file version must contain
            // them.
            m_iReferenceCount = info.GetInt32("m_iReferenceCount");
            m_enumArtificialLightingMode = info.GetInt16("m_enumArtificialLightingMode");
            m_enumLigthingType = info.GetInt16("m_enumLigthingType");
            m_enumLamp = info.GetInt16("m_enumLamp");
            m_fk_L = info.GetSingle("m_fk_L");
            m_feta_S = info.GetSingle("m_feta_S");
            m_feta_LB = info.GetSingle("m_feta_LB");
            m_fp_external = info.GetSingle("m_fp_external");

            // Files older than 20000 lack the four newer entries; the factors fall back to the -1
            // "not set" value and the ballast type stays at 0.
            if (m_SerVersion < 20000)
            {
                this.m_fp_Ist = -1.0f;
                this.m_fk_BG = -1.0f;
                this.m_fk_BG_design = -1.0f;
            }
            else
            {
                this.m_fp_Ist = info.GetSingle("m_fp_Ist");
                this.m_enumLampReadingBallastType = info.GetInt16("m_enumLampReadingBallastType");
                this.m_fk_BG = info.GetSingle("m_fk_BG");
                this.m_fk_BG_design = info.GetSingle("m_fk_BG_design");
            }

            // up to date
            m_SerVersion = 20000;

        }

		/// <summary>
		/// serialize object
		/// </summary>
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// The version key must stay unique to this class because it shares one
			// SerializationInfo with the base class's entries.
			info.AddValue("m_SerVersionP4ArtificialLighting", m_SerVersion);
			base.GetObjectData (info, context);
			
			// save all members variable in the temporary serialization context
			info.AddValue("m_iReferenceCount", m_iReferenceCount);
			info.AddValue("m_enumArtificialLightingMode", m_enumArtificialLightingMode);
			info.AddValue("m_enumLigthingType", m_enumLigthingType);
			info.AddValue("m_enumLamp", m_enumLamp);
			info.AddValue("m_fk_L", m_fk_L);
			info.AddValue("m_feta_S", m_feta_S);
			info.AddValue("m_feta_LB", m_feta_LB);
			info.AddValue("m_fp_external", m_fp_external);
			// The newer fields are always written, which matches the >= 20000 branch of the
			// reader.
			info.AddValue("m_fp_Ist", this.m_fp_Ist);
			info.AddValue("m_enumLampReadingBallastType", this.m_enumLampReadingBallastType);
			info.AddValue("m_fk_BG", this.m_fk_BG);
			info.AddValue("m_fk_BG_design", this.m_fk_BG_design);
		}
	}
}
