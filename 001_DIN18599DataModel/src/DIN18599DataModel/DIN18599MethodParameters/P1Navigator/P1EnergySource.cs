using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599MethodParameters.P1Navigator
{	// start of namespace

	/// <summary>
	/// Used for all CHARs that are not created over the user interface (SelectionForm_CHARCreate).
	/// Represents an energy source.
	/// </summary>
	[Serializable, ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
	public class P1EnergySource : P0BaseClass, ISerializable, ICloneable
	{
		#region Constructors
		/// <summary> Creates a copy of this object.</summary>
		public override P0BaseClass CloneLeaf()
		{
			return new P1EnergySource( this );
		}

		/// <summary> ID of the energy source for the biogenic component.</summary>
		public string strIDofEnergySourceforBiogenicComponent
		{
			get
			{
				return m_strIDofEnergySourceforBiogenicComponent;
			}
			set
			{
				m_strIDofEnergySourceforBiogenicComponent = value;
			}
		}

		/// <summary> factor which can be used for the calculation of the delivered energy for District Heating or Cooling.</summary>
		public float fEGforGEGforDistrictHeatingCooling
		{
			get
			{
				return m_fEGforGEGforDistrictHeatingCooling;
			}
			set
			{
				m_fEGforGEGforDistrictHeatingCooling = value;
			}
		}

		/// <summary> QNG Code. </summary>
		public string strQNGCode_design
		{
			get
			{
				return m_strQNGCode;
			}
			set
			{
				m_strQNGCode = value;
			}
		}

		/// <summary>
		/// Serialization - data placeholder for deserialization. What values
		/// have been deserialized. 10 indicates values of 10 version deserialized
		/// </summary>
		private int m_iVersionNumber = 40105;

		/// <summary>
		/// Category, carrier type and the standard flag are guarded by the setters below; once the
		/// ID matches a built-in carrier, property writes to them are ignored.
		/// </summary>
		private CategoryEnergySource m_enumCategory = CategoryEnergySource.Undefined; // used only for CHARs
		private TypeOfEnergySource m_enumTypeOfEnergySource = TypeOfEnergySource.Undefined; // used only for CHARs
		private bool m_bIsStandardEnergySource = false; // used only for CHARs
		
		/// <summary> strIDofEnergySourceforBiogenicComponent.< </summary>
		private string m_strIDofEnergySourceforBiogenicComponent = "";
		
		/// <summary> factor wihich can be used for the calculation of the delivered energy for District Heating or Cooling.< </summary>
		private float m_fEGforGEGforDistrictHeatingCooling = 1.0f;

		/// <summary>
		/// All three factors start at 1.0, so a carrier built without factors passes final energy
		/// through unchanged, and the division by ff_HS_HI stays above the 0.01 guard.
		/// </summary>
		private float m_ff_p_total = 1.0f;
		private float m_ff_p_notRenewable = 1.0f;
		private float m_ff_HS_HI = 1.0f;
	
		private float m_fa_bio = 0.0f;
		private float m_fCO2 = 0.0f;

		private bool m_bPrimaryEnergyFactorMustBeCalculatedIndividually = false;
		private bool m_bCO2FactorMustBeCalculatedIndividually = false;

		/// <summary> QNG Code. </summary>
		private string m_strQNGCode = "";
	
		/// <summary>
		/// Constructor used for all CHARs that are not created over the user interface.
		/// </summary>
		public P1EnergySource() : base()
		{
			// The parameterless constructor does not set an ID of its own, so this check can only
			// mark the object as standard if the base constructor has already set one.
			CheckIfStandardEnergySource();
		}

		/// <summary>
		/// Constructor used only for CHARs. To create a new OBJECT of this type.
		/// Typically used by a DialogForm.
		/// </summary>
		public P1EnergySource
			(string pID,			//! <E> 0 - Unique identification of this BUIL object. </E>
			string pName,			//! <E> 1 - Name of this BUIL object </E>
			CategoryEnergySource pCategory,
			TypeOfEnergySource pTypeOfEnergySource, 
			float pf_p_total, 
			float pf_p_notRenewable, 
			float pf_HS_HI)
		{
			// The ID is assigned before the name. Assigning it runs the standard check, and if the
			// check sets the flag the strName setter drops the name. So a built-in ID keeps
			// whatever name the base class gave it.
			strObjectID = pID;
			strName = pName;
			m_enumCategory = pCategory;
			m_enumTypeOfEnergySource = pTypeOfEnergySource;
			m_ff_p_total = pf_p_total;
			m_ff_p_notRenewable = pf_p_notRenewable;
			m_ff_HS_HI = pf_HS_HI;
			// This check runs again so the flag matches the final ID. The fields above were
			// written directly, so the guard did not stop them.
			CheckIfStandardEnergySource();
		}

			/// <summary>
			/// Constructor used only for CHARs. To create a new OBJECT of this type.
			/// Typically used by a DialogForm.
			/// </summary>
			public P1EnergySource
			(string pID,			//! <E> 0 - Unique identification of this BUIL object. </E>
			string pName,			//! <E> 1 - Name of this BUIL object </E>
			CategoryEnergySource pCategory,
			TypeOfEnergySource pTypeOfEnergySource, 
			float pf_p_total, 
			float pf_p_notRenewable, 
			float pf_HS_HI,
			float pa_bio
			  )
		{
			strObjectID = pID;
			strName = pName;
			m_enumCategory = pCategory;
			m_enumTypeOfEnergySource = pTypeOfEnergySource;
			m_ff_p_total = pf_p_total;
			m_ff_p_notRenewable = pf_p_notRenewable;
			m_ff_HS_HI = pf_HS_HI;
			CheckIfStandardEnergySource();
			// a_bio is written after the standard check, but its setter has no guard, so the order
			// has no effect here.
			m_fa_bio = pa_bio;
		}

		/// <summary> method from Solretec.EnergyDesigner</summary>
		public object Clone()
		{ // only because of compatibility with ESA - see ICloneable
			return new P1EnergySource( this );
		}

		/// <summary> method from Solretec.EnergyDesigner</summary>
		public P1EnergySource CloneThis()
		{ // see SOLRETECHashedTable, only copies existing variables
			return new P1EnergySource( this );
		}

		/// <summary> copy constructor</summary>
		public P1EnergySource(P1EnergySource pExist)
			:base(pExist)
		{ 
			// to copie all serialized members
			m_enumCategory = pExist.m_enumCategory;
			// The fields are copied directly rather than through the setters, so a copy of a
			// standard carrier keeps every factor.
			m_ff_p_total = pExist.m_ff_p_total;
			m_ff_p_notRenewable = pExist.m_ff_p_notRenewable;
			m_ff_HS_HI = pExist.m_ff_HS_HI;
			m_fa_bio = pExist.m_fa_bio;
			m_fCO2 = pExist.m_fCO2;
			m_enumTypeOfEnergySource = pExist.m_enumTypeOfEnergySource;
			m_bPrimaryEnergyFactorMustBeCalculatedIndividually = pExist.m_bPrimaryEnergyFactorMustBeCalculatedIndividually;
			m_bCO2FactorMustBeCalculatedIndividually = pExist.m_bCO2FactorMustBeCalculatedIndividually;
			// These two go through their properties, which have no guard, so the effect matches a
			// direct copy.
			strIDofEnergySourceforBiogenicComponent = pExist.strIDofEnergySourceforBiogenicComponent;
			fEGforGEGforDistrictHeatingCooling = pExist.fEGforGEGforDistrictHeatingCooling;

			// The flag is copied instead of re-evaluated. The copy counts as standard exactly when
			// the source did, even if the ID set by the base copy would give another result.
			m_bIsStandardEnergySource = pExist.m_bIsStandardEnergySource;
			m_strQNGCode = pExist.m_strQNGCode;
		}

		/// <summary>
		/// The sSerInfo contains the serialized data.
		/// </summary>
		protected P1EnergySource(SerializationInfo sSerInfo, StreamingContext sSerStreamIn) : 
			base(sSerInfo, sSerStreamIn, 0)
		{
			// Older files lack later members, so each field is read only from the version that
			// first wrote it. Missing ones keep their initializer defaults.
			int version = sSerInfo.GetInt32("m_SerVersionP1EnergySource");

			m_ff_p_total         = sSerInfo.GetSingle("m_ff_p_total");
			m_ff_p_notRenewable  = sSerInfo.GetSingle("m_ff_p_notRenewable");
			m_ff_HS_HI   = sSerInfo.GetSingle("m_ff_HS_HI");
			if (version >= 30043) // version << initial serialized files
			{
				m_fa_bio  = sSerInfo.GetSingle("m_fa_bio");
			}

			if (version >= 40099) // version << initial serialized files
			{
				m_fCO2  = sSerInfo.GetSingle("m_fCO2");
			}

			if (version < 40100)
			{ // m_enumCategory is stored as wrong type on disk
		
				// Files before 40100 stored the category as Int16 and had no carrier type. The
				// type is derived here: Environmental and Renewable become Produced, and every
				// other category becomes In.
				m_enumCategory      = (CategoryEnergySource)sSerInfo.GetInt16("m_enumCategory");

				#pragma warning disable 162
				switch (m_enumCategory)
				{
					case CategoryEnergySource.Environmental: m_enumTypeOfEnergySource = TypeOfEnergySource.Produced; break;
					case CategoryEnergySource.Renewable: m_enumTypeOfEnergySource = TypeOfEnergySource.Produced; break;
					default: m_enumTypeOfEnergySource = TypeOfEnergySource.In; break;
				}
				#pragma warning restore 0162
			}
			else
			{
				m_enumCategory      = (CategoryEnergySource)sSerInfo.GetValue("m_enumCategory", typeof( CategoryEnergySource ));
				m_enumTypeOfEnergySource = (TypeOfEnergySource)sSerInfo.GetValue("m_enumTypeOfEnergySource", typeof( TypeOfEnergySource ));	
			}

			
			if (version >= 40101)
			{
				m_bPrimaryEnergyFactorMustBeCalculatedIndividually    = sSerInfo.GetBoolean("m_bPrimaryEnergyFactorMustBeCalculatedIndividually");
				m_bCO2FactorMustBeCalculatedIndividually    = sSerInfo.GetBoolean("m_bCO2FactorMustBeCalculatedIndividually");				
			}
			if ( version >= 40102 )
			{
				m_strIDofEnergySourceforBiogenicComponent    = sSerInfo.GetString("strIDofEnergySourceforBiogenicComponent");	
			}
			// The comparison is strict (> 40103), so this member is read only from version 40104
			// onward.
			if ( version > 40103 )
			{
				m_fEGforGEGforDistrictHeatingCooling    = sSerInfo.GetSingle("fEGforGEGforDistrictHeatingCooling");	
			}
			// This is also strict, so only files of version 40105, the current write version,
			// carry the QNG code.
			if ( version > 40104 )
			{
				m_strQNGCode    = sSerInfo.GetString("strQNGCode_design");	
			}

			// The flag is never read from disk. It is always recomputed from the deserialized ID.
			CheckIfStandardEnergySource();
		}
		#endregion Constructors

		#region Serialization
		// There is no need to write a diff. save method, because this class is Version invariant. A member always has to be stored
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{		
			// When a member is added, raise m_iVersionNumber and add a matching version check in
			// the deserializing constructor. Otherwise old files will throw on the missing key.
			info.AddValue("m_SerVersionP1EnergySource", m_iVersionNumber);
	
			// base class should always be serialized
			base.GetObjectData(info,context);

			// our serialization
			info.AddValue("m_enumCategory",					m_enumCategory);
			info.AddValue("m_ff_p_total",					m_ff_p_total);
			info.AddValue("m_ff_p_notRenewable",			m_ff_p_notRenewable);
			info.AddValue("m_ff_HS_HI",						m_ff_HS_HI);
			info.AddValue("m_fa_bio",						m_fa_bio);
			info.AddValue("m_fCO2",							m_fCO2);

			info.AddValue("m_enumTypeOfEnergySource", m_enumTypeOfEnergySource);

			info.AddValue("m_bPrimaryEnergyFactorMustBeCalculatedIndividually", m_bPrimaryEnergyFactorMustBeCalculatedIndividually);
			info.AddValue("m_bCO2FactorMustBeCalculatedIndividually", m_bCO2FactorMustBeCalculatedIndividually);

			info.AddValue("strIDofEnergySourceforBiogenicComponent", m_strIDofEnergySourceforBiogenicComponent);

			info.AddValue("fEGforGEGforDistrictHeatingCooling", m_fEGforGEGforDistrictHeatingCooling);

			info.AddValue("strQNGCode_design",						m_strQNGCode);

		}
		#endregion Serialization


		#region Selection
		/// <summary>Identification of object</summary>
		public string strObjectID 
		{
			get
			{
				return m_strObjectID;
			}
			set
			{ 
				m_strObjectID = value;
				// Every ID change re-evaluates the flag. Giving an ID to a standard carrier locks
				// the guarded setters, and renaming it away from one unlocks them.
				CheckIfStandardEnergySource();
			}
		}
		/// <summary> Name of this object </summary>
		public string strName 
		{
			get
			{
				return m_strName;
			}
			set
			{ 
				if (m_bIsStandardEnergySource != true)
				{
					m_strName = value;
				}
			}
		}


		/// <summary> enumCategory. Category from 0 (undefined) to 4 (Biomass)< </summary>
		public short enumCategory 
		{
			get
			{
				return (short) m_enumCategory;
			}
			set
			{ 
				if (m_bIsStandardEnergySource != true)
				{
					m_enumCategory = (CategoryEnergySource) value;
				}
			}
		}

		/// <summary> enumCategory. Category from 0 (undefined) to 4 (Biomass)<</summary>
		public CategoryEnergySource enCategory 
		{
			get
			{
				return m_enumCategory;
			}
			set
			{ 
				if (m_bIsStandardEnergySource != true)
				{
					m_enumCategory = value;
				}
			}
		}

		/// <summary>
		/// Zeigt an, ob die Energieträger in das Gerät hineingesteckt wird (In, )
		/// bzw. aus dem Gerät herauskommt.
		/// </summary>
		public TypeOfEnergySource enTypeOfEnergySource 
		{
			get
			{
				return m_enumTypeOfEnergySource;
			}
			set
			{ 
				if (m_bIsStandardEnergySource != true)
				{
					m_enumTypeOfEnergySource = value; 
				}
			}
		}

		// weights
		/// <summary> primary energy conversion coefficient </summary>
		public float ff_p_total 
		{
			get
			{
				return m_ff_p_total;
			}
			set
			{ 
				if (m_bIsStandardEnergySource != true)
				{ 
					m_ff_p_total = value;
				}
			}
		}

		/// <summary> primary energy factor of non renewable primary energy </summary>
		
		public float ff_p_notRenewable 
		{
			get
			{
				return m_ff_p_notRenewable;
			}
			set
			{ 	if (m_bIsStandardEnergySource != true)
				{
					m_ff_p_notRenewable =  value; 
				}
			}
		}

		/// <summary> Rename to ff_p_notRenewable. </summary>
		
		public float ff_p 
		{
			get
			{
				return m_ff_p_notRenewable;
			}
			// The setter discards its value on purpose, so writes through this alias never reach
			// the factor.
			set
			{ 	// only for compatibility 
			}
		}


		/// <summary> conversion coefficient from final energy to primary energy</summary>
		public float ff_HS_HI 
		{
			get
			{
				return m_ff_HS_HI;
			}
			set
			{ 
				if (m_bIsStandardEnergySource != true)
				{
					m_ff_HS_HI = value;
				}
			}
		}

		public bool bIsStandardEnergySource
		{
			get
			{ return m_bIsStandardEnergySource; }
			// The empty setter keeps the property writable for COM and serialization callers. The
			// flag still comes only from CheckIfStandardEnergySource.
			set {}
		}

		/// <summary> if ID belongs to standard energy source -> Ignore all changes!</summary>
		public void CheckIfStandardEnergySource()
		{
			// The flag is reset first, so an ID that no longer matches clears it. A null ID
			// matches no case and leaves the flag false.
			m_bIsStandardEnergySource = false;
			switch (m_strObjectID)
			{
				case "id_FuelOil":
				case "id_Biomass":
				case "id_NaturalGas":
				case "id_Electrical":
				case "id_LiquidGas":
				case "id_BrownCoal":
				case "id_MineralCoal":
				case "id_Wood":
				case "id_CoGen_Fossil":
				case "id_Biomass_EEWG":
				case "id_CoGen_Renewable":
				case "id_Biomass_Gaseous":
				case "id_HeatPlant_Fossil":
				case "id_HeatPlant_Renewable":
				case "id_RenewableElectrical":
				case "id_Environmental":
				case "id_Biomass_Liquid":
				case "id_Electrical_EnEV09":
				{
					m_bIsStandardEnergySource = true;
					break;
				}
			}
		}

		/// <summary> fraction of bio gas.</summary>
		public float fa_bio 
		{
			get
			{
				return m_fa_bio;
			}
			set
			{ 
				m_fa_bio = value;
			}
		}


		/// <summary> CO2 emmission factors. The factors are given in the unit [g/kWh_PE],
		/// but the value here is of the unit [kg/kWh_PE]. The difference is 0.001.</summary>
		public float fCO2 
		{
			get
			{
				return m_fCO2;
			}
			set
			{ 
				m_fCO2 = value;
			}
		}

		// conversion factor from electrical energy over ff_HS_HI to ff_p_notRenewable / ff_p_Total / CO2
		public float GetConversionFactorFromFinalEnergyToPrimaryOnlyRenewable()
		{
			// Factors of 0.01 or below are treated as unusable divisors, and the raw factor is
			// returned instead. Example: p = 1.1 and HS/HI = 1.11 gives about 0.991.
			if( ff_HS_HI > 0.01f )
			{
				return ff_p_notRenewable / ff_HS_HI;
			}
			else
			{
				return ff_p_notRenewable;
			}
		}
		/// <summary> conversion factor from electrical energy over ff_HS_HI to CO2. CO2 equivalence [kgCO2/kWh].</summary>		
		public float GetConversionFactorFromFinalEnergyToCO2()
		{
			// The CO2 emmission factors are given in the unit [g/kWh_PE],
			// but the value here is of the unit [kg/kWh_PE]. The difference is 0.001.
			if( ff_HS_HI > 0.01f )
			{
				// Only this branch applies the 0.001 scaling. The fallback returns fCO2 unscaled.
				// Example: 240 / 1.0 * 0.001 = 0.24.
				return fCO2 / ff_HS_HI * 0.001f;
			}
			else
			{
				return fCO2;
			}
		}
		/// <summary> conversion factor from upper to lower calorific value over ff_HS_HI.</summary>
		public float GetConversionFactorFromFinalEnergyUpperToLowerCalorificValue()
		{
			if( ff_HS_HI > 0.01f )
			{
				// Example: HS/HI = 1.11 gives about 0.901. A factor of 0.01 or less yields 1.0
				// rather than a huge ratio.
				return 1 / ff_HS_HI;
			}
			else
			{
				return 1.0f;
			}
		}



		/// <summary> If this is set to yes, then the primary energy factor is recalculated.
		/// Onlz, if the object is not at the same time a 
		/// standard energy source.</summary>
		public bool bPrimaryEnergyFactorMustBeCalculatedIndividually 
		{
			get
			{
				return m_bPrimaryEnergyFactorMustBeCalculatedIndividually;
			}
			set
			{ 
				m_bPrimaryEnergyFactorMustBeCalculatedIndividually = value;
			}
		}

		/// <summary> If this is set to yes, then the CO2 factor is recalculated.
		/// Onlz, if the object is not at the same time a 
		/// standard energy source.</summary>
		public bool bCO2FactorMustBeCalculatedIndividually 
		{
			get
			{
				return m_bCO2FactorMustBeCalculatedIndividually;
			}
			set
			{ 
				m_bCO2FactorMustBeCalculatedIndividually = value;
			}
		}

		/// <summary> Reads common Database values into the instance variables
		/// of this instance.</summary>
		public void UpdateValuesFromDataBase(P1EnergySource pDatabaseObject)
		{
			// These writes bypass the standard guard, so standard carriers are refreshed too. CO2
			// is kept only when it is flagged for individual calculation. The primary energy
			// factors are likewise kept when flagged for individual calculation.
			m_enumCategory = pDatabaseObject.m_enumCategory;
			if (m_bPrimaryEnergyFactorMustBeCalculatedIndividually == false)
			{
				m_ff_p_total = pDatabaseObject.m_ff_p_total;
				m_ff_p_notRenewable = pDatabaseObject.m_ff_p_notRenewable;
			}
			m_ff_HS_HI = pDatabaseObject.m_ff_HS_HI;
			if (m_bCO2FactorMustBeCalculatedIndividually == false)
			{
				m_fCO2 = pDatabaseObject.m_fCO2;
			}
			m_enumTypeOfEnergySource = pDatabaseObject.m_enumTypeOfEnergySource;
		}
		#endregion Selection
	
	}	// end of class P1EnergySource

}	// end of namespace
