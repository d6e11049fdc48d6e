/*
 * Holds a generator's generation type, fQdot_N and age value on top of P0ComponentHVAC. A new
 * instance gets age 1990. The three clone methods each build a new object through the copy
 * constructor, which copies these fields after the base data. Serialization writes a version
 * number before the base data, and reading uses it to choose the key holding the generation type.
 */
#region Using Directives

using DIN18599DataModel.P0GeneralModel;

using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

#endregion

namespace DIN18599DataModel.P58HeatingDHWSystems
{
	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P58Generator : P0ComponentHVAC, ISerializable, ICloneable
	{
		#region Member Variables

		/// <summary>
		/// Both enumGenerationType (as Int16) and enGenerationType read and write this one field.
		/// </summary>
		protected DIN18599Enumerations.P58Enums.HgHeatGenerationType m_enumGenerationType = DIN18599Enumerations.P58Enums.HgHeatGenerationType.NotDefined;

		protected Single m_fQdot_N;

		/// <summary>
		/// The initializer gives the current year, but the parameterless constructor overwrites it
		/// with 1990, so only the copy constructor given null keeps the year.
		/// </summary>
		protected Int16 m_sGeneratorAge = (Int16)DateTime.Now.Year;

		// Versioning
		private Int32 m_SerVersionP58Generator = 40099; // to enumGenerationType

		#endregion //Member Variables


		#region Constructors

		/// <summary>
		/// Runs the base copy first; given null it returns early and the fields keep their
		/// initializer values.
		/// </summary>
		public P58Generator(P58Generator pExistingObject)
			: base(pExistingObject)
		{
			// ensure copy constructor (all objects contained in this object will be recursively copied!
			if (pExistingObject == null) { return; }

			m_enumGenerationType = pExistingObject.m_enumGenerationType;
			m_fQdot_N = pExistingObject.m_fQdot_N;
			m_sGeneratorAge = pExistingObject.m_sGeneratorAge;
		}


		public P58Generator()
		{
			InitDefaults();
		}


		~P58Generator()
		{
		}
		#endregion //Constructors


		#region Cloning

		public override P0BaseClass CloneLeaf()
		{
			// Copies through the copy constructor; Clone and CloneThis do the same.
			return new P58Generator(this);
		}


		public object Clone()
		{
			return CloneThis();
		}


		public P58Generator CloneThis()
		{
			return new P58Generator(this);
		}
		#endregion //Cloning


		#region Methods

		public bool CanBeDeleted()
		{
			// Refuses deletion while the base class's iReferenceCount is above zero.
			if (iReferenceCount > 0)
				return false;
			return true;
		}


		private void InitDefaults()
		{
			this.m_sGeneratorAge = 1990;
		}


		public void Reset()
		{
		}
		#endregion //Methods

		#region Properties

		public Int16 enumGenerationType
		{
			get { return (Int16)m_enumGenerationType; }
			// Casts without a range check, so any Int16 is stored even if it names no enum member.
			set { m_enumGenerationType = (DIN18599Enumerations.P58Enums.HgHeatGenerationType)value; }
		}


		public DIN18599Enumerations.P58Enums.HgHeatGenerationType enGenerationType
		{
			get { return m_enumGenerationType; }
			set	{ m_enumGenerationType = value; }
		}


		public Single fQdot_N
		{
			get { return m_fQdot_N; }
			set	{ m_fQdot_N = value; }
		}


		public Int16 sGeneratorAge
		{
			get { return m_sGeneratorAge; }
			set	{ m_sGeneratorAge = value; }
		}
		#endregion //Properties



		#region ISerializable

		/// <remarks>Serialization: Because this class is derived from ISerializable it needs a special constructor</remarks>
		protected P58Generator(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			// In case of added variables: set default values which will be valid in case of old-style deserialization
			m_SerVersionP58Generator = 40099;
			m_enumGenerationType = DIN18599Enumerations.P58Enums.HgHeatGenerationType.NotDefined;
			DateTime lNow = DateTime.Now;
			m_sGeneratorAge = (Int16)lNow.Year;

			int lSerialVersion = info.GetInt32 ("m_SerVersionP58Generator");

			m_fQdot_N = info.GetSingle ("m_fQdot_N");
			m_sGeneratorAge = info.GetInt16 ("m_sGeneratorAge");

			// Streams with a version below 40099 hold the type as an Int16 under m_enumType; for
			// example version 40000 takes this branch, while 40099 reads the enum under
			// m_enumGenerationType.
			if (lSerialVersion < 40099)
				m_enumGenerationType = (DIN18599Enumerations.P58Enums.HgHeatGenerationType)info.GetInt16("m_enumType");
			else
				m_enumGenerationType = (DIN18599Enumerations.P58Enums.HgHeatGenerationType)info.GetValue ("m_enumGenerationType", typeof (DIN18599Enumerations.P58Enums.HgHeatGenerationType));
		}


		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// base class data
			info.AddValue("m_SerVersionP58Generator", m_SerVersionP58Generator);

			// The version key is added before the base data and the own fields after it; the keys
			// must match those the serialization constructor reads.
			base.GetObjectData(info, context);

			info.AddValue("m_enumGenerationType", m_enumGenerationType);

			info.AddValue("m_fQdot_N", m_fQdot_N);
			info.AddValue("m_sGeneratorAge", m_sGeneratorAge);
		}
		#endregion //ISerializable
	}
}
