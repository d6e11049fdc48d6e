using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599Enumerations
{
    /// <summary> 
    /// This class provides all enums for Part 2: Energy demand of buildings 
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P2Enums
    {
        #region Enums

        /// <summary> 
        /// This Enum provides the location of the zone adjacent to the building
        /// </summary>
        [ComVisible(true)]
        public enum LocatedInBuilding : short
        {

            /// <summary>
            /// This Zone is adjacent to the outside
            /// </summary>
            ToOutside = 0,
            /// <summary>
            /// This Zone is adjacent to the outside without any windows
            /// </summary>
            ToOutside_NoWindows = 1,
            /// <summary>
            /// This Zone is located inside the building without any direct contact to the outside
            /// </summary>
            Inside = 2,
        }

        /// <summary> 
        /// This Enum provides the adjacency of the zone the building
        /// </summary>
        [ComVisible(true)]
        public enum AdjacentTo : short
        {
            /// <summary>
            /// Zone is adjacent to a heated second zone
            /// </summary>
            ZoneZone = 0,
            /// <summary>
            /// Zone is adjacent outside  
            /// </summary>
            ZoneOutside = 1,
            /// <summary>
            /// Zone is adjacent to a unconditioned zone  
            /// </summary>
            ZoneUnconditionedZone = 2,
            /// <summary>
            /// Zone is adjacent to the ground  
            /// </summary>
            ZoneGround = 3,
            /// <summary>
            /// Zone is adjacent to a unconditioned zone but both (first and other) have different types  
            /// </summary>
            UnconditionedZoneUnconditionedZone = 4,
            /// <summary>
            /// Zone is adjacent to another zone but without any area
            /// </summary>
            Internal = 5
        }

        /// <summary> 
        /// This Enum provides the direction of the heat flow
        /// </summary>
        [ComVisible(true)]
        public enum HeatFlowDirection : short
        {
            /// <summary>
            /// heat flows horizontaly
            /// </summary>
            Horizontal = 0,
            /// <summary>
            /// heat flows up
            /// </summary>
            Up = 1,
            /// <summary>
            /// heat flows down
            /// </summary>
            Down = 2
        }

        /// <summary> 
        /// This Enum provides the operating description of the building
        /// </summary>
        [ComVisible(true)]
        public enum Operating : short
        {
            /// <summary>
            /// Building is operating
            /// </summary>
            Operating = 0,
            /// <summary>
            /// Building is nonoperating
            /// </summary>
            NonOperating = 1
        }

        /// <summary> 
        /// This Enum provides the Condition of the building by air pyhsical view
        /// </summary>
        [ComVisible(true)]
        public enum AirConditioning : short
        {
            /// <summary>
            /// Building is not air conditionioned
            /// </summary>
            NotAirConditionioned = 0,
            /// <summary>
            /// Building has a simple AC with heat exchangers without controls
            /// </summary>
            SimpleACWithHeatExchangersWithoutControls = 1,
            /// <summary>
            /// Building is temperatur controlled with heating function
            /// </summary>
            ACTemperaturControlledWithHeatingFunction = 2,
            /// <summary>
            /// Building is temperatur controlled with heating and cooling function
            /// </summary>
            ACTemperaturControlledWithHeatingAndCoolingFunction = 3
        }

        /// <summary> 
        /// Type of Constructions (Transmittance ..)
        /// </summary>
        [ComVisible(true)]
        public enum ConstructionElementType : short
        {
            /// <summary>
            /// Numeric values are the stored codes; 0 to 20 are sequential, NotDefined is 21, and
            /// later types continue from 22, so add new members at the end.
            /// </summary>
            Wall_Window_Ceiling_2_Outside = 0,
            Roof_SystemBoundary = 1,
            Ceiling_2_UnheatedAttic = 2,
            /// <summary>
            /// Name used as it stands.
            /// </summary>
            Wall_Ceiling_2_Abseite = 3,
            Wall_Ceiling_2_UnheatedSpace = 4,
            Wall_Window_2_UnheatedGlazedBuffer = 5,
            Wall_Window_2_UnheatedGlazedBuffer_DoubleGlazing = 6,
            Wall_Window_2_UnheatedGlazedBuffer_ThermalInsulationGlazing = 7,
            HeatedBasementFloor_2_Ground = 8,
            HeatedBasementWall_2_Ground = 9,
            Floor_2_Ground_Without_Perimeter = 10,
            Floor_2_Ground_Without_Perimeter_GroundWaterFlows = 11,
            Floor_2_Ground_With_Perimeter = 12,
            Floor_2_Ground_With_Perimeter_GroundWaterFlows = 13,
            Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation = 14,
            Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation = 15,
            Elevated_Floor = 16,
            Baseplate_Low_Heated_Spaces = 17,
            Floor_2_Ground_With_Perimeter_2mDeep = 18,
            Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows = 19,
            SimplifiedToGround = 20,
            /// <summary>
            /// NotDefined is 21, not a negative value as in other enums of this file, so code
            /// testing for undefined values by sign does not catch it.
            /// </summary>
            NotDefined = 21,
            Wall_Ceiling_2_LowHeatedSpace = 22,
            Wall_Ceiling_2_UnheatedRoofSpace = 23,
            Floor_2_Ground_With_Perimeter_between_0_5m_and_1_5mDeep = 24,
            /// <summary>
            /// Highest value, 25; the next new type would take 26.
            /// </summary>
            Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulationOfWallsAndBasePlate = 25
        }

        /// <summary> 
        /// Type of Constructions (Transmittance ..)
        /// </summary>
        [ComVisible(true)]
        public enum ConstructionElementToGroundType : short
        {
            /// <summary>
            /// Not defined  construction element type
            /// </summary>
            NotDefined = -1,

            /// <summary>
            /// Floor to ground 
            /// </summary>
            FloorToGround = 0,

            /// <summary>
            /// Elevated floor 
            /// </summary>
            ElevatedFloor = 1,

            /// <summary>
            /// Basement bottom
            /// </summary>
            BasementFloorToGround = 3,

            /// <summary>
            /// Basement wall
            /// </summary>
            BasementWallToGround = 4,

            /// <summary>
            /// Basement ceiling/interior wall
            /// </summary>
            InteriorCeilingWallToBasement = 5
        }

        /// <summary> 
        /// This Enum provides the definition and description of the calculation modell to calculate 
        /// the internal Hest Capacity (c_wirk) of the building.
        /// </summary>
        [ComVisible(true)]
        public enum ModeCalculateC_wirk : short
        {
            /// <summary>
            /// Calculation mode according to DIN EN ISO 13786
            /// </summary>
            DIN_EN_13786 = 0,
            /// <summary>
            /// Simplified calculation mode with lightweight construction
            /// </summary>
            Simplified_Lightweight = 1,
            /// <summary>
            /// Simplified calculation mode with middleweight construction
            /// </summary>
            Simplified_Middleweight = 2,
            /// <summary>
            /// Simplified calculation mode with heavyweight construction
            /// </summary>
            Simplified_Heavyweight = 3
        }

        /// <summary>
        /// TYPES OF CONSTRUCTION ELEMENTS
        /// </summary>
        [ComVisible(true)]
        public enum TypeOfConstructionElement : short
        {
            /// <summary>
            /// Undefined is -1; windows are split by orientation from 3 to 11 in compass order
            /// starting north.
            /// </summary>
            Undefined = -1,
            ExternalWalls = 0,
            UpperBuildingCompletion = 1,
            LowerBuildingCompletion = 2,
            WindowsNorth = 3,
            WindowsNorthEast = 4,
            WindowsEast = 5,
            WindowsSouthEast = 6,
            WindowsSouth = 7,
            WindowsSouthWest = 8,
            WindowsWest = 9,
            WindowsNorthWest = 10,
            WindowsHorizontal = 11
        }

        /// <summary>
        /// This Enum provides all the mode, locatet on such a zone is not conditionioned
        /// </summary>
        [ComVisible(true)]
        public enum UnconditionedZoneType : short
        {
            /// <summary>
            /// Value 0 is the plain unconditioned case; the other two are special unconditioned
            /// zone kinds.
            /// </summary>
            Unconditioned = 0,
            Glazed_Buffer = 1,
            Double_Skin_Facade = 2
        }

        /// <summary>
        /// This Enum provides the mode for the calculation of the used shading devices in the building,
        /// shading devices due to borderline structures or in special zones or individually for each  
        /// zone (elements selection)
        /// </summary>
        [ComVisible(true)]
        public enum CalculationModeShadingByBuildings : short
        {
            /// <summary>
            /// The calculation is done without any solar protection.
            /// </summary>
            NoSolarProtection = 0,

            /// <summary>
            /// The solar protection is simplified calculated.
            /// </summary>
            Simplified = 1,

            /// <summary>
            /// The solar protection is calculated in detail.
            /// </summary>
            DetailedCaluclation = 2
        }

        /// <summary>
        /// This Enum provides the definition of the mode to use the shading by surroundings
        /// </summary>
        [ComVisible(true)]
        public enum IntensityOfShading : short
        {
            /// <summary>
            /// The intensity of shading is using the setting from the building.
            /// </summary>
            UseSettingFromBuilding = 0,

            /// <summary>
            /// There is no shading defined.
            /// </summary>
            None = 1,

            /// <summary>
            /// Shading by surrounding building is slight.
            /// </summary>
            Little = 2,

            /// <summary>
            /// Shading by surrounding buildings is moderate.
            /// </summary>
            Medium = 3,

            /// <summary>
            /// Shading by surrounding buildings is heavily.
            /// </summary>
            High = 4
        }

        /// <summary>
        /// This Enum provides the condition of the different solar protection modes.
        /// </summary>
        [ComVisible(true)]
        public enum SolarProtection : short
        {
            /// <summary>
            /// Value 0 means no device; 1 and 2 distinguish fixed from variable devices.
            /// </summary>
            NoSolarProtection = 0,
            FixedSolarProtectionDevice = 1,
            VariableSolarProtectionDevice = 2
        }

        /// <summary>
        /// This Enum provides the control of shading devices.
        /// </summary>
        [ComVisible(true)]
        public enum ShadingDeviceControl : short
        {
            /// <summary>
            /// Shading devices are controlled manually or timer controlled.
            /// </summary>
            ManualOrTimerControlled = 0,

            /// <summary>
            /// Shading devices are controlled automatically.
            /// </summary>
            Automatically = 1
        }

        /// <summary>
        /// This Enum provides the condition of heat moisture impacts for adjacent zones, 
        /// depending of the conditioning of the zones and their typ.
        /// </summary>
        [ComVisible(true)]
        public enum ConditioningOfAdjacentZones : short
        {
            /// <summary>
            /// Heated zone between heated zone
            /// </summary>
            HeatedZoneHeatedZone = 0,
            /// <summary>
            /// Heated zone adjacent to unheated zone
            /// </summary>
            HeatedZoneUnheatedZone = 1,
            /// <summary>
            /// Unheated zone between unheated zone
            /// </summary>
            UnheatedZoneUnheatedZone = 2,
            /// <summary>
            /// Heated zone adjacent to glazed buffer
            /// </summary>
            HeatedZoneGlazedBuffer = 3,
            /// <summary>
            /// Heated zone adjacent to a double skinned facade
            /// </summary>
            HeatedZoneDoubleSkinFacade = 4
        }

        /// <summary>
        /// This Enum provides the condition of heat moisture impacts for zonal systems, 
        /// depending of the conditioning of the zones.
        /// </summary>
        [ComVisible(true)]
        public enum ConditioningStatic : short
        {
            /// <summary>
            /// This zones is not conditionioned
            /// </summary>
            NotConditionioned = 0,
            /// <summary>
            /// This zone is only heated.
            /// </summary>
            Only_Heated = 1,
            /// <summary>
            /// This zone is only cooled.
            /// </summary>
            Only_Cooled = 2,
            /// <summary>
            /// This zone is heated and cooled.
            /// </summary>
            HeatedAndCooled = 3
        }

        /// <summary>
        /// This Enum provides verification of the heat losses and heat gains by the definition of delta U_wb.
        /// </summary>
        [ComVisible(true)]
        public enum ConsiderationOfThermalBridges : short
        {
            /// <summary>
            /// The heat losses and heat gains are determined including heat fluxes due to thermal bridges.
            /// </summary>
            HeatBridgesIncluded = 0,

            /// <summary>
            /// The heat losses and heat gains are determined by combination with the calculated or predefined factor ΔU_WB of 0,10 W/(m²·K).
            /// </summary>
            Delta_U_wb_010 = 1,

            /// <summary>
            /// The heat losses and heat gains are determined by combination with the calculated or predefined factor ΔU_WB of 0,15 W/(m²·K).
            /// </summary>
            Delta_U_wb_015 = 2,

            /// <summary>
            /// The heat losses and heat gains are determined by combination with the calculated or predefined factor ΔU_WB of 0,05 W/(m²·K).
            /// </summary>
            Delta_U_wb_005 = 3,

            /// <summary>
            /// The heat losses and heat gains are determined by combination with the calculated or preset factor ΔU_WB.
            /// </summary>
            Delta_U_wb_Calculated = 4,

            /// <summary>
            /// The heat losses and heat gains are determined considering thermal bridges caused by penetrations of building components by combination with the short-form calculation methodology of psi-factors for the attachment points.
            /// </summary>
            LinearThermalHeatCoefficients = 5,

            /// <summary>
            /// The default value is applied.
            /// </summary>
            Use_Default = 6,

            /// <summary>
            /// The heat losses and heat gains are determined by combination with the calculated or predefined factor ΔU_WB of 0,03 W/(m²·K).
            /// </summary>
            Delta_U_wb_003 = 7
        }

        /// <summary>
        /// This Enum provides an indication if the envelope surface keeps airtightened in use. This classification gives the user
        /// a statement that the construction appies to the described standard of airtightness.
        /// </summary>
        [ComVisible(true)]
        public enum AirTightness : short
        {
            /// <summary>
            /// Value 0 means the airtightness was measured; 1 to 4 are the categories, numbered to
            /// match their names.
            /// </summary>
            Measured = 0,
            Category_I = 1,
            Category_II = 2,
            Category_III = 3,
            Category_IV = 4
        }

        /// <summary>
        /// This Enum provides the Direction of outer Edge of the Ground
        /// </summary>
        [ComVisible(true)]
        public enum GroundEdgeInsulationOrientation : short
        {
            /// <summary>
            /// Outer Edge of the Ground is insulated horizontal
            /// </summary>
            Horizontal = 0,
            /// <summary>
            /// Outer Edge of the Ground is insulated vertical
            /// </summary>
            Vertical = 1,
            /// <summary>
            /// Outer Edge of the Ground is insulated horizontal and vertical
            /// </summary>
            HorizontalVertical = 2
        }

        /// <summary>
        /// This Enum provides the Location of the Construction Element as well of the Location of the Added Part of the Construction Element
        /// </summary>
        [ComVisible(true)]
        public enum GroundLocation : short
        {
            /// <summary>
            /// sheltered area
            /// </summary>
            Sheltered = 0,
            /// <summary>
            /// average area
            /// </summary>
            Average = 1,
            /// <summary>
            /// exposed area
            /// </summary>
            Exposed = 3,
            /// <summary>
            /// Ground Lacation can be freely defined
            /// </summary>
            UserDefined = 4
        }

        /// <summary>
        /// This Enum provides the Type of the Ground
        /// </summary>
        [ComVisible(true)]
        public enum GroundType : short
        {
            /// <summary>
            /// ground consists mainly of clay or silt
            /// </summary>
            ClaySilt = 0,
            /// <summary>
            /// ground consists mainly of sand and gravel
            /// </summary>
            SandGravel = 1,
            /// <summary>
            /// ground consists of rock
            /// </summary>
            HomogeneousRock = 3,
            /// <summary>
            /// Ground type can be freely defined
            /// </summary>
            UserDefined = 4

        }

        /// <summary>
        /// This Enum provides the reference definition
        /// </summary>
        [ComVisible(true)]
        public enum UseWhichHeatTransferCoefficient : short
        {
            /// <summary>
            /// heat transfer coefficient is calculated with construction
            /// </summary>
            Construction = 0,
            /// <summary>
            /// heat transfer coefficient is directly entered.
            /// </summary>
            DirectEntryInConstructionElement = 1,
            /// <summary>
            /// heat transfer coefficient is according reference in effect of the requirements of year 2009
            /// </summary>
            UseReferenceOfEnEV09 = 2
        }

        /// <summary>
        /// Operating Days variant
        /// </summary>
        [ComVisible(true)]
        public enum ModeOperatingDays : short
        {
            /// <summary>
            /// Variant: always operating
            /// </summary>
            Always = 0,

            /// <summary>
            /// Variant: operating days according to the boundary conditions of part 10
            /// </summary>
            Operating_Days_According_P10BoundaryCondition = 1,

            /// <summary>
            /// Variant: individually defined operating days
            /// </summary>
            Individual = 2
        }

        /// <summary>
        /// This Enum provides the description of the recuperated flow (net - when heating or cooling)
        /// </summary>
        [ComVisible(true)]
        public enum NetEnergyType : short
        {
            /// <summary>
            /// this net is used for heating
            /// </summary>
            Heating = 0,
            /// <summary>
            /// this net is used for cooling
            /// </summary>
            Cooling = 1
        }

        /// <summary>
        /// For operation nights a seperat mode can be introduced, to calculate different temperature levels for day
        /// </summary>
        [ComVisible(true)]
        public enum ModeOperation : short
        {
            /// <summary>
            /// Value 0 is full operation; 1 and 2 are reduced modes.
            /// </summary>
            Full = 0,
            Setback = 1,
            SwitchOff = 2
        }

        #endregion Enums

        #region Type of characteristic properties

        /// <summary>
        /// This enum provides the volume flow mode
        /// </summary>
        [ComVisible(true)]
        public enum VolumeFlow : short
        {
            /// <summary>
            /// Kept at -1 though marked by name as no longer needed; removing it would leave stored
            /// -1 codes without a name.
            /// </summary>
            NotNeededAnymore = -1,
            /// <summary>
            /// This volume flow is always constant.
            /// </summary>
            ConstantVolumeFlow = 0,

            /// <summary>
            /// This constant volume flow is used for cooling.
            /// </summary>
            ConstantVolumeFlowForEntireCooling = 1,

            /// <summary>
            /// This volume flow is dependend on demand.
            /// </summary>
            DemandDependentVariableVolumeFlow = 2
        }

        /// <summary>
        /// This Enum provides all the ventilation modes.
        /// </summary>
        [ComVisible(true)]
        [Obsolete("Use MechanicalVentilationInZone instead")]
        public enum VentilationType : short
        {
            /// <summary>
            /// The ventilation system is providing only supply air.
            /// </summary>
            ProvidingOnlySupplyAir = 0,

            /// <summary>
            /// The ventilation system is providing only extraction of air.
            /// </summary>
            ExtractionOnly = 1,

            /// <summary>
            /// The ventilation system is providing only a part of required air exchange
            /// </summary>
            VentilationSystemSuppliesOnlyPartOfRequiredAirExchange = 2,

            /// <summary>
            /// The ventilation system is providing the required air exchange
            /// </summary>
            VentilationSystemForEntireRequiredAirExchange = 3,

            /// <summary>
            /// A design variant to calculate the ventilation for residential buildings
            /// </summary>
            VentilationForResidentialBuildings = 4,

            /// <summary>
            /// A design variant extraction only to calculate the ventilation for residential buildings
            /// </summary>
            ExtractionOnlyForResidentialBuildings = 5,

            /// <summary>
            /// A design variant part load to calculate the part load volume flow
            /// </summary>
            PartLoadVolumeFlow = 6,

            /// <summary>
            /// The ventilation system is providing only supply air for the entire required air exchange
            /// </summary>
            ProvidingOnlySupplyAirForEntireRequiredAirExchange = 7,

            /// <summary>
            /// A design variant to calculate the ventilation, providing only supply air for residential buildings
            /// </summary>
            ProvidingOnlySupplyAirForResidentialBuildings = 8
        }

        /// <summary>
        /// This Enum provides the mechanical ventilation description in zone
        /// </summary>
        [ComVisible(true)]
        public enum MechanicalVentilationInZone : short
        {
            /// <summary>
            /// The ventilation system is providing only supply air.
            /// </summary>
            ProvidingOnlySupplyAir = 0,

            /// <summary>
            /// The ventilation system is providing only extraction of air.
            /// </summary>
            ExtractionOnly = 1,

            /// <summary>
            /// The ventilation system is providing supply and exhaust air.
            /// </summary>
            VentilationSystemWithSupplyAndExhaustAir = 2
        }
        #endregion Type of Characteristic properties

        /// <summary>
        /// Kind of an unconditioned zone as the 2018 transmission reads it; Internal (a zone inside
        /// the building, without solar gains) follows the UnconditionedZoneType values.
        /// </summary>
        [ComVisible(true)]
        public enum TypeUnconditionedZone : short
        {
            Internal = 3,
        }
    }
}
