/*
 * Extends the generator with boiler data: four enumeration codes kept as plain Int16 and a set of
 * Single and bool parameters. The copy constructor copies the base part and then every own field,
 * and the three clone methods build a new instance through it. The internal constructor sets
 * m_strObjectID, m_strName and generation type 0 and then applies InitDefaults; the public
 * parameterless one does not, leaving the boiler fields at zero. Serialization writes a version
 * key, the generator data and then each field under its own name, and deserialization reads all of
 * them back unconditionally.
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
	public class P58HeatGeneratorBoiler : P58Generator, ISerializable, ICloneable
	{
		#region Member Variables

		/// <summary>
		/// P58Enums.BoilerTypes
		/// </summary>
		private Int16 m_enumBoilerType;

		/// <summary>
		/// P18599CommonEnumerations.BoilerTypesAdditional
		/// </summary>
		private Int16 m_enumBoilerTypeAdditional;

		/// <summary>
		/// P58Enums.CondensingBurnerType
		/// </summary>
		private Int16 m_enumCondensingBurnerType;

		/// <summary>
		/// P58Enums.BiomassBurnerType
		/// </summary>
		private Int16 m_enumBiomassBurnerType;

		/// <summary>
		/// The Single and bool parameters from here on have no defaults and are only stored, copied
		/// and serialized; nothing in this class computes with them.
		/// </summary>
		private Single m_fq_B70;

		private Single m_fbeta_k_pl;

		private Single m_feta_k_pl;

		private Single m_feta_k_100;

		private bool m_bq_A_alternative;

		private Single m_fq_A;

		private Single m_fP_aux_100;

		private Single m_fP_aux_pl;

		private bool m_bElectricBoilerControl;

		private Single m_fP_aux_SB;

		// Versioning
		private Int32 m_SerVersionP58HeatGeneratorBoiler = 10702;

		#endregion //Member Variables


		#region Constructors

		public P58HeatGeneratorBoiler(P58HeatGeneratorBoiler pExistingObject)
			: base(pExistingObject)
		{
			// ensure copy constructor (all objects contained in this object will be recursively copied!
			if (pExistingObject == null) { return; }

			// Runs after the generator copy constructor has taken the base fields; the enum codes
			// are copied as raw Int16 values.
			m_enumBoilerType = pExistingObject.m_enumBoilerType;
			m_enumBoilerTypeAdditional = pExistingObject.m_enumBoilerTypeAdditional;
			m_enumCondensingBurnerType = pExistingObject.m_enumCondensingBurnerType;
			m_enumBiomassBurnerType = pExistingObject.m_enumBiomassBurnerType;
			m_fq_B70 = pExistingObject.m_fq_B70;
			m_fbeta_k_pl = pExistingObject.m_fbeta_k_pl;
			m_feta_k_pl = pExistingObject.m_feta_k_pl;
			m_feta_k_100 = pExistingObject.m_feta_k_100;
			m_bq_A_alternative = pExistingObject.m_bq_A_alternative;
			m_fq_A = pExistingObject.m_fq_A;
			m_fP_aux_100 = pExistingObject.m_fP_aux_100;
			m_fP_aux_pl = pExistingObject.m_fP_aux_pl;
			m_bElectricBoilerControl = pExistingObject.m_bElectricBoilerControl;
			m_fP_aux_SB = pExistingObject.m_fP_aux_SB;
		}


		/// <summary>
		/// Base construction sets the age to 1990, but the boiler InitDefaults is not called here,
		/// so every boiler enum code starts at 0.
		/// </summary>
		public P58HeatGeneratorBoiler()
		{
		}


		~P58HeatGeneratorBoiler()
		{
		}
		#endregion //Constructors


		#region Constructor Internal

		/// <summary>
		/// Writes m_strObjectID and m_strName, fields inherited from the base classes; the implicit
		/// base constructor has already run, so the age is 1990 before InitDefaults.
		/// </summary>
		internal P58HeatGeneratorBoiler(string pAttribute, string pDescription)
		{
			// your attribute here:
			this.m_strObjectID = pAttribute;

			// your description here:
			this.m_strName = pDescription;

			// initial values
			this.enumGenerationType = 0;

			// InitDefaults touches only the boiler enum fields, so the values set above stay as
			// they are.
			InitDefaults();
		}
		#endregion //Constructor Internal


		#region Cloning

		public override P0BaseClass CloneLeaf()
		{
			// Returns a copy made by the copy constructor, as do Clone and CloneThis.
			return new P58HeatGeneratorBoiler(this);
		}


		public object Clone()
		{
			return CloneThis();
		}


		public P58HeatGeneratorBoiler CloneThis()
		{
			return new P58HeatGeneratorBoiler(this);
		}
		#endregion //Cloning


		#region Methods

		private void InitDefaults()
		{
			// Because the boiler type is fixed just before the switch, only the case 3 branch
			// runs, giving additional type 1 and leaving both burner types at 0.
			m_enumBoilerType = 3;

			switch (m_enumBoilerType)
			{
				// P58Enums.BoilerTypes
				case 2:
				case 3: // P58Enums.BoilerTypes.BoilerCondensing  P58Enums.BoilerTypes.BoilerPellets
					m_enumBoilerTypeAdditional = 1;
					break; // P58Enums.BoilerTypesAdditional.BelowWeatherCompensationPlus

				// The other branches set the additional type and, for codes 4 and 5, one burner
				// type to 0.
				case 4: // P58Enums.BoilerTypes.ThermalStorage
					m_enumBoilerTypeAdditional = 0;     // P58Enums.BoilerTypesAdditional.Standard
					m_enumCondensingBurnerType = 0;     // P58Enums.CondensingBurnerType.Standard
					break;

				case 6: // P58Enums.BoilerTypes.HeatPump
				case 7: // P58Enums.BoilerTypes.CombinedHeatPower
					m_enumBoilerTypeAdditional = 0;     // P58Enums.BoilerTypesAdditional.Standard
					break;

				case 5: // P58Enums.BoilerTypes.CMExtractStorage
					m_enumBoilerTypeAdditional = 0;     // P58Enums.BoilerTypesAdditional.Standard
					m_enumBiomassBurnerType = 0;     // P58Enums.BiomassBurnerType.Standard
					break;
			}
		}
		#endregion //Methods


		#region Properties

		/// <summary>
		/// P58Enums.BoilerTypes
		/// </summary>
		public Int16 enumBoilerType
		{
			// The setter accepts any Int16 without checking it, and InitDefaults is not rerun, so
			// the dependent codes are not adjusted.
			get { return m_enumBoilerType; }
			set	{ m_enumBoilerType = value; }
		}

		/// <summary>
		/// P18599CommonEnumerations.BoilerTypesAdditional
		/// </summary>
		public Int16 enumBoilerTypeAdditional
		{
			// No rule ties this to enumBoilerType except the initial values set by InitDefaults.
			get { return m_enumBoilerTypeAdditional; }
			set	{ m_enumBoilerTypeAdditional = value; }
		}

		/// <summary>
		/// P58Enums.CondensingBurnerType
		/// </summary>
		public Int16 enumCondensingBurnerType
		{
			get { return m_enumCondensingBurnerType; }
			set	{ m_enumCondensingBurnerType = value; }
		}

		/// <summary>
		/// P58Enums.BiomassBurnerType
		/// </summary>
		public Int16 enumBiomassBurnerType
		{
			get { return m_enumBiomassBurnerType; }
			set	{ m_enumBiomassBurnerType = value; }
		}

		public Single fq_B70
		{
			get { return m_fq_B70; }
			set	{ m_fq_B70 = value; }
		}

		public Single fbeta_k_pl
		{
			get { return m_fbeta_k_pl; }
			set	{ m_fbeta_k_pl = value; }
		}

		public Single feta_k_pl
		{
			get { return m_feta_k_pl; }
			set	{ m_feta_k_pl = value; }
		}

		public Single feta_k_100
		{
			get { return m_feta_k_100; }
			set	{ m_feta_k_100 = value; }
		}

		public bool bq_A_alternative
		{
			get { return m_bq_A_alternative; }
			set	{ m_bq_A_alternative = value; }
		}

		public Single fq_A
		{
			get { return m_fq_A; }
			set	{ m_fq_A = value; }
		}

		public Single fP_aux_100
		{
			get { return m_fP_aux_100; }
			set	{ m_fP_aux_100 = value; }
		}

		public Single fP_aux_pl
		{
			get { return m_fP_aux_pl; }
			set	{ m_fP_aux_pl = value; }
		}

		public bool bElectricBoilerControl
		{
			get { return m_bElectricBoilerControl; }
			set	{ m_bElectricBoilerControl = value; }
		}

		public Single fP_aux_SB
		{
			get { return m_fP_aux_SB; }
			set	{ m_fP_aux_SB = value; }
		}
		#endregion //Properties


		#region ISerializable

		/// <remarks>Serialization: Because this class is derived from ISerializable it needs a special constructor</remarks>
		protected P58HeatGeneratorBoiler(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			// get more value types
			m_enumBoilerType = info.GetInt16(@"m_enumBoilerType");

			// get more value types
			m_enumBoilerTypeAdditional = info.GetInt16(@"m_enumBoilerTypeAdditional");

			// get more value types
			m_enumCondensingBurnerType = info.GetInt16(@"m_enumCondensingBurnerType");

			// get more value types
			m_enumBiomassBurnerType = info.GetInt16(@"m_enumBiomassBurnerType");

			// get more value types
			m_fq_B70 = info.GetSingle(@"m_fq_B70");

			// get more value types
			m_fbeta_k_pl = info.GetSingle(@"m_fbeta_k_pl");

			// get more value types
			m_feta_k_pl = info.GetSingle(@"m_feta_k_pl");

			// get more value types
			m_feta_k_100 = info.GetSingle(@"m_feta_k_100");

			// get more value types
			m_bq_A_alternative = info.GetBoolean(@"m_bq_A_alternative");

			// get more value types
			m_fq_A = info.GetSingle(@"m_fq_A");

			// get more value types
			m_fP_aux_100 = info.GetSingle(@"m_fP_aux_100");

			// get more value types
			m_fP_aux_pl = info.GetSingle(@"m_fP_aux_pl");

			// get more value types
			m_bElectricBoilerControl = info.GetBoolean(@"m_bElectricBoilerControl");

			// get more value types
			m_fP_aux_SB = info.GetSingle(@"m_fP_aux_SB");

			// Every key above is read unconditionally, so a stream lacking any one of them makes
			// the matching Get call throw; the stored boiler version is never read, and the field
			// is set to 10702 whatever the stream held.
			m_SerVersionP58HeatGeneratorBoiler = 10702;
		}


		/// <summary>
		/// Writes the boiler version key before calling the generator's GetObjectData, which adds
		/// its own version and base data; the key names below must match the constructor's reads,
		/// or loading fails.
		/// </summary>
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// base class data
			info.AddValue("m_SerVersionP58HeatGeneratorBoiler", m_SerVersionP58HeatGeneratorBoiler);

			base.GetObjectData(info, context);

			// Enum codes are stored as Int16 here, unlike the generator type, which is stored as
			// its enum type.
			info.AddValue("m_enumBoilerType", m_enumBoilerType);

			info.AddValue("m_enumBoilerTypeAdditional", m_enumBoilerTypeAdditional);

			info.AddValue("m_enumCondensingBurnerType", m_enumCondensingBurnerType);

			info.AddValue("m_enumBiomassBurnerType", m_enumBiomassBurnerType);

			info.AddValue("m_fq_B70", m_fq_B70);

			info.AddValue("m_fbeta_k_pl", m_fbeta_k_pl);

			info.AddValue("m_feta_k_pl", m_feta_k_pl);

			info.AddValue("m_feta_k_100", m_feta_k_100);

			info.AddValue("m_bq_A_alternative", m_bq_A_alternative);

			info.AddValue("m_fq_A", m_fq_A);

			info.AddValue("m_fP_aux_100", m_fP_aux_100);

			info.AddValue("m_fP_aux_pl", m_fP_aux_pl);

			info.AddValue("m_bElectricBoilerControl", m_bElectricBoilerControl);

			// A field added later needs a key here, a matching read in the serialization
			// constructor and a copy in the copy constructor.
			info.AddValue("m_fP_aux_SB", m_fP_aux_SB);
		}
		#endregion //ISerializable
	}
}
