/*
 * Declares the value sets for heat and hot-water generation, storage, distribution and emission.
 * They are nested enums with a 16-bit short base inside one COM-visible class, which also holds a
 * static class of short constants. Some enums number their members explicitly. Others count up
 * from 0 in declaration order. Several enums near the end hold no numbers of their own: they reuse
 * another enum's numbers through casts, so a plain cast converts between the two with no lookup
 * table. HeatingDHW, HgHeatGenerationType and HceEmissionType start with NotDefined = -1, which
 * the signed short allows below their 0-based ranges.
 */
using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

namespace DIN18599DataModel.DIN18599Enumerations
{
	/// <summary>
	/// The class has no fields or methods. Its nested types are reached through its name, as in
	/// P58Enums.HeatingDHW, and the ClassInterface and ComVisible attributes govern how it appears
	/// to COM.
	/// </summary>
	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P58Enums
	{
		/// <summary>
		/// NotDefined is -1, outside the 0 to 2 range of the other members, so it can mark an unset
		/// value. A field of this type that is never assigned holds 0, which is Heating, not
		/// NotDefined.
		/// </summary>
		[ComVisible(true)]
		public enum HeatingDHW: short
		{
			NotDefined = -1,
			Heating = 0,
			DHW = 1,
			RV = 2
		};

		/// <summary>
		/// Every member has an explicit number: NotDefined is -1 and the rest run from 0 to 15.
		/// HeatGeneratorType reuses 3 and 4 of this numbering, so DecentralFuelSystem and
		/// ElectricHeating must keep those values.
		/// </summary>
		[ComVisible(true)]
		public enum HgHeatGenerationType : short
		{
			NotDefined = -1,
			Boiler = 0,
			DistrictHeating = 1,
			BiomassManuallyLoaded = 2,
			DecentralFuelSystem = 3,
			ElectricHeating = 4,
			HeatPump= 5,
			CombinedHeatPowerGeneration = 6,
			Solar = 7,
			DHWElectric = 8,
			DHWHeatedStorage = 9,
			DHWLinkedToHeating = 10,
			HallHeatingDecentral = 11,
			HeatPumpRV = 12,
			SorptionGasHeatPump = 13,
			DHWStation = 14,
            DHWGasFlowHeater = 15
        };

		/// <summary>
		/// These members have no explicit numbers: IndirectHeated is 0 and GasHeated is 3. The same
		/// counting from 0 applies to HsDHWElectricStorageType and HsPositioningStorage below, so
		/// inserting a member renumbers every member after it.
		/// </summary>
		[ComVisible(true)]
		public enum HsDHWStorageType : short
		{
			IndirectHeated,
			BalancedSolarStorage,
			ElectricHeated,
			GasHeated
		};

		[ComVisible(true)]
		public enum HsDHWElectricStorageType : short
		{
			NightStorage,
			DayStorage
		};

		[ComVisible(true)]
		public enum HsPositioningStorage : short
		{
			Vertical,
			Horizontal
		};

		/// <summary>
		/// HeatPumpType takes its numbers from this enum. AirToWater 0, AirToAir 1, BrineToWater 2,
		/// WaterToWater 3 and ExhaustToWater 6 must keep their values for that enum to stay in
		/// step.
		/// </summary>
		[ComVisible(true)]
		public enum HpHeatPumpType : short
		{
			AirToWater = 0,
			AirToAir = 1,
			BrineToWater = 2,
			WaterToWater = 3,
			WaterToDX = 4,
			BrineToDX = 5,
			ExhaustToWater = 6,
			DXToWater = 7
		}

		[ComVisible(true)]
		public enum HpHeatPumpExternalDataType : short
		{
			SingleStage = 0,
			DoubleStage = 1,
			SteadilyControlled = 2
		}

		[ComVisible(true)]
		public enum HpHeatPumpDataClassType : short
		{
			SingleStage_HeatingOnly = 0,
			MultiStageMin_HeatingOnly = 1,
			MultiStageMax_HeatingOnly = 2,
			MultiStageOptimal_HeatingOnly = 3,
			CombinedMode = 4,
			DHW = 5
		}

		/// <summary>
		/// HeatPumpDrive.Gas reuses GasEngineDriven, 1.
		/// </summary>
		[ComVisible(true)]
		public enum HpHeatPumpDrive : short
		{
			ElectricDriven = 0,
			GasEngineDriven = 1,
			AbsorptionHeatPump = 2
		}

		[ComVisible(true)]
		public enum HpAirToAirHeatPumpType : short
		{
			CompactUnit_NoControl = 0,
			Split_Control = 1,
			Split_NoControl = 2,
			Multisplit_Control = 3,
			Multisplit_NoControl = 4,
			VRF_Control = 5
		}

		[ComVisible(true)]
		public enum HpFloorHeatingCharacteristic : short
		{
			Light = 0,
			Heavy = 1
		}

		[ComVisible(true)]
		public enum HpAbsorptionHeatPumpType : short
		{
			NH3ToH20 = 0,
			H20ToLiBr = 1
		}

		[ComVisible(true)]
		public enum HpTypeHeatDistribution : short
		{
			FanCoilUnit_Radiator = 0,
			FloorHeating = 1,
			DirectEvaporation = 2,
			FanCoilUnit_Radiator_Storage = 3
		}

		[ComVisible(true)]
		public enum HpHeatPumpBrineSourceType : short
		{
			Downhole = 0,
			GroundCollector = 1
		}

		[ComVisible(true)]
		public enum HpBackupHeatingMode : short
		{
			AlternativeOperation = 0,
			ParallelOperation = 1,
			PartlyParallelOperation = 2
		}

		[ComVisible(true)]
		public enum HpCombinedOperation : short
		{
			Alternative = 0,
			Simultaneous = 1
		}

		/// <summary>
		/// Each number is one below the group's name: the number of GroupN is N - 1. For example,
		/// Group1 is 0 and Group5 is 4.
		/// </summary>
		[ComVisible(true)]
		public enum HdBuildingGroupForHeatingDistribution : short
		{
			Group1 = 0,
			Group2 = 1,
			Group3 = 2,
			Group4 = 3,
			Group5 = 4
		}

		[ComVisible(true)]
		public enum HgMultiGeneratorPrinciple : short
		{
			Parallel = 0,
			Serial = 1

		}
		[ComVisible(true)]
		public enum HgMultiProcessPrinciple : short
		{
			Priority = 0,
			Parallel = 1
		}

		/// <summary>
		/// This uses the same offset as the heating groups, over eight groups: Group1 is 0 and
		/// Group8 is 7.
		/// </summary>
		[ComVisible(true)]
		public enum HdBuildingGroupForDHWDistribution : short
		{
			Group1 = 0,
			Group2 = 1,
			Group3 = 2,
			Group4 = 3,
			Group5 = 4,
			Group6 = 5,
			Group7 = 6,
			Group8 = 7
		}

		[ComVisible(true)]
		public enum HdBuildingType : short
		{
			Automatic = 0,
			SingleZone =  1,
			Multizone = 2
		}

		[ComVisible(true)]
		public enum HdDistributionType : short
		{
			Central = 0,
			Decentral = 1
		}

		[ComVisible(true)]
		public enum HdFlowTemperatureAdaption : short
		{
			NoAdaption = 0,
			UnlimitedAdaption = 1,
			LimitedAdaption = 2
		}

		/// <summary>
		/// OptionN has the number N - 1, as in the group enums: Option1 is 0 and Option5 is 4.
		/// </summary>
		[ComVisible(true)]
		public enum HdHydraulicBalance : short
		{
			Option1 = 0,
			Option2 = 1,
			Option3 = 2,
			Option4 = 3,
			Option5 = 4
		}

		[ComVisible(true)]
		public enum HdNetworkType : short
		{
			SinglePipeNetwork = 0,
			DoublePipeNetwork = 1
		}

		[ComVisible(true)]
		public enum HdNetTypeHeating : short
		{
			StoreyRing = 0,
			StoreyDistribution = 1,
			Riserpipes = 2,
			RadiationOrAirHeating = 3,
			StoreyDistribution_Floor = 4
		}

		[ComVisible(true)]
		public enum HdNetTypeDHW : short
		{
			Riserpipes = 0,
			Storey = 1,
			Decentral = 2
		}

		[ComVisible(true)]
		public enum HdReturnTemperatureLimitation : short
		{
			WithoutLimitation = 0,
			WithLimitation = 1
		}

		[ComVisible(true)]
		public enum HdDimensioningPump : short
		{
			Oversized = 0,
			Optimized = 1
		}

		/// <summary>
		/// The numbers come from declaration order: NoControl 0, delta_pConstant 1, delta_pVariable
		/// 2. HdPumpControlDHW below also gives 0 to NoControl, but there 1 means Control, so a 1
		/// read as one type does not keep its meaning in the other.
		/// </summary>
		[ComVisible(true)]
		public enum HdPumpControl : short
		{
			NoControl,
			delta_pConstant,
			delta_pVariable
		}

		[ComVisible(true)]
		public enum HdPumpControlDHW : short
		{
			NoControl,
			Control
		}

		[ComVisible(true)]
		public enum HdPipeRunning : short
		{
			InnerWall = 0,
			OuterWall = 1
		}

		[ComVisible(true)]
		public enum HdPipeInsulation : short
		{
			ClassAfter1995 = 0,
			Class1980to1995 = 1,
			ClassBefore1980 = 2,
			NoInsulation = 3,
			NoInsulationRunOuterWallUninsulated = 4,
			NoInsulationRunOuterWallWithExternalInsulation = 5,
			NoInsulationRunOuterWallWithUValue = 6,
			Insulation02 = 7,
			Insulation014 = 8
		}

		[ComVisible(true)]
		public enum HdPipeType : short
		{
			DistributionPipe = 0,
			RiserPipe = 1,
			ConnectionPipe = 2
		}

		[ComVisible(true)]
		public enum HdDHWDecentralType : short
		{
			OneTap = 0,
			MultipleTap = 1,
			MultipleTapSharedInstallation = 2,
			Apartment = 3
		}

		[ComVisible(true)]
		public enum HdDHWSystemType : short
		{
			Storage = 0,
			Circulatory = 1
		}

		[ComVisible(true)]
		public enum HdCirculationType : short
		{
			WithCirculation = 0,
			WithoutCirculation = 1,
			PipeTraceHeating = 2
		}

		[ComVisible(true)]
		public enum HgGasSorptionHeatPumpType : short
		{
			Adsorption = 0,
			Absorption_Air = 1,
			Absorption_Earth = 2,
			Absorption_Groundwater = 3
		}

		[ComVisible(true)]
		public enum HgFuelDecentralType : short
		{
			GasHeaterChimney = 0,
			GasHeaterOuterWall = 1,
			OilStove = 2,
			TiledStove = 3,
			CoalStove = 4,
			WoodStove = 5,
			PelletStove = 6,
			BiomassStove = 7
		}

		[ComVisible(true)]
		public enum HgDistrictType : short
		{
			WaterLowTemp = 0,
			WaterHighTemp = 1,
			SteamLowPress = 2,
			SteamHighPress = 3
		}

		[ComVisible(true)]
		public enum HgDistrictInsulationClass : short
		{
			Class45 = 0,
			Class34 = 1,
			Class23 = 2,
			Class12 = 3
		}

		[ComVisible(true)]
		public enum HgStationReturnTempConfiguration : short
		{
			DirectWithControl = 0,
			DirectNoControl = 1,
			SecondaryWithMixer = 2
		}
		[ComVisible(true)]
		public enum HgCollectorType : short
		{
			FlatPlateCollector = 0,
			EvacuatedTubeCollector = 1
		}
		[ComVisible(true)]
		public enum HgSolarSize : short
		{
			SmallSolarSystems = 0,
			LargeSolarSystems = 1,
			/// <summary>
			/// Yields given from a simulation (ExternalDataFromSimulation_DHW/_Heating); neither regression
			/// of the small or large systems applies.
			/// </summary>
			UserDefinedData = 2
		}
		[ComVisible(true)]
		public enum HgSolarStorageType : short
		{
			CombinedStorage = 0,
			DualStorage = 1
		}
		[ComVisible(true)]
		public enum HgStandardLowTemperatureBoilerType : short
		{
			GasBoiler = 0,
			BellowBoiler = 1,
			BellowBoilerNewBurner = 2
		}

		[ComVisible(true)]
		public enum HgCondensingBoilerType : short
		{
			Gas = 0,
			GasImproved = 1,
			Oil = 2,
			OilImproved = 3
		}

		[ComVisible(true)]
		public enum HgBiomassBoilerType : short
		{
			Class1 = 0,
			Class2 = 1,
			Class3 = 2
		}

		[ComVisible(true)]
		public enum HgBiomassBlowerType : short
		{
			Pellet = 0,
			PelletFanFiring = 1,
			WoodChips = 2,
			WoodChipsFanFiring = 3,
			PelletCondensingBoiler = 4
		}

		[ComVisible(true)]
		public enum HgBiomassControl : short
		{
			NoControl = 0,
			OnlyControl = 1,
			FansFiring = 2
		}

		[ComVisible(true)]
		public enum HgBoilerType : short
		{
			VariableBoiler = 0,
			SolidFuelBoiler = 1,
			StandardBoiler = 2,
			LowTemperatureBoiler = 3,
			CondensingBoiler = 4,
			BiomassBoiler = 5,
			LowTemperatureCirculatoryCombinationBoiler = 6,
			CondensingCirculatoryCombinationBoiler = 7
		}

		[ComVisible(true)]
		public enum HgBurnerType : short
		{
			Atmospheric = 0,
			Blower = 1
		}

		[ComVisible(true)]
		public enum HgCirculatoryWaterHeaterType : short
		{
			CirculatoryCombinationBoilerBefore1994 = 0,
			CombinationBoilerHeatExchangeSince1994 = 1,
			CombinationBoilerSmallStorageSince1994 = 2
		}

		[ComVisible(true)]
		public enum HgNominalHeatOutputHallDecentral : short
		{
			UpTo25 = 0,
			Above25To50 = 1,
			Above50 = 2
		}

		[ComVisible(true)]
		public enum HgBlowerType : short
		{
			FanBurner = 0,
			AtmosphericBurner = 1
		}

		[ComVisible(true)]
		public enum HgCHPType : short
		{
			OtherCHP = 0,
			MicroCHP = 1,
			MicroCHP_Engine = 2,
			MicroCHP_Stirling = 3,
			FuelCell = 4
		}

		[ComVisible(true)]
		public enum HgGeneratorElectricType : short
		{
			Decentral = 0,
			CentralSeparate = 1,
			CentralIntegrated = 2
		}

		[ComVisible(true)]
		public enum HgPumpmanagement : short
		{
			NoIntegratedPumpManagement = 0,
			IntegratedPumpManagement_ControlBasedOnExteriorTemperature = 1,
			IntegratedPumpManagement_ControlBasedOnInteriorTemperature = 2
		}

		[ComVisible(true)]
		public enum HgControlTypeElectricDHW : short
		{
			Hydraulic = 0,
			Electronic = 1
		}
		[ComVisible(true)]
		public enum HgHallDecentralType : short
		{
			DarkRadiation = 0,
			LightRadiation = 1,
			WarmAir = 2
		}

		[ComVisible(true)]
		public enum HgHallDecentralTypeDetailed : short
		{
			NotCondensingSingleStage = 0,
			NotCondensingMultiStage = 1,
			CondensingSingleStage = 2,
			CondensingMultiStage = 3,
			LightRadiationIndirectExhaust_WithoutAdjustment = 4,
			LightRadiationIndirectExhaust_WithAdjustment = 5
		}

		/// <summary>
		/// NotDefined is -1 and the other members run from 0 to 8, with TABS last.
		/// </summary>
		[ComVisible(true)]
		public enum HceEmissionType : short
		{
			NotDefined = -1,
			Radiator = 0,
			PanelHeating = 1,
			ElectricHeating = 2,
			AirHeating = 3,
			HallHeating = 4,
			ACSystem = 5,
			Chiller = 6,
			NonEnergetic = 7,
            TABS = 8
		}

		[ComVisible(true)]
		public enum HceControlTypeRadiator : short
		{
			CentralFlowControl = 0,
			ReferenceRoom = 1,
			PControl2K = 2,
			PControl1K = 3,
			PIControl = 4,
			PIControlOptim = 5,
			PControlPre1988 = 6,
			RoomtemperatureControl = 7
		}

		[ComVisible(true)]
		public enum HceControlTypeElectricDirect : short
		{
			PControl1K = 0,
			PIControlOptim = 1
		}

		[ComVisible(true)]
		public enum HceControlTypeElectricStorage : short
		{
			NoControl = 0,
			PControl1K = 1,
			PIDControl = 2
		}

		[ComVisible(true)]
		public enum HceControlTypePanelWater : short
		{
			NoControl = 0,
			CentralFlowControl = 1,
			AveragingControl = 2,
			ReferenceRoom = 3,
			OnOffControl = 4,
			PIControl = 5,
			PControlOptimized = 6,
			PIControlOptimized = 7,
			RoomtemperatureControl = 8
		}

		[ComVisible(true)]
		public enum HceControlTypePanelElectric : short
		{
			OnOffControl = 0,
			PIControl = 1
		}

		[ComVisible(true)]
		public enum HceControlTypeHall : short
		{
			NoControl = 0,
			OnOffControl = 1,
			PControl2K = 2,
			PControl1K = 3,
			PIControl = 4,
			PIControlOptim = 5
		}


		[ComVisible(true)]
		public enum HcePositionCircuit : short
		{
			InteriorWall = 0,
			ExteriorWall = 1,
			ExteriorWalllWithGlasing = 2,
			ExteriorWalllWithGlasingCovered = 3
		}

		[ComVisible(true)]
		public enum HcePositionCircuitElectric : short
		{
			InteriorWall = 0,
			ExteriorWall = 1
		}

		[ComVisible(true)]
		public enum HceMediumType : short
		{
			Water = 0,
			Electric = 1
		}

		[ComVisible(true)]
		public enum HceFloorHeatingType : short
		{
			Integrated = 0,
			ThermalBreak = 1
		}

		[ComVisible(true)]
		public enum HceFloorHeatingCoverType : short
		{
			LessThanOrEqual10cm = 0,
			MoreThan10cm = 1
		}

		[ComVisible(true)]
		public enum HceFloorHeatingInsulationLevel : short
		{
			Uninsulated = 0,
			MinimumInsulation_Integrated_4108 = 1,
			MinimumInsulation_Integrated_1264 = 2,
			ThermallyDecoupled = 3
		}

		/// <summary>
		/// Only the first member has an explicit number; the rest follow from it. DarkRadiation is
		/// 1, LightRadiation 2, DarkRadiationImproved 3, LightRadiationImproved 4 and
		/// CeilingRadiationImproved 5.
		/// </summary>
		[ComVisible(true)]
		public enum HceRadiantType : short
		{
			CeilingRadiation = 0,
			DarkRadiation,
			LightRadiation,
			DarkRadiationImproved,
			LightRadiationImproved,
			CeilingRadiationImproved
		}

		[ComVisible(true)]
		public enum HceCeilingRadiationEmissionType : short
		{
			Standard = 0,
			Improved = 1,
			ImprovedWithMinimumGap = 2,
			StandardWithMinimumGap = 3,
			Simple = 4
		}

		[ComVisible(true)]
		public enum HceInsulationLevel : short
		{
			Uninsulated = 0,
			MinimumInsulation = 1,
			DoubleInsulation = 2,
			MinimumInsulation4108 = 3,
			ThermallyDecoupled = 4
		}

		/// <summary>
		/// The comma after the last member is allowed in C# and adds no member. The same holds for
		/// the enums below that end this way.
		/// </summary>
		[ComVisible(true)]
		public enum HceVentilatedRadiator : short
		{
			NotVentilated = 0,
			MechanicalVentilation = 1,
			RadiatorWithBlower = 2,
		}

		[ComVisible(true)]
		public enum HcePositionAirOutlet : short
		{
			Wall = 0,
			Ceiling = 1,
		}

		[ComVisible(true)]
		public enum HceHeaterType : short
		{
			ReAirHeating = 0,
			BlowAirHeating = 1,
		}

		[ComVisible(true)]
		public enum HceBurnerType : short
		{
			Atmospheric = 0,
			Blower = 1,
		}

		[ComVisible(true)]
		public enum HceIndirectAirType : short
		{
			IndirectAirHeater = 0,
			VerticalRecirculation = 1,
		}

		[ComVisible(true)]
		public enum HceHallEmissionType : short
		{
			WarmAirHeating = 0,
			RadiantHeating = 1,
			FloorHeating = 2,
		}

		[ComVisible(true)]
		public enum HceFanSystem : short
		{
			FanConvector = 0,
			DynamicDischarge = 1,
			ConstantDynamicDischarge = 2,
		}

		/// <summary>
		/// Members 0 to 7 form a grid of three choices, where the number is 4 × height above 8 m +
		/// 2 × recirculation + controlled drive. For example,
		/// IndirectMoreThan8mHeightWithRecirculationControlledDrive is 4 + 2 + 1 = 7. NoAuxEnergy,
		/// 8, lies outside the grid.
		/// </summary>
		[ComVisible(true)]
		public enum HceCentralHallHeatingSystems : short
		{
			IndirectLessThan8mHeightNoRecirculationAsynchronousDrive = 0,
			IndirectLessThan8mHeightNoRecirculationControlledDrive = 1,
			IndirectLessThan8mHeightWithRecirculationAsynchronousDrive = 2,
			IndirectLessThan8mHeightWithRecirculationControlledDrive = 3,
			IndirectMoreThan8mHeightNoRecirculationAsynchronousDrive = 4,
			IndirectMoreThan8mHeightNoRecirculationControlledDrive = 5,
			IndirectMoreThan8mHeightWithRecirculationAsynchronousDrive = 6,
			IndirectMoreThan8mHeightWithRecirculationControlledDrive = 7,
			NoAuxEnergy = 8,
		}

		/// <summary>
		/// Members 0 to 3 follow 2 × recirculation + radial ventilator, so
		/// DirectWarmAirWithRecirculationAxialVentilator is 2 + 0 = 2. Members 4 to 7 are single
		/// cases. NoAuxEnergy is 8 here too, the same number as in HceCentralHallHeatingSystems.
		/// </summary>
		[ComVisible(true)]
		public enum HceDecentralHallHeatingSystems : short
		{
			DirectWarmAirNoRecirculationAxialVentilator = 0,
			DirectWarmAirNoRecirculationRadialVentilator = 1,
			DirectWarmAirWithRecirculationAxialVentilator = 2,
			DirectWarmAirWithRecirculationRadialVentilator = 3,
			DirectWarmAirWithRecirculationRadialVentilatorMultiStage = 4,
			DarkRadiation = 5,
			LightRadiationIndirectExhaust = 6,
			LightRadiationExhaustHeatExchange = 7,
			NoAuxEnergy = 8,
		}

		[ComVisible(true)]
		public enum HceAirDistributionType : short
		{
			NormalInduction = 0,
			HighInduction = 1,
			WithRecirculation = 2,
			Radiator = 3,
			HighInductionWithRecirculation = 4,
		}

		[ComVisible(true)]
		public enum HceBlowOffTemperature : short
		{
			Standard = 0,
			LowTemperature = 1,
		}

		[ComVisible(true)]
		public enum HceConstructionSystem : short
		{
			FloorWet = 0,
			FloorDry = 1,
			FloorDrySmallOffset = 2,
			WallHeating = 3,
			CeilingHeating = 4,
			MechanicalVentilation = 5,
		}

		[ComVisible(true)]
		public enum HceHeatAirEmissionType : short
		{
			NoVentilation = 0,
			VentilationPControl = 1,
			VentilationPIControl = 2,
		}

		[ComVisible(true)]
		public enum HceElectricType : short
		{
			DirectHeating = 0,
			StorageHeating = 1,
		}

		[ComVisible(true)]
		public enum HceControlPerformance : short
		{
			Low = 0,
			High = 1,
		}

		/// <summary>
		/// Number for number, 0 to 5, this matches HceControlTypeHall; only the name of 5 differs
		/// (PIControlOptimized against PIControlOptim). A value therefore converts between the two
		/// by cast.
		/// </summary>
		[ComVisible(true)]
		public enum HceControlTypeHallHeating : short
		{
			NoControl = 0,
			OnOffControl = 1,
			PControl2K = 2,
			PControl1K = 3,
			PIControl = 4,
			PIControlOptimized = 5,
		}

		[ComVisible(true)]
		public enum HceControlVariable : short
		{
			RoomAir = 0,
			RoomAirCascade = 1,
			ExhaustAir = 2,
		}

		[ComVisible(true)]
		public enum HeatingSystemWetOrDry : short
		{
			wetFloorHeating = 0,
			dryFloorHeating = 1,
		}

		[ComVisible(true)]
		public enum HceFloorHeatingSystem : short
		{
			overTemperature = 0,
			improvedControlTechnology = 1,
		}

		[ComVisible(true)]
		public enum HceSingleRoomControl : short
		{
			None = 0,
			Discrete = 1,
			DiscreteStartStop = 2,
			NetworkOperationWithInteraction = 3
		}

		[ComVisible(true)]
		public enum HceActuator : short
		{
			Electromotive = 0,
			Electrothermic = 1,
			Electromagnetic = 2,
			ElectroVRFValve = 3
		}

		[ComVisible(true)]
		public enum HceTABSControl : short
		{
			ConstantFlowTemperature = 0,
			ControlledFlowTempererature = 1
		}

		/// <summary>
		/// All six members have explicit numbers, 0 to 5. The variant with distribution of internal
		/// gains within the building is 5, not placed next to StandardBoundaryHeated at 0, so the
		/// numbers of the other members stay as they are.
		/// </summary>
		[ComVisible(true)]
		public enum HAmbientType : short
		{
			StandardBoundaryHeated = 0,
			StandardBoundaryUnheated = 1,
			WithinZoneOrZones = 2,
			UserDefinedAnnual = 3,
			UserDefinedMonthly = 4,
			StandardBoundaryHeatedWithDistributionOfInternalGainsWithinBuilding = 5
		}


		/// <summary>
		/// Additional kind of a boiler.
		/// </summary>
		[ComVisible(true)]
		public enum BoilerTypeAdditional : short
		{
			Standard = 0,
			NoChimney = 1,
			Exchange = 2,
		}

		/// <summary>
		/// Older names of HpHeatPumpType (the stored value is that numbering).
		/// </summary>
		[ComVisible(true)]
		public enum HeatPumpType : short
		{
			/// <summary>
			/// Several names share one number. AirWater and Air_Outside_Air are both 0, and
			/// WaterWater, Water_Water and Aqua_Water are all 3. Parsing any of these names gives
			/// the shared number, but .NET does not define which name ToString returns for a shared
			/// value. Code should therefore compare values, not names.
			/// </summary>
			AirWater = (short)HpHeatPumpType.AirToWater,
			Air_Outside_Air = (short)HpHeatPumpType.AirToWater,
			AirAir = (short)HpHeatPumpType.AirToAir,
			BrineWater = (short)HpHeatPumpType.BrineToWater,
			Brine_Water = (short)HpHeatPumpType.BrineToWater,
			WaterWater = (short)HpHeatPumpType.WaterToWater,
			Water_Water = (short)HpHeatPumpType.WaterToWater,
			Aqua_Water = (short)HpHeatPumpType.WaterToWater,
			/// <summary>
			/// Waterice_melting_is_by_air is 6, so casting it to HpHeatPumpType gives
			/// ExhaustToWater. Here only 0 to 3 and 6 have names; 4, 5 and 7 (WaterToDX, BrineToDX,
			/// DXToWater) have none.
			/// </summary>
			Waterice_melting_is_by_air = (short)HpHeatPumpType.ExhaustToWater,
		}

		/// <summary>
		/// Kind of a condensing boiler.
		/// </summary>
		[ComVisible(true)]
		public enum CondensingBurnerType : short
		{
			Standard = 0,
			EnhancedCondensingBoiler = 1,
			HTC = 2,
		}

		/// <summary>
		/// Kind of a biomass boiler.
		/// </summary>
		[ComVisible(true)]
		public enum BiomassBurnerType : short
		{
			Standard = 0,
			PelletBoiler = 1,
			ChipBoiler = 2,
			WoodGasBurner = 3,
			LogMultiple = 4,
			PelletManualFeed = 5,
		}

		/// <summary>
		/// Older names of HpHeatPumpDrive.
		/// </summary>
		[ComVisible(true)]
		public enum HeatPumpDrive : short
		{
			/// <summary>
			/// Gas is 1, the number of GasEngineDriven. No name here has 0 (ElectricDriven), so a
			/// field of this type left at its default prints as "0".
			/// </summary>
			Gas = (short)HpHeatPumpDrive.GasEngineDriven,
		}

		/// <summary>
		/// Older names of HgHeatGenerationType (the stored value is that numbering).
		/// </summary>
		[ComVisible(true)]
		public enum HeatGeneratorType : short
		{
			/// <summary>
			/// ElectricalCentral is 4 and FuelDestributed is 3, the HgHeatGenerationType numbers of
			/// ElectricHeating and DecentralFuelSystem. No other generator kind has a name here.
			/// </summary>
			ElectricalCentral = (short)HgHeatGenerationType.ElectricHeating,
			FuelDestributed = (short)HgHeatGenerationType.DecentralFuelSystem,
		}

		/// <summary>
		/// Distribution that matters for hot water (default: none).
		/// </summary>
		[ComVisible(true)]
		public enum P58DHWRelevantDistribution : short
		{
			/// <summary>
			/// None is 0, which is also what a field of this type holds when it is never set.
			/// </summary>
			None = 0,
		}

		/// <summary>
		/// Older names of HdCirculationType.
		/// </summary>
		[ComVisible(true)]
		public enum ComponentsWithNonCirculation : short
		{
			/// <summary>
			/// no_Circulation is 1, which is WithoutCirculation. In HdCirculationType the default 0
			/// is WithCirculation, so an unset value there does not mean no circulation.
			/// </summary>
			no_Circulation = (short)HdCirculationType.WithoutCirculation,
		}

		/// <summary>
		/// Older names of HgHallDecentralType.
		/// </summary>
		[ComVisible(true)]
		public enum HallDecentralType : short
		{
			/// <summary>
			/// All three members of HgHallDecentralType have a name here, with the same numbers 0,
			/// 1 and 2.
			/// </summary>
			DunkelstrahlerZU = (short)HgHallDecentralType.DarkRadiation,
			HellstrahlerZU = (short)HgHallDecentralType.LightRadiation,
			WarmluftZU = (short)HgHallDecentralType.WarmAir,
		}

		/// <summary>
		/// Older names of HgFuelDecentralType.
		/// </summary>
		[ComVisible(true)]
		public enum FuelDecentralType : short
		{
			/// <summary>
			/// Only 0 to 4 have names here. WoodStove, PelletStove and BiomassStove (5 to 7 in
			/// HgFuelDecentralType) have no counterpart, so ToString on those numbers prints the
			/// digits.
			/// </summary>
			GAS_WALL_CHIMNEY = (short)HgFuelDecentralType.GasHeaterChimney,
			GAS_WALL_NO_CHIMNEY = (short)HgFuelDecentralType.GasHeaterOuterWall,
			OIL_VAPORIZER = (short)HgFuelDecentralType.OilStove,
			TILE_OVEN = (short)HgFuelDecentralType.TiledStove,
			IRON_OVEN = (short)HgFuelDecentralType.CoalStove,
		}
		/// <summary>
		/// Index of the value Get_MicroCHP returns; passed as short, so constants, not an enum.
		/// </summary>
		public static class MicroCHPIndex
		{
			/// <summary>
			/// These are const fields, so the compiler copies their values into every calling
			/// assembly. Changing one takes effect in a caller only after that caller is rebuilt.
			/// </summary>
			public const short beta = 0;
			public const short C = 1;
			public const short eta_therm = 2;
		}
		/// <summary>
		/// Control of an electric DHW generator (enumControlType).
		/// </summary>
		[ComVisible(true)]
		public enum P8DHWElectricState : short
		{
			/// <summary>
			/// Modulating is the only member and has the number 1. A field of this type left at its
			/// default holds 0, which has no name and prints as "0".
			/// </summary>
			Modulating = 1,
		}
	}
}
