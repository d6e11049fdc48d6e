/*
 * Adds compression-chiller data to the cold generator component: air-cooling flags, an air type
 * code, a district-cooling flag, EER_B, a design SEER, and a motor power value with a design
 * counterpart. The constructors, clone methods and serialization methods wrap the base versions
 * and then handle these fields. Reading is gated by this class's own version number, so older data
 * loads with initial values for the newer keys.
 */
using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;
using System.Xml.Schema;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.Serialization; 

namespace DIN18599DataModel.P7Cooling
{
    #region Class P7ColdGeneratorComponentCompressionChiller

    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [Serializable()] 
    public class P7ColdGeneratorComponentCompressionChiller : P7ColdGeneratorComponent, ISerializable, System.ICloneable
    {

        #region Interface IClonable
        /// <summary>
        /// Overrides the base hook so that cloning through P0BaseClass yields a compression chiller
        /// with these fields.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P7ColdGeneratorComponentCompressionChiller(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public P7ColdGeneratorComponentCompressionChiller CloneThis()
        {
            return new P7ColdGeneratorComponentCompressionChiller(this);
        }
        #endregion

        #region Serialization / Deserialization ------------------------------------------------

		/// <summary>
		/// Current layout version. The thresholds 40045 and 49901 in the reading constructor mark
		/// when EER_B with SEER_design, and then the motor power pair, were added.
		/// </summary>
		private int iserializationVersion = 49901;
        
        protected P7ColdGeneratorComponentCompressionChiller(SerializationInfo info, StreamingContext context) : 
            base(info, context)
        {

            // Unlike the base class, this key is read directly without a presence check, so data
            // lacking it raises SerializationException.
            int iSerializationVersion = (int)info.GetInt32("m_SerVersionP7ColdGeneratorComponentCompressionChiller");


            // These four keys are read without a version check, so data of every version must
            // contain them.
            this.m_bAirCooledCompressionChillerInExhaustAir = (Boolean)info.GetBoolean("m_bAirCooledCompressionChillerInExhaustAir");
            this.m_bAirCooledCompressionChillerIsSplitUnit = (Boolean)info.GetBoolean("m_bAirCooledCompressionChillerIsSplitUnit");
            this.m_enumAirCooledCompressionChillerAirType = (Int16)info.GetInt16("m_enumAirCooledCompressionChillerAirType");
            this.m_bIsDistrictCooling = (Boolean)info.GetBoolean("m_bIsDistrictCooling");

            // Example: data written at 40045 loads fEER_B and fSEER_design but leaves fP_rd_mot at
            // 0 and fP_rd_mot_design at -1, because 40045 is below 49901.
            if (iSerializationVersion >= 40045)
            {
                this.m_fEER_B = (float)info.GetSingle("m_fEER_B");
                this.m_fSEER_design = (float)info.GetSingle("m_fSEER_design");
            }

            if (iSerializationVersion >= 49901)
            {
                this.m_fP_rd_mot_design = (float)info.GetSingle("m_fP_rd_mot_design");
                this.m_fP_rd_mot = (float)info.GetSingle("m_fP_rd_mot");
            }

        }


        /// <summary>
        /// Hides the base method and is reached through the ISerializable listed again on the
        /// class. Every key is written without version checks, so newly written data passes both
        /// gates when read back.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP7ColdGeneratorComponentCompressionChiller", iserializationVersion);
            base.GetObjectData(info, context);


            info.AddValue("m_bAirCooledCompressionChillerInExhaustAir", m_bAirCooledCompressionChillerInExhaustAir);
            info.AddValue("m_bAirCooledCompressionChillerIsSplitUnit", m_bAirCooledCompressionChillerIsSplitUnit);
            info.AddValue("m_enumAirCooledCompressionChillerAirType", m_enumAirCooledCompressionChillerAirType);
            info.AddValue("m_bIsDistrictCooling", m_bIsDistrictCooling);
            info.AddValue("m_fEER_B", this.m_fEER_B);
            info.AddValue("m_fSEER_design", this.m_fSEER_design);
            info.AddValue("m_fP_rd_mot_design", this.m_fP_rd_mot_design);
            info.AddValue("m_fP_rd_mot", this.m_fP_rd_mot);
        }
        #endregion


        #region Constructors/Destructors ---------------------------------------

        // B according to DIN EN
        protected float m_fEER_B;

        /// <summary>
        /// The design values start at -1, while fEER_B and fP_rd_mot start at 0; data older than
        /// the matching version keeps these values.
        /// </summary>
        private float m_fSEER_design = -1;

        private float m_fP_rd_mot_design = -1;

        private float m_fP_rd_mot;

        /// <summary>
        /// The base copy runs first. These fields are all plain values, so assigning them is enough
        /// for an independent copy.
        /// </summary>
        public P7ColdGeneratorComponentCompressionChiller(P7ColdGeneratorComponentCompressionChiller pExistingObject):
            base(pExistingObject)
        {
            if (pExistingObject == null || pExistingObject == null)
            { return; }

            this.m_bAirCooledCompressionChillerInExhaustAir = pExistingObject.m_bAirCooledCompressionChillerInExhaustAir;
            this.m_bAirCooledCompressionChillerIsSplitUnit = pExistingObject.m_bAirCooledCompressionChillerIsSplitUnit;
            this.m_enumAirCooledCompressionChillerAirType = pExistingObject.m_enumAirCooledCompressionChillerAirType;
            this.m_bIsDistrictCooling = pExistingObject.m_bIsDistrictCooling; 
            

            this.m_fEER_B = pExistingObject.m_fEER_B;
            this.m_fSEER_design = pExistingObject.m_fSEER_design;
            this.m_fP_rd_mot_design = pExistingObject.m_fP_rd_mot_design;
            this.m_fP_rd_mot = pExistingObject.m_fP_rd_mot;
        }


        public P7ColdGeneratorComponentCompressionChiller() { }

        ~P7ColdGeneratorComponentCompressionChiller()
        {
        }


        /// <summary>
        /// The base constructor has already bound the building and called SetDefaults, so
        /// SetBuilding assigns the same building a second time.
        /// </summary>
        internal P7ColdGeneratorComponentCompressionChiller(string pstrGUID, string pstrName, DIN18599Building refBuilding):
            base(pstrGUID, pstrName, refBuilding)
        {
            SetBuilding(refBuilding);
        }
        #endregion

        #region Additional public properties -----------------------------------

        /// <summary>
        /// The air-cooling options start as false and the air type code as 0; these four keys are
        /// present in all stored versions.
        /// </summary>
        private Boolean m_bAirCooledCompressionChillerIsSplitUnit = false;

        private Boolean m_bAirCooledCompressionChillerInExhaustAir = false;

        private Int16 m_enumAirCooledCompressionChillerAirType;

        // District cooling is not calculated but only cooling costs are added
        private Boolean m_bIsDistrictCooling = false;


        public Boolean bAirCooledCompressionChillerIsSplitUnit
        {
            get
            {
                return this.m_bAirCooledCompressionChillerIsSplitUnit;
            }
            set
            {
                this.m_bAirCooledCompressionChillerIsSplitUnit = value;
            }
        }
        

        public Boolean bAirCooledCompressionChillerInExhaustAir
        {
            get
            {
                return this.m_bAirCooledCompressionChillerInExhaustAir;
            }
            set
            {
                this.m_bAirCooledCompressionChillerInExhaustAir = value;
            }
        }

        public Int16 enumAirCooledCompressionChillerAirType
        {
            get
            {
                return this.m_enumAirCooledCompressionChillerAirType;
            }
            set
            {
                this.m_enumAirCooledCompressionChillerAirType = value;
            }
        }

        public Boolean bIsDistrictCooling
        {
            get
            {
                return this.m_bIsDistrictCooling;
            }
            set
            {
                this.m_bIsDistrictCooling = value;
            }
        }


        // EER_B accoring to EN 14511
        public float fEER_B
        {
            get
            {
                return this.m_fEER_B;
            }
            set
            {
                this.m_fEER_B = value;
            }
        }

        public float fSEER_design
        {
            get
            {
                return this.m_fSEER_design;
            }
            set
            {
                this.m_fSEER_design = value;
            }
        }

        public float fP_rd_mot
        {
            get
            {
                return this.m_fP_rd_mot;
            }
            set
            {
                this.m_fP_rd_mot = value;
            }
        }

        public float fP_rd_mot_design
        {
            get
            {
                return this.m_fP_rd_mot_design;
            }
            set
            {
                this.m_fP_rd_mot_design = value;
            }
        }
        #endregion

        #region Public properties ----------------------------------------------

        #endregion
    }
    #endregion
}
