/*
 * Holds the settings of a decentral fuel-fired heater on top of P58Generator: a type code, six
 * coefficients and five design values. It carries them through copying and versioned binary
 * serialization. The design values start at -1, while the other floats start at 0. The
 * serialization constructor reads only the entries whose version threshold the saved number
 * reaches, so older streams leave later fields at their initializer values. GetObjectData always
 * writes the full current set under version 49904.
 */
using System;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
	/// <summary>
	/// Summary description for P5HeatGeneratorFuelDecentral.
	/// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisible(true)]
	public class P5HeatGeneratorFuelDecentral: P58Generator, ISerializable, ICloneable
	{
        /// <summary>
        /// Decentral boilers and water heaters for enumFuelDecentralType; they follow the stoves
        /// of P58Enums.HgFuelDecentralType (0 to 7) with the next free numbers.
        /// </summary>
        public static class FuelType
        {
            /// <summary>
            /// These are plain short constants, so they can be assigned to and compared with
            /// enumFuelDecentralType directly.
            /// </summary>
            public const short HeatingBoilerOilCondensing = 8;
            public const short HeatingBoilerGasCondensing = 9;
            public const short HeatingBoilerBaseLoadOption = 10;
            public const short HeatingBoilerAntifreezeOperation = 11;
            public const short InstantWaterHeater = 12;
        }

        #region "Fields"

        /// <summary>
        /// The internal constructor sets no type, so this stays 0 there. It also stays 0 when the
        /// stream entry cannot be read.
        /// </summary>
        private short m_enumFuelDecentralType;
        private float m_falpha_w_gen_indirect;
        private float m_falpha_h_gen_indirect;
        private float m_falpha_h_gen_direct;
        private float m_ff_gen_indirect;
        private float m_ff_h_gen_direct;
        private float m_fq_h_ce_direct;
        /// <summary>
        /// Each design value starts at -1. The serialization constructor only overwrites them for
        /// streams new enough to hold them.
        /// </summary>
        private float m_falpha_w_gen_indirect_design = -1f;
        private float m_falpha_h_gen_indirect_design = -1f;
        private float m_falpha_h_gen_direct_design = -1f;
        private float m_fq_h_ce_direct_design = -1f;
        private float m_feta_gen_design = -1f;

        #endregion

		#region "Konstruktoren"

        /// <summary>
        /// Copy Constructor - will be called during cloning.
        /// </summary>
        /// <param name="pExistingObject"></param>
        public P5HeatGeneratorFuelDecentral(P5HeatGeneratorFuelDecentral pExistingObject)
            : base((P58Generator) pExistingObject)
		{
            // loading like Copy Constructor
            if (pExistingObject == (P0BaseClass) null)
            {
                // A null source leaves the initializers in place, so the coefficients stay 0 and
                // the design values stay -1.
                return;
            }

            m_enumFuelDecentralType = pExistingObject.m_enumFuelDecentralType;
            m_falpha_w_gen_indirect = pExistingObject.m_falpha_w_gen_indirect;
            m_falpha_h_gen_indirect = pExistingObject.m_falpha_h_gen_indirect;
            m_falpha_h_gen_direct = pExistingObject.m_falpha_h_gen_direct;
            m_ff_gen_indirect = pExistingObject.m_ff_gen_indirect;
            m_ff_h_gen_direct = pExistingObject.m_ff_h_gen_direct;
            m_fq_h_ce_direct = pExistingObject.m_fq_h_ce_direct;

            // coefficient for design heating calculation, added in version 1.08.49902
            m_falpha_h_gen_direct_design = pExistingObject.m_falpha_h_gen_direct_design;

            // added in version 1.08.49903
            falpha_h_gen_indirect_design = pExistingObject.falpha_h_gen_indirect_design;  //in German, I accidently set it without capital letter, and I have to leave it now, to avoid additional errors
            // Both of these lines go through pass-through properties, which copy the same fields a
            // direct assignment would.
            falpha_w_gen_indirect_design = pExistingObject.falpha_w_gen_indirect_design;

            m_fq_h_ce_direct_design = pExistingObject.m_fq_h_ce_direct_design;

            // added in version 1.08.49904
            m_feta_gen_design = pExistingObject.m_feta_gen_design;
		}

        /// <summary>
        /// Default Constructor
        /// </summary>
        public P5HeatGeneratorFuelDecentral()         
		{
		}

        /// <summary>
        /// Destructor
        /// </summary>
        ~P5HeatGeneratorFuelDecentral()         
		{
		} 
		
		internal P5HeatGeneratorFuelDecentral(string pCode18599, string pShortID)
		{
			m_strObjectID = pCode18599;
			m_strName = pShortID;
            // No default-parameter step runs here, so the type code stays at its field default of
            // 0 until it is set.
            enumGenerationType = 3;
		}

        #endregion

        #region "Properties"

        public short enumFuelDecentralType
        {
            get { return m_enumFuelDecentralType; }
            set { m_enumFuelDecentralType = value; }
        }

        public float falpha_w_gen_indirect
        {
            get { return m_falpha_w_gen_indirect; }
            set { m_falpha_w_gen_indirect = value; }
        }

        public float falpha_w_gen_indirect_design
        {
            get { return m_falpha_w_gen_indirect_design; }
            set { m_falpha_w_gen_indirect_design = value; }
        }

        public float falpha_h_gen_direct
        {
            get { return m_falpha_h_gen_direct; }
            set { m_falpha_h_gen_direct = value; }
        }

        public float falpha_h_gen_direct_design
        {
            get { return m_falpha_h_gen_direct_design; }
            set { m_falpha_h_gen_direct_design = value; }
        }

        public float falpha_h_gen_indirect
        {
            get { return m_falpha_h_gen_indirect; }
            set { m_falpha_h_gen_indirect = value; }
        }

        public float falpha_h_gen_indirect_design
        {
            get { return m_falpha_h_gen_indirect_design; }
            set { m_falpha_h_gen_indirect_design = value; }
        }

        public float ff_gen_indirect
        {
            get { return m_ff_gen_indirect; }
            set { m_ff_gen_indirect = value; }
        }

        public float ff_h_gen_direct
        {
            get { return m_ff_h_gen_direct; }
            set { m_ff_h_gen_direct = value; }
        }

        public float fq_h_ce_direct
        {
            get { return m_fq_h_ce_direct; }
            set { m_fq_h_ce_direct = value; }
        }

        public float fq_h_ce_direct_design
        {
            get { return m_fq_h_ce_direct_design; }
            set { m_fq_h_ce_direct_design = value; }
        }

        public float feta_gen_design
        {
            get { return m_feta_gen_design; }
            set { m_feta_gen_design = value; }
        }

        #endregion

        #region "Serialization"
        /// <summary>
        /// GetObjectData writes this as the version, and streams saved with it reach every
        /// threshold below, so all fields are read back.
        /// </summary>
        private int m_SerVersionP5HeatGeneratorFuelDecentral = 49904;
        // - changed variable values that mean not initialized from "0" to "-1"
		protected P5HeatGeneratorFuelDecentral(SerializationInfo info, StreamingContext context) : base(info, context)
		{
            // The version is read unconditionally, so a stream without this entry throws
            // SerializationException before any field of this class is loaded.
            int iSavedVersion = info.GetInt32("m_SerVersionP5HeatGeneratorFuelDecentral");
            // Any exception while reading the type is swallowed and the type keeps 0, while the
            // later fields still load.
            try
            {
                m_enumFuelDecentralType = info.GetInt16("m_enumFuelDecentralType");
            }
            catch
            {
                // Groessenordnung der Fehler sind in diesem Fall gering, ke problem
            }

            // The thresholds are cumulative. For example, a stream saved at 49902 loads the six
            // coefficients and m_falpha_h_gen_direct_design, while both indirect design values,
            // m_fq_h_ce_direct_design and m_feta_gen_design stay -1. Below 49901 the coefficients
            // also stay 0.
            if (iSavedVersion >= 49901)
            {
                m_falpha_w_gen_indirect = info.GetSingle("m_falpha_w_gen_indirect");
                m_falpha_h_gen_indirect = info.GetSingle("m_falpha_h_gen_indirect");
                m_falpha_h_gen_direct = info.GetSingle("m_falpha_h_gen_direct");
                m_ff_gen_indirect = info.GetSingle("m_ff_gen_indirect");
                m_ff_h_gen_direct = info.GetSingle("m_ff_h_gen_direct");
                m_fq_h_ce_direct = info.GetSingle("m_fq_h_ce_direct");
            }

            if (iSavedVersion >= 49902)
            {
                // coefficient for design heating calculation
                m_falpha_h_gen_direct_design = info.GetSingle("m_falpha_h_gen_direct_design");
            }

            if (iSavedVersion >= 49903)
            {
                // These two keys have no m_ prefix and must stay equal to the names GetObjectData
                // writes for them.
                falpha_h_gen_indirect_design = info.GetSingle("falpha_h_gen_indirect_design");
                falpha_w_gen_indirect_design = info.GetSingle("falpha_w_gen_indirect_design");

                m_fq_h_ce_direct_design = info.GetSingle("m_fq_h_ce_direct_design");
            }


            if (iSavedVersion >= 49904)
            {
                // This is the newest entry: only streams saved at 49904 or later supply it, and
                // all others keep -1.
                m_feta_gen_design = info.GetSingle("m_feta_gen_design");
            }
		}
		/// <summary>
		/// This method is declared with new, and because the class lists ISerializable again, the
		/// formatter reaches it through the interface. The version goes first, then the base data,
		/// then every field with no threshold, so an old stream that was loaded is re-saved in
		/// full.
		/// </summary>
		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP5HeatGeneratorFuelDecentral", m_SerVersionP5HeatGeneratorFuelDecentral);
			base.GetObjectData(info, context);
				// Dezentrales Brennstoff-Heizgerät
			info.AddValue("m_enumFuelDecentralType", m_enumFuelDecentralType);
			// These values are written even when they were never set, so a saved object always
			// carries all six for the reader's 49901 branch.
			info.AddValue("m_falpha_w_gen_indirect", m_falpha_w_gen_indirect);
			info.AddValue("m_falpha_h_gen_indirect", m_falpha_h_gen_indirect);
			info.AddValue("m_falpha_h_gen_direct", m_falpha_h_gen_direct);
			info.AddValue("m_ff_gen_indirect", m_ff_gen_indirect);
			info.AddValue("m_ff_h_gen_direct", m_ff_h_gen_direct);
			info.AddValue("m_fq_h_ce_direct", m_fq_h_ce_direct);

            // coefficient for design heating calculation
            info.AddValue("m_falpha_h_gen_direct_design", m_falpha_h_gen_direct_design);

            info.AddValue("falpha_h_gen_indirect_design", falpha_h_gen_indirect_design); // in German, this variable name is accidently set wrong, i cannot change this now, because it si alreadz used to much -> deserialization command, check here
            info.AddValue("m_fq_h_ce_direct_design", m_fq_h_ce_direct_design);

            info.AddValue("falpha_w_gen_indirect_design", falpha_w_gen_indirect_design);

            // added in Version 1.08.4990  
            info.AddValue("m_feta_gen_design", m_feta_gen_design);
		}
        #endregion       

        #region ICloneable Members

        /// <summary>
        /// All clone paths use the copy constructor, so a field added to this class has to be
        /// copied there as well as in both serialization methods.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatGeneratorFuelDecentral(this);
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
        public P5HeatGeneratorFuelDecentral CloneThis()
        {
            return new P5HeatGeneratorFuelDecentral(this);
        }
        #endregion
    }
}
