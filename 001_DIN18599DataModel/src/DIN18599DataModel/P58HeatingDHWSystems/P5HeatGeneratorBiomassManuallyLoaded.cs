/*
 * Holds the settings of a manually loaded biomass generator on top of P58Generator: four
 * flag/value pairs plus a control choice. It carries them through copying and binary
 * serialization. Objects from the internal constructor get generation type 2 and control 1, while
 * the default constructor leaves control at 0. Every clone entry point goes through the copy
 * constructor, and the serialization constructor reads all nine fields without any version check.
 */
using System;
using DIN18599DataModel.P0GeneralModel;
using System.Xml.Serialization;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Summary description for P5HeatGeneratorBiomassManuallyLoaded.
    /// </summary>
    [Serializable]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisible(true)]
    public class P5HeatGeneratorBiomassManuallyLoaded : P58Generator, ISerializable, ICloneable
    {
        #region "Fields"

        /// <summary>
        /// Each flag starts true and the float after it starts 0. The copy constructor, the
        /// serialization constructor and GetObjectData each list every field, so a new field must
        /// be added to all three.
        /// </summary>
        private bool m_beta_Betrieb_Standard = true;
        private float m_feta_Betrieb;
        private bool m_beta_GZ_Standard = true;
        private float m_feta_GZ;
        private bool m_bz_HK_m_Standard = true;
        private float m_fz_HK_m;
        private bool m_btheta_h_s_max_Standard = true;
        private float m_ftheta_h_s_max;
        /// <summary>
        /// Only InitDefaultParameter sets this to 1; objects from the default constructor start at
        /// 0 until it is assigned or loaded.
        /// </summary>
        private short m_enumBiomassControl;

        #endregion

        #region "Konstruktoren"

        /// <summary>
        /// Copy Constructor - will be called during cloning.
        /// </summary>
        /// <param name="pExistingObject"></param>
        public P5HeatGeneratorBiomassManuallyLoaded(P5HeatGeneratorBiomassManuallyLoaded pExistingObject)
            : base((P58Generator) pExistingObject)
		{
            // loading like Copy Constructor
            if (pExistingObject == (P0BaseClass) null)
            {
                // With a null source every field here keeps its initializer value.
                return;
            }
            m_beta_Betrieb_Standard = pExistingObject.m_beta_Betrieb_Standard;
            m_feta_Betrieb = pExistingObject.m_feta_Betrieb;
            m_beta_GZ_Standard = pExistingObject.m_beta_GZ_Standard;
            m_feta_GZ = pExistingObject.m_feta_GZ;
            m_bz_HK_m_Standard = pExistingObject.m_bz_HK_m_Standard;
            m_fz_HK_m = pExistingObject.m_fz_HK_m;
            m_btheta_h_s_max_Standard = pExistingObject.m_btheta_h_s_max_Standard;
            m_ftheta_h_s_max = pExistingObject.m_ftheta_h_s_max;
            m_enumBiomassControl = pExistingObject.m_enumBiomassControl;
		}

        /// <summary>
        /// Default Constructor
        /// </summary>
        public P5HeatGeneratorBiomassManuallyLoaded()
        {
        }

        /// <summary>
        /// Destructor
        /// </summary>
        ~P5HeatGeneratorBiomassManuallyLoaded()
		{
		}

        internal P5HeatGeneratorBiomassManuallyLoaded(string pCode18599, string pShortID)
		{
			m_strObjectID = pCode18599;
			m_strName = pShortID;
			// This is the same generation type 2 that the component class sets;
			// InitDefaultParameter then supplies the control default.
			enumGenerationType = 2;

			InitDefaultParameter();
		}

		private void InitDefaultParameter()
		{        
			m_enumBiomassControl = 1;
        }
        #endregion

        #region "Properties"

        public bool beta_Betrieb_Standard
        {
            get { return m_beta_Betrieb_Standard; }
            set { m_beta_Betrieb_Standard = value; }
        }


        public float feta_Betrieb
        {
            get { return m_feta_Betrieb; }
            set { m_feta_Betrieb = value; }
        }


        public bool beta_GZ_Standard
        {
            get { return m_beta_GZ_Standard; }
            set { m_beta_GZ_Standard = value; }
        }


        public float feta_GZ
        {
            get { return m_feta_GZ; }
            set { m_feta_GZ = value; }
        }


        public bool bz_HK_m_Standard
        {
            get { return m_bz_HK_m_Standard; }
            set { m_bz_HK_m_Standard = value; }
        }


        public float fz_HK_m
        {
            get { return m_fz_HK_m; }
            set { m_fz_HK_m = value; }
        }


        public bool btheta_h_s_max_Standard
        {
            get { return m_btheta_h_s_max_Standard; }
            set { m_btheta_h_s_max_Standard = value; }
        }


        public float ftheta_h_s_max
        {
            get { return m_ftheta_h_s_max; }
            set { m_ftheta_h_s_max = value; }
        }

        public short enumBiomassControl
        {
            get { return m_enumBiomassControl; }
            set { m_enumBiomassControl = value; }
        }

        #endregion

        #region "Serialization"

        /// <summary>
        /// GetObjectData writes this under the key ending in BiomassManuallyLoaded; the
        /// serialization constructor does not read that key back, and it sets the field to 10702
        /// after loading.
        /// </summary>
        private int m_SerVersionP5HeatGeneratorHandManuallyLoadedBiomass = 10702;  //valid from 1.07.02

		protected P5HeatGeneratorBiomassManuallyLoaded(SerializationInfo si, StreamingContext context)
			: base(si, context)
		{
            // Every entry is read unconditionally, so a stream lacking any of these names makes
            // the Get call throw SerializationException and loading fails.
            m_beta_Betrieb_Standard = si.GetBoolean("m_beta_Betrieb_Standard");
            m_feta_Betrieb = si.GetSingle("m_feta_Betrieb");

            m_beta_GZ_Standard = si.GetBoolean("m_beta_GZ_Standard");
            m_feta_GZ = si.GetSingle("m_feta_GZ");

            m_bz_HK_m_Standard = si.GetBoolean("m_bz_HK_m_Standard");
            m_fz_HK_m = si.GetSingle("m_fz_HK_m");

            m_btheta_h_s_max_Standard = si.GetBoolean("m_btheta_h_s_max_Standard");
            m_ftheta_h_s_max = si.GetSingle("m_ftheta_h_s_max");

            // Read with GetInt16 to match the short that GetObjectData writes.
            m_enumBiomassControl = si.GetInt16("m_enumBiomassControl");


            //important, so that it is recognizable that the serizalization was reloaded sucessfully
            m_SerVersionP5HeatGeneratorHandManuallyLoadedBiomass = 10702;
		}
		/// <summary>
		/// This method is declared with new, but the class lists ISerializable again, so the
		/// formatter's interface call lands here. The version goes out before the base data, then
		/// the fields follow in the order the constructor reads them.
		/// </summary>
		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
            info.AddValue("m_SerVersionP5HeatGeneratorBiomassManuallyLoaded", m_SerVersionP5HeatGeneratorHandManuallyLoadedBiomass);
			base.GetObjectData(info, context);
            info.AddValue("m_beta_Betrieb_Standard", m_beta_Betrieb_Standard);
            info.AddValue("m_feta_Betrieb", m_feta_Betrieb);

            info.AddValue("m_beta_GZ_Standard", m_beta_GZ_Standard);
            info.AddValue("m_feta_GZ", m_feta_GZ);

            info.AddValue("m_bz_HK_m_Standard", m_bz_HK_m_Standard);
            info.AddValue("m_fz_HK_m", m_fz_HK_m);

            info.AddValue("m_btheta_h_s_max_Standard", m_btheta_h_s_max_Standard);
            info.AddValue("m_ftheta_h_s_max", m_ftheta_h_s_max);

            info.AddValue("m_enumBiomassControl", m_enumBiomassControl);
		}
		#endregion

        #region ICloneable Members
        /// <summary>
        /// CloneLeaf, Clone and CloneThis all return a new instance from the copy constructor,
        /// which copies each field of this class by value.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatGeneratorBiomassManuallyLoaded(this);
        }

        /// <summary>
        /// Clone method is Interface member of ICloneable and therefore implemented her explicitly
        /// </summary>
        /// <returns></returns>
        public new object Clone()
        {
            // Returns the object CloneThis builds, typed as object.
            return this.CloneThis();
        }

        /// <summary>
        /// Clone method is additionaly to Clone() because ICloneable.Clone() must not have a return value of same type
        /// </summary>
        /// <returns></returns>
        public P5HeatGeneratorBiomassManuallyLoaded CloneThis()
        {
            return new P5HeatGeneratorBiomassManuallyLoaded(this);
        }

        #endregion
    }
}
