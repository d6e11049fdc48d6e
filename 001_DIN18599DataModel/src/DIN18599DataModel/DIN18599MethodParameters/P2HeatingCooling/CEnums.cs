using System.Runtime.InteropServices;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.DIN18599MethodParameters.P2HeatingCooling
{
    /// <summary>
    /// Element types of P2MethodParameters.GetFx (DIN V 18599-2:2007/2011). The callers pass
    /// P0FxData.enumConstructionElementType, i.e. the codes of P2Enums.ConstructionElementType, and
    /// GetFx reads the row of m_P2Table3 with that index, so every name is one of those codes.
    /// The ground types compute what their row holds: the fixed fallback of each case is the first
    /// value of that row (for example 0.69 = row Floor_2_Ground_Without_Perimeter_GroundWaterFlows).
    /// The other cases only read their own row, so they take the remaining constant rows.
    /// </summary>
    [ComVisible(true)]
    public static class CEnums
    {
        [ComVisible(true)]
        public enum ConstructionElementTypes : short
        {
            wallTowardsAmbientNotVentilated = P2Enums.ConstructionElementType.Wall_Window_Ceiling_2_Outside,
            roof = P2Enums.ConstructionElementType.Roof_SystemBoundary,
            wallTowardsAmbientVentilated = P2Enums.ConstructionElementType.Ceiling_2_UnheatedAttic,
            wallTowardsTerrain = P2Enums.ConstructionElementType.Wall_Ceiling_2_Abseite,
            wallToAdjacentBuilding = P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedSpace,
            window = P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer,
            ThermalBridgeNullHeatLoss = P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_DoubleGlazing,
            doorOrWindowSurfaceWithCompleteSunshading = P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_ThermalInsulationGlazing,
            floorToCrawlspace = P2Enums.ConstructionElementType.HeatedBasementFloor_2_Ground,
            floorToTerrain = P2Enums.ConstructionElementType.HeatedBasementWall_2_Ground,
            slabOnGround = P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter,
            floorAgainstCrawlspaceOrUnconditionedRooms = P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter_GroundWaterFlows,
            outsideWallAgainstConditionedRoomsVentilated = P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter,
            outsideWallAgainstConditionedRoomsNotVentilated = P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_GroundWaterFlows,
            RetainingWallOrFloorAgainstConditionedRoomsVentiliert = P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation,
            wallOrCeilingTowardsUnconditionedBasement = P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation,
            walAgainsttTerrain = P2Enums.ConstructionElementType.Elevated_Floor,
            floorOrCeilingToTerrace = P2Enums.ConstructionElementType.Baseplate_Low_Heated_Spaces,
            floorOrCeilingAgainstOutdoor = P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep,
            floorOrCeilingTowardsLowTemperatureSpace = P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows,
            linearThermalBridge = P2Enums.ConstructionElementType.SimplifiedToGround,
            PointThermalBridge = P2Enums.ConstructionElementType.NotDefined,
            WindowIntegratedBoxShutter = P2Enums.ConstructionElementType.Wall_Ceiling_2_LowHeatedSpace,
            WindowInstallationJoint = P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace,
        }
    }

    /// <summary>
    /// Element types of DIN V 18599-1 beyond the rows of Table 3 (P2MethodParameters.GetFx reads
    /// them as a window).
    /// </summary>
    [ComVisible(true)]
    public static class DINV18599_1
    {
        [ComVisible(true)]
        public enum EN15193ConstructionElementType : short
        {
            WindowWithOpaqueParts = P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulationOfWallsAndBasePlate + 1,
        }
    }
}
