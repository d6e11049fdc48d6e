/*
 * Adds absorption-chiller data to the cold generator component: a refrigerant medium code,
 * fp_el_C_therm with a design counterpart, and a monthly Q_C_f_therm_aux series. The copy and
 * reading constructors call the base first and then handle these four fields. GetObjectData writes
 * this class's version key, then the base data, then its own keys.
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
    #region Class P7ColdGeneratorComponentAbsorptionChiller

    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [Serializable()] 
    public class P7ColdGeneratorComponentAbsorptionChiller : P7ColdGeneratorComponent, ISerializable, System.ICloneable
    {

        #region Interface IClonable
        /// <summary>
        /// Overrides the base hook so that cloning through P0BaseClass yields an absorption chiller
        /// that carries these fields as well.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P7ColdGeneratorComponentAbsorptionChiller(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public P7ColdGeneratorComponentAbsorptionChiller CloneThis()
        {
            return new P7ColdGeneratorComponentAbsorptionChiller(this);
        }
        #endregion

        #region Serialization / Deserialization ------------------------------------------------

		/// <summary>
		/// Version marker for this class's keys, kept separately from the base class's version.
		/// </summary>
		private int iserializationVersion = 30068;

        protected P7ColdGeneratorComponentAbsorptionChiller(SerializationInfo info, StreamingContext context) : 
            base(info, context)
        {

            // GetInt32 throws SerializationException when this key is missing, and the value read
            // is not consulted. The four fields below are read unconditionally, so stored data
            // must carry all of them.
            int iSerializationVersion = (int)info.GetInt32("m_SerVersionP7ColdGeneratorComponentAbsorptionChiller");


            this.m_enumRefrigerantMedium = (Int16)info.GetInt16("m_enumRefrigerantMedium");
            this.m_fp_el_C_therm = (float)info.GetSingle("m_fp_el_C_therm");
            this.m_fp_el_C_therm_design = (float)info.GetSingle("m_fp_el_C_therm_design");
            this.m_Q_C_f_therm_aux = (P0MonthlyValue)info.GetValue("m_Q_C_f_therm_aux", typeof(P0MonthlyValue));


        }


        /// <summary>
        /// Hides the base method. Because ISerializable is listed again, the formatter lands here,
        /// and the base data is written between this class's version key and its own fields.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP7ColdGeneratorComponentAbsorptionChiller", iserializationVersion);
            base.GetObjectData(info, context);


            info.AddValue("m_enumRefrigerantMedium", m_enumRefrigerantMedium);
            info.AddValue("m_fp_el_C_therm", m_fp_el_C_therm);
            info.AddValue("m_fp_el_C_therm_design", m_fp_el_C_therm_design);
            info.AddValue("m_Q_C_f_therm_aux", m_Q_C_f_therm_aux);

        }
        #endregion


        #region Constructors/Destructors ---------------------------------------

        private float m_fp_el_C_therm;

        /// <summary>
        /// The design value starts at -1, while fp_el_C_therm starts at 0.
        /// </summary>
        private float m_fp_el_C_therm_design = -1;

        /// <summary>
        /// Starts as an empty series, so a copy whose source series is null still holds one.
        /// </summary>
        private P0MonthlyValue m_Q_C_f_therm_aux = new P0MonthlyValue();
        
        /// <summary>
        /// The base copy runs first, including its handling of a null source. The series is then
        /// duplicated rather than shared.
        /// </summary>
        public P7ColdGeneratorComponentAbsorptionChiller(P7ColdGeneratorComponentAbsorptionChiller pExistingObject) :
            base(pExistingObject)
        {
            if (pExistingObject == null || pExistingObject == null)
            { return; }

            this.m_enumRefrigerantMedium = pExistingObject.m_enumRefrigerantMedium;
            this.m_fp_el_C_therm = pExistingObject.m_fp_el_C_therm;
            this.m_fp_el_C_therm_design = pExistingObject.m_fp_el_C_therm_design;
            if (pExistingObject.m_Q_C_f_therm_aux != null)
            { this.m_Q_C_f_therm_aux = new P0MonthlyValue(pExistingObject.m_Q_C_f_therm_aux); }

        }


        public P7ColdGeneratorComponentAbsorptionChiller() { }

        ~P7ColdGeneratorComponentAbsorptionChiller()
        {
        }


        /// <summary>
        /// The base constructor has already bound the building and called SetDefaults, so
        /// SetBuilding assigns the same building a second time.
        /// </summary>
        internal P7ColdGeneratorComponentAbsorptionChiller(string pstrGUID, string pstrName, DIN18599Building refBuilding)
            : base(pstrGUID, pstrName, refBuilding)
        {
            SetBuilding(refBuilding);
        }


        #endregion

        #region Additional public properties --------------------------------------
        // Refrigerant medium in the chiller
        private Int16 m_enumRefrigerantMedium;

        public Int16 enumRefrigerantMedium
        {
            get
            {
                return this.m_enumRefrigerantMedium;
            }
            set
            {
                this.m_enumRefrigerantMedium = value;
            }
        }


        public float fp_el_C_therm
        {
            get
            {
                return this.m_fp_el_C_therm;
            }
            set
            {
                this.m_fp_el_C_therm = value;
            }
        }

        public float fp_el_C_therm_design
        {
            get
            {
                return this.m_fp_el_C_therm_design;
            }
            set
            {
                this.m_fp_el_C_therm_design = value;
            }
        }

        public P0MonthlyValue Q_C_f_therm_aux
        {
            get
            {
                return this.m_Q_C_f_therm_aux;
            }
            set
            {
                this.m_Q_C_f_therm_aux = value;
            }
        }

        #endregion

        #region Public properties ----------------------------------------------

        #endregion
    }
    #endregion
}
