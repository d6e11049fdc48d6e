using System.Runtime.InteropServices;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    // Choices of the table getters of P58MethodParameters (DIN V 18599-5 and -8). The inputs
    // they are compared with are the short fields of the data model, so where the data model has
    // an enumeration of its own (P58Enums) the value is that enumeration's value; the other
    // values are the row or column of the table the getter reads.

    /// <summary>Control of hydronic heating (Table 3 of DIN V 18599-5, radiators); row of eta_C.</summary>
    [ComVisible(true)]
    public enum P58EnumHeatingFluidHydronicCtrl : short
    {
        Hy_CentralFlowControl = (short)P58Enums.HceControlTypeRadiator.CentralFlowControl,
        Hy_ReferenceRoom = (short)P58Enums.HceControlTypeRadiator.ReferenceRoom,
        Hy_PControl2K = (short)P58Enums.HceControlTypeRadiator.PControl2K,
        Hy_PControl1K = (short)P58Enums.HceControlTypeRadiator.PControl1K,
        Hy_PIControl = (short)P58Enums.HceControlTypeRadiator.PIControl,
        Hy_PIControlOptim = (short)P58Enums.HceControlTypeRadiator.PIControlOptim,
        Hy_PControlPre1988 = (short)P58Enums.HceControlTypeRadiator.PControlPre1988,
        Hy_RoomtemperatureControl = (short)P58Enums.HceControlTypeRadiator.RoomtemperatureControl,
        /// <summary>Direct operation with constant electric manual control; it has no row of its own.</summary>
        Hy_DireOpConst_ElManual = 8,
        /// <summary>Row used where a control type has no value of its own.</summary>
        Hy_CtrlNotApplicable = 9
    }

    /// <summary>Kind of emitter for the exponent n of the heat output equation.</summary>
    [ComVisible(true)]
    public enum P58EnumEmitter : short
    {
        Radiator = 0,
        FanCoil = 1
    }

    /// <summary>Air distribution of hall warm air heating (rows of eta_L of halls).</summary>
    [ComVisible(true)]
    public enum P58EnumAirFlowLocation : short
    {
        Highest_Level = 0,
        Waist_Level = 1,
        Highest_LevelNa = 2,
        Waist_LevelNa = 3,
        Undefined = 4
    }

    /// <summary>Radiant heaters of halls.</summary>
    [ComVisible(true)]
    public enum P58EnumRadiantType : short
    {
        Dark = (short)P58Enums.HceRadiantType.DarkRadiation,
        Bright = (short)P58Enums.HceRadiantType.LightRadiation
    }

    /// <summary>
    /// Rows of the auxiliary power tables of hall heating: radiant heaters (Dark, bright below
    /// and above 50 kW) and indirect air heating by occupied zone or underfloor and hall height.
    /// </summary>
    [ComVisible(true)]
    public enum P58EnumAuxiliaryHall : short
    {
        Dark = 0,
        BrightLess50kW = 1,
        BrightMore50kW = 2,
        HumanOccupiedZoneUpTo8m = 0,
        HumanOccupiedZoneMore8m = 1,
        UnderFloorUpTo8m = 2,
        UnderFloorMore8m = 3
    }

    /// <summary>Indirect air heating of halls.</summary>
    [ComVisible(true)]
    public enum P58EnumIndirectAirHeating : short
    {
        Air_HumanOccupiedZone = (short)P58Enums.HceIndirectAirType.IndirectAirHeater,
        Air_UnderFloor = (short)P58Enums.HceIndirectAirType.VerticalRecirculation
    }

    /// <summary>Size classes of the net floor area for the U-values of pipes.</summary>
    [ComVisible(true)]
    public enum P5Enum_PipeArea : short
    {
        Small = 0,
        Medium = 1,
        Large = 2
    }

    /// <summary>DHW systems for the pressure loss of the appliances.</summary>
    [ComVisible(true)]
    public enum P58EnumDHW : short
    {
        Seperate_TubingAndCirculation = 0,
        Seperate_CirculationControlled = 1,
        Decentralized_HotWater = 2
    }

    /// <summary>Nominal output classes of decentral hall heaters.</summary>
    [ComVisible(true)]
    public enum HgNominalOutputRange : short
    {
        P_nom_Less15kW = 0,
        P_nom_Between15And50kW = 1,
        P_nom_More50kW = 2
    }

    /// <summary>Subtypes of boilers for the boundaries of the standard values.</summary>
    [ComVisible(true)]
    public enum HgBoilerCondensingTypeTechnology : short
    {
        Boiler_NonCondensing = 0,
        Boiler_Condensing = 1
    }

    /// <summary>Pump management of DHW circulation pumps.</summary>
    [ComVisible(true)]
    public enum P8Enum_DHWPumpmanagementType : short
    {
        OnTime = 0,
        Gradient = 1,
        Hybrid = 2
    }

    /// <summary>Methods for the operating hours of heat pumps (bins after DIN V 18599-5:2025).</summary>
    [ComVisible(true)]
    public enum P5Enum_OperationHoursMethods : short
    {
        DIN18599_A = 0,
        DIN18599_E = 1,
        DIN18599_G = 2,
        DIN18599_I = 3,
        TMPZ_ATZ_start = 4
    }

    /// <summary>Kind of heat pump by its drive, as the COP tables are split.</summary>
    [ComVisible(true)]
    public enum P58EnumHeatpumpType : short
    {
        Electrical_Operated_Heat_Pump = (short)P58Enums.HpHeatPumpDrive.ElectricDriven,
        Gas_Operated_Heat_Pump = (short)P58Enums.HpHeatPumpDrive.GasEngineDriven,
        Absorption_Heat_Pump = (short)P58Enums.HpHeatPumpDrive.AbsorptionHeatPump
    }

    /// <summary>Drive of the heat pump.</summary>
    [ComVisible(true)]
    public enum P58EnumHeatpumpDriveType : short
    {
        Electric_Motor = (short)P58Enums.HpHeatPumpDrive.ElectricDriven,
        Gas_Engine = (short)P58Enums.HpHeatPumpDrive.GasEngineDriven,
        Absorption = (short)P58Enums.HpHeatPumpDrive.AbsorptionHeatPump
    }

    /// <summary>Heat source of the heat pump.</summary>
    [ComVisible(true)]
    public enum P58EnumSourceType : short
    {
        Air = (short)P58Enums.HpHeatPumpType.AirToWater,
        Air_To_Air = (short)P58Enums.HpHeatPumpType.AirToAir,
        Brine = (short)P58Enums.HpHeatPumpType.BrineToWater,
        Water = (short)P58Enums.HpHeatPumpType.WaterToWater,
        Absorption = 8
    }

    /// <summary>Kind of heat pump (P58Enums.HpHeatPumpType numbering).</summary>
    [ComVisible(true)]
    public enum HeatPump : short
    {
        AirToWater = (short)P58Enums.HpHeatPumpType.AirToWater,
        AirToAir = (short)P58Enums.HpHeatPumpType.AirToAir,
        BrineToWater = (short)P58Enums.HpHeatPumpType.BrineToWater,
        WaterToWater = (short)P58Enums.HpHeatPumpType.WaterToWater
    }

    /// <summary>Working pair of absorption heat pumps.</summary>
    [ComVisible(true)]
    public enum P5Enum_AbsorpMedium : short
    {
        NH3H2O = (short)P58Enums.HpAbsorptionHeatPumpType.NH3ToH20,
        H2OLiBr = (short)P58Enums.HpAbsorptionHeatPumpType.H20ToLiBr
    }

    /// <summary>Heat distribution served by the heat pump (part load tables).</summary>
    [ComVisible(true)]
    public enum P58EnumHeatpumpTypeHeatDistribution : short
    {
        FanCoil_Radiator = (short)P58Enums.HpTypeHeatDistribution.FanCoilUnit_Radiator,
        FloorHeating = (short)P58Enums.HpTypeHeatDistribution.FloorHeating,
        DirectEvaporation = (short)P58Enums.HpTypeHeatDistribution.DirectEvaporation,
        FanCoil_Radiator_Storage = (short)P58Enums.HpTypeHeatDistribution.FanCoilUnit_Radiator_Storage
    }

    /// <summary>Fan coils and radiators without buffer storage (part load by water content).</summary>
    [ComVisible(true)]
    public enum P58EnumFanCoilRadiatorLocation : short
    {
        FanCoils_Radiators_outside_Buffer_ViaWaterContent = (short)P58Enums.HpTypeHeatDistribution.FanCoilUnit_Radiator
    }

    /// <summary>Age classes of the COP tables, newest first.</summary>
    [ComVisible(true)]
    public enum P5Enum_COP : short
    {
        Newest = 0,
        Newer = 1,
        Old = 2,
        VeryOld = 3
    }

    /// <summary>Ventilated radiators.</summary>
    [ComVisible(true)]
    public enum P58EnumVentilatedRadiatorType : short
    {
        NotVentilated = (short)P58Enums.HceVentilatedRadiator.NotVentilated,
        RadiatiorGrillAbove = (short)P58Enums.HceVentilatedRadiator.MechanicalVentilation,
        RadiatiorGrillBelow = (short)P58Enums.HceVentilatedRadiator.RadiatorWithBlower
    }

    /// <summary>Radiant heaters of halls for the air outlet temperature tables.</summary>
    [ComVisible(true)]
    public enum P58EnumHallRadiantType : short
    {
        Light_Tubes = 0,
        Infrared_Light_Tubes = 1
    }

    /// <summary>Subtypes of light tubes; the open tube is the first.</summary>
    [ComVisible(true)]
    public enum P58EnumHallRadiantSubType : short
    {
        Infrared_Light_Tubes_Open = 0
    }

    /// <summary>Ventilation of warm air hall heating; warm air only is the first.</summary>
    [ComVisible(true)]
    public enum P58EnumHallVentilation : short
    {
        Warm_Air_Only = 0
    }

    /// <summary>Blow-off temperature of hall heating with additional ventilation.</summary>
    [ComVisible(true)]
    public enum P58EnumHallBlowOff : short
    {
        No_Additionally_Havc = (short)P58Enums.HceBlowOffTemperature.Standard
    }

    /// <summary>Air outlet of hall heating where the position does not matter.</summary>
    [ComVisible(true)]
    public enum P58EnumHallAirOutlet : short
    {
        Not_relevant = (short)P58Enums.HcePositionAirOutlet.Wall
    }

    /// <summary>Inclination of solar collectors; horizontal is the first class.</summary>
    [ComVisible(true)]
    public enum P5IncOpeningDegree : short
    {
        Horizontal = 0
    }
}
