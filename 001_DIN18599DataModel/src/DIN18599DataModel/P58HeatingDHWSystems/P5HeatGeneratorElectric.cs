using System;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
	/// <summary>
	/// Summary description for P5HeatGeneratorElectric.
	/// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisible(true)]
	public class P5HeatGeneratorElectric : P58Generator, ISerializable, ICloneable
	{
        /// <summary>
        /// Kinds of electric heating for enumElectricType; direct and storage heating have the
        /// numbers of P58Enums.HceElectricType, resistance heating the next free one.
        /// </summary>
        public static class ElectricType
        {
            public const short DirectElectricHeating = (short)DIN18599Enumerations.P58Enums.HceElectricType.DirectHeating;
            public const short ElectricStorageHeaters = (short)DIN18599Enumerations.P58Enums.HceElectricType.StorageHeating;
            public const short ElectricResistanceHeating = 2;
        }

        #region "Fields"

        private short m_enumElectricType;
        /// <summary>
        /// -1 marks a design efficiency that was never set; files older than 10703 keep this value.
        /// </summary>
        private float m_feta_gen_design = -1f;

        #endregion

        #region "Konstruktoren"

        /// <summary>
        /// Copy Constructor - will be called during cloning.
        /// </summary>
        /// <param name="pExistingObject"></param>
        public P5HeatGeneratorElectric(P5HeatGeneratorElectric pExistingObject): base((P58Generator) pExistingObject)
		{
            // loading like Copy Constructor
            if (pExistingObject == (P0BaseClass) null)
            {
                return;
            }

            m_enumElectricType = pExistingObject.m_enumElectricType;
            m_feta_gen_design = pExistingObject.m_feta_gen_design;
		}

        /// <summary>
        /// Default Constructor
        /// </summary>
        public P5HeatGeneratorElectric(){
		}

        /// <summary>
        /// Destructor
        /// </summary>
        ~P5HeatGeneratorElectric()
		{
		}
		
		internal P5HeatGeneratorElectric(string pCode18599, string pShortID)
		{
			m_strObjectID = pCode18599;
			m_strName = pShortID;
            // Generation type 4 marks the electric generator.
            enumGenerationType = 4;
			InitDefaultParameter();
		}

		private void InitDefaultParameter()
		{
			m_enumElectricType = 0;
        }
#endregion

        #region "Properties"

        public short enumElectricType
        {
            get { return m_enumElectricType; }
            set { m_enumElectricType = value; }
        }

        public float feta_gen_design
        {
            get { return m_feta_gen_design; }
            set { m_feta_gen_design = value; }
        }

        #endregion

        #region "Serialization"
        private int m_SerVersionP5HeatGeneratorElectric = 10703;  //valid from 1.07.03
		protected P5HeatGeneratorElectric(SerializationInfo info, StreamingContext context): base(info, context)
		{
            m_enumElectricType = info.GetInt16("m_enumElectricType");
            // The version is read after m_enumElectricType; both are looked up by name, so the
            // order only matters if one is missing, and GetInt32 throws when the key is absent.
            int iSerVersion = info.GetInt32("m_SerVersionP5HeatGeneratorElectric");
            // Version 10703 is the first to store m_feta_gen_design; earlier files keep -1.
            if (iSerVersion >= 10703)
            {
                m_feta_gen_design = info.GetSingle("m_feta_gen_design");
            }
		}

		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// The stored version is a constant 10703, so every save goes down the newest load
			// path.
			info.AddValue("m_SerVersionP5HeatGeneratorElectric", m_SerVersionP5HeatGeneratorElectric);
			base.GetObjectData(info, context);
			// Electric - Generation
			info.AddValue("m_enumElectricType", m_enumElectricType);
			
            // added in Version 10703
            info.AddValue("m_feta_gen_design", m_feta_gen_design);
		}
		#endregion

        #region ICloneable Members

        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatGeneratorElectric(this);
        }

        /// <summary>
        /// Clone method is Interface member of ICloneable and therefore implemented her explicitly
        /// </summary>
        /// <returns></returns>
        public new object Clone()
        {
            return this.CloneThis();
        }

        /// <summary>
        /// Clone method is additionaly to Clone() because ICloneable.Clone() must not have a return value of same type
        /// </summary>
        /// <returns></returns>
        public P5HeatGeneratorElectric CloneThis()
        {
            return new P5HeatGeneratorElectric(this);
        }
        #endregion
    }
}
