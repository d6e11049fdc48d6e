/*
 * Holds the settings and some derived values of a decentral hall heater on top of P58Generator,
 * and carries them through copying and versioned binary serialization. Reset clears m_ff,
 * m_fV_Abluft_spez, m_fc_p_Abluft and m_ftheta_Abluft, and leaves the type codes, room height and
 * design value alone. The serialization constructor reads the stored version first and adds the
 * fields whose threshold it reaches, then raises the version to 40017, so GetObjectData writes
 * every field on the next save.
 */
using System;
using DIN18599DataModel.P0GeneralModel;
using System.Xml.Serialization;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Summary description for P5HeatGeneratorHallHeatingDecentral - using Oil, Natural Gas or LPG.
    /// </summary>
    [Serializable]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisible(true)]
    public class P5HeatGeneratorHallHeatingDecentral : P58Generator, ISerializable, ICloneable

    {
        /// <summary>
        /// Gas-fired decentral hall heaters for enumHallDecentralType; direct gas heating is the
        /// warm air heater of P58Enums.HgHallDecentralType, the others take the next free numbers.
        /// </summary>
        public static class HallHeatingDecType
        {
            /// <summary>
            /// DirectGasHeating takes the number of the enum's WarmAir member, while the other two
            /// are fixed numbers; all three are meant for enumHallDecentralType.
            /// </summary>
            public const short DirectGasHeating = (short)DIN18599Enumerations.P58Enums.HgHallDecentralType.WarmAir;
            public const short GasCombiBoiler = 3;
            public const short DirectErdgasHeizungWaermerueckgewinnung = 4;
        }

        #region "Fields"

        /// <summary>
        /// This starts at 0, and InitDefaultParameter sets it to 0 again in the internal
        /// constructor.
        /// </summary>
        private short m_enumHallDecentralType;
        private float m_ff;
        private float m_fV_Abluft_spez;
        private float m_fc_p_Abluft;
        private float m_ftheta_Abluft;
        private short m_enumNominalHeatOutput;
        private short m_enumHallDecentralTypeDetailed;
        private float m_ff_LR;
        /// <summary>
        /// Room height starts at 0 and is only loaded from streams at version 40017 or later.
        /// </summary>
        private float m_fRoomHeight;
        /// <summary>
        /// This starts at -1, and that value stays for streams older than version 40013, which do
        /// not carry it.
        /// </summary>
        private float m_feta_h_gen_design = -1f;

        #endregion

        #region "Konstruktoren"

        /// <summary>
        /// Copy Constructor - will be called during cloning.
        /// </summary>
        /// <param name="pExistingObject"></param>
        public P5HeatGeneratorHallHeatingDecentral(P5HeatGeneratorHallHeatingDecentral pExistingObject): base((P58Generator) pExistingObject)
		{
            // loading like Copy Constructor
            if (pExistingObject == (P0BaseClass) null)
            {
                // With a null source every field here keeps its initializer value, including -1
                // for the design value.
                return;
            }
            m_enumHallDecentralType = pExistingObject.m_enumHallDecentralType;
            m_ff = pExistingObject.m_ff;
            m_fV_Abluft_spez = pExistingObject.m_fV_Abluft_spez;
            m_fc_p_Abluft = pExistingObject.m_fc_p_Abluft;
            m_ftheta_Abluft = pExistingObject.m_ftheta_Abluft;
            m_enumNominalHeatOutput = pExistingObject.m_enumNominalHeatOutput;
            m_enumHallDecentralTypeDetailed = pExistingObject.m_enumHallDecentralTypeDetailed;
            m_ff_LR = pExistingObject.m_ff_LR;
            m_feta_h_gen_design = pExistingObject.m_feta_h_gen_design;
            m_fRoomHeight = pExistingObject.m_fRoomHeight;
		}

        /// <summary>
        /// Default Constructor
        /// </summary>
        public P5HeatGeneratorHallHeatingDecentral()
        {
        }

        /// <summary>
        /// Destructor
        /// </summary>
        ~P5HeatGeneratorHallHeatingDecentral()
		{
		}

		internal P5HeatGeneratorHallHeatingDecentral(string pCode18599, string pShortID)
		{
			m_strObjectID = pCode18599;
			m_strName = pShortID;
            // Generation type 11 is set here for this class; InitDefaultParameter then sets the
            // hall type.
            enumGenerationType = 11;

			InitDefaultParameter();
		}

		private void InitDefaultParameter()
		{
			m_enumHallDecentralType = 0;
		}
        #endregion

        #region "Methoden"

        /// <summary>
        /// Resets all values before new calculation
        /// </summary>
        public new void Reset()
        {
            // Reset is declared with new, so a call through a P58Generator reference runs only the
            // base Reset and leaves these values untouched. After the base, only these four
            // fields, which every stream version holds, are zeroed; the other fields keep their
            // values.
            base.Reset();
            m_ff = 0;
            m_fV_Abluft_spez = 0;
            m_fc_p_Abluft = 0;
            m_ftheta_Abluft = 0;
        }
        #endregion

        #region "Properties"

        public short enumHallDecentralType
        {
            get { return m_enumHallDecentralType; }
            set { m_enumHallDecentralType = value; }
        }

        public float ff
        {
            get { return m_ff; }
            set { m_ff = value; }
        }

        public float fV_Abluft_spez
        {
            get { return m_fV_Abluft_spez; }
            set { m_fV_Abluft_spez = value; }
        }

        public float fc_p_Abluft
        {
            get { return m_fc_p_Abluft; }
            set { m_fc_p_Abluft = value; }
        }

        public float ftheta_Abluft
        {
            get { return m_ftheta_Abluft; }
            set { m_ftheta_Abluft = value; }
        }

        public short enumNominalHeatOutput
        {
            get { return m_enumNominalHeatOutput; }
            set { m_enumNominalHeatOutput = value; }
        }

        public short enumHallDecentralTypeDetailed
        {
            get { return m_enumHallDecentralTypeDetailed; }
            set { m_enumHallDecentralTypeDetailed = value; }
        }

        public float ff_LR
        {
            get { return m_ff_LR; }
            set { m_ff_LR = value; }
        }

        public float feta_h_gen_design
        {
            get { return m_feta_h_gen_design; }
            set { m_feta_h_gen_design = value; }
        }

        public float fRoomHeight
        {
            get { return m_fRoomHeight; }
            set { m_fRoomHeight = value; }
        }

        #endregion

        #region "Serialization"
        private int m_SerVersionP5HeatGeneratorHallHeatingDecentral = 40017;  //valid from 1.04.0.17
		protected P5HeatGeneratorHallHeatingDecentral(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
            // The version is read without a threshold, so a stream lacking this entry throws
            // SerializationException. The value read here decides each branch below.
            m_SerVersionP5HeatGeneratorHallHeatingDecentral = info.GetInt32("m_SerVersionP5HeatGeneratorHallHeatingDecentral");
            // These five entries are read at every version.
            m_enumHallDecentralType = info.GetInt16("m_enumHallDecentralType");
            m_ff = info.GetSingle("m_ff");
            m_fV_Abluft_spez = info.GetSingle("m_fV_Abluft_spez");
            m_fc_p_Abluft = info.GetSingle("m_fc_p_Abluft");
            m_ftheta_Abluft = info.GetSingle("m_ftheta_Abluft");
            // added in Version 30012 for detailed heat supply by heating in halls
            if (m_SerVersionP5HeatGeneratorHallHeatingDecentral >= 30012)
            {
                // For example, a stream saved at 30049 reaches this branch and the next, so it
                // loads the nominal heat output, the detailed type and m_ff_LR, while
                // m_feta_h_gen_design stays -1 and m_fRoomHeight stays 0.
                m_enumNominalHeatOutput = info.GetInt16("m_enumNominalHeatOutput");
            }
            // added in Verion 30049 for luminous radiation heating
            if (m_SerVersionP5HeatGeneratorHallHeatingDecentral >= 30049)
            {
                m_enumHallDecentralTypeDetailed = info.GetInt16("m_enumHallDecentralTypeDetailed");
                m_ff_LR = info.GetSingle("m_ff_LR");
            }
            if (m_SerVersionP5HeatGeneratorHallHeatingDecentral >= 40013)
            {
                m_feta_h_gen_design = info.GetSingle("m_feta_h_gen_design");
            }
            if (m_SerVersionP5HeatGeneratorHallHeatingDecentral >= 40017)
            {
                m_fRoomHeight = info.GetSingle("m_fRoomHeight");
            }
            m_SerVersionP5HeatGeneratorHallHeatingDecentral = 40017; //downward compatibility, but with version number 40017
		}
		/// <summary>
		/// This method is declared with new, but the class lists ISerializable again, so the
		/// formatter's interface call lands here. The version field holds 40017 for both new and
		/// loaded objects, so the written number always matches the full set of keys that follows.
		/// </summary>
		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP5HeatGeneratorHallHeatingDecentral", m_SerVersionP5HeatGeneratorHallHeatingDecentral);
			base.GetObjectData(info, context);
			info.AddValue("m_enumHallDecentralType", m_enumHallDecentralType);
			info.AddValue("m_ff", m_ff);
			info.AddValue("m_fV_Abluft_spez", m_fV_Abluft_spez);
			info.AddValue("m_fc_p_Abluft", m_fc_p_Abluft);
			info.AddValue("m_ftheta_Abluft", m_ftheta_Abluft);
			// added in Version 30012 for detailed supply of the room heating
			info.AddValue("m_enumNominalHeatOutput", m_enumNominalHeatOutput);
            // added in Version 30049 for higher detail level of type of hall heating
            info.AddValue("m_enumHallDecentralTypeDetailed", m_enumHallDecentralTypeDetailed);
            info.AddValue("m_ff_LR", m_ff_LR);
            // added in Version 40013
            info.AddValue("m_feta_h_gen_design", m_feta_h_gen_design);
            // added in Version 40017
            info.AddValue("m_fRoomHeight", m_fRoomHeight);
            
		}
		#endregion

        #region ICloneable Members

        /// <summary>
        /// CloneLeaf, Clone and CloneThis all create a new object through the copy constructor, so
        /// each field must be copied there to survive cloning.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatGeneratorHallHeatingDecentral(this);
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
        public P5HeatGeneratorHallHeatingDecentral CloneThis()
        {
            return new P5HeatGeneratorHallHeatingDecentral(this);
        }

        #endregion
    }
}
