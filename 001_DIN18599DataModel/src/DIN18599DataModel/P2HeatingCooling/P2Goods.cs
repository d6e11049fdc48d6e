/*
 * Stores four float values (fC, mass flow, inlet and outlet temperature) and copies and serializes
 * them. CloneLeaf, Clone and CloneThis all go through the copy constructor, which copies the four
 * values one for one. The serialization pair writes a version key and the four values, and the
 * reading constructor reads the four values back without checking the version.
 */
using DIN18599DataModel.P0GeneralModel;
using System;
using System.Xml.Serialization;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P2HeatingCooling
{
	/// <summary>
	/// P2HeatingCooling - Goods Class
	/// </summary>
	[Serializable, ClassInterface(ClassInterfaceType.AutoDual), ComVisible(true)]
	public class P2Goods : P0BaseClass, ISerializable, ICloneable
	{
		#region "Class members"
		/// <summary>
		/// Written with each stream; the reading constructor sets it back to 10702 rather than
		/// taking the stored number.
		/// </summary>
		private int m_SerVersion = 10702;
		private	float	m_fC;						//	Wärmekapazität
		private	float	m_fMassflow;				//	Massestrom durch das Kühlsystem
		private	float	m_ftheta_in;				//	Eintrittstemperatur ins Kühlsystem
		private	float	m_ftheta_out;				//	Austrittstemperatur aus dem Kühlsystem
        #endregion

        #region "Clone-Aspekt"

        /// <summary>
        /// Returns an independent copy through the copy constructor, as Clone and CloneThis do.
        /// </summary>
        public override P0BaseClass CloneLeaf()
		{
			return new P2Goods(this);
		}

		~P2Goods()
		{
		}
		#region ICloneable-Mitglieder
		
		/// <summary>
		/// Since P2Goods lists ICloneable itself, calls through the interface reach this method,
		/// not the hidden base Clone.
		/// </summary>
		public new object Clone()
		{
			return this.CloneThis();
		}
		public P2Goods CloneThis()
		{
			return new P2Goods(this);
		}
		#endregion

		#endregion

		#region "Construktor"

		public P2Goods(P2Goods pExistingObject) : base(pExistingObject)
        {
			// When a null source gets past the base constructor, the four values stay at zero.
			if (pExistingObject == null)
				return;

			this.m_fC					=	pExistingObject.m_fC;
			this.m_fMassflow			=	pExistingObject.m_fMassflow;
			this.m_ftheta_in			=	pExistingObject.m_ftheta_in;
			this.m_ftheta_out			=	pExistingObject.m_ftheta_out;
        }

		public P2Goods(){}

        /// <summary>
        /// pTempIn and pTempOut go to ftheta_in and ftheta_out; all four values are stored as
        /// given, with no range check.
        /// </summary>
        public P2Goods(string pID, string pName, float pC, float pMassflow, float pTempIn, float pTempOut) : base(pID, pName) 
		{
			this.m_fC					=	pC;			
			this.m_fMassflow			=	pMassflow;	
			this.m_ftheta_in			=	pTempIn;
			this.m_ftheta_out			=	pTempOut;
		}
		#endregion
		#region "public properties"
		public float ftheta_out
		{
			get{return m_ftheta_out;} 
			set{m_ftheta_out = value;} 
		}

		public float fC
		{
			get{return m_fC;} 
			set{m_fC = value;} 
		}

		public float fMassflow
		{
			get{return m_fMassflow;} 
			set{m_fMassflow = value;} 
		}

		public float ftheta_in
		{
			get{return m_ftheta_in;} 
			set{m_ftheta_in = value;} 
		}

        #endregion

        #region "Serialize"

        protected P2Goods(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // All four keys are read without a version test, so a stream missing any of them fails
            // with a SerializationException.
            this.m_fC = info.GetSingle("m_fC");
            this.m_fMassflow = info.GetSingle("m_fMassflow");
            this.m_ftheta_in = info.GetSingle("m_ftheta_in");
            this.m_ftheta_out = info.GetSingle("m_ftheta_out");

            this.m_SerVersion = 10702;
        }

        /// <summary>
        /// Writes the version key before the base data; the four key names must match the ones the
        /// reading constructor uses.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP2Goods", this.m_SerVersion);
            base.GetObjectData(info, context);
            info.AddValue("m_fC", this.m_fC);
            info.AddValue("m_fMassflow", this.m_fMassflow);
            info.AddValue("m_ftheta_in", this.m_ftheta_in);
            info.AddValue("m_ftheta_out", this.m_ftheta_out);
        }

        #endregion

    }
}
