/*
 * Holds one building of the energy model. It owns ID-keyed tables of zones, HVAC units and
 * circuits, and of their emission, generator, pump, pipe and storage components. It also owns
 * catalogs of constructions, windows, lighting and shading, plus the user profiles, DHW demands
 * and energy sources that zones refer to by ID. Most tables follow one pattern: a New* factory
 * creates and inserts (many return an entry already stored under the ID), Get* lookups return null
 * on a missing or wrong-typed entry, and Delete* methods are guarded by CanBeDeleted or a
 * reference count. The copy constructor copies every table, then RecreateBuildingLevelReferences
 * points back-pointers and ID references at the new building. Persistence uses ISerializable with
 * a format version written first; results are not persisted and errors go through
 * AdditionalInterfaces.theEvents, which must be set first.
 */
using System;
using System.Xml.Serialization;
using System.Collections;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using System.Reflection;

using static DIN18599DataModel.DIN18599Enumerations.P0Enums;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// Summary description for Building.
	/// </summary>
	[Serializable]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class DIN18599Building : P0BaseClass, ISerializable
	{
		/// <summary>
		/// Format version that GetObjectData writes first; the reading constructor compares it
		/// against thresholds such as 10703 or 49901. A file written by this code carries 49906.
		/// Raise it whenever GetObjectData gains a key, and guard the matching read with a check on
		/// the new value, because files with lower numbers do not contain that key.
		/// </summary>
		private int m_SerVersionDIN18599Building = 49906;
		/// <summary>
		/// false: dieses DIN18599-Gebäude wird für Berechnungen genutzt, true: dieses DIN18599-Gebäude ist "nur" ein Referenzgebäude, welches folglich nur für die GEG-Berechnungen genutzt wird
		/// </summary>
		private bool m_bIsReferenceBuilding = false;
		/// <summary>
		/// Version text of the running assembly in the form Major_Minor_Build. Every constructor
		/// sets it except the copy constructor, which takes the source's value, and the public
		/// setter ignores assignments.
		/// </summary>
		private string m_strCurrentVersion = "";
		/// <summary>
		/// Zones keyed by zone ID. The public setter discards assignments, so the table object is
		/// replaced only by the reading and copy constructors, but its contents can still be
		/// changed through the returned object.
		/// </summary>
		private SOLRETECHashtable m_Zones = new SOLRETECHashtable();
		/// <summary>
		/// Matrix of relations between zones. It is null from the initializer until a constructor
		/// creates one bound to this building, and RecreateBuildingLevelReferences reads it without
		/// a null check.
		/// </summary>
		private DIN18599DataModel.P2HeatingCooling.P2ZoneInterrelationMatrix m_ZoneInterrelation = null;
		/// <summary>
		/// Generation unit tables, one per system kind, keyed by unit ID. Each is filled by its
		/// New* factory, read by the typed Get* lookups, and merged with the other four by GetUnit
		/// and GetUnitSafe.
		/// </summary>
		private SOLRETECHashtable m_UnitHeating = new SOLRETECHashtable();
		private SOLRETECHashtable m_UnitCooling = new SOLRETECHashtable();
		private SOLRETECHashtable m_UnitAC      = new SOLRETECHashtable();
		private SOLRETECHashtable m_UnitDHW     = new SOLRETECHashtable();
		private SOLRETECHashtable m_UnitRV      = new SOLRETECHashtable();
		/// <summary>
		/// A single renewable generation unit rather than a table; its setter refuses assignments
		/// in the same way as the unit tables' setters.
		/// </summary>
		private DIN18599DataModel.P9Renewable.P9RenewableGenerationUnit m_UnitRenewable = new DIN18599DataModel.P9Renewable.P9RenewableGenerationUnit();
		private SOLRETECHashtable m_CircuitHeatWater = new SOLRETECHashtable();
		private SOLRETECHashtable m_CircuitHeatWaterAC = new SOLRETECHashtable();
		private SOLRETECHashtable m_CircuitHeatWaterChiller = new SOLRETECHashtable();
		private SOLRETECHashtable m_CircuitHeatWaterRV = new SOLRETECHashtable();
		private SOLRETECHashtable m_CircuitColdWater = new SOLRETECHashtable();
		private SOLRETECHashtable m_CircuitColdWaterAC = new SOLRETECHashtable();
		private SOLRETECHashtable m_CircuitAir   = new SOLRETECHashtable();
		private SOLRETECHashtable m_CircuitDHW   = new SOLRETECHashtable();
		private SOLRETECHashtable m_CircuitHeatAirRV = new SOLRETECHashtable();
		private SOLRETECHashtable m_CircuitCoolingRV = new SOLRETECHashtable();
		/// <summary>
		/// Climatic zone ID stored with the building. It is written by GetObjectData, read from
		/// files at version 30046 or later, and taken over by the copy constructor.
		/// </summary>
		private string m_strClimaticZoneID = "";
		/// <summary>
		/// Links between generation units and circuits, each carrying a contribution factor.
		/// GenerateZoneHVACConfig reads it to pair a zone's emissions with the units that feed
		/// their circuit.
		/// </summary>
		private P0UnitCircuitInterrelationMatrix m_UnitCircuitInterrelation = null;
		/// <summary>
		/// Climate data object in use. It is set directly or through SetStandardClimaticZone, which
		/// takes it from the method parameters.
		/// </summary>
		private DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ClimaticZone m_ClimaticZone = null;
		/// <summary>
		/// Catalogs shared by zones. Construction elements, fenestration systems and lighting
		/// domains hold IDs of entries here, and RecreateBuildingLevelReferences resolves those IDs
		/// to objects. The DeleteAllUnused* methods remove entries whose iReferenceCount is below
		/// one.
		/// </summary>
		private SOLRETECHashtable m_Constructions = new SOLRETECHashtable();
		private SOLRETECHashtable m_Windows = new SOLRETECHashtable();
		private SOLRETECHashtable m_ArtificialLightings = new SOLRETECHashtable();
		private SOLRETECHashtable m_ShadingSystems = new SOLRETECHashtable();
		private SOLRETECHashtable m_LightingControls = new SOLRETECHashtable();
		/// <summary>
		/// Building-level geometry, copied through its own copy constructor and persisted with the
		/// building.
		/// </summary>
		private P0Geometry m_BuildingGeometry = new P0Geometry();
		/// <summary>
		/// Component tables keyed by object ID: emissions, pumps, pipes, storages and generators
		/// created by the factories further down. Heating, DHW and ventilation heat-air emissions
		/// share m_P58Emissions, while cooling and ventilation cooling emissions share
		/// m_P7Emissions. The typed getters therefore return null for an entry of another type.
		/// </summary>
		private SOLRETECHashtable m_P58Emissions = new SOLRETECHashtable();
		private SOLRETECHashtable m_P7Emissions = new SOLRETECHashtable();
		private SOLRETECHashtable m_P58CircuitPumps = new SOLRETECHashtable();
		private SOLRETECHashtable m_P7CircuitPumps = new SOLRETECHashtable();
		private SOLRETECHashtable m_P58CircuitPipes = new SOLRETECHashtable();
		private SOLRETECHashtable m_P58Storages = new SOLRETECHashtable();
		private SOLRETECHashtable m_P58Generators = new SOLRETECHashtable();
		private SOLRETECHashtable m_P7Generators = new SOLRETECHashtable();
		/// <summary>
		/// Calculation results. The class implements ISerializable, so only what GetObjectData
		/// writes is persisted. These fields are not written, keep their initializer objects after
		/// loading, and are replaced by ResetBuildingResultObjects.
		/// </summary>
		[NonSerialized] private DIN18599DataModel.P1Navigator.P1NetEnergy m_NetEnergy = new DIN18599DataModel.P1Navigator.P1NetEnergy();
		[NonSerialized] private DIN18599DataModel.P1Navigator.P1FinalEnergyBuilding m_FinalEnergyHi = new DIN18599DataModel.P1Navigator.P1FinalEnergyBuilding();
		[NonSerialized] private DIN18599DataModel.P1Navigator.P1FinalEnergyBuilding m_FinalEnergyHs = new DIN18599DataModel.P1Navigator.P1FinalEnergyBuilding();
		[NonSerialized] private DIN18599DataModel.P1Navigator.P1PrimaryEnergyBuilding m_PrimaryEnergyNonRenewable = new DIN18599DataModel.P1Navigator.P1PrimaryEnergyBuilding();
		[NonSerialized] private DIN18599DataModel.P1Navigator.P1PrimaryEnergyBuilding m_PrimaryEnergyTotal = new DIN18599DataModel.P1Navigator.P1PrimaryEnergyBuilding();
		[NonSerialized] private DIN18599DataModel.P1Navigator.P1EnergyBalanceSystemBoundary m_FinalEnergyBalanceAtSystemBoundary = new DIN18599DataModel.P1Navigator.P1EnergyBalanceSystemBoundary();
		[NonSerialized] private DIN18599DataModel.P1Navigator.P1EnergyBalanceSystemBoundary m_PrimaryEnergyBalanceAtSystemBoundary = new DIN18599DataModel.P1Navigator.P1EnergyBalanceSystemBoundary();
		[NonSerialized] private DIN18599DataModel.P1Navigator.P1EnergyBalanceSystemBoundary m_Co2BalanceAtSystemBoundary = new DIN18599DataModel.P1Navigator.P1EnergyBalanceSystemBoundary();
		/// <summary>
		/// Energy sources used by the building, keyed by ID. IsUsedEnergySourceAvailable and
		/// GetEnergySource add a clone from the method parameters the first time an ID is asked
		/// for.
		/// </summary>
		private SOLRETECHashtable m_EnergySources = new SOLRETECHashtable();
		/// <summary>
		/// User profiles keyed by ID. Zone boundary conditions and partial uses hold the ID and are
		/// bound to the object in RecreateBuildingLevelReferences.
		/// </summary>
		private SOLRETECHashtable m_UserProfiles = new SOLRETECHashtable();
		/// <summary>
		/// Approximate DHW demand parameters keyed by ID. Zone DHW demands are bound to them by ID
		/// in RecreateBuildingLevelReferences.
		/// </summary>
		private SOLRETECHashtable m_ApproxDHWDemand = new SOLRETECHashtable();
		/// <summary>
		/// Electrical energy source ID kept at building level. Files below version 30000 get the
		/// id_Electrical default. OnDeserialized copies this value into BuildingParameters when
		/// BuildingParameters holds an empty ID.
		/// </summary>
		private string m_strEnergySourceIDForElectricalEnergy = new DIN18599DataModel.DIN18599Enumerations.P10EnergySrcIDs().id_Electrical;


		/// <summary>
		/// Primary energy factor type stored as a short. OnDeserialized casts it to
		/// P1Enums.TypeOfPrimaryEnergyFactor for BuildingParameters in the same case as the
		/// electrical source ID.
		/// </summary>
		private short m_enumTypeOfPrimaryEnergyFactor = 0;
		/// <summary>
		/// Ground properties, copied through their own copy constructor and persisted with the
		/// building.
		/// </summary>
		private DIN13370GroundProperties m_DIN13370Ground = new DIN13370GroundProperties();
		/// <summary>
		/// Regulation result object. ResetBuildingResultObjects sets this one and the EnEV09,
		/// EnEV13, GEG20, GModG and LCA results to null, so readers must handle null after a reset.
		/// </summary>
		[NonSerialized] private DIN18599DataModel.EnEV.ResultsEnEVBuilding m_ResultsEnEV07 = new DIN18599DataModel.EnEV.ResultsEnEVBuilding();
		/// <summary>
		/// Regulation-related input. Files below version 10703 do not contain it and get a new
		/// default object.
		/// </summary>
		private DIN18599DataModel.EnEV.EnEVRelatedInput m_InputEnEV = new DIN18599DataModel.EnEV.EnEVRelatedInput();
		/// <summary>
		/// Area and volume figures. ResetBuildingResultObjects recreates them, and GetObjectData
		/// does not write them.
		/// </summary>
		[NonSerialized] private P0BuildingAreaAndVolume m_BuildingAreaAndVolume = new P0BuildingAreaAndVolume();

		[NonSerialized] private DIN18599DataModel.EnEV.ResultsEnEV09Building m_ResultsEnEV09 = new DIN18599DataModel.EnEV.ResultsEnEV09Building();
		[NonSerialized] private DIN18599DataModel.EnEV.ResultsEnEV09Building m_ResultsEnEV13 = new DIN18599DataModel.EnEV.ResultsEnEV09Building();
		[NonSerialized] private DIN18599DataModel.EnEV.ResultsGEG20Building m_ResultsGEG20 = new DIN18599DataModel.EnEV.ResultsGEG20Building();
		[NonSerialized] private DIN18599DataModel.LCA.ResultsLCABuilding m_EnergyResultsLCA = new DIN18599DataModel.LCA.ResultsLCABuilding();

		/// <summary>
		/// Building-level result parameters; PrimaryEnergy reads its factor type first.
		/// GetObjectData does not write this field, and ResetBuildingResultObjects replaces it with
		/// a new object.
		/// </summary>
		private DIN18599DataModel.P0GeneralModel.Results.DIN18599BuildingResultsParameter m_ResultsParameterBuilding = new DIN18599DataModel.P0GeneralModel.Results.DIN18599BuildingResultsParameter();
		/// <summary>
		/// Created by the initializer but set to null by ResetBuildingResultObjects, which the
		/// parameterless and interface constructors call. GetObjectData does not write it, so a
		/// loaded building keeps the initializer object.
		/// </summary>
		private DIN18599DataModel.GModG.ResultsGModGBuilding m_ResultsGModG = new DIN18599DataModel.GModG.ResultsGModGBuilding();


		/// <summary>
		/// Simplified-geometry settings owned by the building. The non-copy constructors bind a new
		/// one to this building, and files from version 40051 on supply a stored one. Older files
		/// leave it null, since it has no initializer. RecreateBuildingLevelReferences checks for
		/// null before re-parenting it.
		/// </summary>
		private DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry.P0SimplifiedGeometryAssigningFromBuildingSettings m_SimplifiedGeometryAssigningFromBuilding;

		/// <summary>
		/// Host services: the event sink used for warnings and errors, and the method parameters
		/// that supply standard profiles, climatic zones, energy sources and DHW demands.
		/// GetObjectData does not write it, and the parameterless, copy and reading constructors
		/// leave it null. Members that report errors read theAddInterfaces.theEvents without
		/// checking theAddInterfaces, so it must be assigned first.
		/// </summary>
		private BeldeRen.AdditionalInterfaces theAddInterfaces;


		/// <summary>
		/// Public field holding additional envelope elements for LCA. The two constructors that
		/// take interfaces create it. Files at version 49906 or later supply it, older files get a
		/// new object, and the parameterless constructor leaves it null.
		/// </summary>
		public DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry.P0SimplifiedGeometryAssigningFromBuildingSettings AdditionalBuildingEnvelopeElementsForLCA =null;

		/// <summary>
		/// General settings. Files below version 49903 keep this initializer object.
		/// </summary>
		private P0Settings m_Settings = new P0Settings();
		/// <summary>
		/// LCA input. Files below version 49904 keep this initializer object.
		/// </summary>
		private DIN18599DataModel.LCA.AdditionalInputLCA m_theAdditionalInputLCA = new DIN18599DataModel.LCA.AdditionalInputLCA();	


		/// <summary>
		/// Goes through the copy constructor, so the result has its own tables and references
		/// rebound to itself.
		/// </summary>
		public override P0BaseClass CloneLeaf()
		{
			return new DIN18599Building(this);
		}

		/// <summary>
		/// PrimaryEnergy falls back to BuildingParameters only when this is null;
		/// ResetBuildingResultObjects gives it a fresh object.
		/// </summary>
		public DIN18599DataModel.P0GeneralModel.Results.DIN18599BuildingResultsParameter ResultsParameterBuilding
		{
			get { return m_ResultsParameterBuilding; }
			set { m_ResultsParameterBuilding = value; }
		}

		public P0Settings Settings
		{
			get { return m_Settings; }
			set { m_Settings = value; }
		}
		public DIN18599DataModel.LCA.AdditionalInputLCA theAdditionalInputLCA
		{
			get { return m_theAdditionalInputLCA; }
			set { m_theAdditionalInputLCA = value; }
		}


		/// <summary>
		/// Returns CloneThis typed as object.
		/// </summary>
		public object Clone()
		{
			return this.CloneThis();
		}
		/// <summary>
		/// Builds a new building through the copy constructor.
		/// </summary>
		public DIN18599Building CloneThis()
		{
			return new DIN18599Building((DIN18599Building)this);
		}

		/// <summary>
		/// Compatibility table for cold-air circuits. Only the reading constructor fills it, for
		/// files below version 49901. UpdateAirCircuitData moves its circuits into m_CircuitAir and
		/// then sets it to null.
		/// </summary>
		private	SOLRETECHashtable m_CircuitColdAir = null;

		/// <summary>
		/// Copy Constructor.
		/// </summary>
		/// <param name="pExistingObject"></param>
		public DIN18599Building(DIN18599Building pExistingObject) : base(pExistingObject)
		{
			// A null source leaves the initializer values. That means empty tables, and null for
			// BuildingParameters, both interrelation matrices, the simplified geometry settings
			// and the host interfaces.
			if(pExistingObject == null)
				return;

			// Scalar values are taken over directly. Object members below get their own instances
			// through each type's copy constructor.
			m_bIsReferenceBuilding = pExistingObject.m_bIsReferenceBuilding;

			// Keeps the source's version text instead of reading the assembly version, as the
			// other constructors do.
			m_strCurrentVersion = pExistingObject.m_strCurrentVersion;

			// Each table is copied through the SOLRETECHashtable copy constructor. The children
			// are then rebound to this building by RecreateBuildingLevelReferences at the end.
			if(pExistingObject.m_Zones != null)
				m_Zones = new SOLRETECHashtable(pExistingObject.m_Zones);


			// Both interrelation matrices are copied too; RecreateBuildingLevelReferences later
			// points their Building and their elements at this object.
			if(pExistingObject.m_ZoneInterrelation != null)
				m_ZoneInterrelation = new DIN18599DataModel.P2HeatingCooling.P2ZoneInterrelationMatrix(pExistingObject.m_ZoneInterrelation);

			// For members with an initializer, a null in the source leaves the initializer value
			// in place rather than copying the null.
			if(pExistingObject.m_UnitHeating != null)
				m_UnitHeating = new SOLRETECHashtable(pExistingObject.m_UnitHeating);

			if(pExistingObject.m_UnitCooling != null)
				m_UnitCooling = new SOLRETECHashtable(pExistingObject.m_UnitCooling);

			if(pExistingObject.m_UnitAC != null)
				m_UnitAC = new SOLRETECHashtable(pExistingObject.m_UnitAC);


			if(pExistingObject.m_UnitDHW != null)
				m_UnitDHW = new SOLRETECHashtable(pExistingObject.m_UnitDHW);

			if(pExistingObject.m_CircuitHeatWater != null)
				m_CircuitHeatWater = new SOLRETECHashtable(pExistingObject.m_CircuitHeatWater);

			if(pExistingObject.m_CircuitHeatWaterAC != null)
				m_CircuitHeatWaterAC = new SOLRETECHashtable(pExistingObject.m_CircuitHeatWaterAC);

			if(pExistingObject.m_CircuitHeatWaterChiller != null)
				m_CircuitHeatWaterChiller = new SOLRETECHashtable(pExistingObject.m_CircuitHeatWaterChiller);

			if(pExistingObject.m_CircuitColdWater != null)
				m_CircuitColdWater = new SOLRETECHashtable(pExistingObject.m_CircuitColdWater);

			if(pExistingObject.m_CircuitColdWaterAC != null)
				m_CircuitColdWaterAC = new SOLRETECHashtable(pExistingObject.m_CircuitColdWaterAC);

			if(pExistingObject.m_CircuitAir != null)
				m_CircuitAir = new SOLRETECHashtable(pExistingObject.m_CircuitAir);

			if(pExistingObject.m_CircuitDHW != null)
				m_CircuitDHW = new SOLRETECHashtable(pExistingObject.m_CircuitDHW);

			if(pExistingObject.m_UnitCircuitInterrelation != null)
				m_UnitCircuitInterrelation = new P0UnitCircuitInterrelationMatrix(pExistingObject.m_UnitCircuitInterrelation);

			if(pExistingObject.m_ClimaticZone != null)
				m_ClimaticZone = new DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ClimaticZone(pExistingObject.m_ClimaticZone);

			 if(pExistingObject.m_Constructions != null)
				 m_Constructions = new SOLRETECHashtable(pExistingObject.m_Constructions);

			 if(pExistingObject.m_Windows != null)
				 m_Windows = new SOLRETECHashtable(pExistingObject.m_Windows);

			 if(pExistingObject.m_ArtificialLightings != null)
				 m_ArtificialLightings = new SOLRETECHashtable(pExistingObject.m_ArtificialLightings);

			 if(pExistingObject.m_ShadingSystems != null)
				 m_ShadingSystems = new SOLRETECHashtable(pExistingObject.m_ShadingSystems);

			 if(pExistingObject.m_LightingControls != null)
				 m_LightingControls = new SOLRETECHashtable(pExistingObject.m_LightingControls);

			 if(pExistingObject.m_BuildingGeometry != null)
				 m_BuildingGeometry = new P0Geometry(pExistingObject.m_BuildingGeometry);


			if(pExistingObject.m_P58Emissions != null)
				m_P58Emissions = new SOLRETECHashtable(pExistingObject.m_P58Emissions);

			if(pExistingObject.m_P7Emissions != null)
				m_P7Emissions = new SOLRETECHashtable(pExistingObject.m_P7Emissions);

			if(pExistingObject.m_P58CircuitPumps != null)
				m_P58CircuitPumps = new SOLRETECHashtable(pExistingObject.m_P58CircuitPumps);

			if(pExistingObject.m_P7CircuitPumps != null)
				m_P7CircuitPumps = new SOLRETECHashtable(pExistingObject.m_P7CircuitPumps);

			if(pExistingObject.m_P58CircuitPipes != null)
				m_P58CircuitPipes = new SOLRETECHashtable(pExistingObject.m_P58CircuitPipes);

			if(pExistingObject.m_P58Storages != null)
				m_P58Storages = new SOLRETECHashtable(pExistingObject.m_P58Storages);

			if(pExistingObject.m_P58Generators != null)
				m_P58Generators = new SOLRETECHashtable(pExistingObject.m_P58Generators);

			if(pExistingObject.m_P7Generators != null)
				m_P7Generators = new SOLRETECHashtable(pExistingObject.m_P7Generators);

			if(pExistingObject.m_EnergySources != null)
				m_EnergySources = new SOLRETECHashtable(pExistingObject.m_EnergySources);

			if(pExistingObject.m_UserProfiles != null)
				m_UserProfiles = new SOLRETECHashtable(pExistingObject.m_UserProfiles);

			if(pExistingObject.m_ApproxDHWDemand != null)
				m_ApproxDHWDemand = new SOLRETECHashtable(pExistingObject.m_ApproxDHWDemand);

			// Copied as the stored short; the same value also lives in BuildingParameters, which
			// is copied further down.
			m_enumTypeOfPrimaryEnergyFactor = pExistingObject.m_enumTypeOfPrimaryEnergyFactor;

			if(pExistingObject.m_DIN13370Ground != null)
				m_DIN13370Ground = new DIN13370GroundProperties(pExistingObject.m_DIN13370Ground);


			if(pExistingObject.m_InputEnEV != null)
				m_InputEnEV = new DIN18599DataModel.EnEV.EnEVRelatedInput(pExistingObject.m_InputEnEV);

			if(pExistingObject.m_UnitRV != null)
				m_UnitRV = new SOLRETECHashtable(pExistingObject.m_UnitRV);

			if(pExistingObject.m_CircuitHeatAirRV != null)
				m_CircuitHeatAirRV = new SOLRETECHashtable(pExistingObject.m_CircuitHeatAirRV);

			if(pExistingObject.m_CircuitHeatWaterRV != null)
				m_CircuitHeatWaterRV = new SOLRETECHashtable(pExistingObject.m_CircuitHeatWaterRV);

			// Plain strings, assigned directly.
			m_strEnergySourceIDForElectricalEnergy = pExistingObject.m_strEnergySourceIDForElectricalEnergy;
			m_strClimaticZoneID = pExistingObject.m_strClimaticZoneID;

			 if(pExistingObject.m_CircuitCoolingRV != null)
				 m_CircuitCoolingRV = new SOLRETECHashtable(pExistingObject.m_CircuitCoolingRV);


			if(pExistingObject.m_UnitRenewable != null)
				m_UnitRenewable = new DIN18599DataModel.P9Renewable.P9RenewableGenerationUnit(pExistingObject.m_UnitRenewable);

			if(pExistingObject.m_SimplifiedGeometryAssigningFromBuilding != null)
				m_SimplifiedGeometryAssigningFromBuilding = new DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry.P0SimplifiedGeometryAssigningFromBuildingSettings(pExistingObject.m_SimplifiedGeometryAssigningFromBuilding);

			// Copied after the tables; the field is declared in the P0BuildingParameters region
			// further down.
			if(pExistingObject.m_BuildingParameters != null)
				m_BuildingParameters = new DIN18599DataModel.P0GeneralModel.P0BuildingParameters(pExistingObject.m_BuildingParameters);

			// Settings and LCA input go through their properties, which only assign the backing
			// fields.
			if(pExistingObject.Settings != null)
				Settings = new DIN18599DataModel.P0GeneralModel.P0Settings(pExistingObject.Settings);

			if(pExistingObject.theAdditionalInputLCA != null)
				theAdditionalInputLCA = new DIN18599DataModel.LCA.AdditionalInputLCA(pExistingObject.theAdditionalInputLCA);


			// The host interfaces are not taken over, so a copy has no event sink until
			// AdditionalInterfaces is set.
			if (pExistingObject.AdditionalBuildingEnvelopeElementsForLCA!=null)
			AdditionalBuildingEnvelopeElementsForLCA = new DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry.P0SimplifiedGeometryAssigningFromBuildingSettings(pExistingObject.AdditionalBuildingEnvelopeElementsForLCA);




			// Comes after every copy above because it resolves IDs against the copied catalogs of
			// constructions, windows, shading, lighting, profiles and demands. It also unifies
			// construction elements shared between zones.
			this.RecreateBuildingLevelReferences();
		}

		/// <summary>
		/// Default Constructor.
		/// </summary>
		public DIN18599Building()
		{
			// Building parameters come first because they are bound to this object. Then come the
			// version text, both interrelation matrices and the simplified geometry settings, and
			// finally fresh result objects. No interfaces are set here, so
			// AdditionalBuildingEnvelopeElementsForLCA stays null.
			m_BuildingParameters = new P0BuildingParameters(this);
			m_strCurrentVersion = this.GetSOLRETECSimVersion(this.GetType().Assembly.GetName());
			m_ZoneInterrelation = new DIN18599DataModel.P2HeatingCooling.P2ZoneInterrelationMatrix(this);
			m_UnitCircuitInterrelation = new P0UnitCircuitInterrelationMatrix(this);
			m_SimplifiedGeometryAssigningFromBuilding = new DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry.P0SimplifiedGeometryAssigningFromBuildingSettings(this);
			ResetBuildingResultObjects();
		}

		/// <summary>
		/// Same sequence as the parameterless constructor, plus the LCA envelope settings. The
		/// interfaces are assigned to the field directly, so
		/// ForceUpdateOfDataModelFromCurrentDatabase does not run during construction.
		/// </summary>
		public DIN18599Building(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
		{
			m_BuildingParameters = new P0BuildingParameters(this);
			this.theAddInterfaces = pAdditionalInterfaces;			
			m_strCurrentVersion = this.GetSOLRETECSimVersion(this.GetType().Assembly.GetName());
			m_ZoneInterrelation = new DIN18599DataModel.P2HeatingCooling.P2ZoneInterrelationMatrix(this);
			m_UnitCircuitInterrelation = new P0UnitCircuitInterrelationMatrix(this);
			m_SimplifiedGeometryAssigningFromBuilding = new DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry.P0SimplifiedGeometryAssigningFromBuildingSettings(this);
			AdditionalBuildingEnvelopeElementsForLCA = new DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry.P0SimplifiedGeometryAssigningFromBuildingSettings(this);
			ResetBuildingResultObjects();
		}

		public DIN18599Building(string pID, string pName, BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
		{		
			m_BuildingParameters = new P0BuildingParameters(this);			
			// ID and name go to the base object before the remaining setup, which otherwise
			// matches the constructor above.
			this.strObjectID = pID;
			this.strName = pName;
			this.theAddInterfaces = pAdditionalInterfaces;			
			m_strCurrentVersion = this.GetSOLRETECSimVersion(this.GetType().Assembly.GetName());
			m_ZoneInterrelation = new DIN18599DataModel.P2HeatingCooling.P2ZoneInterrelationMatrix(this);
			m_UnitCircuitInterrelation = new P0UnitCircuitInterrelationMatrix(this);
			m_SimplifiedGeometryAssigningFromBuilding = new DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry.P0SimplifiedGeometryAssigningFromBuildingSettings(this);
			AdditionalBuildingEnvelopeElementsForLCA = new DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry.P0SimplifiedGeometryAssigningFromBuildingSettings(this);
			ResetBuildingResultObjects();
		}

		/// <summary>
		/// Excluded from XML serialization, and not written by GetObjectData either.
		/// </summary>
		[XmlIgnore]
		public BeldeRen.AdditionalInterfaces AdditionalInterfaces
		{
			get { return this.theAddInterfaces; }
			set 
			{ 
				// The field is stored before the update because
				// ForceUpdateOfDataModelFromCurrentDatabase reads it back through this property.
				// The update compares the method parameters' database ID with
				// BuildingParameters.strReferencesValidFor and refreshes the data model when they
				// differ.
				this.theAddInterfaces = value;

				//check if the data base edition is the same as in the BuildingParameters
				this.ForceUpdateOfDataModelFromCurrentDatabase();
			}
		}
		/// <summary>
		/// false: dieses DIN18599-Gebäude wird für Berechnungen genutzt, true: dieses DIN18599-Gebäude ist "nur" ein Referenzgebäude, welches folglich nur für die GEG-Berechnungen genutzt wird
		/// </summary>
		public bool IsReferenceBuilding
		{
			get { return m_bIsReferenceBuilding; }
			set { m_bIsReferenceBuilding = value; }
		}

		/// <summary>
		/// true when the zone counts as living area, i.e. its calculation marked it as a residential zone
		/// </summary>
		public bool IsLivingArea(P0Zone pZone)
		{
			// pZone must not be null; the flag is read from the zone's results parameters.
			return !pZone.ResultsParameterZone.bIsNonResidentialZone;
		}

		public string strCurrentVersion
		{
			get { return m_strCurrentVersion; }
			// Assignments are ignored; only constructors set the value.
			set {  }
		}


		public DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ClimaticZone ClimaticZone
		{
			get { return m_ClimaticZone; }
			set { m_ClimaticZone = value; }
		}

		/// <summary>
		/// Sets the climatic zone from the standard Climatic Zones
		/// </summary>
		/// <param name="pClimaticZoneID"></param>
		public void SetStandardClimaticZone(string pClimaticZoneID)
		{
			// With no interfaces, or with a null or empty ID, the current climatic zone stays
			// unchanged.
			if(theAddInterfaces == null)
				return;

			if(pClimaticZoneID!=null && pClimaticZoneID!="")
			{
				m_ClimaticZone = theAddInterfaces.theP10MethodParameters.GetStandardClimaticZone(pClimaticZoneID);
			}
		}

		/// <summary>
		/// Returns null when no interfaces are set or the ID is null or empty. Otherwise it returns
		/// whatever the method parameters give, without storing it in this building.
		/// </summary>
		public DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ClimaticZone GetStandardClimaticZone(string pClimaticZoneID)
		{
			if(theAddInterfaces == null)
				return null;

			if(pClimaticZoneID!=null && pClimaticZoneID!="")
			{
				return theAddInterfaces.theP10MethodParameters.GetStandardClimaticZone(pClimaticZoneID);
			}
			return null;
		}


		public DIN18599DataModel.P2HeatingCooling.P2ZoneInterrelationMatrix ZoneInterrelation
		{
			get { return m_ZoneInterrelation; }
			set { m_ZoneInterrelation = value; }
		}

		public P0UnitCircuitInterrelationMatrix UnitCircuitInterrelation
		{
			get { return m_UnitCircuitInterrelation; }
			set { m_UnitCircuitInterrelation = value; }
		}

		internal void SetPrintAdmin(short pMode,object pValue)
		{
		}



		/// <summary>
		/// The setter discards the value; the zone table changes through the factories below or
		/// through the returned object.
		/// </summary>
		public SOLRETECHashtable Zones
		{
			get { return m_Zones; }
			set { }
		}
		/// <summary>
		/// A snapshot array in the table's enumeration order, sized from Count. Later changes to
		/// the table do not affect it.
		/// </summary>
		public P0Zone[] GetAllZones()
		{
			P0Zone[] theZones = new P0Zone[m_Zones.Count];	
			int i = 0;
			foreach (P0Zone pz in m_Zones.Values)
				theZones[i++] = pz;
			return theZones;
		}

		/// <summary>
		/// Returns the zone already stored under pID, whatever kind it is, instead of creating a
		/// second one. For example, NewZone("Z1", ...) after NewUnheatedZone("Z1", ...) returns the
		/// unheated zone and ignores the new name.
		/// </summary>
		public P0Zone NewZone(string pID, string pName)
		{
			if(m_Zones.ContainsKey(pID))
				return (P0Zone)m_Zones[pID];

			// Passes true where NewUnheatedZone passes false.
			P0Zone theNew = new P0Zone(pID, pName, this, true);
			m_Zones.Add(pID, theNew);

			return theNew;
		}
		public P0Zone NewUnheatedZone(string pID, string pName)
		{
			if(m_Zones.ContainsKey(pID))
				return (P0Zone)m_Zones[pID];

			P0Zone theNew = new P0Zone(pID, pName, this, false);
			m_Zones.Add(pID, theNew);

			return theNew;

		}

		/// <summary>
		/// Returns null for an unknown ID. RecreateBuildingLevelReferences adds to the result
		/// without a check, so every emission linked there must name an existing zone.
		/// </summary>
		public P0Zone GetZone(string pID)      
		{
			if(m_Zones.ContainsKey(pID))
				return (P0Zone)m_Zones[pID];
			else
			 return null;
		}

		/// <summary>
		/// Returns true only when the zone was removed. pZone must not be null, and a zone whose ID
		/// is not in the table gives false.
		/// </summary>
		public bool DeleteZone(P0Zone pZone, bool bForce = false)     
		{
			if (!m_Zones.ContainsKey(pZone.strObjectID))
				return false;
			
			// Forced path: CanBeDeleted(true) is still called but its result is ignored, then
			// OnDelete runs before the zone leaves the table.
			if (bForce)
            {
				pZone.CanBeDeleted(true);
				pZone.OnDelete();
				m_Zones.Remove(pZone.strObjectID);	
				return true;
			}
			else
            {
				// Normal path: OnDelete and removal happen only when CanBeDeleted(false) returns
				// true; otherwise the zone stays and false is returned.
				if (pZone.CanBeDeleted(false))
                {
					pZone.OnDelete();
					m_Zones.Remove(pZone.strObjectID);
					return true;
				}
            }
			return false;
		}
		/// <summary>
		/// Never forces. An unknown ID returns false before GetZone could yield null.
		/// </summary>
		public bool DeleteZone(string pID)     
		{
			if (!m_Zones.ContainsKey(pID))
				return false;

			return DeleteZone(this.GetZone(pID));
		}

		/// <summary>
		/// The setter discards the value; constructions are managed through the methods below.
		/// </summary>
		public SOLRETECHashtable Constructions
		{
			get { return m_Constructions; }
			set { }
		}

	 /// <summary>
	 /// Creates a new Construction without transparent thermal insulation.
	 /// </summary>
	 /// <param name="pID"></param>
	 /// <param name="pName"></param>
	 /// <param name="pU"></param>
	 /// <returns></returns>
	 public DIN18599DataModel.P2HeatingCooling.P2Construction NewConstruction(string pID, string pName, float pU)
		{	
			// No duplicate check: the new construction is added under its object ID directly,
			// unlike AddConstruction, which skips an ID that is already present. Passes false
			// where the transparent-insulation variants pass true.
			DIN18599DataModel.P2HeatingCooling.P2Construction theNew = new DIN18599DataModel.P2HeatingCooling.P2Construction(pID, pName, pU, false);
			m_Constructions.Add(theNew.strObjectID, theNew);
			return theNew;
		}

		/// <summary>
		/// Same as above, with an extra alpha argument forwarded to the construction.
		/// </summary>
		public DIN18599DataModel.P2HeatingCooling.P2Construction NewConstruction(string pID, string pName, float pU, float palpha)
		{		
			DIN18599DataModel.P2HeatingCooling.P2Construction theNew = new DIN18599DataModel.P2HeatingCooling.P2Construction(pID, pName, pU, false, palpha);
			m_Constructions.Add(theNew.strObjectID, theNew);
			return theNew;
		}

		/// <summary>
		/// Creates a new Construction with transparent thermal insulation.
		/// </summary>
		/// <param name="pID"></param>
		/// <param name="pName"></param>
		/// <param name="pU"></param>
		/// <returns></returns>
		public DIN18599DataModel.P2HeatingCooling.P2Construction NewConstructionWithTransparentThermalInsulation(string pID, string pName, float pU)
		{			
			// Passes true where the plain NewConstruction passes false; otherwise identical.
			DIN18599DataModel.P2HeatingCooling.P2Construction theNew = new DIN18599DataModel.P2HeatingCooling.P2Construction(pID, pName, pU, true);
			m_Constructions.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		/// <summary>
		/// Adds the TI g-value and alpha arguments to the transparent-insulation variant.
		/// </summary>
		public DIN18599DataModel.P2HeatingCooling.P2Construction NewConstructionWithTransparentThermalInsulation(string pID, string pName, float pU, float pg_TI, float palpha)
		{			
			DIN18599DataModel.P2HeatingCooling.P2Construction theNew = new DIN18599DataModel.P2HeatingCooling.P2Construction(pID, pName, pU, true, pg_TI, palpha);
			m_Constructions.Add(theNew.strObjectID, theNew);
			return theNew;
		}


		/// <summary>
		/// Keeps the existing entry when the ID is already present, so the passed object is then
		/// not stored, and no report is made.
		/// </summary>
		public void AddConstruction(DIN18599DataModel.P2HeatingCooling.P2Construction pConst)
		{
			if(!m_Constructions.ContainsKey(pConst.strObjectID))
				m_Constructions.Add(pConst.strObjectID, pConst);
		}

		/// <summary>
		/// Null or empty IDs return null without any report. Any other unknown ID reports
		/// P0_DataModel_Error_0063 through the event sink and returns null.
		/// </summary>
		public DIN18599DataModel.P2HeatingCooling.P2Construction GetConstruction(string pID)
		{
			if(pID == null)
				return null;

			if(pID == "")
				return null;

			// The indexer result is cast directly. A missing key comes back as null, while an
			// entry of another type under this ID would throw InvalidCastException.
			DIN18599DataModel.P2HeatingCooling.P2Construction obj = (DIN18599DataModel.P2HeatingCooling.P2Construction)m_Constructions[pID];
			if(obj == null)
			{ 
				// Reads theAddInterfaces without a null check, so interfaces must be set before a
				// miss can be reported.
				if(this.theAddInterfaces.theEvents != null)
				{
					this.theAddInterfaces.theEvents.TriggerError(
						this.strObjectID,
						pID, "", 
						(Int16)(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
						"P0_DataModel_Error_0063",
						"called by parent object with ID: " + this.strObjectID,
						false);
				}
				return null;
			}
			return obj;
		}

		/// <summary>
		/// Removes without any reference-count check. Elements still holding the ID resolve to null
		/// at the next RecreateBuildingLevelReferences.
		/// </summary>
		public void DeleteConstruction(string pID)     
		{	
			m_Constructions.Remove(pID);
		}
		public void DeleteConstruction(DIN18599DataModel.P2HeatingCooling.P2Construction pElem)    
		{	
			m_Constructions.Remove(pElem.strObjectID);
		}
		/// <summary>
		/// IDs are collected first and removed in a second loop, so the table is not modified while
		/// its Values are being enumerated. Entries with iReferenceCount of zero or below are
		/// removed.
		/// </summary>
		public void DeleteAllUnusedConstructions()
		{
			ArrayList tmpList= new ArrayList();
			foreach(DIN18599DataModel.P2HeatingCooling.P2Construction obj in m_Constructions.Values)
			{
				if(obj.iReferenceCount < 1)
				{
					tmpList.Add(obj.strObjectID);
				}
			}
			foreach(string str in tmpList)
			{
				m_Constructions.Remove(str);
			}

		}

		/// <summary>
		/// The setter discards the value; windows are managed through the methods below.
		/// </summary>
		public SOLRETECHashtable Windows
		{
			get { return m_Windows; }
			set { }
		}
		/// <summary>
		/// No duplicate check, unlike the overloads below, which return the window already stored
		/// under pID.
		/// </summary>
		public P0Window NewWindow(string pID, string pName)
		{			
			P0Window theNew = new P0Window(pID, pName);
			m_Windows.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		/// <summary>
		/// A window already stored under pID is returned unchanged, and the optical and thermal
		/// arguments are ignored.
		/// </summary>
		public P0Window NewWindow(string pID, string pName, float pTau_D65_SNA, float pk_1, float pk_2, float pk_3, float pg_perpendicular, float pU)
		{	
		
			P0Window win = (P0Window)m_Windows[pID];
			if(win!=null)
				return win;

			P0Window theNew = new P0Window(pID, pName, pTau_D65_SNA , pk_1 , pk_2 , pk_3 , pg_perpendicular , pU );
			m_Windows.Add(theNew.strObjectID, theNew);
			return theNew;
		}

		/// <summary>
		/// Same as above, with an extra glazing type code passed to the window.
		/// </summary>
		public P0Window NewWindow(string pID, string pName, float pTau_D65_SNA, float pk_1, float pk_2, float pk_3, float pg_perpendicular, float pU, System.Int16 penumEnEVGlazingType)
		{		
			P0Window win = (P0Window)m_Windows[pID];
			if(win!=null)
				return win;

			P0Window theNew = new P0Window(pID, pName, pTau_D65_SNA , pk_1 , pk_2 , pk_3 , pg_perpendicular , pU , penumEnEVGlazingType);
			m_Windows.Add(theNew.strObjectID, theNew);
			return theNew;
		}

		/// <summary>
		/// An existing ID keeps its entry, and the passed window is not stored.
		/// </summary>
		public void AddWindow(P0Window pWin)
		{
			if(!m_Windows.ContainsKey(pWin.strObjectID))
				m_Windows.Add(pWin.strObjectID, pWin);
		}

		/// <summary>
		/// A null ID returns null. Unknown IDs also return null, but without the error report that
		/// GetConstruction makes.
		/// </summary>
		public P0Window GetWindow(string pID)
		{
			if(pID == null)
				return null;
			return (P0Window)m_Windows[pID];
		}
		/// <summary>
		/// Removal by ID without reference checks; DeleteWindows does the same by object.
		/// </summary>
		public void DeleteWindow(string pID)   
		{
			m_Windows.Remove(pID);
		}
		public void DeleteWindows(P0Window pElem)    
		{
		
			m_Windows.Remove(pElem.strObjectID);
		}
		/// <summary>
		/// Same two-pass removal for windows with iReferenceCount below one.
		/// </summary>
		public void DeleteAllUnusedWindows()
		{
			ArrayList tmpList= new ArrayList();
			foreach(P0Window obj in m_Windows.Values)
			{
				if(obj.iReferenceCount < 1)
				{
					tmpList.Add(obj.strObjectID);
				}
			}
			foreach(string str in tmpList)
			{
				m_Windows.Remove(str);
			}
		}

		/// <summary>
		/// The setter discards the value; entries are managed through the methods below.
		/// </summary>
		public SOLRETECHashtable ArtificialLightings
		{
			get { return m_ArtificialLightings; }
			set { }
		}
		/// <summary>
		/// Returns the existing entry for pID; otherwise it creates one with defaults and stores it
		/// under pID.
		/// </summary>
		public DIN18599DataModel.P4Lighting.P4ArtificialLighting NewArtificialLighting(string pID, string pName)
		{
			DIN18599DataModel.P4Lighting.P4ArtificialLighting theNew = (DIN18599DataModel.P4Lighting.P4ArtificialLighting)m_ArtificialLightings[pID];
			if(theNew != null)
				return theNew;
		

			theNew = new DIN18599DataModel.P4Lighting.P4ArtificialLighting(pID, pName);        
			m_ArtificialLightings.Add(pID, theNew);
			return theNew;
		}
		/// <summary>
		/// The existing entry wins, and the mode, power, lamp, efficiency and factor arguments are
		/// then ignored. New entries are stored under their object ID.
		/// </summary>
		public DIN18599DataModel.P4Lighting.P4ArtificialLighting NewArtificialLightingWithInstalledPower(string pID, string pName, Int16 pArtificialLightingMode, float pp_external, short pLamptype, short pLightingType, float peta_LB, float peta_S, float fk_L)
		{
			DIN18599DataModel.P4Lighting.P4ArtificialLighting theNew = (DIN18599DataModel.P4Lighting.P4ArtificialLighting)m_ArtificialLightings[pID];

			if(theNew != null)
				return theNew;

			theNew = new DIN18599DataModel.P4Lighting.P4ArtificialLighting(pID, pName,  pArtificialLightingMode,  pp_external, pLamptype, pLightingType, peta_LB, peta_S, fk_L);
			m_ArtificialLightings.Add(theNew.strObjectID, theNew);
			return theNew;
		}

		public DIN18599DataModel.P4Lighting.P4ArtificialLighting GetArtificialLighting(string pID) 
		{
			return (DIN18599DataModel.P4Lighting.P4ArtificialLighting)m_ArtificialLightings[pID];
		}
		/// <summary>
		/// Expects pID to exist, since a missing entry comes back as null and its reference count
		/// is read directly. Removal happens only when nothing references the lighting.
		/// </summary>
		public bool DeleteArtificialLighting(string pID)       
		{
			DIN18599DataModel.P4Lighting.P4ArtificialLighting obj = (DIN18599DataModel.P4Lighting.P4ArtificialLighting)m_ArtificialLightings[pID];
			if(obj.iReferenceCount < 1)
			{
				if(m_ArtificialLightings.Remove(pID))
					return true;
			}
			return false;
		}
		/// <summary>
		/// Returns true only when the reference count is below one and the table held the object's
		/// ID.
		/// </summary>
		public bool DeleteArtificialLighting(DIN18599DataModel.P4Lighting.P4ArtificialLighting pElem)        
		{						
			if(pElem.iReferenceCount < 1)
			{
				if(m_ArtificialLightings.Remove(pElem.strObjectID))
					return true;
			}
			return false;
		}
		/// <summary>
		/// Two-pass removal of unreferenced lighting definitions, as for constructions.
		/// </summary>
		public void DeleteAllUnusedArtificialLightings()
		{
			ArrayList tmpList= new ArrayList();
			foreach(DIN18599DataModel.P4Lighting.P4ArtificialLighting obj in m_ArtificialLightings.Values)
			{
				if(obj.iReferenceCount < 1)
				{
					tmpList.Add(obj.strObjectID);
				}
			}
			foreach(string str in tmpList)
			{
				m_ArtificialLightings.Remove(str);
			}
		}

		/// <summary>
		/// The setter discards the value; shading systems are managed through the methods below.
		/// </summary>
		public SOLRETECHashtable ShadingSystems
		{
			get { return m_ShadingSystems; }
			set { }
		}
		
		/// <summary>
		/// Returns the shading system stored for pID; otherwise it creates a default one.
		/// </summary>
		public P0ShadingSystem NewShadingSystem(string pID, string pName)
		{
			P0ShadingSystem theNew = (P0ShadingSystem)m_ShadingSystems[pID];
			if(theNew != null)
				return theNew;

			theNew = new P0ShadingSystem(pID,  pName);       
			m_ShadingSystems.Add(pID, theNew);
			return theNew;
		}
		/// <summary>
		/// The existing entry wins; the reduction factor, type and control arguments apply only to
		/// a new system.
		/// </summary>
		public P0ShadingSystem NewShadingSystem(string pID,  string pName, float pC_TL_Vers_Sa, Int16 pShadingSystemType, Int16 pControlShadingDevice)
		{
			P0ShadingSystem theNew = (P0ShadingSystem)m_ShadingSystems[pID];
			if(theNew != null)
				return theNew;

			theNew = new P0ShadingSystem(pID, pName, pC_TL_Vers_Sa, pShadingSystemType, pControlShadingDevice);			
			m_ShadingSystems.Add(theNew.strObjectID, theNew);
			return theNew;
		}

		public P0ShadingSystem GetShadingSystem(string pID) 
		{
			return (P0ShadingSystem)m_ShadingSystems[pID];
		}
		/// <summary>
		/// Unknown IDs return false before GetShadingSystem is called.
		/// </summary>
		public bool DeleteShadingSystem(string pID)      
		{
			if(!m_ShadingSystems.ContainsKey(pID))
				return false;

			return DeleteShadingSystem( this.GetShadingSystem(pID));
		}
		/// <summary>
		/// Removes only an entry present under the object's ID whose iReferenceCount is below one;
		/// pElem must not be null.
		/// </summary>
		public bool DeleteShadingSystem(P0ShadingSystem pElem)       
		{	
			if(m_ShadingSystems.ContainsKey(pElem.strObjectID))
			{
				if(pElem.iReferenceCount < 1)
				{
					m_ShadingSystems.Remove(pElem.strObjectID);
					return true;
				}
			}
			return false;
		}
		/// <summary>
		/// Two-pass removal of unreferenced shading systems.
		/// </summary>
		public void DeleteAllUnusedShadingSystems()
		{
			ArrayList tmpList= new ArrayList();
			foreach(P0ShadingSystem obj in m_ShadingSystems.Values)
			{
				if(obj.iReferenceCount < 1)
				{
					tmpList.Add(obj.strObjectID);
				}
			}
			foreach(string str in tmpList)
			{
				m_ShadingSystems.Remove(str);
			}
		}

		/// <summary>
		/// The setter discards the value; lighting controls are managed through the methods below.
		/// </summary>
		public SOLRETECHashtable LightingControls
		{
			get { return m_LightingControls; }
			set { }
		}

		/// <summary>
		/// Returns the lighting control stored for pID; otherwise it creates a new one.
		/// </summary>
		public DIN18599DataModel.P4Lighting.P4LightingControl NewLightingControl(string pID, string pName)
		{
			DIN18599DataModel.P4Lighting.P4LightingControl theNew = (DIN18599DataModel.P4Lighting.P4LightingControl)m_LightingControls[pID];
			if(theNew != null)
				return theNew;
		

			theNew = new DIN18599DataModel.P4Lighting.P4LightingControl(pID, pName);        
			m_LightingControls.Add(pID, theNew);
			return theNew;
		}
		/// <summary>
		/// The existing entry wins; the two enumeration codes only shape a new control.
		/// </summary>
		public DIN18599DataModel.P4Lighting.P4LightingControl NewLightingControl(string pID, string pName, short penumC_prae_kon, short penumDaylightControlType)
		{
			DIN18599DataModel.P4Lighting.P4LightingControl theNew = (DIN18599DataModel.P4Lighting.P4LightingControl)m_LightingControls[pID];

			if(theNew != null)
				return theNew;

			theNew = new DIN18599DataModel.P4Lighting.P4LightingControl(pID, pName,  penumC_prae_kon,  penumDaylightControlType);
			m_LightingControls.Add(theNew.strObjectID, theNew);
			return theNew;
		}

		public DIN18599DataModel.P4Lighting.P4LightingControl GetLightingControl(string pID) 
		{
			return (DIN18599DataModel.P4Lighting.P4LightingControl)m_LightingControls[pID];
		}
		/// <summary>
		/// Works like DeleteArtificialLighting(string): pID must exist, and removal needs a
		/// reference count below one.
		/// </summary>
		public bool DeleteLightingControl(string pID)       
		{
			DIN18599DataModel.P4Lighting.P4LightingControl obj = (DIN18599DataModel.P4Lighting.P4LightingControl)m_LightingControls[pID];
			if(obj.iReferenceCount < 1)
			{
				if(m_LightingControls.Remove(pID))
					return true;
			}
			return false;
		}
		public bool DeleteLightingControl(DIN18599DataModel.P4Lighting.P4LightingControl pElem)        
		{						
			if(pElem.iReferenceCount < 1)
			{
				if(m_LightingControls.Remove(pElem.strObjectID))
					return true;
			}
			return false;
		}
		/// <summary>
		/// Two-pass removal of unreferenced lighting controls.
		/// </summary>
		public void DeleteAllUnusedLightingControls()
		{
			ArrayList tmpList= new ArrayList();
			foreach(DIN18599DataModel.P4Lighting.P4LightingControl obj in m_LightingControls.Values)
			{
				if(obj.iReferenceCount < 1)
				{
					tmpList.Add(obj.strObjectID);
				}
			}
			foreach(string str in tmpList)
			{
				m_LightingControls.Remove(str);
			}
		}

		/// <summary>
		/// Assigning the table only reports general_error_0008 with this property's name, and the
		/// current table is kept. theAddInterfaces must be set for the setter to reach its check
		/// without throwing.
		/// </summary>
		public SOLRETECHashtable UnitHeating
		{
			get { return m_UnitHeating; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0008",
						"DIN18599Building.UnitHeating",
						false);
			}
		}
		public SOLRETECHashtable UnitCooling
		{
			get { return m_UnitCooling; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0008",
						"DIN18599Building.UnitCooling",
						false);
			}
		}
		public SOLRETECHashtable UnitAC
		{
			get { return m_UnitAC; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0008",
						"DIN18599Building.UnitAC",
						false);
			}
		}
		public SOLRETECHashtable UnitDHW
		{
			get { return m_UnitDHW; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0008",
						"DIN18599Building.UnitDHW",
						false);
			}
		}
		public SOLRETECHashtable UnitRV
		{
			get { return m_UnitRV; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0008",
						"DIN18599Building.UnitRV",
						false);
			}
		}
		/// <summary>
		/// Refuses assignment like the unit tables; the renewable unit is edited through the object
		/// the getter returns.
		/// </summary>
		public DIN18599DataModel.P9Renewable.P9RenewableGenerationUnit UnitRenewable
		{
			get { return m_UnitRenewable; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0008",
						"DIN18599Building.UnitRenewable",
						false);
			}
		}

		/// <summary>
		/// Circuit tables refuse assignment in the same way as the unit tables above.
		/// </summary>
		public SOLRETECHashtable CircuitHeatWater
		{
			get { return m_CircuitHeatWater; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0008",
						"DIN18599Building.CircuitHeatWater",
						false);
			}
		}
		public SOLRETECHashtable CircuitHeatWaterAC
		{
			get { return m_CircuitHeatWaterAC; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0008",
						"DIN18599Building.CircuitHeatWaterAC",
						false);
			}
		}
		public SOLRETECHashtable CircuitHeatWaterChiller
		{
			get { return m_CircuitHeatWaterChiller; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
					"general_error_0008",
					"DIN18599Building.CircuitHeatWaterChiller",
					false);
			}
		}
		public SOLRETECHashtable CircuitHeatWaterRV
		{
			get { return m_CircuitHeatWaterRV; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0008",
						"DIN18599Building.CircuitHeatWaterRV",
						false);
			}
		}
		public SOLRETECHashtable CircuitColdWater
		{
			get { return m_CircuitColdWater; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0008",
						"DIN18599Building.CircuitColdWater",
						false);
			}
		}
		public SOLRETECHashtable CircuitColdWaterAC
		{
			get { return m_CircuitColdWaterAC; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0008",
						"DIN18599Building.CircuitColdWaterAC",
						false);
			}
		}
		public SOLRETECHashtable CircuitAir
		{
			get { return m_CircuitAir; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0008",
						"DIN18599Building.CircuitAir",
						false);
			}
		}

		public SOLRETECHashtable CircuitDHW
		{
			get { return m_CircuitDHW; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0008",
						"DIN18599Building.CircuitDHW",
						false);
			}
		}

		public SOLRETECHashtable CircuitHeatAirRV
		{
			get { return m_CircuitHeatAirRV; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0008",
						"DIN18599Building.CircuitHeatAirRV",
						false);
			}
		}

		public SOLRETECHashtable CircuitCoolingRV
		{
			get { return m_CircuitCoolingRV; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0008",
						"DIN18599Building.CircuitCoolingRV",
						false);
			}
		}

		/// <summary>
		/// For a known ID it warns with general_error_0005 and returns the stored unit, ignoring
		/// pName. A new unit is created with this building as owner and tagged as a heating unit
		/// before it is stored.
		/// </summary>
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit NewUnitHeating(string pID, string pName)
		{
			if (m_UnitHeating.ContainsKey(pID))
			{
				if (this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerWarning(
						strObjectID,
						pID,
						pName,
						(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0005");

				return (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit)m_UnitHeating[pID];
			}

			DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit theNew=new DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit(pID, pName, this);
			// The unit type tags which system a generation unit serves; the DHW and RV factories
			// set their own tags.
			theNew.enUnitType = DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatingDHW.Heating;
			m_UnitHeating.Add(pID, theNew);
			return theNew;
		}
		/// <summary>
		/// Same create-or-return pattern as NewUnitHeating, tagged as DHW.
		/// </summary>
		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit NewUnitDHW(string pID, string pName)
		{
			if (m_UnitDHW.ContainsKey(pID))
			{
				if (this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerWarning(
						strObjectID,
						pID,
						pName,
						(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0005");

				return (DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit)m_UnitDHW[pID];
			}

			DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit theNew=new DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit(pID, pName, this);
			theNew.enUnitType = DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatingDHW.DHW;
			m_UnitDHW.Add(pID, theNew);
			return theNew;
		}
		/// <summary>
		/// Same pattern, tagged as RV.
		/// </summary>
		public DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit NewUnitRV(string pID, string pName)
		{
			if (m_UnitRV.ContainsKey(pID))
			{
				if (this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerWarning(
						strObjectID,
						pID,
						pName,
						(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0005");

				return (DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit)m_UnitRV[pID];
			}

			DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit theNew=new DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit(pID, pName, this);
			theNew.enUnitType = DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatingDHW.RV;
			m_UnitRV.Add(pID, theNew);
			return theNew;
		}
		/// <summary>
		/// Same pattern; no unit type is set here, unlike in the heating, DHW and RV factories.
		/// </summary>
		public DIN18599DataModel.P7Cooling.P7ColdGenerationUnit NewUnitCooling(string pID, string pName)
		{
			if (m_UnitCooling.ContainsKey(pID))
			{
				if (this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerWarning(
						strObjectID,
						pID,
						pName,
						(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0005");

				return (DIN18599DataModel.P7Cooling.P7ColdGenerationUnit)m_UnitCooling[pID];
			}

			DIN18599DataModel.P7Cooling.P7ColdGenerationUnit theNew=new DIN18599DataModel.P7Cooling.P7ColdGenerationUnit(pID, pName, this);
			m_UnitCooling.Add(pID, theNew);
			return theNew;
		}
		/// <summary>
		/// Same pattern for AC units, again without a unit type tag.
		/// </summary>
		public DIN18599DataModel.P7Cooling.P7ACSystemUnit NewUnitAC(string pID, string pName)
		{
			if (m_UnitAC.ContainsKey(pID))
			{
				if (this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerWarning(
						strObjectID,
						pID,
						pName,
						(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0005");

				return (DIN18599DataModel.P7Cooling.P7ACSystemUnit)m_UnitAC[pID];
			}

			DIN18599DataModel.P7Cooling.P7ACSystemUnit theNew=new DIN18599DataModel.P7Cooling.P7ACSystemUnit(pID, pName, this);
			m_UnitAC.Add(pID, theNew);
			return theNew;
		}

		/// <summary>
		/// Circuit factories follow the unit pattern. A known ID warns with general_error_0005 and
		/// returns the stored circuit; otherwise a new circuit bound to this building is stored
		/// under pID.
		/// </summary>
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit NewCircuitHeatWater(string pID, string pName)
		{
			if (m_CircuitHeatWater.ContainsKey(pID))
			{
				if (this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerWarning(
						strObjectID,
						pID,
						pName,
						(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0005");

				return (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit)m_CircuitHeatWater[pID];
			}

			DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit theNew=new DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit(pID, pName, this);
			m_CircuitHeatWater.Add(pID, theNew);
			return theNew;
		}
		/// <summary>
		/// Heat water circuits serving AC systems. The chiller, ventilation and DHW variants below
		/// use the same pattern, each with its own table.
		/// </summary>
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit NewCircuitHeatWaterAC(string pID, string pName)
		{
			if (m_CircuitHeatWaterAC.ContainsKey(pID))
			{
				if (this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerWarning(
						strObjectID,
						pID,
						pName,
						(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0005");

				return (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit)m_CircuitHeatWaterAC[pID];
			}

			DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit theNew=new DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit(pID, pName, this);
			m_CircuitHeatWaterAC.Add(pID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForChillerCircuit NewCircuitHeatWaterChiller(string pID, string pName)
		{
			if (m_CircuitHeatWaterChiller.ContainsKey(pID))
			{
				if (this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerWarning(
						strObjectID,
						pID,
						pName,
						(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0005");

				return (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForChillerCircuit)m_CircuitHeatWaterChiller[pID];
			}

			DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForChillerCircuit theNew=new DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForChillerCircuit(pID, pName, this);
			m_CircuitHeatWaterChiller.Add(pID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForRVCircuit NewCircuitHeatWaterRV(string pID, string pName)
		{
			if (m_CircuitHeatWaterRV.ContainsKey(pID))
			{
				if (this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerWarning(
						strObjectID,
						pID,
						pName,
						(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0005");

				return (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForRVCircuit)m_CircuitHeatWaterRV[pID];
			}

			DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForRVCircuit theNew=new DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForRVCircuit(pID, pName, this);
			m_CircuitHeatWaterRV.Add(pID, theNew);
			return theNew;
		}
		/// <summary>
		/// DHW circuits, which GenerateZoneHVACConfig pairs with DHW units.
		/// </summary>
		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit NewCircuitDHW(string pID, string pName)
		{
			if (m_CircuitDHW.ContainsKey(pID))
			{
				if (this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerWarning(
						strObjectID,
						pID,
						pName,
						(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0005");

				return (DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit)m_CircuitDHW[pID];
			}

			DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit theNew=new DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit(pID, pName, this);
			m_CircuitDHW.Add(pID, theNew);
			return theNew;
		}

		/// <summary>
		/// Cold water circuits, which GenerateZoneHVACConfig pairs with cooling units.
		/// </summary>
		public DIN18599DataModel.P7Cooling.P7ColdWaterCircuit NewCircuitColdWater(string pID, string pName)
		{
			if (m_CircuitColdWater.ContainsKey(pID))
			{
				if (this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerWarning(
						strObjectID,
						pID,
						pName,
						(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0005");

				return (DIN18599DataModel.P7Cooling.P7ColdWaterCircuit)m_CircuitColdWater[pID];
			}

			DIN18599DataModel.P7Cooling.P7ColdWaterCircuit theNew=new DIN18599DataModel.P7Cooling.P7ColdWaterCircuit(pID, pName, this);
			m_CircuitColdWater.Add(pID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit NewCircuitColdWaterAC(string pID, string pName)
		{
			if (m_CircuitColdWaterAC.ContainsKey(pID))
			{
				if (this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerWarning(
						strObjectID,
						pID,
						pName,
						(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0005");

				return (DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit)m_CircuitColdWaterAC[pID];
			}

			DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit theNew=new DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit(pID, pName, this);
			m_CircuitColdWaterAC.Add(pID, theNew);
			return theNew;
		}
		/// <summary>
		/// Air circuits. UpdateAirCircuitData also moves circuits from the compatibility tables
		/// into this table.
		/// </summary>
		public DIN18599DataModel.P7Cooling.P7AirCircuit NewCircuitAir(string pID, string pName)
		{

			if (m_CircuitAir.ContainsKey(pID))
			{
				if (this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerWarning(
						strObjectID,
						pID,
						pName,
						(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0005");

				return (DIN18599DataModel.P7Cooling.P7AirCircuit)m_CircuitAir[pID];
			}

			DIN18599DataModel.P7Cooling.P7AirCircuit theNew=new DIN18599DataModel.P7Cooling.P7AirCircuit(pID, pName, this);
			m_CircuitAir.Add(pID, theNew);
			return theNew;
		}

		/// <summary>
		/// Ventilation heat-air circuits. GenerateZoneHVACConfig pairs them with RV units and
		/// weights them by the ventilation domain's share of zone area.
		/// </summary>
		public DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit NewCircuitHeatAirRV(string pID, string pName)
		{
			if (m_CircuitHeatAirRV.ContainsKey(pID))
			{
				if (this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerWarning(
						strObjectID,
						pID,
						pName,
						(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0005");

				return (DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit)m_CircuitHeatAirRV[pID];
			}

			DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit theNew=new DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit(pID, pName, this);
			m_CircuitHeatAirRV.Add(pID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P6ResidentialVentilation.P6CoolingCircuit NewCircuitCoolingRV(string pID, string pName)
		{
			if (m_CircuitCoolingRV.ContainsKey(pID))
			{
				if (this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerWarning(
						strObjectID,
						pID,
						pName,
						(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0005");

				return (DIN18599DataModel.P6ResidentialVentilation.P6CoolingCircuit)m_CircuitCoolingRV[pID];
			}

			DIN18599DataModel.P6ResidentialVentilation.P6CoolingCircuit theNew=new DIN18599DataModel.P6ResidentialVentilation.P6CoolingCircuit(pID, pName, this);
			m_CircuitCoolingRV.Add(pID, theNew);
			return theNew;
		}

#region Delete All
		/// <summary>
		/// Clears the tables directly, without CanBeDeleted or OnDelete, and leaves the
		/// unit-circuit interrelation matrix as it is.
		/// </summary>
		public void DeleteAllUnitsHeating()          {  m_UnitHeating.Clear(); }
		public void DeleteAllUnitsDHW()              {  m_UnitDHW.Clear(); }
		public void DeleteAllUnitsRV()               {  m_UnitRV.Clear(); }
		public void DeleteAllUnitsCooling()          {  m_UnitCooling.Clear(); }
		public void DeleteAllUnitsAC()               {  m_UnitAC.Clear(); }

		/// <summary>
		/// Same for circuits: each table is cleared without per-circuit checks or OnDelete calls.
		/// </summary>
		public void DeleteAllCircuitsHeatWater()           {  m_CircuitHeatWater.Clear(); }
		public void DeleteAllCircuitsHeatWaterForAC()      {  m_CircuitHeatWaterAC.Clear(); }
		public void DeleteAllCircuitsHeatWaterForChiller() {  m_CircuitHeatWaterChiller.Clear(); }
		public void DeleteAllCircuitsHeatWaterForRV()      {  m_CircuitHeatWaterRV.Clear(); }
		public void DeleteAllCircuitsDHW()                 {  m_CircuitDHW.Clear(); }
		public void DeleteAllCircuitsColdWater()           {  m_CircuitColdWater.Clear(); }
		public void DeleteAllCircuitsColdWaterForAC()      {  m_CircuitColdWaterAC.Clear(); }
		public void DeleteAllCircuitsAir()                 {  m_CircuitAir.Clear(); }
		public void DeleteAllCircuitsHeatAirRV()           {  m_CircuitHeatAirRV.Clear(); }
		public void DeleteAllCircuitsCoolingRV()           {  m_CircuitCoolingRV.Clear(); }

#endregion		

#region Delete
		/// <summary>
		/// pUnit.CanBeDeleted decides first, and a refusal returns false with no report. An allowed
		/// unit that is not in this table reports P0_DataModel_Error_0010. One that is present gets
		/// OnDelete before it leaves the table.
		/// </summary>
		public bool DeleteUnitHeating(DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit pUnit)
		{
			if(pUnit.CanBeDeleted())
			{
				if(m_UnitHeating.ContainsKey(pUnit.strObjectID))
				{
					pUnit.OnDelete();
					m_UnitHeating.Remove(pUnit.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pUnit.strObjectID,
							pUnit.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0010",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		/// <summary>
		/// Looks the unit up twice. An unknown ID returns false without a report, because the typed
		/// unit getters stay silent.
		/// </summary>
		public bool DeleteUnitHeating(string pID)      
		{
			if(this.GetUnitHeating(pID)==null)
				return false;
			
			return DeleteUnitHeating(this.GetUnitHeating(pID));
		}

		/// <summary>
		/// Same sequence as DeleteUnitHeating, reporting P0_DataModel_Error_0011 when an allowed
		/// unit is not stored here.
		/// </summary>
		public bool DeleteUnitDHW(DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit pUnit)
		{
			if(pUnit.CanBeDeleted())
			{
				if(m_UnitDHW.ContainsKey(pUnit.strObjectID))
				{
					pUnit.OnDelete();
					m_UnitDHW.Remove(pUnit.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pUnit.strObjectID,
							pUnit.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0011",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		public bool DeleteUnitDHW(string pID)      
		{
			if(this.GetUnitDHW(pID)==null)
				return false;

			return DeleteUnitDHW(this.GetUnitDHW(pID));
		}

		/// <summary>
		/// Same sequence for ventilation units, reporting P0_DataModel_Error_0012.
		/// </summary>
		public bool DeleteUnitRV(DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit pUnit)
		{
			if(pUnit.CanBeDeleted())
			{
				if(m_UnitRV.ContainsKey(pUnit.strObjectID))
				{
					pUnit.OnDelete();
					m_UnitRV.Remove(pUnit.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pUnit.strObjectID,
							pUnit.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0012",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		public bool DeleteUnitRV(string pID)      
		{
			if(this.GetUnitRV(pID)==null)
				return false;

			return DeleteUnitRV(this.GetUnitRV(pID));
		}


		/// <summary>
		/// Same sequence for cooling units, reporting P0_DataModel_Error_0013.
		/// </summary>
		public bool DeleteUnitCooling(DIN18599DataModel.P7Cooling.P7ColdGenerationUnit pUnit)
		{
			if(pUnit.CanBeDeleted())
			{
				if(m_UnitCooling.ContainsKey(pUnit.strObjectID))
				{
					pUnit.OnDelete();
					m_UnitCooling.Remove(pUnit.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pUnit.strObjectID,
							pUnit.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0013",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		public bool DeleteUnitCooling(string pID)    
		{
			if(this.GetUnitCooling(pID)==null)
				return false;

			return DeleteUnitCooling(this.GetUnitCooling(pID));
		}

		/// <summary>
		/// Same sequence for AC units, reporting P0_DataModel_Error_0014.
		/// </summary>
		public bool DeleteUnitAC(DIN18599DataModel.P7Cooling.P7ACSystemUnit pUnit)
		{
			if(pUnit.CanBeDeleted())
			{
				if(m_UnitAC.ContainsKey(pUnit.strObjectID))
				{
					pUnit.OnDelete();
					m_UnitAC.Remove(pUnit.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pUnit.strObjectID,
							pUnit.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0014",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		public bool DeleteUnitAC(string pID)    
		{
			if(this.GetUnitAC(pID)==null)
				return false;

			return DeleteUnitAC(this.GetUnitAC(pID));
		}

		/// <summary>
		/// Circuits follow the unit deletion sequence; an allowed circuit that is not stored here
		/// reports P0_DataModel_Error_0015.
		/// </summary>
		public bool DeleteCircuitHeatWater(DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit pCircuit)
		{
			if(pCircuit.CanBeDeleted())
			{
				if(m_CircuitHeatWater.ContainsKey(pCircuit.strObjectID))
				{
					pCircuit.OnDelete();
					m_CircuitHeatWater.Remove(pCircuit.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pCircuit.strObjectID,
							pCircuit.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0015",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		/// <summary>
		/// GetCircuitHeatWater already reports P0_DataModel_Error_0015 for an unknown ID, so this
		/// overload reports before it returns false.
		/// </summary>
		public bool DeleteCircuitHeatWater(string pID)      
		{
			if(this.GetCircuitHeatWater(pID)==null)
				return false;

			return DeleteCircuitHeatWater(this.GetCircuitHeatWater(pID));
		}

		public bool DeleteCircuitHeatWaterForAC(DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit pCircuit)
		{
			if(pCircuit.CanBeDeleted())
			{
				if(m_CircuitHeatWaterAC.ContainsKey(pCircuit.strObjectID))
				{
					pCircuit.OnDelete();
					m_CircuitHeatWaterAC.Remove(pCircuit.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pCircuit.strObjectID,
							pCircuit.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0016",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		/// <summary>
		/// The lookup reports P0_DataModel_Error_0016 for an unknown ID before false is returned.
		/// </summary>
		public bool DeleteCircuitHeatWaterForAC(string pID)      
		{
			if(this.GetCircuitHeatWaterForAC(pID)==null)
				return false;

			return DeleteCircuitHeatWaterForAC(this.GetCircuitHeatWaterForAC(pID));
		}

		public bool DeleteCircuitHeatWaterForChiller(DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForChillerCircuit pCircuit)
		{
			if(pCircuit.CanBeDeleted())
			{
				if(m_CircuitHeatWaterChiller.ContainsKey(pCircuit.strObjectID))
				{
					pCircuit.OnDelete();
					m_CircuitHeatWaterChiller.Remove(pCircuit.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pCircuit.strObjectID,
							pCircuit.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0017",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		/// <summary>
		/// The lookup reports P0_DataModel_Error_0017 for an unknown ID.
		/// </summary>
		public bool DeleteCircuitHeatWaterForChiller(string pID)      
		{
			if(this.GetCircuitHeatWaterForChiller(pID)==null)
				return false;

			return DeleteCircuitHeatWaterForChiller(this.GetCircuitHeatWaterForChiller(pID));
		}

		public bool DeleteCircuitHeatWaterForRV(DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForRVCircuit pCircuit)
		{
			if(pCircuit.CanBeDeleted())
			{
				if(m_CircuitHeatWaterRV.ContainsKey(pCircuit.strObjectID))
				{
					pCircuit.OnDelete();
					m_CircuitHeatWaterRV.Remove(pCircuit.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pCircuit.strObjectID,
							pCircuit.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0018",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		/// <summary>
		/// The lookup reports P0_DataModel_Error_0018 for an unknown ID.
		/// </summary>
		public bool DeleteCircuitHeatWaterForRV(string pID)      
		{
			if(this.GetCircuitHeatWaterForRV(pID)==null)
				return false;

			return DeleteCircuitHeatWaterForRV(this.GetCircuitHeatWaterForRV(pID));
		}

		public bool DeleteCircuitDHW(DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit pCircuit)
		{
			if(pCircuit.CanBeDeleted())
			{
				if(m_CircuitDHW.ContainsKey(pCircuit.strObjectID))
				{
					pCircuit.OnDelete();
					m_CircuitDHW.Remove(pCircuit.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pCircuit.strObjectID,
							pCircuit.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0019",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		/// <summary>
		/// The lookup reports P0_DataModel_Error_0019 for an unknown ID.
		/// </summary>
		public bool DeleteCircuitDHW(string pID)      
		{
			if(this.GetCircuitDHW(pID)==null)
				return false;

			return DeleteCircuitDHW(this.GetCircuitDHW(pID));
		}

		public bool DeleteCircuitColdWater(DIN18599DataModel.P7Cooling.P7ColdWaterCircuit pCircuit)
		{
			if(pCircuit.CanBeDeleted())
			{
				if(m_CircuitColdWater.ContainsKey(pCircuit.strObjectID))
				{
					pCircuit.OnDelete();
					m_CircuitColdWater.Remove(pCircuit.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pCircuit.strObjectID,
							pCircuit.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0020",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		/// <summary>
		/// The lookup reports P0_DataModel_Error_0020 for an unknown ID.
		/// </summary>
		public bool DeleteCircuitColdWater(string pID)      
		{
			if(this.GetCircuitColdWater(pID)==null)
				return false;

			return DeleteCircuitColdWater(this.GetCircuitColdWater(pID));
		}

		public bool DeleteCircuitColdWaterForAC(DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit pCircuit)
		{
			if(pCircuit.CanBeDeleted())
			{
				if(m_CircuitColdWaterAC.ContainsKey(pCircuit.strObjectID))
				{
					pCircuit.OnDelete();
					m_CircuitColdWaterAC.Remove(pCircuit.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pCircuit.strObjectID,
							pCircuit.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0021",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		/// <summary>
		/// The lookup reports P0_DataModel_Error_0021 for an unknown ID.
		/// </summary>
		public bool DeleteCircuitColdWaterForAC(string pID)      
		{
			if(this.GetCircuitColdWaterForAC(pID)==null)
				return false;

			return DeleteCircuitColdWaterForAC(this.GetCircuitColdWaterForAC(pID));
		}

		public bool DeleteCircuitAir(DIN18599DataModel.P7Cooling.P7AirCircuit pCircuit)
		{
			if(pCircuit.CanBeDeleted())
			{
				if(m_CircuitAir.ContainsKey(pCircuit.strObjectID))
				{
					pCircuit.OnDelete();
					m_CircuitAir.Remove(pCircuit.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pCircuit.strObjectID,
							pCircuit.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0022",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		/// <summary>
		/// GetCircuitAir reports nothing on a miss, so an unknown ID returns false silently.
		/// </summary>
		public bool DeleteCircuitAir(string pID)      
		{
			if(this.GetCircuitAir(pID)==null)
				return false;

			return DeleteCircuitAir(this.GetCircuitAir(pID));
		}

		public bool DeleteCircuitHeatAirRV(DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit pCircuit)
		{
			if(pCircuit.CanBeDeleted())
			{
				if(m_CircuitHeatAirRV.ContainsKey(pCircuit.strObjectID))
				{
					pCircuit.OnDelete();
					m_CircuitHeatAirRV.Remove(pCircuit.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pCircuit.strObjectID,
							pCircuit.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0024",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		/// <summary>
		/// GetCircuitHeatAirRV reports P0_DataModel_Error_0024 for an unknown ID before false is
		/// returned.
		/// </summary>
		public bool DeleteCircuitHeatAirRV(string pID)      
		{
			if(this.GetCircuitHeatAirRV(pID)==null)
				return false;

			return DeleteCircuitHeatAirRV(this.GetCircuitHeatAirRV(pID));
		}

		/// <summary>
		/// Same sequence for ventilation cooling circuits; the reported code is
		/// P0_DataModel_Error_0024, the same as for heat-air circuits.
		/// </summary>
		public bool DeleteCircuitCoolingRV(DIN18599DataModel.P6ResidentialVentilation.P6CoolingCircuit pCircuit)
		{
			if(pCircuit.CanBeDeleted())
			{
				if(m_CircuitCoolingRV.ContainsKey(pCircuit.strObjectID))
				{
					pCircuit.OnDelete();
					m_CircuitCoolingRV.Remove(pCircuit.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pCircuit.strObjectID,
							pCircuit.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0024",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		public bool DeleteCircuitCoolingRV(string pID)      
		{
			if(this.GetCircuitCoolingRV(pID)==null)
				return false;

			return DeleteCircuitCoolingRV(this.GetCircuitCoolingRV(pID));
		}
#endregion

#region Get
		/// <summary>
		/// Builds a new Hashtable from all five unit tables on every call, so the cost grows with
		/// the number of units. Hashtable.Add throws ArgumentException when two tables hold the
		/// same ID, so unit IDs must be unique across kinds. A miss reports P0_DataModel_Error_0009
		/// and returns null.
		/// </summary>
		public DIN18599DataModel.P0GeneralModel.P0ComponentHVAC GetUnit(string pID)
		{
			System.Collections.Hashtable allUnits = new System.Collections.Hashtable();

			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_UnitHeating.Values)
				allUnits.Add(elem.strObjectID, elem);
			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_UnitDHW.Values)
				allUnits.Add(elem.strObjectID, elem);
			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_UnitRV.Values)
				allUnits.Add(elem.strObjectID, elem);		
			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_UnitCooling.Values)
				allUnits.Add(elem.strObjectID, elem);
			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_UnitAC.Values)
				allUnits.Add(elem.strObjectID, elem);
			
			Object obj = allUnits[pID];
			if(obj == null || !(obj is DIN18599DataModel.P0GeneralModel.P0ComponentHVAC))
			{
				if(this.theAddInterfaces.theEvents != null)
				{
					this.theAddInterfaces.theEvents.TriggerError(
								this.strObjectID,
								pID,
								"", 
								(Int16)(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
								"P0_DataModel_Error_0009",
								"called by parent object with ID: " + this.strObjectID,
								false);
				}
				return null;
			}
			return ((DIN18599DataModel.P0GeneralModel.P0ComponentHVAC)obj);
		}

		/// <summary>
		/// Same merge and lookup as GetUnit, but a miss returns null without a report, which suits
		/// existence checks.
		/// </summary>
		public DIN18599DataModel.P0GeneralModel.P0ComponentHVAC GetUnitSafe(string pID)
		{
			System.Collections.Hashtable allUnits = new System.Collections.Hashtable();

			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_UnitHeating.Values)
				allUnits.Add(elem.strObjectID, elem);
			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_UnitDHW.Values)
				allUnits.Add(elem.strObjectID, elem);
			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_UnitRV.Values)
				allUnits.Add(elem.strObjectID, elem);		
			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_UnitCooling.Values)
				allUnits.Add(elem.strObjectID, elem);
			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_UnitAC.Values)
				allUnits.Add(elem.strObjectID, elem);
			
			Object obj = allUnits[pID];
			if(obj == null || !(obj is DIN18599DataModel.P0GeneralModel.P0ComponentHVAC))
				return null;

			return ((DIN18599DataModel.P0GeneralModel.P0ComponentHVAC)obj);
		}

		/// <summary>
		/// Merges the ten circuit tables the same way. Circuit IDs must be unique across them for
		/// the Add calls to succeed, and a miss reports P0_DataModel_Error_0009, the same code
		/// GetUnit uses.
		/// </summary>
		public DIN18599DataModel.P0GeneralModel.P0ComponentHVAC GetCircuit(string pID)
		{
			System.Collections.Hashtable allCircuits = new System.Collections.Hashtable();

			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_CircuitHeatWater.Values)
				allCircuits.Add(elem.strObjectID, elem);
			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_CircuitHeatWaterAC.Values)
				allCircuits.Add(elem.strObjectID, elem);
			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_CircuitHeatWaterChiller.Values)
				allCircuits.Add(elem.strObjectID, elem);
			
			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_CircuitHeatWaterRV.Values)
				allCircuits.Add(elem.strObjectID, elem);
		
			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_CircuitColdWater.Values)
				allCircuits.Add(elem.strObjectID, elem);

			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_CircuitColdWaterAC.Values)
				allCircuits.Add(elem.strObjectID, elem);

			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_CircuitAir.Values)
				allCircuits.Add(elem.strObjectID, elem);

			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_CircuitDHW.Values)
				allCircuits.Add(elem.strObjectID, elem);

			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_CircuitHeatAirRV.Values)
				allCircuits.Add(elem.strObjectID, elem);

			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in this.m_CircuitCoolingRV.Values)
				allCircuits.Add(elem.strObjectID, elem);
		


			Object obj = allCircuits[pID];
			if(obj == null || !(obj is DIN18599DataModel.P0GeneralModel.P0ComponentHVAC))
			{
				if(this.theAddInterfaces.theEvents != null)
				{
					this.theAddInterfaces.theEvents.TriggerError(
								this.strObjectID,
								pID, 
								"", 
								(Int16)(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
								"P0_DataModel_Error_0009",
								"called by parent object with ID: " + this.strObjectID,
								false );
				}
				return null;
			}
			return ((DIN18599DataModel.P0GeneralModel.P0ComponentHVAC)obj);
		}

		/// <summary>
		/// Typed unit getters return null for a missing ID or for an entry of another type, and
		/// report nothing.
		/// </summary>
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit GetUnitHeating(string pID)
		{
			Object obj = m_UnitHeating[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit GetUnitDHW(string pID)
		{
			Object obj = m_UnitDHW[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit)obj);
		}
		public DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit GetUnitRV(string pID)
		{
			Object obj = m_UnitRV[pID];
			if(obj == null || !(obj is DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit))
			{
				return null;
			}
			return ((DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit)obj);
		}
		public DIN18599DataModel.P7Cooling.P7ColdGenerationUnit GetUnitCooling(string pID)
		{
			Object obj = m_UnitCooling[pID];
			if(obj == null || !(obj is DIN18599DataModel.P7Cooling.P7ColdGenerationUnit))
			{
				return null;
			}
			return ((DIN18599DataModel.P7Cooling.P7ColdGenerationUnit)obj);
		}
		public DIN18599DataModel.P7Cooling.P7ACSystemUnit GetUnitAC(string pID)
		{
			Object obj = m_UnitAC[pID];
			if(obj == null || !(obj is DIN18599DataModel.P7Cooling.P7ACSystemUnit))
			{
				return null;
			}
			return ((DIN18599DataModel.P7Cooling.P7ACSystemUnit)obj);
		}


		/// <summary>
		/// Typed circuit getters report a data model error on a miss, using the same code as the
		/// matching Delete method (0015 here). GetCircuitAir is the exception and stays silent.
		/// </summary>
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit GetCircuitHeatWater(string pID)
		{
			Object obj = m_CircuitHeatWater[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit))
			{
				if(this.theAddInterfaces.theEvents != null)
				{
					this.theAddInterfaces.theEvents.TriggerError(
								this.strObjectID,
								pID, 
								"", 
								(Int16)(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
								"P0_DataModel_Error_0015",
								"called by parent object with ID: " + this.strObjectID,
								false);
				}
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit GetCircuitHeatWaterForAC(string pID)
		{
			Object obj = m_CircuitHeatWaterAC[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit))
			{
				if(this.theAddInterfaces.theEvents != null)
				{
					this.theAddInterfaces.theEvents.TriggerError(
								this.strObjectID,
								pID, "", 
								(Int16)(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
								"P0_DataModel_Error_0016",
								"called by parent object with ID: " + this.strObjectID,
								false);
				}
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForChillerCircuit GetCircuitHeatWaterForChiller(string pID)
		{
			Object obj = m_CircuitHeatWaterChiller[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForChillerCircuit))
			{
				if(this.theAddInterfaces.theEvents != null)
				{
					this.theAddInterfaces.theEvents.TriggerError(
								this.strObjectID,
								pID, 
								"", 
								(Int16)(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
								"P0_DataModel_Error_0017",
								"called by parent object with ID: " + this.strObjectID,
								false);
				}
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForChillerCircuit)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForRVCircuit GetCircuitHeatWaterForRV(string pID)
		{
			Object obj = m_CircuitHeatWaterRV[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForRVCircuit))
			{
				if(this.theAddInterfaces.theEvents != null)
				{
					this.theAddInterfaces.theEvents.TriggerError(
								this.strObjectID,
								pID, "", 
								(Int16)(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
								"P0_DataModel_Error_0018",
								"called by parent object with ID: " + this.strObjectID,
								false);
				}
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForRVCircuit)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit GetCircuitDHW(string pID)
		{
			Object obj = m_CircuitDHW[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit))
			{
				if(this.theAddInterfaces.theEvents != null)
				{
					this.theAddInterfaces.theEvents.TriggerError(
								this.strObjectID,
								pID, "", 
								(Int16)(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
								"P0_DataModel_Error_0019",
								"called by parent object with ID: " + this.strObjectID,
								false);
				}
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit)obj);
		}
		public DIN18599DataModel.P7Cooling.P7ColdWaterCircuit GetCircuitColdWater(string pID)
		{
			Object obj = m_CircuitColdWater[pID];
			if(obj == null || !(obj is DIN18599DataModel.P7Cooling.P7ColdWaterCircuit))
			{
				if(this.theAddInterfaces.theEvents != null)
				{
					this.theAddInterfaces.theEvents.TriggerError(
								this.strObjectID,
								pID, "", 
								(Int16)(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
								"P0_DataModel_Error_0020",
								"called by parent object with ID: " + this.strObjectID,
								false);
				}
				return null;
			}
			return ((DIN18599DataModel.P7Cooling.P7ColdWaterCircuit)obj);
		}
		public DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit GetCircuitColdWaterForAC(string pID)
		{
			Object obj = m_CircuitColdWaterAC[pID];
			if(obj == null || !(obj is DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit))
			{
				if(this.theAddInterfaces.theEvents != null)
				{
					this.theAddInterfaces.theEvents.TriggerError(
								this.strObjectID,
								pID, "", 
								(Int16)(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
								"P0_DataModel_Error_0021",
								"called by parent object with ID: " + this.strObjectID,
								false);
				}
				return null;
			}
			return ((DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit)obj);
		}
		/// <summary>
		/// Returns null without a report, unlike the other circuit getters.
		/// </summary>
		public DIN18599DataModel.P7Cooling.P7AirCircuit GetCircuitAir(string pID)
		{
			Object obj = m_CircuitAir[pID];
			if(obj == null || !(obj is DIN18599DataModel.P7Cooling.P7AirCircuit))
			{
				return null;
			}
			return ((DIN18599DataModel.P7Cooling.P7AirCircuit)obj);
		}

		public DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit GetCircuitHeatAirRV(string pID)
		{
			Object obj = m_CircuitHeatAirRV[pID];
			if(obj == null || !(obj is DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit))
			{
				if(this.theAddInterfaces.theEvents != null)
				{
					this.theAddInterfaces.theEvents.TriggerError(
						this.strObjectID,
						pID, "", 
						(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
						"P0_DataModel_Error_0024",
						"called by parent object with ID: " + this.strObjectID,
						false);
				}
				return null;
			}
			return ((DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit)obj);
		}
		public DIN18599DataModel.P6ResidentialVentilation.P6CoolingCircuit GetCircuitCoolingRV(string pID)
		{
			Object obj = m_CircuitCoolingRV[pID];
			if(obj == null || !(obj is DIN18599DataModel.P6ResidentialVentilation.P6CoolingCircuit))
			{
				if(this.theAddInterfaces.theEvents != null)
				{
					this.theAddInterfaces.theEvents.TriggerError(
						this.strObjectID,
						pID, "", 
						(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
						"P0_DataModel_Error_0024",
						"called by parent object with ID: " + this.strObjectID,
						false);
				}
				return null;
			}
			return ((DIN18599DataModel.P6ResidentialVentilation.P6CoolingCircuit)obj);
		}

		/// <summary>
		/// COM-visible typed array of all heating units, in the table's enumeration order. The
		/// foreach casts each entry, so the table must hold only that type.
		/// </summary>
		[System.Runtime.InteropServices.ComVisible(true)]
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit[] GetAllHeatGenerationUnits()
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit[] theUnits = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit[m_UnitHeating.Count];	
			int i = 0;
			foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit pz in m_UnitHeating.Values)
				theUnits[i++] = pz;
			return theUnits;
		}
		[System.Runtime.InteropServices.ComVisible(true)]
		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit[] GetAllDHWGenerationUnits()
		{
			DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit[] theUnits = new DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit[ m_UnitDHW.Count];	
			int i = 0;
			foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit pz in m_UnitDHW.Values)
				theUnits[i++] = pz;
			return theUnits;
		}
		[System.Runtime.InteropServices.ComVisible(true)]
		public DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit[] GetAllRVGenerationUnits()
		{
			DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit[] theUnits = new DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit[m_UnitRV.Count];	
			int i = 0;
			foreach (DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit pz in m_UnitRV.Values)
				theUnits[i++] = pz;
			return theUnits;
		}
		[System.Runtime.InteropServices.ComVisible(true)]
		public DIN18599DataModel.P7Cooling.P7ColdGenerationUnit[] GetAllColdGenerationUnits()
		{
			DIN18599DataModel.P7Cooling.P7ColdGenerationUnit[] theUnits = new DIN18599DataModel.P7Cooling.P7ColdGenerationUnit[m_UnitCooling.Count];	
			int i = 0;
			foreach (DIN18599DataModel.P7Cooling.P7ColdGenerationUnit pz in m_UnitCooling.Values)
				theUnits[i++] = pz;
			return theUnits;
		}
		[System.Runtime.InteropServices.ComVisible(true)]
		public DIN18599DataModel.P7Cooling.P7ACSystemUnit[] GetAllACUnits()
		{
			DIN18599DataModel.P7Cooling.P7ACSystemUnit[] theUnits = new DIN18599DataModel.P7Cooling.P7ACSystemUnit[m_UnitAC.Count];	
			int i = 0;
			foreach (DIN18599DataModel.P7Cooling.P7ACSystemUnit pz in m_UnitAC.Values)
				theUnits[i++] = pz;
			return theUnits;
		}

		/// <summary>
		/// Circuit arrays are built the same way, one per circuit table.
		/// </summary>
		[System.Runtime.InteropServices.ComVisible(true)]
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit[] GetAllHeatWaterCircuits()
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit[] theUnits = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit[m_CircuitHeatWater.Count];	
			int i = 0;
			foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit pz in m_CircuitHeatWater.Values)
				theUnits[i++] = pz;
			return theUnits;
		}
		[System.Runtime.InteropServices.ComVisible(true)]
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit[] GetAllHeatWaterACCircuits()
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit[] theUnits = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit[m_CircuitHeatWaterAC.Count];	
			int i = 0;
			foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit pz in m_CircuitHeatWaterAC.Values)
				theUnits[i++] = pz;
			return theUnits;
		}
		[System.Runtime.InteropServices.ComVisible(true)]
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForChillerCircuit[] GetAllHeatWaterChillerCircuits()
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForChillerCircuit[] theUnits = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForChillerCircuit[m_CircuitHeatWaterChiller.Count];	
			int i = 0;
			foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForChillerCircuit pz in m_CircuitHeatWaterChiller.Values)
				theUnits[i++] = pz;
			return theUnits;
		}	
		[System.Runtime.InteropServices.ComVisible(true)]
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForRVCircuit[] GetAllHeatWaterRVCircuits()
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForRVCircuit[] theUnits = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForRVCircuit[m_CircuitHeatWaterRV.Count];	
			int i = 0;
			foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForRVCircuit pz in m_CircuitHeatWaterRV.Values)
				theUnits[i++] = pz;
			return theUnits;
		}	
		[System.Runtime.InteropServices.ComVisible(true)]
		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit[] GetAllDHWCircuits()
		{
			DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit[] theUnits = new DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit[m_CircuitDHW.Count];	
			int i = 0;
			foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit pz in m_CircuitDHW.Values)
				theUnits[i++] = pz;
			return theUnits;
		}	
		[System.Runtime.InteropServices.ComVisible(true)]
		public DIN18599DataModel.P7Cooling.P7ColdWaterCircuit[] GetAllColdWaterCircuits()
		{
			DIN18599DataModel.P7Cooling.P7ColdWaterCircuit[] theUnits = new DIN18599DataModel.P7Cooling.P7ColdWaterCircuit[m_CircuitColdWater.Count];	
			int i = 0;
			foreach (DIN18599DataModel.P7Cooling.P7ColdWaterCircuit pz in m_CircuitColdWater.Values)
				theUnits[i++] = pz;
			return theUnits;
		}
		[System.Runtime.InteropServices.ComVisible(true)]
		public DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit[] GetAllColdWaterACCircuits()
		{
			DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit[] theUnits = new DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit[m_CircuitColdWaterAC.Count];	
			int i = 0;
			foreach (DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit pz in m_CircuitColdWaterAC.Values)
				theUnits[i++] = pz;
			return theUnits;
		}
		[System.Runtime.InteropServices.ComVisible(true)]
		public DIN18599DataModel.P7Cooling.P7AirCircuit[] GetAllAirCircuits()
		{
			DIN18599DataModel.P7Cooling.P7AirCircuit[] theUnits = new DIN18599DataModel.P7Cooling.P7AirCircuit[m_CircuitAir.Count];	
			int i = 0;
			foreach (DIN18599DataModel.P7Cooling.P7AirCircuit pz in m_CircuitAir.Values)
				theUnits[i++] = pz;
			return theUnits;
		}

		[System.Runtime.InteropServices.ComVisible(true)]
		public DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit[] GetAllHeatAirRVCircuits()
		{
			DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit[] theUnits = new DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit[m_CircuitHeatAirRV.Count];	
			int i = 0;
			foreach (DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit pz in m_CircuitHeatAirRV.Values)
				theUnits[i++] = pz;
			return theUnits;
		}
		[System.Runtime.InteropServices.ComVisible(true)]
		public DIN18599DataModel.P6ResidentialVentilation.P6CoolingCircuit[] GetAllCoolingRVCircuits()
		{
			DIN18599DataModel.P6ResidentialVentilation.P6CoolingCircuit[] theUnits = new DIN18599DataModel.P6ResidentialVentilation.P6CoolingCircuit[m_CircuitCoolingRV.Count];	
			int i = 0;
			foreach (DIN18599DataModel.P6ResidentialVentilation.P6CoolingCircuit pz in m_CircuitCoolingRV.Values)
				theUnits[i++] = pz;
			return theUnits;
		}
#endregion 

		/// <summary>
		/// Component tables expose their storage; the setters discard assignments.
		/// </summary>
		public SOLRETECHashtable P58Emissions
		{
			get { return m_P58Emissions; }
			set { }
		}
		public SOLRETECHashtable P7Emissions
		{
			get { return m_P7Emissions; }
			set { }
		}
		public SOLRETECHashtable P58CircuitPumps
		{
			get { return m_P58CircuitPumps; }
			set { }
		}
		public SOLRETECHashtable P7CircuitPumps
		{
			get { return m_P7CircuitPumps; }
			set { }
		}
		public SOLRETECHashtable P58CircuitPipes
		{
			get { return m_P58CircuitPipes; }
			set { }
		}
		public SOLRETECHashtable P58Storages
		{
			get { return m_P58Storages; }
			set { }
		}
		public SOLRETECHashtable P58Generators
		{
			get { return m_P58Generators; }
			set { }
		}
		public SOLRETECHashtable P7Generators
		{
			get { return m_P7Generators; }
			set { }
		}

		/// <summary>
		/// Emission factories add the new object under its object ID without checking for an
		/// existing entry, then return it.
		/// </summary>
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionWaterPanel NewHeatEmissionWaterPanel(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionWaterPanel theNew = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionWaterPanel(pID, pName);
			m_P58Emissions.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionTABS NewHeatEmissionTABS(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionTABS theNew = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionTABS(pID, pName);
			m_P58Emissions.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionWaterRadiator NewHeatEmissionWaterRadiator(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionWaterRadiator theNew = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionWaterRadiator(pID, pName);
			m_P58Emissions.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionElectric NewHeatEmissionElectric(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionElectric theNew = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionElectric(pID, pName);
			m_P58Emissions.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallWarmAirHeating NewHeatEmissionHallWarmAir(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallWarmAirHeating theNew = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallWarmAirHeating(pID, pName);
			m_P58Emissions.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallRadiantHeating NewHeatEmissionHallRadiant(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallRadiantHeating theNew = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallRadiantHeating(pID, pName);
			m_P58Emissions.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallFloorHeating NewHeatEmissionHallFloor(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallFloorHeating theNew = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallFloorHeating(pID, pName);
			m_P58Emissions.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionAir NewHeatEmissionAir(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionAir theNew = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionAir(pID, pName);
			m_P58Emissions.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionNonEnergetic NewHeatEmissionNonEnergetic(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionNonEnergetic theNew = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionNonEnergetic(pID, pName);
			m_P58Emissions.Add(theNew.strObjectID, theNew);
			return theNew;
		}

		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionAC NewHeatEmissionAC(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionAC theNew = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionAC(pID, pName);
			m_P58Emissions.Add(theNew.strObjectID, theNew);
			return theNew;
		}

		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionChiller NewHeatEmissionChiller(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionChiller theNew = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionChiller(pID, pName);
			m_P58Emissions.Add(theNew.strObjectID, theNew);
			return theNew;
		}


		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWEmission NewDHWEmission(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P8DHWEmission theNew = new DIN18599DataModel.P58HeatingDHWSystems.P8DHWEmission(pID, pName);
			m_P58Emissions.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		/// <summary>
		/// Ventilation heat-air emissions go into the P58 table, where GetEmissionHeatAirRV and
		/// DeleteEmissionP58 look for them.
		/// </summary>
		public DIN18599DataModel.P6ResidentialVentilation.P6HeatAirEmission NewEmissionHeatAirRV(string pID, string pName)
		{
			DIN18599DataModel.P6ResidentialVentilation.P6HeatAirEmission  theNew = new DIN18599DataModel.P6ResidentialVentilation.P6HeatAirEmission(pID, pName);
			m_P58Emissions.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		/// <summary>
		/// Ventilation cooling emissions go into the P7 table, where GetEmissionCoolingRV reads
		/// them and DeleteEmissionP7 removes them.
		/// </summary>
		public DIN18599DataModel.P6ResidentialVentilation.P6CoolingEmission NewEmissionCoolingRV(string pID, string pName)
		{
			DIN18599DataModel.P6ResidentialVentilation.P6CoolingEmission  theNew = new DIN18599DataModel.P6ResidentialVentilation.P6CoolingEmission(pID, pName);
			m_P7Emissions.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P7Cooling.P7ColdWaterEmission NewEmissionColdWater(string pID, string pName)
		{
			DIN18599DataModel.P7Cooling.P7ColdWaterEmission  theNew = new DIN18599DataModel.P7Cooling.P7ColdWaterEmission(pID, pName);
			m_P7Emissions.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P7Cooling.P7ColdWaterForACEmission NewEmissionColdWaterAC(string pID, string pName)
		{
			DIN18599DataModel.P7Cooling.P7ColdWaterForACEmission  theNew = new DIN18599DataModel.P7Cooling.P7ColdWaterForACEmission(pID, pName);
			m_P7Emissions.Add(theNew.strObjectID, theNew);
			return theNew;
		}

		public DIN18599DataModel.P7Cooling.P7AirEmission NewEmissionAir(string pID, string pName)
		{
			DIN18599DataModel.P7Cooling.P7AirEmission  theNew = new DIN18599DataModel.P7Cooling.P7AirEmission(pID, pName);
			m_P7Emissions.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		/// <summary>
		/// Pump, pipe and storage factories follow the emission pattern, each into its own table.
		/// </summary>
		public DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPump NewHeatingCircuitPump(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPump theNew = new DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPump (pID, pName);
			m_P58CircuitPumps.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P7Cooling.P7CircuitPump NewP7CircuitPump(string pID, string pName)
		{
			DIN18599DataModel.P7Cooling.P7CircuitPump theNew = new DIN18599DataModel.P7Cooling.P7CircuitPump (pID, pName);
			m_P7CircuitPumps.Add(theNew.strObjectID, theNew);
			return theNew;
		}

		public DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipe NewHeatingCircuitPipe(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipe theNew = new DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipe(pID, pName);
			m_P58CircuitPipes.Add(theNew.strObjectID, theNew);
			return theNew;
		}

		public DIN18599DataModel.P58HeatingDHWSystems.P58Storage NewHeatStorage(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P58Storage theNew = new DIN18599DataModel.P58HeatingDHWSystems.P58Storage(pID, pName);
			m_P58Storages.Add(theNew.strObjectID, theNew);
			return theNew;
		}

		/// <summary>
		/// Heating and DHW generators of every kind share m_P58Generators; the typed getters below
		/// filter by type.
		/// </summary>
		public DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoiler NewHeatGeneratorBoiler(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoiler theNew = new DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoiler(pID, pName);
			m_P58Generators.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrict NewHeatGeneratorDistrict(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrict theNew = new DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrict(pID, pName);
			m_P58Generators.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorBiomassManuallyLoaded NewHeatGeneratorBiomassManually(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorBiomassManuallyLoaded theNew = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorBiomassManuallyLoaded(pID, pName);
			m_P58Generators.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolar NewHeatGeneratorSolar(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolar theNew = new DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolar(pID, pName);
			m_P58Generators.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorElectric NewHeatGeneratorElectric(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorElectric theNew = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorElectric(pID, pName);
			m_P58Generators.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorFuelDecentral NewHeatGeneratorFuelDecentral(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorFuelDecentral theNew = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorFuelDecentral(pID, pName);
			m_P58Generators.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorHallHeatingDecentral NewHeatGeneratorHallDecentral(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorHallHeatingDecentral theNew = new DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorHallHeatingDecentral(pID, pName);
			m_P58Generators.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorElectric NewDHWGeneratorElectric(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorElectric theNew = new DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorElectric(pID, pName);
			m_P58Generators.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorStation NewDHWGeneratorStation(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorStation theNew = new DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorStation(pID, pName);
			m_P58Generators.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorGasFlowHeater NewDHWGeneratorGasFlowHeater(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorGasFlowHeater theNew = new DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorGasFlowHeater(pID, pName);
			m_P58Generators.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorHeatedStorage NewDHWGeneratorHeatedStorage(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorHeatedStorage theNew = new DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorHeatedStorage(pID, pName);
			m_P58Generators.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump NewHeatGeneratorHeatPump(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump theNew = new DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump(pID, pName);
			m_P58Generators.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPump NewHeatGeneratorSorptionHeatPump(string pID, string pName)
		{
			DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPump theNew = new DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPump(pID, pName);
			m_P58Generators.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		/// <summary>
		/// Ventilation heat pumps are stored with the heating generators in m_P58Generators.
		/// </summary>
		public DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPump NewHeatGeneratorHeatPumpRV(string pID, string pName)
		{
			DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPump theNew = new DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPump(pID, pName);
			m_P58Generators.Add(theNew.strObjectID, theNew);
			return theNew;
		}
		/// <summary>
		/// Cooling generators have their own table, m_P7Generators.
		/// </summary>
		public DIN18599DataModel.P7Cooling.P7ColdGenerator NewColdGenerator(string pID, string pName)
		{
			DIN18599DataModel.P7Cooling.P7ColdGenerator theNew = new DIN18599DataModel.P7Cooling.P7ColdGenerator(pID, pName);
			m_P7Generators.Add(theNew.strObjectID, theNew);
			return theNew;
		}

#region get p58
		/// <summary>
		/// Base-type getters return any entry of the family; a null or foreign-typed entry gives
		/// null.
		/// </summary>
		public DIN18599DataModel.P58HeatingDHWSystems.P58Emission GetP58Emission(string pID)        
		{
			Object obj= m_P58Emissions[pID];
			if(obj == null || !(obj  is DIN18599DataModel.P58HeatingDHWSystems.P58Emission ))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P58Emission)obj);
		}
		public DIN18599DataModel.P7Cooling.P7Emission GetP7Emission(string pID)        
		{
			Object obj= m_P7Emissions[pID];
			if(obj == null || !(obj  is DIN18599DataModel.P7Cooling.P7Emission ))
			{
				return null;
			}
			return ((DIN18599DataModel.P7Cooling.P7Emission)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P58Generator GetP58Generator(string pID)        
		{
			Object obj= m_P58Generators[pID];
			if(obj == null || !(obj  is DIN18599DataModel.P58HeatingDHWSystems.P58Generator ))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P58Generator)obj);
		}
		/// <summary>
		/// Typed getters share one table per family, so asking for the wrong subtype returns null.
		/// For example, an ID holding a radiator gives null from GetHeatEmissionTABS.
		/// </summary>
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionWaterPanel GetHeatEmissionWaterPanel(string pID)        
		{
			Object obj= m_P58Emissions[pID];
			if(obj == null || !(obj  is DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionWaterPanel))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionWaterPanel)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionTABS GetHeatEmissionTABS(string pID)        
		{
			Object obj= m_P58Emissions[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionTABS))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionTABS)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionWaterRadiator GetHeatEmissionWaterRadiator(string pID)        
		{
			Object obj= m_P58Emissions[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionWaterRadiator))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionWaterRadiator)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionElectric GetHeatEmissionElectric(string pID)        
		{
			Object obj= m_P58Emissions[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionElectric))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionElectric)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallWarmAirHeating GetHeatEmissionHallWarmAir(string pID)        
		{
			Object obj= m_P58Emissions[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallWarmAirHeating))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallWarmAirHeating)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallRadiantHeating GetHeatEmissionHallRadiant(string pID)        
		{
			Object obj= m_P58Emissions[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallRadiantHeating))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallRadiantHeating)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallFloorHeating GetHeatEmissionHallFloor(string pID)        
		{
			Object obj= m_P58Emissions[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallFloorHeating))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionHallFloorHeating)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionAir GetHeatEmissionEmissionAir(string pID)        
		{
			Object obj= m_P58Emissions[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionAir))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionAir)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionNonEnergetic GetHeatEmissionNonEnergetic(string pID)        
		{
			Object obj= m_P58Emissions[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionNonEnergetic))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionNonEnergetic)obj);
		}

		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionAC GetHeatEmissionEmissionAC(string pID)        
		{
			Object obj= m_P58Emissions[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionAC))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionAC)obj);
		}

		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionChiller GetHeatEmissionChiller(string pID)        
		{
			Object obj= m_P58Emissions[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionChiller))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionChiller)obj);
		}

		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWEmission GetHeatEmissionDHW(string pID)        
		{
			Object obj= m_P58Emissions[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P8DHWEmission))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P8DHWEmission)obj);
		}

		public DIN18599DataModel.P7Cooling.P7ColdWaterEmission GetEmissionColdWater(string pID)        
		{
			Object obj= m_P7Emissions[pID];
			if(obj == null || !(obj is DIN18599DataModel.P7Cooling.P7ColdWaterEmission))
			{
				return null;
			}
			return ((DIN18599DataModel.P7Cooling.P7ColdWaterEmission)obj);
		}
		public DIN18599DataModel.P7Cooling.P7ColdWaterForACEmission GetEmissionColdWaterAC(string pID)        
		{
			Object obj= m_P7Emissions[pID];
			if(obj == null || !(obj is DIN18599DataModel.P7Cooling.P7ColdWaterForACEmission))
			{
				return null;
			}
			return ((DIN18599DataModel.P7Cooling.P7ColdWaterForACEmission)obj);
		}

		public DIN18599DataModel.P7Cooling.P7AirEmission GetEmissionAir(string pID)        
		{
			Object obj= m_P7Emissions[pID];
			if(obj == null || !(obj is DIN18599DataModel.P7Cooling.P7AirEmission))
			{
				return null;
			}
			return ((DIN18599DataModel.P7Cooling.P7AirEmission)obj);
		}

		/// <summary>
		/// Reads the P58 table, where NewEmissionHeatAirRV stores these emissions.
		/// </summary>
		public DIN18599DataModel.P6ResidentialVentilation.P6HeatAirEmission GetEmissionHeatAirRV(string pID)        
		{
			Object obj= m_P58Emissions[pID];
			if(obj == null || !(obj is DIN18599DataModel.P6ResidentialVentilation.P6HeatAirEmission))
			{
				return null;
			}
			return ((DIN18599DataModel.P6ResidentialVentilation.P6HeatAirEmission)obj);
		}
		/// <summary>
		/// Reads the P7 table, where NewEmissionCoolingRV stores these emissions.
		/// </summary>
		public DIN18599DataModel.P6ResidentialVentilation.P6CoolingEmission GetEmissionCoolingRV(string pID)        
		{
			Object obj= m_P7Emissions[pID];
			if(obj == null || !(obj is DIN18599DataModel.P6ResidentialVentilation.P6CoolingEmission))
			{
				return null;
			}
			return ((DIN18599DataModel.P6ResidentialVentilation.P6CoolingEmission)obj);
		}

		public DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPump GetHeatingCircuitPump(string pID)        
		{
			Object obj= m_P58CircuitPumps[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPump ))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPump)obj);
		}
		public DIN18599DataModel.P7Cooling.P7CircuitPump GetP7CircuitPump(string pID)        
		{
			Object obj= m_P7CircuitPumps[pID];
			if(obj == null || !(obj is DIN18599DataModel.P7Cooling.P7CircuitPump ))
			{
				return null;
			}
			return ((DIN18599DataModel.P7Cooling.P7CircuitPump)obj);
		}

		/// <summary>
		/// Cast straight from the indexer, so a missing ID gives null. An entry of another type
		/// would throw InvalidCastException instead of returning null as the typed getters above
		/// do.
		/// </summary>
		public DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipe GetHeatingCircuitPipe(string pID)        {
			DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipe pipe = (DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipe)m_P58CircuitPipes[pID];
			if(pipe == null)
				return null;
			else
				return pipe;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P58Storage GetHeatStorage(string pID)        {
			DIN18599DataModel.P58HeatingDHWSystems.P58Storage storage = (DIN18599DataModel.P58HeatingDHWSystems.P58Storage)m_P58Storages[pID];
			if(storage == null)
				return null;
			else
				return storage;
		}

		public DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoiler GetHeatGeneratorBoiler(string pID)        
		{
			Object obj= m_P58Generators[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoiler ))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoiler)m_P58Generators[pID]);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrict GetHeatGeneratorDistrict(string pID)        
		{
			Object obj= m_P58Generators[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrict ))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrict)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorBiomassManuallyLoaded GetHeatGeneratorBiomassManually(string pID)        
		{
			Object obj= m_P58Generators[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorBiomassManuallyLoaded ))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorBiomassManuallyLoaded)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolar GetHeatGeneratorSolar(string pID)        
		{
			Object obj= m_P58Generators[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolar ))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolar)obj); 
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorElectric GetHeatGeneratorElectric(string pID)        
		{
			Object obj= m_P58Generators[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorElectric ))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorElectric)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorFuelDecentral GetHeatGeneratorFuelDecentral(string pID)        
		{
			Object obj= m_P58Generators[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorFuelDecentral ))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorFuelDecentral)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorHallHeatingDecentral GetHeatGeneratorHallDecentral(string pID)        
		{
			Object obj= m_P58Generators[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorHallHeatingDecentral ))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorHallHeatingDecentral)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorElectric GetDHWGeneratorElectric(string pID)        
		{
			Object obj= m_P58Generators[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorElectric ))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorElectric)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorStation GetDHWGeneratorStation(string pID)        
		{
			Object obj= m_P58Generators[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorStation ))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorStation)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorGasFlowHeater GetDHWGeneratorGasFlowHeater(string pID)        
		{
			Object obj= m_P58Generators[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorGasFlowHeater ))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorGasFlowHeater)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorHeatedStorage GetDHWGeneratorHeatedStorage(string pID)        
		{
			Object obj= m_P58Generators[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorHeatedStorage ))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorHeatedStorage)obj);
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump GetHeatGeneratorHeatPump(string pID)        
		{
			Object obj= m_P58Generators[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump ))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump)obj);
		}

		public DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPump GetHeatGeneratorSorptionHeatPump(string pID)        
		{
			Object obj= m_P58Generators[pID];
			if(obj == null || !(obj is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPump ))
			{
				return null;
			}
			return ((DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPump)obj);
		}
		public DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPump GetHeatGeneratorHeatPumpRV(string pID)        
		{
			Object obj= m_P58Generators[pID];
			if(obj == null || !(obj is DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPump ))
			{
				return null;
			}
			return ((DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPump)obj);
		}
		public DIN18599DataModel.P7Cooling.P7ColdGenerator GetColdGenerator(string pID)        
		{
			Object obj= m_P7Generators[pID];
			if(obj == null || !(obj is DIN18599DataModel.P7Cooling.P7ColdGenerator ))
			{
				return null;
			}
			return ((DIN18599DataModel.P7Cooling.P7ColdGenerator)obj);
		}
#endregion get p58

#region Delete Generators and Emissions
		/// <summary>
		/// Component deletion checks CanBeDeleted, then removes the entry if it is present. Unlike
		/// unit and circuit deletion, OnDelete is not called. An allowed entry missing from the
		/// table reports P0_DataModel_Error_0025.
		/// </summary>
		public bool DeleteEmissionP58(DIN18599DataModel.P58HeatingDHWSystems.P58Emission pElem)     
		{
			if(pElem.CanBeDeleted())
			{
				if(m_P58Emissions.ContainsKey(pElem.strObjectID))
				{
					m_P58Emissions.Remove(pElem.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pElem.strObjectID,
							pElem.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0025",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		/// <summary>
		/// Finds the entry through GetP58Emission, so an ID of any P58 emission type works; unknown
		/// IDs return false without a report.
		/// </summary>
		public bool DeleteEmissionP58(string pID)      
		{
			if(this.GetP58Emission(pID)==null)
				return false;
			
			return this.DeleteEmissionP58(this.GetP58Emission(pID));
		}

		/// <summary>
		/// Same sequence for P7 emissions, reporting P0_DataModel_Error_0026 when missing.
		/// </summary>
		public bool DeleteEmissionP7(DIN18599DataModel.P7Cooling.P7Emission pElem)     
		{
			if(pElem.CanBeDeleted())
			{
				if(m_P7Emissions.ContainsKey(pElem.strObjectID))
				{
					m_P7Emissions.Remove(pElem.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pElem.strObjectID,
							pElem.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0026",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		public bool DeleteEmissionP7(string pID)      
		{
			if(this.GetP7Emission(pID)==null)
				return false;
			
			return this.DeleteEmissionP7(this.GetP7Emission(pID));
		}


		/// <summary>
		/// Pump deletion reports P0_DataModel_Error_0044 when an allowed pump is not stored here.
		/// </summary>
		public bool DeleteCircuitPumpP58(DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPump pElem)      
		{
			if(pElem.CanBeDeleted())
			{
				if(m_P58CircuitPumps.ContainsKey(pElem.strObjectID))
				{
					m_P58CircuitPumps.Remove(pElem.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pElem.strObjectID,
							pElem.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0044",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		public bool DeleteCircuitPumpP58(string pID)       
		{
			if(this.GetHeatingCircuitPump(pID) == null)
				return false;
			
			return this.DeleteCircuitPumpP58(this.GetHeatingCircuitPump(pID));
		}


		/// <summary>
		/// Reports P0_DataModel_Error_0045 for a missing cooling pump.
		/// </summary>
		public bool DeleteCircuitPumpP7(DIN18599DataModel.P7Cooling.P7CircuitPump pElem)      
		{
			if(pElem.CanBeDeleted())
			{
				if(m_P7CircuitPumps.ContainsKey(pElem.strObjectID))
				{
					m_P7CircuitPumps.Remove(pElem.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pElem.strObjectID,
							pElem.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0045",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		public bool DeleteCircuitPumpP7(string pID)       
		{
			if(this.GetP7CircuitPump(pID) == null)
				return false;
			
			return this.DeleteCircuitPumpP7(this.GetP7CircuitPump(pID));
		}

		/// <summary>
		/// Reports P0_DataModel_Error_0046 for a missing pipe.
		/// </summary>
		public bool DeleteCircuitPipeP58(DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipe pElem)      
		{
			if(pElem.CanBeDeleted())
			{
				if(m_P58CircuitPipes.ContainsKey(pElem.strObjectID))
				{
					m_P58CircuitPipes.Remove(pElem.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pElem.strObjectID,
							pElem.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0046",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		public bool DeleteCircuitPipeP58(string pID)       
		{
			if(this.GetHeatingCircuitPipe(pID) == null)
				return false;
			
			return DeleteCircuitPipeP58(this.GetHeatingCircuitPipe(pID));
		}

		/// <summary>
		/// Reports P0_DataModel_Error_0047 for a missing storage.
		/// </summary>
		public bool DeleteStorageP58(DIN18599DataModel.P58HeatingDHWSystems.P58Storage pElem)        
		{
			if(pElem.CanBeDeleted())
			{
				if(m_P58Storages.ContainsKey(pElem.strObjectID))
				{
					m_P58Storages.Remove(pElem.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pElem.strObjectID,
							pElem.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0047",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		public bool DeleteStorageP58(string pID)        
		{
			if(this.GetHeatStorage(pID)==null)
				return false;
			
			return DeleteStorageP58(this.GetHeatStorage(pID));
		}


		/// <summary>
		/// Accepts any P58 generator type and reports P0_DataModel_Error_0027 when it is missing.
		/// </summary>
		public bool DeleteGeneratorP58(DIN18599DataModel.P58HeatingDHWSystems.P58Generator pElem)      
		{
			if(pElem.CanBeDeleted())
			{
				if(m_P58Generators.ContainsKey(pElem.strObjectID))
				{
					m_P58Generators.Remove(pElem.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pElem.strObjectID,
							pElem.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0027",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		public bool DeleteGeneratorP58(string pID)       
		{
			if(this.GetP58Generator(pID)==null)
				return false;
			
			return this.DeleteGeneratorP58(this.GetP58Generator(pID));
		}

		/// <summary>
		/// Cooling generators report P0_DataModel_Error_0059 when missing.
		/// </summary>
		public bool DeleteGeneratorP7(DIN18599DataModel.P7Cooling.P7ColdGenerator pElem)      
		{
			if(pElem.CanBeDeleted())
			{
				if(m_P7Generators.ContainsKey(pElem.strObjectID))
				{
					m_P7Generators.Remove(pElem.strObjectID);
					return true;
				}
				else
				{
					if(this.theAddInterfaces.theEvents != null)
					{
						this.theAddInterfaces.theEvents.TriggerError(
							this.strObjectID,
							pElem.strObjectID,
							pElem.strName,
							(Int16)DIN18599EventHandling.ErrorCodes.DataModel,
							"P0_DataModel_Error_0059",
							"called by parent object with ID: " + this.strObjectID,
							false);

					}
				}
			}
			return false;
		}
		public bool DeleteGeneratorP7(string pID)       
		{
			if(this.GetColdGenerator(pID)==null)
				return false;
			
			return this.DeleteGeneratorP7(this.GetColdGenerator(pID));
		}

		/// <summary>
		/// Bulk clean-up by reference count that removes unreferenced emissions without calling
		/// CanBeDeleted. IDs are collected before removal so the enumeration stays valid.
		/// </summary>
		public void DeleteAllUnusedEmissionsP58()
		{
			ArrayList tmpList= new ArrayList();
			foreach(DIN18599DataModel.P58HeatingDHWSystems.P58Emission obj in m_P58Emissions.Values)
			{
				if(obj.iReferenceCount < 1)
				{
					tmpList.Add(obj.strObjectID);
				}
			}
			foreach(string str in tmpList)
			{
				m_P58Emissions.Remove(str);
			}
		}

		public void DeleteAllUnusedEmissionsP7()
		{
			ArrayList tmpList= new ArrayList();
			foreach(DIN18599DataModel.P7Cooling.P7Emission obj in m_P7Emissions.Values)
			{
				if(obj.iReferenceCount < 1)
				{
					tmpList.Add(obj.strObjectID);
				}
			}
			foreach(string str in tmpList)
			{
				m_P7Emissions.Remove(str);
			}
		}

		public void DeleteAllUnusedCircuitPumpsP58()
		{
			ArrayList tmpList= new ArrayList();
			foreach(DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPump obj in m_P58CircuitPumps.Values)
			{
				if(obj.iReferenceCount < 1)
				{
					tmpList.Add(obj.strObjectID);
				}
			}
			foreach(string str in tmpList)
			{
				m_P58CircuitPumps.Remove(str);
			}
		}
		public void DeleteAllUnusedCircuitPumpsP7()
		{
			ArrayList tmpList= new ArrayList();
			foreach(DIN18599DataModel.P7Cooling.P7CircuitPump obj in m_P7CircuitPumps.Values)
			{
				if(obj.iReferenceCount < 1)
				{
					tmpList.Add(obj.strObjectID);
				}
			}
			foreach(string str in tmpList)
			{
				m_P7CircuitPumps.Remove(str);
			}
		}
		public void DeleteAllUnusedCircuitPipesP58()
		{
			ArrayList tmpList= new ArrayList();
			foreach(DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipe obj in m_P58CircuitPipes.Values)
			{
				if(obj.iReferenceCount < 1)
				{
					tmpList.Add(obj.strObjectID);
				}
			}
			foreach(string str in tmpList)
			{
				m_P58CircuitPipes.Remove(str);
			}
		}

		public void DeleteAllUnusedStoragesP58()
		{
			ArrayList tmpList= new ArrayList();
			foreach(DIN18599DataModel.P58HeatingDHWSystems.P58Storage obj in m_P58Storages.Values)
			{
				if(obj.iReferenceCount < 1)
				{
					tmpList.Add(obj.strObjectID);
				}
			}
			foreach(string str in tmpList)
			{
				m_P58Storages.Remove(str);
			}
		}
		/// <summary>
		/// Same two-pass removal for heating and DHW generators.
		/// </summary>
		public void DeleteAllUnusedGeneratorsP58()
		{
			ArrayList tmpList= new ArrayList();
			foreach(DIN18599DataModel.P58HeatingDHWSystems.P58Generator obj in m_P58Generators.Values)
			{
				if(obj.iReferenceCount < 1)
				{
					tmpList.Add(obj.strObjectID);
				}
			}
			foreach(string str in tmpList)
			{
				m_P58Generators.Remove(str);
			}
		}
		public void DeleteAllUnusedGeneratorsP7()
		{
			ArrayList tmpList= new ArrayList();
			foreach(DIN18599DataModel.P7Cooling.P7ColdGenerator obj in m_P7Generators.Values)
			{
				if(obj.iReferenceCount < 1)
				{
					tmpList.Add(obj.strObjectID);
				}
			}
			foreach(string str in tmpList)
			{
				m_P7Generators.Remove(str);
			}
		}
#endregion Delete Generators and Emissions

 
		/// <summary>
		/// Unlike the table properties, the geometry and area objects can be replaced through their
		/// setters.
		/// </summary>
		public P0Geometry BuildingGeometry
		{
			get { return m_BuildingGeometry; }
			set { m_BuildingGeometry = value; }
		}

		public P0BuildingAreaAndVolume BuildingAreaAndVolume
		{
			get { return m_BuildingAreaAndVolume; }
			set { m_BuildingAreaAndVolume = value; }
		}


		/// <summary>
		/// Assignment is refused like for the unit tables. Profiles are added through
		/// AddUserProfile, or implicitly by GetUserProfile.
		/// </summary>
		public SOLRETECHashtable UserProfiles
		{
			get { return m_UserProfiles; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0008",
						"DIN18599Building.UserProfiles",
						false);
			}
		}

		/// <summary>
		/// Stores the given profile when its ID is free and resets its iReferenceCount to zero. It
		/// returns false for null or for a taken ID, without a report.
		/// </summary>
		public bool AddUserProfile(DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
		{
			if(pUP == null)
				return false;

			if(!IsUserProfileAvailable(pUP.strObjectID))
			{
				m_UserProfiles.Add(pUP.strObjectID, pUP);
				// Starting at zero means DeleteUserProfile and DeleteAllUnusedUserProfiles treat
				// the profile as unused until something raises the count.
				pUP.iReferenceCount = 0;
				return true;
			}
			return false;
		}
		/// <summary>
		/// A taken ID reports general_error_0005 and returns null. Otherwise it stores a CloneThis
		/// copy of the standard profile when the method parameters have one, or a blank profile
		/// with the ID and an empty name.
		/// </summary>
		public DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile AddUserProfile(string strIDUP)
		{
			if(IsUserProfileAvailable(strIDUP))
			{
				// Reads the stored profile's name for the report, which needs theAddInterfaces to
				// be set.
				if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError(
					strObjectID, strIDUP, 
					((DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile)m_UserProfiles[strIDUP]).strName,
					(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
					"general_error_0005",
					false);

				return null;
			}

			if(theAddInterfaces != null && theAddInterfaces.theMethodParameters != null && theAddInterfaces.theMethodParameters.GetP10MethodParameters().IsStandardUserProfileAvailable(strIDUP))
			{
				DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile theUP = theAddInterfaces.theMethodParameters.GetP10MethodParameters().GetStandardUserProfile(strIDUP).CloneThis();
				m_UserProfiles.Add(theUP.strObjectID, theUP);
				theUP.iReferenceCount = 0;
				return theUP;
			}
			else
			{
				// Fallback when there are no interfaces, no method parameters or no standard
				// profile. An empty-named profile is still created, so later lookups of the ID
				// succeed.
				DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile theFinal = new DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile(strIDUP, "");
				m_UserProfiles.Add(strIDUP, theFinal);
				theFinal.iReferenceCount = 0;
				return theFinal;
			}
		}

		/// <summary>
		/// Existence check only; unlike GetUserProfile it never adds.
		/// </summary>
		public bool IsUserProfileAvailable(string pID)
		{
			if(m_UserProfiles.ContainsKey(pID))
				return true;
			else
				return false;
		}
		/// <summary>
		/// pUP must not be null.
		/// </summary>
		public bool IsUserProfileAvailable(DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
		{
			if(m_UserProfiles.ContainsKey(pUP.strObjectID))
				return true;
			else
				return false;
		}

		/// <summary>
		/// This will add standard user profiles from the current data base if not already available
		/// </summary>
		/// <param name="pID"></param>
		/// <returns></returns>
		public DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile GetUserProfile(string pID)
		{
			// Null or empty IDs return null. Any other ID returns a stored profile, first adding
			// one through AddUserProfile when it is missing. The duplicate branch there, the only
			// one that returns null, is not reached from here.
			if(pID == null || pID == "")
				return null;

			if(IsUserProfileAvailable(pID))
				return (DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile)m_UserProfiles[pID];

			DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile theUP =  AddUserProfile(pID);
			if(theUP!=null)
				return theUP;
			
			return null;
		}
		/// <summary>
		/// Unknown IDs return false without a report.
		/// </summary>
		public bool DeleteUserProfile(string pID)      
		{
			if(IsUserProfileAvailable(pID))
				return DeleteUserProfile((DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile)m_UserProfiles[pID]);
			return false;
		}
		/// <summary>
		/// A profile still referenced (count above zero) is kept and general_error_0003 is
		/// reported. Otherwise it is removed under its object ID.
		/// </summary>
		public bool DeleteUserProfile(DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
		{
			if(pUP == null)
				return false;

			if(pUP.iReferenceCount > 0)
			{
				if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError(
					strObjectID, pUP.strObjectID, pUP.strName,
					(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
					"general_error_0003",
					"Der Referenzzähler ist größer null",
					false);
				return false;
			}
			m_UserProfiles.Remove(pUP.strObjectID);
			return true;
		}
		/// <summary>
		/// Called by CleanUpDataModel; removes profiles whose iReferenceCount is below one, in two
		/// passes.
		/// </summary>
		internal void DeleteAllUnusedUserProfiles()
		{
			ArrayList tmpList= new ArrayList();
			foreach(DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile obj in m_UserProfiles.Values)
			{
				if(obj.iReferenceCount < 1)
				{
					tmpList.Add(obj.strObjectID);
				}
			}
			foreach(string str in tmpList)
			{
				m_UserProfiles.Remove(str);
			}
		}

		/// <summary>
		/// dieses Objekt BLEIBT HIER!! Es ist das Gebäudeobjekt im Speicher und dieses hat nun mal geggende P10ApproximateDHWDemandParameter zu führen
		/// </summary>
		public SOLRETECHashtable ApproxDHWDemand
		{
			// Assignment is refused with general_error_0008; entries are managed through
			// AddDHWDemand, GetDHWDemand and DeleteDHWDemand.
			get { return m_ApproxDHWDemand; }
			set { if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError((Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
						"general_error_0008",
						"DIN18599Building.ApproxDHWDemand",
						false);
			}
		}

		/// <summary>
		/// Returns false if already available!
		/// </summary>
		/// <param name="pDHW"></param>
		/// <returns></returns>
		public bool AddDHWDemand(DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ApproximateDHWDemandParameter pDHW)
		{
			// Null gives false. A taken ID reports general_error_0005 and gives false. Otherwise
			// the object is stored and its reference count is reset to zero.
			if(pDHW == null)
				return false;

			if(IsDHWDemandAvailable(pDHW.strObjectID))
			{
				if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError(
					strObjectID, pDHW.strObjectID, pDHW.strName,
					(Int16)DIN18599EventHandling.ErrorCodes.generalError,
					"general_error_0005",
					false);
			}
			else
			{
				m_ApproxDHWDemand.Add(pDHW.strObjectID, pDHW);
				pDHW.iReferenceCount = 0;
				return true;
			}
			return false;
		}
		/// <summary>
		/// Adds (checking only for identical IDs) and obtains the P10ApproximateDHWDemandParameter from current standard table DHWDemand.xml
		/// </summary>
		/// <param name="strIDUP"></param>
		/// <returns></returns>
		public DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ApproximateDHWDemandParameter AddDHWDemand(string strIDUP)
		{
			// Same steps as AddUserProfile(string): a taken ID reports and returns null, a
			// standard entry from the method parameters is stored when one exists, and otherwise a
			// blank one with an empty name is stored.
			if(IsDHWDemandAvailable(strIDUP))
			{
				if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError(
					strObjectID, strIDUP, 
					((DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ApproximateDHWDemandParameter)m_ApproxDHWDemand[strIDUP]).strName,
					(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
					"general_error_0005",
					false);

				return null;
			}

			if(theAddInterfaces != null && theAddInterfaces.theMethodParameters != null && theAddInterfaces.theMethodParameters.GetP10MethodParameters().IsStandardApproximateDHWDemandAvailable(strIDUP))
			{
				// Stores the object exactly as GetStandardApproximateDHWDemand returns it and sets
				// its reference count to zero; AddUserProfile, by contrast, stores a CloneThis
				// result.
				DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ApproximateDHWDemandParameter theUP = theAddInterfaces.theMethodParameters.GetP10MethodParameters().GetStandardApproximateDHWDemand(strIDUP);
				m_ApproxDHWDemand.Add(theUP.strObjectID, theUP);
				theUP.iReferenceCount = 0;
				return theUP;
			}
			else
			{
				DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ApproximateDHWDemandParameter theFinal = new DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ApproximateDHWDemandParameter(strIDUP, "");
				m_ApproxDHWDemand.Add(strIDUP, theFinal);
				theFinal.iReferenceCount = 0;
				return theFinal;
			}
		}

		public bool IsDHWDemandAvailable(string pID)
		{
			if(m_ApproxDHWDemand.ContainsKey(pID))
				return true;
			else
				return false;
		}

		public bool IsDHWDemandAvailable(DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ApproximateDHWDemandParameter pDHW)
		{
			if(m_ApproxDHWDemand.ContainsKey(pDHW.strObjectID))
				return true;
			else
				return false;
		}

		/// <summary>
		/// This will add standard approx DHW demand from the current data base if not already available
		/// </summary>
		/// <param name="pID"></param>
		/// <returns></returns>
		public DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ApproximateDHWDemandParameter GetDHWDemand(string pID)
		{
			// Works like GetUserProfile: a missing non-empty ID is added through AddDHWDemand
			// before it is returned.
			if(pID == null || pID == "")
				return null;

			if(IsDHWDemandAvailable(pID))
				return (DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ApproximateDHWDemandParameter)m_ApproxDHWDemand[pID];

			DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ApproximateDHWDemandParameter theUP =  AddDHWDemand(pID);
			if(theUP!=null)
				return theUP;

			return null;
		}
		/// <summary>
		/// An unknown ID reports MethodParameters_Error_0006 with the ID in the message and returns
		/// false.
		/// </summary>
		public bool DeleteDHWDemand(string pID)      
		{
			if(IsDHWDemandAvailable(pID))
				return DeleteDHWDemand((DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ApproximateDHWDemandParameter)m_ApproxDHWDemand[pID]);
			else
				if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError(
					pID,
					(Int16)DIN18599EventHandling.ErrorCodes.MethodParameters,
					"MethodParameters_Error_0006",
					pID + " ist nicht im DIN18599Building vorhanden.",
					false);
			return false;
		}
		/// <summary>
		/// Refuses while iReferenceCount is above zero, reporting general_error_0003; otherwise
		/// removes the entry by its object ID.
		/// </summary>
		public bool DeleteDHWDemand(DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ApproximateDHWDemandParameter pDHW)
		{
			if(pDHW == null)
				return false;

			if(pDHW.iReferenceCount > 0)
			{
				if(this.theAddInterfaces.theEvents != null)
					this.theAddInterfaces.theEvents.TriggerError(
					strObjectID, pDHW.strObjectID, pDHW.strName,
					(Int16)(Int16)DIN18599EventHandling.ErrorCodes.generalError,
					"general_error_0003",
					"Der Referenzzähler ist größer null",
					false);
				return false;
			}
			m_ApproxDHWDemand.Remove(pDHW.strObjectID);
			return true;
		}
		/// <summary>
		/// Called by CleanUpDataModel; two-pass removal of unreferenced DHW demands.
		/// </summary>
		internal void DeleteAllUnusedDHWDemands()
		{
			ArrayList tmpList= new ArrayList();
			foreach(DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ApproximateDHWDemandParameter obj in m_ApproxDHWDemand.Values)
			{
				if(obj.iReferenceCount < 1)
				{
					tmpList.Add(obj.strObjectID);
				}
			}
			foreach(string str in tmpList)
			{
				m_ApproxDHWDemand.Remove(str);
			}
		}


		public DIN18599DataModel.P1Navigator.P1NetEnergy NetEnergy
		{
			get { return m_NetEnergy; }
			set { m_NetEnergy = value; }
		}
		/// <summary>
		/// Chooses between the two final energy results. The Hi object is returned when
		/// BuildingParameters asks for the lower calorific value; otherwise the Hs object is
		/// returned, which is also the result when BuildingParameters is null. The setter ignores
		/// assignments; set FinalEnergyHi or FinalEnergyHs instead.
		/// </summary>
		public DIN18599DataModel.P1Navigator.P1FinalEnergyBuilding FinalEnergy
		{
			get  
			{ 
				if(this.BuildingParameters == null)
					return m_FinalEnergyHs;

				if(this.BuildingParameters.bShowFinalEnergyBasedOnLowerCalorficValue)
					return m_FinalEnergyHi;
				else
					return m_FinalEnergyHs;
			}
			set { }
		}
		/// <summary>
		/// Direct access to each final energy variant; FinalEnergy picks between them.
		/// </summary>
		public DIN18599DataModel.P1Navigator.P1FinalEnergyBuilding FinalEnergyHi
		{
			get { return m_FinalEnergyHi; }
			set { m_FinalEnergyHi = value; }
		}
		public DIN18599DataModel.P1Navigator.P1FinalEnergyBuilding FinalEnergyHs
		{
			get { return m_FinalEnergyHs; }
			set { m_FinalEnergyHs = value; }
		}
		/// <summary>
		/// Direct access to each primary energy variant; PrimaryEnergy picks between them.
		/// </summary>
		public DIN18599DataModel.P1Navigator.P1PrimaryEnergyBuilding PrimaryEnergyNonRenewable
		{
			get { return m_PrimaryEnergyNonRenewable; }
			set { m_PrimaryEnergyNonRenewable = value; }
		}
		public DIN18599DataModel.P1Navigator.P1PrimaryEnergyBuilding PrimaryEnergyTotal
		{
			get { return m_PrimaryEnergyTotal; }
			set { m_PrimaryEnergyTotal = value; }
		}
		/// <summary>
		/// Picks the non-renewable or the total primary energy object by the factor type in
		/// ResultsParameterBuilding, and falls back to BuildingParameters only when that is null.
		/// Any type other than NonRenewable selects the total. The setter ignores assignments.
		/// </summary>
		public DIN18599DataModel.P1Navigator.P1PrimaryEnergyBuilding PrimaryEnergy
		{
			get 
			{ 
				if(this.ResultsParameterBuilding != null)
				{
					if(this.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor == DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfPrimaryEnergyFactor.NonRenewable)
						return m_PrimaryEnergyNonRenewable;
					else
						return m_PrimaryEnergyTotal;
				}
				else
				{
					// Needs BuildingParameters to be set when ResultsParameterBuilding is null,
					// since it is read without a check.
					if(this.BuildingParameters.enTypeOfPrimaryEnergyFactor == DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfPrimaryEnergyFactor.NonRenewable)
						return m_PrimaryEnergyNonRenewable;
					else
						return m_PrimaryEnergyTotal;
				}
			}
			set {  }			
		}
		public DIN18599DataModel.P1Navigator.P1EnergyBalanceSystemBoundary FinalEnergyBalanceAtSystemBoundary
		{
			get { return m_FinalEnergyBalanceAtSystemBoundary; }
			set { m_FinalEnergyBalanceAtSystemBoundary = value; }
		}
		public DIN18599DataModel.P1Navigator.P1EnergyBalanceSystemBoundary PrimaryEnergyBalanceAtSystemBoundary
		{
			get { return m_PrimaryEnergyBalanceAtSystemBoundary; }
			set { m_PrimaryEnergyBalanceAtSystemBoundary = value; }
		}
		public DIN18599DataModel.P1Navigator.P1EnergyBalanceSystemBoundary Co2BalanceAtSystemBoundary
		{
			get { return m_Co2BalanceAtSystemBoundary; }
			set { m_Co2BalanceAtSystemBoundary = value; }
		}

		/// <summary>
		/// The setter discards the value; sources are managed through the methods below.
		/// </summary>
		public SOLRETECHashtable EnergySources
		{
			get { return m_EnergySources; }
			set {  }
		}
		/// <summary>
		/// Adds only when the slot for the ID is empty, so this method does not replace a stored
		/// source.
		/// </summary>
		public void AddEnergySource(DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pSrc)
		{
			if(m_EnergySources[pSrc.strObjectID] == null)
				m_EnergySources.Add(pSrc.strObjectID, pSrc);
		}
		/// <summary>
		/// Returns the stored source when the ID is taken, ignoring the factor arguments. Otherwise
		/// it creates, stores and returns a new one.
		/// </summary>
		public DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource NewEnergySource(string pID, string pName, DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource pCategory, DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfEnergySource pTypeOfEnergySource, float pf_p_total, float pf_p_notRenewable, float pf_HS_HI)
		{
			if(m_EnergySources[pID] == null)
			{
				DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource theSource= new DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource(pID, pName, pCategory, pTypeOfEnergySource, pf_p_total, pf_p_notRenewable, pf_HS_HI);
				m_EnergySources.Add(pID, theSource);
				return theSource;
			}
			else
				return (DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource)m_EnergySources[pID];
		}
		/// <summary>
		/// Same as above, and also sets the CO2 factor on a new source; a stored source keeps its
		/// own CO2 value.
		/// </summary>
		public DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource NewEnergySource(string pID, string pName, DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource pCategory, DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfEnergySource pTypeOfEnergySource, float pf_p_total, float pf_p_notRenewable, float pf_HS_HI, float pCO2)
		{
			if (m_EnergySources[pID] == null)
			{
				DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource theSource = new DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource(pID, pName, pCategory, pTypeOfEnergySource, pf_p_total, pf_p_notRenewable, pf_HS_HI);
				theSource.fCO2 = pCO2;
				m_EnergySources.Add(pID, theSource);
				return theSource;
			}
			else
				return (DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource)m_EnergySources[pID];
		}

		/// <summary>
		/// Not a pure check. When the ID is not stored but the method parameters know it, a clone
		/// is added under pID and true is returned. A null ID, or a source unknown in both places,
		/// gives false.
		/// </summary>
		public bool IsUsedEnergySourceAvailable(string pID)
		{
			if(pID == null)
				return false;

			if(m_EnergySources[pID] != null)
				return true;

			DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource theSource = null;
			if(theAddInterfaces != null && theAddInterfaces.theMethodParameters != null)
			{
				theSource = theAddInterfaces.theMethodParameters.GetP1MethodParameters().GetEnergySource(pID);
			}

			if(theSource != null)
			{
				m_EnergySources.Add(pID, theSource.CloneThis());
				return true;
			}
			else
				return false;
		}
		/// <summary>
		/// Null or empty IDs, and sources unknown both here and in the method parameters, yield the
		/// given default. A known ID may be cloned into this building along the way through
		/// IsUsedEnergySourceAvailable.
		/// </summary>
		public DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource GetEnergySourceOrDefault(string pID, DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pDefaultEnergySource)
		{
			if(pID == null)
				return pDefaultEnergySource;

			if(pID == "")
				return pDefaultEnergySource;

			if(IsUsedEnergySourceAvailable(pID))
				return (DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource)m_EnergySources[pID];
			else
				return pDefaultEnergySource;
		}
		/// <summary>
		/// Returns the stored source, adding it from the method parameters through
		/// IsUsedEnergySourceAvailable when needed. If that fails it asks the method parameters
		/// once more, and null means neither place has the ID.
		/// </summary>
		public DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource GetEnergySource(string pID)       
		{
			if(IsUsedEnergySourceAvailable(pID))
				return (DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource)m_EnergySources[pID];
			
			DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource theSource = null;

			if(theAddInterfaces != null && theAddInterfaces.theMethodParameters != null)
			{
				theSource = theAddInterfaces.theMethodParameters.GetP1MethodParameters().GetEnergySource(pID);
			}
			
			
			if(theSource != null)
			{
				m_EnergySources.Add(theSource.strObjectID, theSource.CloneThis());
				return theSource;
			}


			return null;
		}

		/// <summary>
		/// Removal without reference checks.
		/// </summary>
		public void DeleteEnergySource(string pID)     
		{
			m_EnergySources.Remove(pID);
		}
		public void DeleteEnergySource(DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pSrc)     
		{
			m_EnergySources.Remove(pSrc.strObjectID);
		}
	

		/// <summary>
		/// Recreates the P1 energy result objects, sets the regulation, valuation and LCA results
		/// to null, and gives ResultsParameterBuilding and BuildingAreaAndVolume fresh objects. The
		/// parameterless and interface constructors call it; copies and loaded files keep
		/// initializer objects instead, so results are not carried over.
		/// </summary>
		public void ResetBuildingResultObjects()
		{
			//Initialisierung der Ergebnis-Objekt, um alle Daten freizugeben.
			m_NetEnergy = new DIN18599DataModel.P1Navigator.P1NetEnergy();
			// The final energy objects are built with this building, unlike the initializer
			// versions, which are built without one.
			m_FinalEnergyHi = new DIN18599DataModel.P1Navigator.P1FinalEnergyBuilding(this);
			m_FinalEnergyHs = new DIN18599DataModel.P1Navigator.P1FinalEnergyBuilding(this);
			m_PrimaryEnergyNonRenewable = new DIN18599DataModel.P1Navigator.P1PrimaryEnergyBuilding();
			m_PrimaryEnergyTotal = new DIN18599DataModel.P1Navigator.P1PrimaryEnergyBuilding();
			m_FinalEnergyBalanceAtSystemBoundary = new DIN18599DataModel.P1Navigator.P1EnergyBalanceSystemBoundary();
			m_PrimaryEnergyBalanceAtSystemBoundary = new DIN18599DataModel.P1Navigator.P1EnergyBalanceSystemBoundary();
			m_Co2BalanceAtSystemBoundary = new DIN18599DataModel.P1Navigator.P1EnergyBalanceSystemBoundary();

			// Readers of these six results must handle null until they are set again.
			m_ResultsEnEV07 = null;
			m_ResultsEnEV09 = null;
			m_ResultsEnEV13 = null;
			m_ResultsGEG20 = null;
			m_ResultsGModG = null;
			m_EnergyResultsLCA = null;


			m_ResultsParameterBuilding = new DIN18599DataModel.P0GeneralModel.Results.DIN18599BuildingResultsParameter();

			// Set through the property, which only assigns the field.
			this.BuildingAreaAndVolume = new P0BuildingAreaAndVolume();
		}

		/// <summary>
		/// Removes unreferenced constructions, windows, user profiles and DHW demands. Lighting,
		/// shading, HVAC components and energy sources are left as they are.
		/// </summary>
		public void CleanUpDataModel()
		{		
			this.DeleteAllUnusedConstructions();
			this.DeleteAllUnusedWindows();
			this.DeleteAllUnusedUserProfiles();
			this.DeleteAllUnusedDHWDemands();

		}

		#region Additional Data for DIN 13370
		public DIN13370GroundProperties DIN13370Ground
		{
			get { return m_DIN13370Ground; }
			set { m_DIN13370Ground = value; }
		}

		#endregion

		#region Additional Data for EnEV
		/// <summary>
		/// The result properties below return null after ResetBuildingResultObjects until they are
		/// assigned.
		/// </summary>
		public DIN18599DataModel.EnEV.ResultsEnEVBuilding ResultsEnEV07
		{
			get { return m_ResultsEnEV07; }
			set { m_ResultsEnEV07 = value; }
		}
		public DIN18599DataModel.EnEV.ResultsEnEV09Building ResultsEnEV09
		{
			get { return m_ResultsEnEV09; }
			set { m_ResultsEnEV09 = value; }
		}
		public DIN18599DataModel.EnEV.ResultsEnEV09Building ResultsEnEV13
		{
			get { return m_ResultsEnEV13; }
			set { m_ResultsEnEV13 = value; }
		}
		public DIN18599DataModel.EnEV.ResultsGEG20Building ResultsGEG20
		{
			get { return m_ResultsGEG20; }
			set { m_ResultsGEG20 = value; }
		}
		public DIN18599DataModel.GModG.ResultsGModGBuilding ResultsGModG
		{
			get { return m_ResultsGModG; }
			set { m_ResultsGModG = value; }
		}

		public DIN18599DataModel.LCA.ResultsLCABuilding EnergyResultsLCA
		{
			get { return m_EnergyResultsLCA; }
			set { m_EnergyResultsLCA = value; }
		}

		public DIN18599DataModel.EnEV.EnEVRelatedInput InputEnEV
		{
			get { return m_InputEnEV; }
			set { m_InputEnEV = value; }
		}

		#endregion

        #region Private Member Functions, not serializeble

        private string GetSOLRETECSimVersion(System.Reflection.AssemblyName pname)
		{
			int i_helper = 0;
			string retVers = pname.Version.ToString();
			retVers = pname.Version.Major.ToString() + "_";
			i_helper = pname.Version.Minor;
			// Values below 10 get a leading zero. Values of 100 or more keep all their digits, so
			// Build 123 gives "123".
			if(i_helper < 10)
				retVers += "0" + i_helper.ToString() + "_";
			else
				retVers += i_helper.ToString() + "_";

			i_helper = pname.Version.Build;
			if(i_helper < 10)
				retVers += "0" + i_helper.ToString();
			else
				retVers += i_helper.ToString();
		
			return retVers;
		}
		/// <summary>
		/// Does nothing without interfaces or method parameters, or when the database ID already
		/// matches strReferencesValidFor. Otherwise it records the new ID first and then asks the
		/// method parameters to update this building for the changed database edition.
		/// BuildingParameters must be set at that point.
		/// </summary>
		public void ForceUpdateOfDataModelFromCurrentDatabase()
		{
			//check if the data base edition is the same as in the BuildingParameters
			if(theAddInterfaces != null && theAddInterfaces.theMethodParameters != null)
				if(BuildingParameters.strReferencesValidFor != this.AdditionalInterfaces.theMethodParameters.CurrentlySelectedDataTablesAndStructures.strDatabaseID)
				{
					BuildingParameters.strReferencesValidFor = this.AdditionalInterfaces.theMethodParameters.CurrentlySelectedDataTablesAndStructures.strDatabaseID;
					AdditionalInterfaces.theMethodParameters.UpdateDataModelAfterChangeInDataBaseEdition(this);
				}
		}
		#endregion

		#region SimplifiedGeometry

		public DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry.P0SimplifiedGeometryAssigningFromBuildingSettings SimplifiedGeometryAssigningFromBuilding
		{
			get { return m_SimplifiedGeometryAssigningFromBuilding; }
			set { m_SimplifiedGeometryAssigningFromBuilding = value; }
		}

		#endregion

		#region P0BuildingParameters
		/// <summary>
		/// Set by every constructor. The parameterless and interface constructors bind a new object
		/// to this building, the copy constructor copies the source's when present, and the reading
		/// constructor reads it or falls back to a new one.
		/// </summary>
		private DIN18599DataModel.P0GeneralModel.P0BuildingParameters m_BuildingParameters = null;

		public DIN18599DataModel.P0GeneralModel.P0BuildingParameters BuildingParameters
		{
			get { return m_BuildingParameters; }
			set { m_BuildingParameters = value; }
		}

		#endregion


		#region Serialization
		//These members only for compatibility with old file - DON't USE THEM
		private SOLRETECHashtable m_CircuitHeatAir = null;

		/// <summary>
		/// Reads keys according to the file's format version. Keys without a version guard must
		/// exist in every file, because GetValue throws SerializationException for a missing name.
		/// For example, a file at 30050 reads m_UnitRV and the climatic zone ID, but not
		/// m_CircuitCoolingRV, m_UnitRenewable or anything from 40051 on, and it goes through the
		/// compatibility air tables.
		/// </summary>
		protected DIN18599Building(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) : base(info, context)
		{
			// Read first because GetObjectData writes it first; every version branch below depends
			// on it.
			int m_iMeassuredVersion = info.GetInt32("m_SerVersionDIN18599Building");

			m_bIsReferenceBuilding = info.GetBoolean("m_bIsReferenceBuilding");
			// The stored version text is not read back; the running assembly's version replaces
			// it.
			m_strCurrentVersion = this.GetSOLRETECSimVersion(this.GetType().Assembly.GetName());

			// Tables are taken as stored; RecreateBuildingLevelReferences is not called here.
			m_Zones = (SOLRETECHashtable)info.GetValue("m_Zones",typeof(SOLRETECHashtable));
			m_ZoneInterrelation = (DIN18599DataModel.P2HeatingCooling.P2ZoneInterrelationMatrix)info.GetValue("m_ZoneInterrelation",typeof(DIN18599DataModel.P2HeatingCooling.P2ZoneInterrelationMatrix));
			m_UnitHeating = (SOLRETECHashtable)info.GetValue("m_UnitHeating",typeof(SOLRETECHashtable));
			m_UnitCooling = (SOLRETECHashtable)info.GetValue("m_UnitCooling",typeof(SOLRETECHashtable));
			m_UnitAC = (SOLRETECHashtable)info.GetValue("m_UnitAC",typeof(SOLRETECHashtable));
			m_UnitDHW = (SOLRETECHashtable)info.GetValue("m_UnitDHW",typeof(SOLRETECHashtable));
			m_CircuitHeatWater = (SOLRETECHashtable)info.GetValue("m_CircuitHeatWater",typeof(SOLRETECHashtable));
			m_CircuitHeatWaterAC = (SOLRETECHashtable)info.GetValue("m_CircuitHeatWaterAC",typeof(SOLRETECHashtable));
			m_CircuitHeatWaterChiller= (SOLRETECHashtable)info.GetValue("m_CircuitHeatWaterChiller",typeof(SOLRETECHashtable));
			m_CircuitColdWater = (SOLRETECHashtable)info.GetValue("m_CircuitColdWater",typeof(SOLRETECHashtable));
			m_CircuitColdWaterAC = (SOLRETECHashtable)info.GetValue("m_CircuitColdWaterAC",typeof(SOLRETECHashtable));
			m_CircuitDHW = (SOLRETECHashtable)info.GetValue("m_CircuitDHW",typeof(SOLRETECHashtable));
			m_UnitCircuitInterrelation = (P0UnitCircuitInterrelationMatrix)info.GetValue("m_UnitCircuitInterrelation", typeof(P0UnitCircuitInterrelationMatrix));
			m_ClimaticZone = (DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ClimaticZone)info.GetValue("m_ClimaticZone",typeof(DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ClimaticZone));
			m_Constructions = (SOLRETECHashtable)info.GetValue("m_Constructions",typeof(SOLRETECHashtable));
			m_Windows = (SOLRETECHashtable)info.GetValue("m_Windows",typeof(SOLRETECHashtable));
			m_ArtificialLightings = (SOLRETECHashtable)info.GetValue("m_ArtificialLightings",typeof(SOLRETECHashtable));
			m_ShadingSystems = (SOLRETECHashtable)info.GetValue("m_ShadingSystems",typeof(SOLRETECHashtable));
			m_LightingControls = (SOLRETECHashtable)info.GetValue("m_LightingControls",typeof(SOLRETECHashtable));
			m_BuildingGeometry = (P0Geometry)info.GetValue("m_BuildingGeometry",typeof(P0Geometry));
			m_P58Emissions = (SOLRETECHashtable)info.GetValue("m_P58Emissions",typeof(SOLRETECHashtable));
			m_P7Emissions = (SOLRETECHashtable)info.GetValue("m_P7Emissions",typeof(SOLRETECHashtable));
			m_P58CircuitPumps = (SOLRETECHashtable)info.GetValue("m_P58CircuitPumps",typeof(SOLRETECHashtable));
			m_P7CircuitPumps = (SOLRETECHashtable)info.GetValue("m_P7CircuitPumps",typeof(SOLRETECHashtable));
			m_P58CircuitPipes = (SOLRETECHashtable)info.GetValue("m_P58CircuitPipes",typeof(SOLRETECHashtable));
			m_P58Storages = (SOLRETECHashtable)info.GetValue("m_P58Storages",typeof(SOLRETECHashtable));
			m_P58Generators = (SOLRETECHashtable)info.GetValue("m_P58Generators",typeof(SOLRETECHashtable));
			m_P7Generators = (SOLRETECHashtable)info.GetValue("m_P7Generators",typeof(SOLRETECHashtable));
			m_EnergySources = (SOLRETECHashtable)info.GetValue("m_EnergySources",typeof(SOLRETECHashtable));
			m_UserProfiles = (SOLRETECHashtable)info.GetValue("m_UserProfiles",typeof(SOLRETECHashtable));
			m_ApproxDHWDemand = (SOLRETECHashtable)info.GetValue("m_ApproxDHWDemand",typeof(SOLRETECHashtable));
			m_enumTypeOfPrimaryEnergyFactor = info.GetInt16("m_enumTypeOfPrimaryEnergyFactor");
			m_DIN13370Ground = (DIN13370GroundProperties)info.GetValue("m_DIN13370Ground",typeof(DIN13370GroundProperties));
			// m_InputEnEV is present from version 10703; older files get a new default.
			if(m_iMeassuredVersion < 10703)
				m_InputEnEV = new DIN18599DataModel.EnEV.EnEVRelatedInput();
			else
				m_InputEnEV = (DIN18599DataModel.EnEV.EnEVRelatedInput)info.GetValue("m_InputEnEV",typeof(DIN18599DataModel.EnEV.EnEVRelatedInput));

			// Ventilation units and the two ventilation heat circuit tables are present from
			// 20008; older files keep the empty initializer tables.
			if(m_iMeassuredVersion >= 20008)
			{
				m_UnitRV = (SOLRETECHashtable)info.GetValue("m_UnitRV",typeof(SOLRETECHashtable));
				m_CircuitHeatAirRV = (SOLRETECHashtable)info.GetValue("m_CircuitHeatAirRV",typeof(SOLRETECHashtable));
				m_CircuitHeatWaterRV = (SOLRETECHashtable)info.GetValue("m_CircuitHeatWaterRV",typeof(SOLRETECHashtable));
			}
			// Below 30000 the electrical source ID falls back to id_Electrical.
			if(m_iMeassuredVersion < 30000)
				m_strEnergySourceIDForElectricalEnergy = new DIN18599DataModel.DIN18599Enumerations.P10EnergySrcIDs().id_Electrical;
			else
				m_strEnergySourceIDForElectricalEnergy = info.GetString("m_strEnergySourceIDForElectricalEnergy");

            if (m_iMeassuredVersion >= 30046)
            {
                m_strClimaticZoneID = info.GetString("m_strClimaticZoneID");
            }
            // From 30072 the file holds ventilation cooling circuits and the renewable unit; older
            // files keep the initializer objects.
            if (m_iMeassuredVersion >= 30072)
			{
				m_CircuitCoolingRV = (SOLRETECHashtable)info.GetValue("m_CircuitCoolingRV",typeof(SOLRETECHashtable));
				m_UnitRenewable = (DIN18599DataModel.P9Renewable.P9RenewableGenerationUnit)info.GetValue("m_UnitRenewable",typeof(DIN18599DataModel.P9Renewable.P9RenewableGenerationUnit));
			}
			// Present from 40051; older files leave the field null, since it has no initializer.
			if(m_iMeassuredVersion >= 40051)
			{			
				m_SimplifiedGeometryAssigningFromBuilding = (DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry.P0SimplifiedGeometryAssigningFromBuildingSettings)info.GetValue("m_SimplifiedGeometryAssigningFromBuilding",typeof(DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry.P0SimplifiedGeometryAssigningFromBuildingSettings));
			}
			// From 40052 on, the building parameters are read, but a read that throws is
			// swallowed. In that case a new parameter object bound to this building is created
			// and loading continues.
			// Files older than 40052 get a new parameter object bound to this building.
			if(m_iMeassuredVersion >= 40052)
			{	
				try
				{
					m_BuildingParameters = (P0BuildingParameters)info.GetValue("m_BuildingParameters",typeof(P0BuildingParameters));
				}
				catch
				{
				//compatibility with new P0BuildingParameters
					m_BuildingParameters = new P0BuildingParameters(this);
				}
			}
			else
			{
				m_BuildingParameters = new P0BuildingParameters(this);
			}

			// From 49901 air circuits are stored in one table. Lower versions carry separate
			// heat-air and cold-air tables, which stay in the compatibility fields until
			// UpdateAirCircuitData merges them into m_CircuitAir.
			if(m_iMeassuredVersion >= 49901)
			{
				m_CircuitAir = (SOLRETECHashtable)info.GetValue("m_CircuitAir",typeof(SOLRETECHashtable));
			}
			else
			{ 
				
				//make room for DB_Version 3.0
				m_CircuitHeatAir    = (SOLRETECHashtable)info.GetValue("m_CircuitHeatAir",typeof(SOLRETECHashtable));
				m_CircuitColdAir = (SOLRETECHashtable)info.GetValue("m_CircuitColdAir", typeof(SOLRETECHashtable));
			}

			// Settings are present from 49903 and LCA input from 49904; older files keep the
			// initializer objects.
			if(m_iMeassuredVersion >= 49903)
			{
				this.Settings = (P0Settings)info.GetValue("Settings",typeof(P0Settings));
			}
			if(m_iMeassuredVersion >= 49904)
			{
				this.theAdditionalInputLCA = (DIN18599DataModel.LCA.AdditionalInputLCA)info.GetValue("theAdditionalInputLCA",typeof(DIN18599DataModel.LCA.AdditionalInputLCA));
			}

			// Present from 49906; older files get new LCA envelope settings bound to this
			// building.
			if (m_iMeassuredVersion >= 49906)
			{
				AdditionalBuildingEnvelopeElementsForLCA = (DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry.P0SimplifiedGeometryAssigningFromBuildingSettings)info.GetValue("AdditionalBuildingEnvelopeElementsForLCA", typeof(DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry.P0SimplifiedGeometryAssigningFromBuildingSettings));
			}
			else
            {
				AdditionalBuildingEnvelopeElementsForLCA = new DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry.P0SimplifiedGeometryAssigningFromBuildingSettings(this);
			}
		}

		/// <summary>
		/// Writes the version first, then the base data, then every persisted member under the key
		/// the reading constructor expects. The compatibility air tables and the result objects are
		/// not written. A new or renamed key here needs a matching, version-guarded read in the
		/// reading constructor.
		/// </summary>
		public void GetObjectData(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
		{
			info.AddValue("m_SerVersionDIN18599Building", this.m_SerVersionDIN18599Building);
			base.GetObjectData (info, context);

			info.AddValue("m_bIsReferenceBuilding", m_bIsReferenceBuilding);
			// Written even though the reading constructor recomputes it from the assembly.
			info.AddValue("m_strCurrentVersion", m_strCurrentVersion);

			info.AddValue("m_Zones", this.m_Zones);		
			info.AddValue("m_ZoneInterrelation", this.m_ZoneInterrelation);
			info.AddValue("m_UnitHeating", this.m_UnitHeating);
			info.AddValue("m_UnitCooling", this.m_UnitCooling);
			info.AddValue("m_UnitAC", this.m_UnitAC);
			info.AddValue("m_UnitDHW", this.m_UnitDHW);
			info.AddValue("m_CircuitHeatWater", this.m_CircuitHeatWater);
			info.AddValue("m_CircuitHeatWaterAC", this.m_CircuitHeatWaterAC);
			info.AddValue("m_CircuitHeatWaterChiller", this.m_CircuitHeatWaterChiller);
			info.AddValue("m_CircuitColdWater", this.m_CircuitColdWater);
			info.AddValue("m_CircuitColdWaterAC", this.m_CircuitColdWaterAC);
			// Only the merged air table is written, so files from this code are read by the 49901
			// branch.
			info.AddValue("m_CircuitAir", this.m_CircuitAir);
			info.AddValue("m_CircuitDHW", this.m_CircuitDHW);
			info.AddValue("m_UnitCircuitInterrelation", this.m_UnitCircuitInterrelation);
			info.AddValue("m_ClimaticZone", this.m_ClimaticZone);
			info.AddValue("m_Constructions", this.m_Constructions);
			info.AddValue("m_Windows", this.m_Windows);
			info.AddValue("m_ArtificialLightings", this.m_ArtificialLightings);
			info.AddValue("m_ShadingSystems", this.m_ShadingSystems);
			info.AddValue("m_LightingControls", this.m_LightingControls);

			info.AddValue("m_BuildingGeometry", this.m_BuildingGeometry);
			info.AddValue("m_P58Emissions", this.m_P58Emissions);
			info.AddValue("m_P7Emissions", this.m_P7Emissions);
			info.AddValue("m_P58CircuitPumps", this.m_P58CircuitPumps);
			info.AddValue("m_P7CircuitPumps", this.m_P7CircuitPumps);
			info.AddValue("m_P58CircuitPipes", this.m_P58CircuitPipes);
			info.AddValue("m_P58Storages", this.m_P58Storages);
			info.AddValue("m_P58Generators", this.m_P58Generators);
			info.AddValue("m_P7Generators", this.m_P7Generators);
			info.AddValue("m_EnergySources", this.m_EnergySources);
			info.AddValue("m_UserProfiles", this.m_UserProfiles);
			info.AddValue("m_ApproxDHWDemand", this.m_ApproxDHWDemand);
			info.AddValue("m_enumTypeOfPrimaryEnergyFactor", m_enumTypeOfPrimaryEnergyFactor);
			info.AddValue("m_DIN13370Ground", this.m_DIN13370Ground);
			info.AddValue("m_InputEnEV", this.m_InputEnEV);

			info.AddValue("m_UnitRV", this.m_UnitRV);
			info.AddValue("m_CircuitHeatAirRV", this.m_CircuitHeatAirRV);
			info.AddValue("m_CircuitHeatWaterRV", this.m_CircuitHeatWaterRV);

			info.AddValue("m_strEnergySourceIDForElectricalEnergy", this.m_strEnergySourceIDForElectricalEnergy);
			info.AddValue("m_strClimaticZoneID", this.m_strClimaticZoneID);

			info.AddValue("m_CircuitCoolingRV", this.m_CircuitCoolingRV);
			info.AddValue("m_UnitRenewable", this.m_UnitRenewable);

			info.AddValue("m_SimplifiedGeometryAssigningFromBuilding", this.m_SimplifiedGeometryAssigningFromBuilding);

			info.AddValue("m_BuildingParameters", this.m_BuildingParameters);

			info.AddValue("Settings", this.Settings);
			info.AddValue("theAdditionalInputLCA", this.theAdditionalInputLCA);

			info.AddValue("AdditionalBuildingEnvelopeElementsForLCA", this.AdditionalBuildingEnvelopeElementsForLCA);


		}

		/// <summary>
		/// Runs after the whole object graph has been deserialized, so the m_BuildingParameters set
		/// by the reading constructor is complete. When its electrical source ID is empty, both
		/// that ID and the primary energy factor type are filled from the building-level fields,
		/// which the reading constructor read or defaulted.
		/// </summary>
		[System.Runtime.Serialization.OnDeserialized]
		private void OnDeserialized(System.Runtime.Serialization.StreamingContext sc)
		{		
			//hack
			if(m_BuildingParameters.strEnergySourceIDForElectricalEnergy == "")
			{
				m_BuildingParameters.strEnergySourceIDForElectricalEnergy = this.m_strEnergySourceIDForElectricalEnergy;
				// The stored short is cast straight to P1Enums.TypeOfPrimaryEnergyFactor.
				m_BuildingParameters.enTypeOfPrimaryEnergyFactor = (DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfPrimaryEnergyFactor)this.m_enumTypeOfPrimaryEnergyFactor;
			}
		}

		/// <summary>
		/// Moves circuits from the compatibility heat-air and cold-air tables into CircuitAir and
		/// marks each circuit and its distributions with CircuitType.Air. Only files below version
		/// 49901 fill those tables. Both fields are then set to null, so a second call does
		/// nothing, and for newer files the method returns at once.
		/// </summary>
		public void UpdateAirCircuitData()
        {
			if (m_CircuitHeatAir != null || m_CircuitColdAir!=null)
			{

				if (m_CircuitHeatAir != null)
				foreach (DIN18599DataModel.P7Cooling.P7AirCircuit circ in m_CircuitHeatAir.Values)
				{
					this.CircuitAir.Add(circ.strObjectID, circ);

					circ.enCircuitType = CircuitType.Air;
					foreach (DIN18599DataModel.P7Cooling.P7AirDistribution dist in circ.Distributions)
						dist.enCircuitType = CircuitType.Air;

				}

				if (m_CircuitColdAir != null)
				foreach (DIN18599DataModel.P7Cooling.P7AirCircuit circ in m_CircuitColdAir.Values)
				{
					this.CircuitAir.Add(circ.strObjectID, circ);

					circ.enCircuitType = CircuitType.Air;
					foreach (DIN18599DataModel.P7Cooling.P7AirDistribution dist in circ.Distributions)
						dist.enCircuitType = CircuitType.Air;

				}
				m_CircuitHeatAir = null;
				m_CircuitColdAir = null;
			}
		}

		/// <summary>
		/// Delegates to each zone in the table's enumeration order.
		/// </summary>
		public void TransferVentilationFromVersion4()
		{
			foreach (P0Zone pz in this.Zones.Values)
				pz.TransferVentilationFromVersion4();
		}

        void RecreateBuildingLevelReferences() //um Referenzen in "CloneThis" herzustellen
		{

			// Works in three phases. First, construction elements shared between zones are
			// unified. Then each zone's links to the building, profiles, DHW demands, lighting
			// catalogs and constructions are rebound. Finally, units, circuits, their components
			// and both matrices get this building, while the zones' linked emission lists are
			// rebuilt. This map holds, for each element separating two zones, the first zone's
			// instance by ID.
			System.Collections.Generic.Dictionary<string, P0ConstructionElement> AdjacentZones = new System.Collections.Generic.Dictionary<string, P0ConstructionElement>();
			System.Collections.Generic.List< P0ConstructionElement> ConstruSorted = new System.Collections.Generic.List<P0ConstructionElement>();
			System.Collections.Generic.List <P0ConstructionElement> ConstruUnSorted = new System.Collections.Generic.List<P0ConstructionElement>();

			bool bReSort = false;

			// Per zone, ConstruSorted collects this zone's duplicates and ConstruUnSorted collects
			// the registered instances that will replace them.
			foreach ( P0Zone pz in this.Zones.Values)
            {
				bReSort = false;
				ConstruSorted = new System.Collections.Generic.List<P0ConstructionElement>();
				ConstruUnSorted = new System.Collections.Generic.List<P0ConstructionElement>();
				
				foreach (P0ConstructionElement elem in pz.ConstructionElements.Values)
                {
					// Only elements that lie between two zones count: not adjacent to outside or
					// ground, and with both adjacent zone IDs set.
					if(elem.enAdjacentTo != DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside && 
						elem.enAdjacentTo != DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround &&
						elem.strAdjacentZoneID2 != null && elem.strAdjacentZoneID2 != "" &&
						elem.strAdjacentZoneID1 != null && elem.strAdjacentZoneID1 != "")
                    {
						// Seen in an earlier zone, so this zone's copy is swapped for the
						// registered instance. For example, if zones A and B both hold wall W12,
						// A's instance is registered and B's entry is replaced by it, so after a
						// copy both zones share one object.
						if(AdjacentZones.ContainsKey(elem.strObjectID))
                        {
							bReSort = true;
							ConstruSorted.Add(elem);
							ConstruUnSorted.Add(AdjacentZones[elem.strObjectID]);
                        }
						else
                        {
							AdjacentZones.Add(elem.strObjectID,elem);
                        }
                    }
                }
				
				// Removes first so the key is free when the shared instance is inserted.
				foreach (P0ConstructionElement elem in ConstruSorted)
                {
					pz.ConstructionElements.Remove(elem.strObjectID);
                }
				foreach (P0ConstructionElement elem in ConstruUnSorted)
                {
					pz.ConstructionElements.Add(elem.strObjectID, elem);
                }
            }

			
			foreach (P0Zone pz in this.Zones.Values)
            {
				// Back-pointers from the zone and its ventilation objects to this building.
				pz.Building = this;
				pz.ZoneVentilation.Building = this; 
				pz.ZoneVentilation.MechanicalVentilationForNonResZone.Building = this;
				
				
				pz.BoundaryCondition.Building = this;
				// The user profile is resolved by ID from this building's table; an empty ID or
				// one missing there leaves the current reference unchanged.
				if(pz.BoundaryCondition.strUserProfileID != "" && this.UserProfiles.ContainsKey(pz.BoundaryCondition.strUserProfileID))
					pz.BoundaryCondition.UserProfile = this.UserProfiles[pz.BoundaryCondition.strUserProfileID] as DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile;
				// Partial uses resolve the same way, but without the empty-ID test.
				foreach(DIN18599DataModel.P10BoundaryConditions.P10PartialUse pu in pz.BoundaryCondition.alPartialUse)
					if( this.UserProfiles.ContainsKey(pu.strUserProfileID))
						pu.UserProfile = this.UserProfiles[pu.strUserProfileID] as DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile;

				// DHW demands get this building and, when the ID is stored here, the demand
				// parameter object.
				foreach(DIN18599DataModel.P10BoundaryConditions.P10DHWDemand dhw in pz.BoundaryCondition.alDHWDemand)
				{
					dhw.Building = this;
					if(this.ApproxDHWDemand.ContainsKey(dhw.strApproxDHWDemandID))
						dhw.ApproxDHWDemand = this.ApproxDHWDemand[dhw.strApproxDHWDemandID] as DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ApproximateDHWDemandParameter;
				}	

				// Lighting domains get their zone, this building and, by ID, the lighting
				// definition and control from the catalogs.
				foreach(DIN18599DataModel.P4Lighting.P4LightingDomain pld in pz.LightingDomains.Values)
				{
					pld.ParentZone = pz;
					pld.Building = this;
					if(pld.ArtificialLightingID != "" && this.ArtificialLightings.ContainsKey(pld.ArtificialLightingID))
						pld.ArtificialLighting = this.ArtificialLightings[pld.ArtificialLightingID] as DIN18599DataModel.P4Lighting.P4ArtificialLighting;

					if(pld.LightingControlID != "" && this.LightingControls.ContainsKey(pld.LightingControlID))
						pld.LightingControl = this.LightingControls[pld.LightingControlID] as DIN18599DataModel.P4Lighting.P4LightingControl;

					ConstruUnSorted = new System.Collections.Generic.List<P0ConstructionElement>();
					bReSort = false;
                    // Unless the domain opts out or its mode is 2, its construction element list
                    // is replaced by the zone's objects with the same IDs, so domain and zone
                    // refer to the same instances. The list is rebuilt only when it held at least
                    // one element.
                    if (!pld.SkipUpdatingReferencesWhileCloningForThisLightingDomain && pld.enumMode != 2)
                    {
                        foreach (P0ConstructionElement elem in pld.ConstructionElements)
                        {
						    bReSort = true;
						    ConstruUnSorted.Add(pz.GetConstructionElement(elem.strObjectID));
                        }
                    }

					if(bReSort)
					{
						pld.ConstructionElements.Clear();
						foreach(P0ConstructionElement elem in ConstruUnSorted)
						{
							pld.ConstructionElements.Add(elem);
						}
					}
				}

				// Each construction element is bound to this building and resolved against the
				// construction, window and shading catalogs.
				foreach(P0ConstructionElement elem in pz.ConstructionElements.Values)
					this.UpdateConstructionElement(this,elem);
			}


			// The two building-level element sets, when present, get the same treatment and this
			// building as parent.
			if(this.SimplifiedGeometryAssigningFromBuilding != null && this.SimplifiedGeometryAssigningFromBuilding.ConstructionElements != null)
			{
				this.SimplifiedGeometryAssigningFromBuilding.ParentBuilding = this;
				foreach(P0ConstructionElement elem in this.SimplifiedGeometryAssigningFromBuilding.ConstructionElements.Values)
					this.UpdateConstructionElement(this,elem);
			}
			if (this.AdditionalBuildingEnvelopeElementsForLCA != null && this.AdditionalBuildingEnvelopeElementsForLCA.ConstructionElements != null)
			{
				this.AdditionalBuildingEnvelopeElementsForLCA.ParentBuilding = this;
				foreach (P0ConstructionElement elem in this.AdditionalBuildingEnvelopeElementsForLCA.ConstructionElements.Values)
					this.UpdateConstructionElement(this, elem);
			}

			// The linked emission lists are cleared before the circuit loops below refill them, so
			// repeated calls do not duplicate entries.
			foreach(P0Zone pz in this.Zones.Values)
			{
				pz.alLinkedEmissionsAC.Clear();
				pz.alLinkedEmissionsCooling.Clear();
				pz.alLinkedEmissionsDHW.Clear();
				pz.alLinkedEmissionsHeating.Clear();
			}



			// Heating and DHW units and their generators get this building. District heating
			// components also call ResolveLink after the building is assigned.
			foreach(DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit elem in m_UnitHeating.Values)
			{
				elem.Building = this;
				foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elemchild in elem.Generators)
				{
					elemchild.Building = this;
							
					if(elemchild is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrictComponent)
					{
						(elemchild as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrictComponent).ResolveLink();
					
					}

				}
			}
			foreach(DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit elem in m_UnitDHW.Values)
			{
				elem.Building = this;
				foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elemchild in elem.Generators)
				{
					elemchild.Building = this;
							

					if(elemchild is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrictComponent)
					{
						(elemchild as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrictComponent).ResolveLink();
					}

				}
			}

			// Ventilation and AC units are rebound without visiting any children.
			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in m_UnitRV.Values)
			{	elem.Building = this;
			}

			foreach(DIN18599DataModel.P7Cooling.P7ColdGenerationUnit elem in m_UnitCooling.Values)
			{
				elem.Building = this;
				foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elemchild in elem.Generators)
				{
					elemchild.Building = this;
				}
			}

			foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC elem in m_UnitAC.Values)
			{	elem.Building = this;
			}

			// In heat water circuits, the circuit, its emissions and every pipe and pump in each
			// distribution get this building. Each emission is also added to the heating list of
			// the zone named by strIDLink, which must exist because GetZone returns null
			// otherwise.
			foreach(DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit elem in this.CircuitHeatWater.Values)
			{
				elem.Building = this;
				foreach(DIN18599DataModel.P58HeatingDHWSystems.P58EmissionComponent child in elem.Emissions)
				{
					child.Building = this;
					GetZone(child.strIDLink).alLinkedEmissionsHeating.Add(child);
										 
				}
				foreach(DIN18599DataModel.P58HeatingDHWSystems.P58Distribution dis in elem.Distributions)
				{
					foreach(DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipeComponent pipe in dis.Pipes)
						pipe.Building = this;

					foreach(DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPumpComponent pump in dis.Pumps)
						pump.Building = this;
				}
			}

			// Ventilation heat water circuits rebind the same parts but do not feed any zone list.
			foreach(DIN18599DataModel.P58HeatingDHWSystems.P58Circuit elem in this.CircuitHeatWaterRV.Values)
			{
				elem.Building = this;
				foreach(DIN18599DataModel.P58HeatingDHWSystems.P58EmissionComponent child in elem.Emissions)
				{
					child.Building = this;
				}
				foreach(DIN18599DataModel.P58HeatingDHWSystems.P58Distribution dis in elem.Distributions)
				{
					foreach(DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipeComponent pipe in dis.Pipes)
						pipe.Building = this;

					foreach(DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPumpComponent pump in dis.Pumps)
						pump.Building = this;
				}
			}

			// Heat water circuits for AC rebind the circuit, emissions, pipes and pumps, without
			// zone lists.
			foreach(DIN18599DataModel.P58HeatingDHWSystems.P58Circuit elem in this.CircuitHeatWaterAC.Values)
			{
				elem.Building = this;
				foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC child in elem.Emissions)
				{
					child.Building = this;
				}
				foreach(DIN18599DataModel.P58HeatingDHWSystems.P58Distribution dis in elem.Distributions)
				{
					foreach(DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipeComponent pipe in dis.Pipes)
						pipe.Building = this;

					foreach(DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPumpComponent pump in dis.Pumps)
						pump.Building = this;
				}
			}

			// Chiller heat circuits rebind only the circuit and its emissions.
			foreach(DIN18599DataModel.P58HeatingDHWSystems.P58Circuit elem in this.CircuitHeatWaterChiller.Values)
			{
				elem.Building = this;
				foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC child in elem.Emissions)
				{
					child.Building = this;
				}
			}

			// DHW circuits rebind like heat water circuits, and their emissions feed the zones'
			// DHW lists.
			foreach(DIN18599DataModel.P58HeatingDHWSystems.P58Circuit elem in this.CircuitDHW.Values)
			{
				elem.Building = this;
				foreach(DIN18599DataModel.P58HeatingDHWSystems.P58EmissionComponent child in elem.Emissions)
				{
					child.Building = this;
					GetZone(child.strIDLink).alLinkedEmissionsDHW.Add(child);
				}
				foreach(DIN18599DataModel.P58HeatingDHWSystems.P58Distribution dis in elem.Distributions)
				{
                    foreach(DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipeComponent pipe in dis.Pipes)
						pipe.Building = this;

					foreach(DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPumpComponent pump in dis.Pumps)
						pump.Building = this;
				}
			}
			
			// Air circuit emissions feed the zones' AC lists; distributions are not visited here.
			foreach(DIN18599DataModel.P7Cooling.P7Circuit elem in this.CircuitAir.Values)
			{
				elem.Building = this;
				foreach(DIN18599DataModel.P7Cooling.P7EmissionComponent child in elem.Emissions)
				{
					child.Building = this;
					GetZone(child.strIDLink).alLinkedEmissionsAC.Add(child);
				}
			}

			// Cold water circuit emissions feed the zones' cooling lists.
			foreach(DIN18599DataModel.P7Cooling.P7Circuit elem in this.CircuitColdWater.Values)
			{
				elem.Building = this;
				foreach(DIN18599DataModel.P7Cooling.P7EmissionComponent child in elem.Emissions)
				{
					child.Building = this;
					GetZone(child.strIDLink).alLinkedEmissionsCooling.Add(child);
				}
			}

			// Cold water AC and ventilation cooling circuits rebind the circuit and its emissions
			// only.
			foreach(DIN18599DataModel.P7Cooling.P7Circuit elem in this.CircuitColdWaterAC.Values)
			{
				elem.Building = this;
				foreach(DIN18599DataModel.P7Cooling.P7EmissionComponent child in elem.Emissions)
				{
					child.Building = this;
				}
			}

			foreach(DIN18599DataModel.P7Cooling.P7Circuit elem in this.CircuitCoolingRV.Values)
			{
				elem.Building = this;
				foreach(DIN18599DataModel.P0GeneralModel.P0ComponentHVAC child in elem.Emissions)
				{
					child.Building = this;
				}
			}


			// Both matrices and their elements point back to this building; the matrices are read
			// without null checks.
			this.ZoneInterrelation.Building = this;
			this.UnitCircuitInterrelation.Building = this;
			foreach(DIN18599DataModel.P0GeneralModel.P0UnitCircuitInterrelationElement elem in this.UnitCircuitInterrelation.Interrelations.Values)
			{
				elem.Building = this;
			}

			foreach(DIN18599DataModel.P0GeneralModel.P0BaseClass elem in this.ZoneInterrelation.ZoneInterrelations.Values)
			{
				elem.Building = this;
			}
		}

		/// <summary>
		/// Binds one construction element and its fenestration systems to this building and
		/// resolves their catalog IDs against pB, which is this building at every call shown here.
		/// An ID with no entry yields null through the as cast, while an empty ID leaves the
		/// current reference.
		/// </summary>
		void UpdateConstructionElement(DIN18599Building pB,P0ConstructionElement pCE)
		{ 
			pCE.Building = this;

			if(pCE.ConstructionID != "")
			{
				pCE.Construction = pB.Constructions[pCE.ConstructionID] as DIN18599DataModel.P2HeatingCooling.P2Construction;
			}
 			
			foreach( P0FenestrationSystem pFS in pCE.FenestrationSystems)
			{	
				pFS.Building = this;
 				// ContainedIn points each fenestration system back at its element.
 				pFS.ContainedIn = pCE;
				if(pFS.strWindowID != "")
				{
					pFS.Window = pB.Windows[pFS.strWindowID] as P0Window;
				}
				if(pFS.ShadingSystemID != "")
				{
					pFS.ShadingSystem = pB.ShadingSystems[pFS.ShadingSystemID] as P0ShadingSystem;
				}
				// Summer shading is resolved separately from the main shading system.
				if(pFS.ShadingSystemIDSummer != "")
				{
					pFS.ShadingSystemSummer = pB.ShadingSystems[pFS.ShadingSystemIDSummer] as P0ShadingSystem;
				}
			}
		}

		#endregion


		/// <summary>
		/// generate info for emissions attached to which zone
		/// </summary>
        public void GenerateZoneHVACConfig()
        {
			// Rebuilds each zone's connected-system lists. For every emission linked to the zone,
			// it adds one entry per unit related to that emission's circuit, recording unit,
			// circuit and emission with both contribution shares and their product. For example,
			// an emission contribution of 0.8 and a circuit-to-unit contribution of 0.5 give
			// ContributionTotal 0.4. The work grows with zones times circuits times emissions.
			foreach(P0Zone pz in this.Zones.Values)
            {
				// All five lists are cleared first, so a repeated call replaces entries instead of
				// appending.
				pz.ResultsParameterZone.ConnectedSystemsHeating.Clear();
				pz.ResultsParameterZone.ConnectedSystemsDHW.Clear();
				pz.ResultsParameterZone.ConnectedSystemsCooling.Clear();
				pz.ResultsParameterZone.ConnectedSystemsAC.Clear();
				pz.ResultsParameterZone.ConnectedSystemsRV.Clear();

				foreach(DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit circ in this.CircuitHeatWater.Values)
                {
					foreach(DIN18599DataModel.P58HeatingDHWSystems.P58EmissionComponent emit in circ.Emissions)
                    {
						if(emit.strIDLink == pz.strObjectID)
                        {
							// GetRelation is used without a null check, so every unit listed for
							// the circuit needs a relation element for it.
							foreach(DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit unit in this.UnitCircuitInterrelation.GetAllRelatedHeatingUnits(circ.strObjectID))
							{
								P0UnitCircuitInterrelationElement ie = this.UnitCircuitInterrelation.GetRelation(unit.strObjectID, circ.strObjectID);
								pz.ResultsParameterZone.ConnectedSystemsHeating.Add(new P0ZoneHVAC()
								{
									Unit = unit,
									Circuit = circ,
									Emission = emit,
									ContributionEmissionCircuit = emit.fContribution,
									ContributionCircuitUnit = ie.fContribution,
									ContributionTotal = ie.fContribution * emit.fContribution,
								});
							}
						}
                    }
                }
				// DHW circuits are paired with DHW units into the DHW list in the same way.
				foreach(DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit circ in this.CircuitDHW.Values)
				{
					foreach(DIN18599DataModel.P58HeatingDHWSystems.P58EmissionComponent emit in circ.Emissions)
					{
						if(emit.strIDLink == pz.strObjectID)
						{
							foreach(DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit unit in this.UnitCircuitInterrelation.GetAllRelatedDHWUnits(circ.strObjectID))
							{
								P0UnitCircuitInterrelationElement ie = this.UnitCircuitInterrelation.GetRelation(unit.strObjectID, circ.strObjectID);
								pz.ResultsParameterZone.ConnectedSystemsDHW.Add(new P0ZoneHVAC()
								{
									Unit = unit,
									Circuit = circ,
									Emission = emit,
									ContributionEmissionCircuit = emit.fContribution,
									ContributionCircuitUnit = ie.fContribution,
									ContributionTotal = ie.fContribution * emit.fContribution,
								});
							}
						}
					}
				}
				// Cold water circuits are paired with cooling units; this is the only circuit
				// table scanned for the cooling list.
				foreach(DIN18599DataModel.P7Cooling.P7ColdWaterCircuit circ in this.CircuitColdWater.Values)
				{
					foreach(DIN18599DataModel.P7Cooling.P7EmissionComponent emit in circ.Emissions)
					{
						if(emit.strIDLink == pz.strObjectID)
						{
							foreach(DIN18599DataModel.P7Cooling.P7ColdGenerationUnit unit in this.UnitCircuitInterrelation.GetAllRelatedCoolingUnits(circ.strObjectID))
							{
								P0UnitCircuitInterrelationElement ie = this.UnitCircuitInterrelation.GetRelation(unit.strObjectID, circ.strObjectID);
								pz.ResultsParameterZone.ConnectedSystemsCooling.Add(new P0ZoneHVAC()
								{
									Unit = unit,
									Circuit = circ,
									Emission = emit,
									ContributionEmissionCircuit = emit.fContribution,
									ContributionCircuitUnit = ie.fContribution,
									ContributionTotal = ie.fContribution * emit.fContribution,
								});
							}
						}
					}
				}
				// Air circuits are paired with AC units into the AC list.
				foreach(DIN18599DataModel.P7Cooling.P7AirCircuit circ in this.CircuitAir.Values)
				{
					foreach(DIN18599DataModel.P7Cooling.P7EmissionComponent emit in circ.Emissions)
					{
						if(emit.strIDLink == pz.strObjectID)
						{
							foreach(DIN18599DataModel.P7Cooling.P7ACSystemUnit unit in this.UnitCircuitInterrelation.GetAllRelatedACUnits(circ.strObjectID))
							{
								P0UnitCircuitInterrelationElement ie = this.UnitCircuitInterrelation.GetRelation(unit.strObjectID, circ.strObjectID);
								pz.ResultsParameterZone.ConnectedSystemsAC.Add(new P0ZoneHVAC()
								{
									Unit = unit,
									Circuit = circ,
									Emission = emit,
									ContributionEmissionCircuit = emit.fContribution,
									ContributionCircuitUnit = ie.fContribution,
									ContributionTotal = ie.fContribution * emit.fContribution,

								});
							}
						}
					}
				}
				// Ventilation heat-air circuits add a third factor: the share of zone area served
				// by the ventilation domain linked to the emission.
				foreach (DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit circ in this.CircuitHeatAirRV.Values)
				{
					foreach (DIN18599DataModel.P6ResidentialVentilation.P6HeatAirEmissionComponent emit in circ.Emissions)
					{
						if (emit.strIDLink == pz.strObjectID)
						{
							DIN18599DataModel.P6ResidentialVentilation.P6RVDomain rvdomain = pz.ZoneVentilation.GetDomainForMechanicalVentilationForResidentialZone(emit.strLinkedRVDomain);
							// Stays 1.0 when the zone knows no domain under the emission's link,
							// so the total reduces to the other two factors.
							float fContributionDomain = 1.0f;
							if(rvdomain != null)
                            {
								// Area ratio. For example, fA 60 and fA_NGF 120 give 0.5, and with
								// contributions 1.0 and 0.8 the total is 0.4. A zone area of zero
								// makes the float division return infinity or NaN.
								fContributionDomain = rvdomain.fA / pz.Geometry.fA_NGF;
                            }

							foreach (DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit unit in this.UnitCircuitInterrelation.GetAllRelatedRVUnits(circ.strObjectID))
							{
								P0UnitCircuitInterrelationElement ie = this.UnitCircuitInterrelation.GetRelation(unit.strObjectID, circ.strObjectID);
								pz.ResultsParameterZone.ConnectedSystemsRV.Add(new P0ZoneHVAC()
								{
									Unit = unit,
									Circuit = circ,
									Emission = emit,
									ContributionEmissionCircuit = emit.fContribution,
									ContributionCircuitUnit = ie.fContribution,
									ContributionZoneDomain = fContributionDomain,
									RVDomain = rvdomain,
									ContributionTotal = ie.fContribution * emit.fContribution * fContributionDomain
								});
							}
						}
					}
				}
			}
        }
	}
}
