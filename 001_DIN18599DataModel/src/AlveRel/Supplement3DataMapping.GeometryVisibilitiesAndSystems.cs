/*
 * Maps a building model held in `_building` into `_outProject`, and fills derived geometry values
 * into a `Building`. `Map` clears the designation dictionary and stores the reciprocal of the net
 * floor area. It then runs fixed steps in order: visibilities, hard limits, heating, water
 * heating, cooling, mechanical air conditioning, renewables and weather. `MapVisibilities` has to
 * run first, because hard limits and heating read the flags it sets, and each later step runs only
 * when its units, circuits or roles are present. `MapBuildingGeometryAndCompactness` orders and
 * totals the envelope elements, then derives zone model type, compactness ratios, mean U-values,
 * window area ratios and area shares.
 */
namespace AlveRel
{
    using System.Linq;
    using DIN18599DataModel;
    using DIN18599DataModel.P0GeneralModel;
    using DIN18599DataModel.P58HeatingDHWSystems;
    using DIN18599DataModel.P7Cooling;
    using CyvaNo;

    /// <summary>
    /// This class contains methods that map data <see cref="Supplement3Project"/> from
    /// GG18599 to GG18599-SystemEngineering.
    /// </summary>
    public partial class Supplement3DataMapping : IAlveRel
    {
        /// <summary>
        /// Map geometry and compactness.
        /// </summary>
        ///
        /// <param name="building">Reference to an instance of <see cref="Building"/>.</param>
        private void MapBuildingGeometryAndCompactness(
            Building building)
        {
            // The check is on the `_building` field, not the `building` parameter. When it fails,
            // nothing is written: the zone flags, envelope and area shares all stay as they were.
            if (_building.ResultsParameterBuilding == null)
            {
                return;
            }

            // Orders the envelope elements and sets their indices before any totals on the same
            // collection are read below.
            ExtensionLisOfElementsAndTotals.OrderAndSetIndices(
                _outProject.Building.EnvelopeElements);
            
            // The returned value is the divisor for the window-to-hull ratio and the numerator of
            // both compactness ratios. The net floor area is cast to float to match.
            var compactness = ExtensionLisOfElementsAndTotals.AddUpAndGetShares(
                _outProject.Building.EnvelopeElements,
                (float)building.Geometry.NetFloorAreaOnlyThermallyConditioned);
            
            var windowArea = (float)_outProject.Building.EnvelopeElements
                .TotalTransparentAreas.Area;

            // A zone count above one selects the multi-zone model.
            if (building.Geometry.NumberOfZonesThermallyConditioned > 1)
            {
                building.Utilization.ModelType.MultiZone = true;
                building.Utilization.ModelType.SingleZone = false;
            }

            // Exactly one zone selects the single-zone model. A count of zero or less matches
            // neither branch, so both flags keep their earlier values.
            if (building.Geometry.NumberOfZonesThermallyConditioned == 1)
            {
                building.Utilization.ModelType.MultiZone = false;
                building.Utilization.ModelType.SingleZone = true;
            }

            // Replaces any existing envelope object, so characteristics from an earlier mapping
            // are discarded.
            building.EnvelopeAndStructure = new EnvelopeAndStructure();

            // Areas of 0.1 or below count as missing. This keeps the compactness ratio from
            // dividing by zero or near-zero floor area.
            var isNetFloorArea =
                building.Geometry.NetFloorAreaOnlyThermallyConditioned > 0.1f;

            // Compactness has four cases. If `fV_e` and the net floor area both exceed 0.1, both
            // ratios are set; if only the volume does, only the volume ratio is set; if only the
            // area does, only the area ratio is set; otherwise it is null. For example,
            // compactness 500, `fV_e` 2000 and area 400 give 0.25 to volume and 1.25 to floor
            // area. The U-value means are taken from the normal-temperature and low-temperature
            // results of `ResultsParameterBuilding`.
            building.EnvelopeAndStructure.Characteristics = new EnvelopeCharacteristic
            {
                Volume = _building.BuildingAreaAndVolume.AreaVolume_total.fV,
                BuildingVolume =
                    _building.BuildingAreaAndVolume.AreaVolume_total.fV_e,
                Compactness = !(_building.BuildingAreaAndVolume.AreaVolume_total.fV_e >
                              0.1f) || isNetFloorArea == false
                    ? !(_building.BuildingAreaAndVolume.AreaVolume_total.fV_e > 0.1f)
                        ? !isNetFloorArea
                            ? null
                            : new CompactnessRatios
                            {
                                CompactnessToNetFloorArea = compactness /
                                    building.Geometry
                                        .NetFloorAreaOnlyThermallyConditioned
                            }
                        : new CompactnessRatios
                        {
                            CompactnessToVolume =
                                compactness / _building.BuildingAreaAndVolume
                                    .AreaVolume_total.fV_e
                        }
                    : new CompactnessRatios
                    {
                        CompactnessToNetFloorArea = compactness /
                            building.Geometry.NetFloorAreaOnlyThermallyConditioned,
                        CompactnessToVolume = compactness /
                            _building.BuildingAreaAndVolume.AreaVolume_total
                                .fV_e
                    },
                
                MeanTransmissionHeatLoss =
                    _building.ResultsParameterBuilding.fH_T_rel_IncludingFX,
                HeatTransferCoefficients = new HeatTransferCoefficients
                {
                    DefaultTempreatureZones = new MeanValueOfComponentTypes
                    {
                        OpaqueComponents =
                            _building.ResultsParameterBuilding
                                .MeanUValueNormalTemperature.OpaqueCEsToOutside
                                .MeanUValue,
                        WallAndRoofWindows =
                            _building.ResultsParameterBuilding
                                .MeanUValueNormalTemperature
                                .TransparentFenestrationSystems.MeanUValue,
                        GlassRoofsAndSkylightDome =
                            _building.ResultsParameterBuilding
                                .MeanUValueNormalTemperature.Rooflights.MeanUValue,
                        GlassDoubleAndCurtainFacade =
                            _building.ResultsParameterBuilding
                                .MeanUValueNormalTemperature.CurtainWalls
                                .MeanUValue
                    },
                    LowTemperatureZones = new MeanValueOfComponentTypes
                    {
                        OpaqueComponents =
                            _building.ResultsParameterBuilding.MeanUValueLowTemperature
                                .OpaqueCEsToOutside.MeanUValue,
                        WallAndRoofWindows =
                            _building.ResultsParameterBuilding
                                .MeanUValueLowTemperature
                                .TransparentFenestrationSystems.MeanUValue,
                        GlassRoofsAndSkylightDome =
                            _building.ResultsParameterBuilding
                                .MeanUValueLowTemperature.Rooflights.MeanUValue,
                        GlassDoubleAndCurtainFacade =
                            _building.ResultsParameterBuilding
                                .MeanUValueLowTemperature.CurtainWalls.MeanUValue
                    }
                },
                
                WindowAreaShares = new WindowAreaRatios
                {
                    AreaPerTotalHullArea = windowArea / compactness,
                    AreaPerNetFloorArea = windowArea /
                        building.Geometry.NetFloorAreaOnlyThermallyConditioned,
                    AreaPerTotalHullAreaToOutsideAir = windowArea /
                        _outProject.Building.EnvelopeElements
                            .TotalFacadeToOutsideAir.Area
                }
            };

            // Shares are computed only when conditioned areas exist. A fresh
            // `ConditionedAreaQuantities` receives them, so no earlier shares survive.
            if (building.Geometry.ThermalConditionedAreas != null)
            {
                building.Geometry.ThermalConditionedAreaShares =
                    new ConditionedAreaQuantities();
                
                ExtensionConditionedAreaQuantities.GetShares(
                    building.Geometry.ThermalConditionedAreaShares,
                    building.Geometry.ThermalConditionedAreas);
            }

            // Same as above for the not-conditioned areas, which may be null independently of the
            // conditioned ones.
            if (building.Geometry.NotConditionedAreas != null)
            {
                building.Geometry.NotConditionedAreaShares =
                    new ConditionedAreaQuantities();
                
                ExtensionConditionedAreaQuantities.GetShares(
                    building.Geometry.NotConditionedAreaShares,
                    building.Geometry.NotConditionedAreas);
            }

            // Runs unconditionally after both share blocks, combining conditioned and
            // not-conditioned areas into `TotalAreas`, which the next step splits into shares.
            ExtensionConditionedAreaQuantities.Summarize(
                building.Geometry.TotalAreas,
                building.Geometry.ThermalConditionedAreas,
                building.Geometry.NotConditionedAreas);
            
            // The total shares are always rebuilt, unlike the two optional share objects above.
            building.Geometry.TotalAreaShares = new ConditionedAreaQuantities();
            
            ExtensionConditionedAreaQuantities.GetShares(
                building.Geometry.TotalAreaShares,
                building.Geometry.TotalAreas);
        }

        /// <summary>
        /// Map data from GG18599 to GG18599-SystemEngineering.
        /// </summary>
        private void Map()
        {
            // Clearing first keeps designations collected during an earlier call to `Map` from
            // mixing with this run.
            _dictionaryDesignation.Clear();
            
            // Stores the reciprocal of the thermally conditioned net floor area in a field rather
            // than using it here. For example, an area of 250 gives 0.004.
            _oneDividedByNGF = 
                1 / _building.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
            
            // Must run before `MapHardLimits` and `MapHeating`, which decide what to map from the
            // flags set here.
            MapVisibilities();
            
            // The hard limit steps depend on the visibility flags, so this call follows
            // `MapVisibilities`.
            MapHardLimits();
            
            // The remaining steps each check their own preconditions. Calling them does not mean
            // output is produced.
            MapHeating();
            
            MapWaterHeating();
            
            MapCooling();
            
            MapCooling_MechanicalAc();
            
            MapRenewables();
            
            // Weather is mapped last and without any condition.
            MapWeather();
        }
        
        /// <summary>
        /// Map visibilities.
        /// </summary>
        private void MapVisibilities()
        {
            // Each flag is true exactly when its unit collection holds at least one entry. Later
            // steps test these flags instead of recounting.
            _outProject.Visibilities.IsHeated = _building.UnitHeating.Count > 0;
            
            _outProject.Visibilities.HasDHW = _building.UnitDHW.Count > 0;

            _outProject.Visibilities.IsCooled = _building.UnitCooling.Count > 0;

            _outProject.Visibilities.IsMechanicallyVentilated = _building.UnitAC.Count > 0;
        }
        
        /// <summary>
        /// Map weather location selection.
        /// </summary>
        private void MapWeather()
        {
            // Delegates directly, with no precondition on the building content.
            ReferenceWeather();
        }

        /// <summary>
        /// Map water heating.
        /// </summary>
        private void MapWaterHeating()
        {
            // The warm water mapping needs at least one DHW unit.
            if (_building.UnitDHW.Values.Count > 0)
            {
                MapWaterHeatingWarmWater();
            }
            
            // The special-case mapping also runs when DHW circuits exist without any DHW unit.
            if (_building.UnitDHW.Values.Count > 0 || _building.CircuitDHW.Values.Count > 0)
            {
                MapWaterHeatingWarmWaterAndSpecialCases();
            }
        }
        
        /// <summary>
        /// Map heating.
        /// </summary>
        private void MapHeating()
        {
            // Unit definitions are mapped before their energy sources. Both steps are gated by the
            // same heated flag.
            if (_outProject.Visibilities.IsHeated)
            {
                MapHeatingUnitDefinition();
            }

            if (_outProject.Visibilities.IsHeated)
            {
                MapHeatingUnitDefinitionEnergySources();
            }

            // An air circuit causes two calls, `MapHeatingAir` here and `MapHeatingAHU` later,
            // with the front-line unit mapping between them.
            if (_building.CircuitAir.Values.Count > 0)
            {
                MapHeatingAir();
            }

            if (_building.CircuitHeatAirRV.Values.Count > 0)
            {
                MapHeatingHeatAndAirConveyor();
            }

            // Solar generators are excluded before testing the role. `Cast` throws if any value is
            // not a `P5HeatGenerationUnit`.
            if (_building.UnitHeating.Values
                .Cast<P5HeatGenerationUnit>()
                .Where(u => u.enumHeatGenSubSystem != P58HeatGenSubSystem.Solar)
                .Any(u => u.eHydrRole == P5HydraulicallyConnected.FrontLineHeat))
            {
                MapHeatingUnitFrontHeatUnits();
            }

            // Same test as above for the second front-line role. Each of the two roles is mapped
            // independently.
            if (_building.UnitHeating.Values
                .Cast<P5HeatGenerationUnit>()
                .Where(u => u.enumHeatGenSubSystem != P58HeatGenSubSystem.Solar)
                .Any(u => u.eHydrRole == P5HydraulicallyConnected.FrontLineHeat2nd))
            {
                MapHeatingUnitFrontSecondHeatUnits();
            }
            
            if (_building.CircuitAir.Values.Count > 0)
            {
                MapHeatingAHU();
            }

            if (_building.CircuitHeatAirRV.Values.Count > 0)
            {
                MapHeatingHeatAndReturnAirConveyor();
            }

            // One distribution mapping covers both distribution roles. It runs if any non-solar
            // unit has either role.
            if (_building.UnitHeating.Values
                .Cast<P5HeatGenerationUnit>()
                .Where(u => u.enumHeatGenSubSystem != P58HeatGenSubSystem.Solar)
                .Any(u => u.eHydrRole == P5HydraulicallyConnected.HeatDistributionSystem) 
                || _building.UnitHeating.Values
                    .Cast<P5HeatGenerationUnit>()
                    .Where(u => u.enumHeatGenSubSystem != P58HeatGenSubSystem.Solar)
                    .Any(u => u.eHydrRole == P5HydraulicallyConnected.HeatDistributionSystem2nd))
            {
                MapHeatingHeatDistributionUnit();
            }
        }
        
        /// <summary>
        /// Map cooling.
        /// </summary>
        private void MapCooling()
        {
            // Each hydraulic cooling role is mapped only when at least one unit with that role has
            // a subsystem other than Electric. Electric-only roles produce nothing.
            if (_building.UnitCooling.Values.Count > 0)
            {
                if (_building.UnitCooling.Values
                    .Cast<P7ColdGenerationUnit>()
                    .Where(u => u.eHydrRole == P5HydraulicallyConnected.FrontLineCold)
                    .Any(u => u.enumColdGenSubSystem != P7ColdGenSubSystem.Electric))
                {
                    MapFrontLineCold();
                }
            }

            // `&&` binds tighter than `||`, so cold water circuits alone trigger this mapping even
            // when there are no cooling units.
            if (_building.UnitCooling.Values.Count > 0 &&
                _building.UnitCooling.Values
                    .Cast<P7ColdGenerationUnit>()
                    .Where(u => u.eHydrRole == P5HydraulicallyConnected.FrontLine2ndCold)
                    .Any(u => u.enumColdGenSubSystem != P7ColdGenSubSystem.Electric)
                || _building.CircuitColdWater.Values.Count > 0)
            {
                MapFrontLine2ndCold();
            }

            if (_building.UnitCooling.Values.Count > 0)
            {
                // The first to fourth distribution roles follow the same pattern, and each is
                // checked and mapped on its own.
                if (_building.UnitCooling.Values
                    .Cast<P7ColdGenerationUnit>()
                    .Where(u => u.eHydrRole == P5HydraulicallyConnected.ColdDistributionSystem)
                    .Any(u => u.enumColdGenSubSystem != P7ColdGenSubSystem.Electric))
                {
                    MapColdDistributionSystem();
                }                
            }

            if (_building.UnitCooling.Values.Count > 0)
            {
                if (_building.UnitCooling.Values
                    .Cast<P7ColdGenerationUnit>()
                    .Where(u => u.eHydrRole == P5HydraulicallyConnected.ColdDistributionSystem2nd)
                    .Any(u => u.enumColdGenSubSystem != P7ColdGenSubSystem.Electric))
                {
                    MapColdDistributionSystem2nd();
                }
            }

            if (_building.UnitCooling.Values.Count > 0)
            {
                if (_building.UnitCooling.Values
                    .Cast<P7ColdGenerationUnit>()
                    .Where(u => u.eHydrRole == P5HydraulicallyConnected.ColdDistributionSystem3rd)
                    .Any(u => u.enumColdGenSubSystem != P7ColdGenSubSystem.Electric))
                {
                    MapColdDistributionSystem3rd();
                }
            }

            if (_building.UnitCooling.Values.Count > 0)
            {
                if (_building.UnitCooling.Values
                    .Cast<P7ColdGenerationUnit>()
                    .Where(u => u.eHydrRole == P5HydraulicallyConnected.ColdDistributionSystem4th)
                    .Any(u => u.enumColdGenSubSystem != P7ColdGenSubSystem.Electric))
                {
                    MapColdDistributionSystem4th();
                }
            }

            // Air circuits and heat/air conveyor circuits are mapped for cooling independently of
            // any cooling units.
            if (_building.CircuitAir.Values.Count > 0)
            {
                MapCooling_Air();                
            }

            if (_building.CircuitHeatAirRV.Values.Count > 0)
            {
                MapCooling_HeatAndAirConveyor();
            }
            
            // As with the second front line, a cold water AC circuit alone is enough to trigger
            // this mapping.
            if (_building.UnitCooling.Values.Count > 0 &&
                _building.UnitCooling.Values.Cast<P7ColdGenerationUnit>()
                    .Where(u => u.eHydrRole == P5HydraulicallyConnected.FrontLine)
                    .Any(u => u.enumColdGenSubSystem != P7ColdGenSubSystem.Electric)
                || _building.CircuitColdWaterAC.Values.Count > 0)
            {
                MapFrontLine();
            }
        }

        /// <summary>
        /// Map mechanical air conditioning.
        /// </summary>
        private void MapCooling_MechanicalAc()
        {
            // Runs only if a non-electric AC unit has the AHU role. Other roles found in `UnitAC`
            // are not mapped here.
            if (_building.UnitAC.Values.Count > 0)
            {
                if (_building.UnitAC.Values.Cast<P7ACSystemUnit>()
                    .Where(u => u.enumColdGenSubSystem != P7ColdGenSubSystem.Electric)
                    .Any(u => u.eHydrRole == P5HydraulicallyConnected.AHU))
                {
                    MapCoolingMechanicalAc();
                }
            }
        }

        /// <summary>
        /// Map renewables.
        /// </summary>
        private void MapRenewables()
        {
            // The PV mapping needs at least one PV generator.
            if (_building.UnitRenewable.GetPVGenerators().Count > 0)
            {
                MapRenewablePv();
            }

            // The battery is mapped whenever the flag is set, even without any PV generator.
            if (_building.UnitRenewable.bHasBattery)
            {
                MapRenewableBattery();
            }
            
            // A grid connection is mapped when there is PV, wind, or a positive grid need. For
            // example, a building with no generators but a grid need of 1 still gets one.
            if (_building.UnitRenewable.GetPVGenerators().Count > 0 || 
                _building.UnitRenewable.GetWindGenerators().Count > 0 ||
                _building.UnitRenewable.ResultsEnergy.Q_gridneed.fValue > 0)
            {
                MapRenewableGridConnection();
            }

            if (_building.UnitRenewable.GetWindGenerators().Count > 0)
            {
                MapRenewableWind();
            }
            
            // Unlike the heating checks, units are not filtered by subsystem here. Any unit with a
            // SOLAR component whose `qHW`, `qTWS` or `qTWSB` value is above zero qualifies.
            if (_building.UnitHeating.Values
                .Cast<P5HeatGenerationUnit>()
                .Any(u => u.Components
                    .Where(c => c.enumHeatGenHeatProdCategory == P5HeatGenHeatProdCategory.SOLAR)
                    .Any(c => c.QEvalLst.qHW.fValue > 0 || c.QEvalLst.qTWS.fValue > 0 || 
                        c.QEvalLst.qTWSB.fValue > 0)))
            {
                MapRenewablePvThermal();
            }
            
            // Requires a heat pump component with a positive `qEAir`, `qEGr` or `qEWW`. A heat
            // pump whose values are all zero is skipped.
            if (_building.UnitHeating.Values
                .Cast<P5HeatGenerationUnit>()
                .Any(u => u.Components
                    .Where(c => c.enumHeatGenHeatProdCategory == P5HeatGenHeatProdCategory.HP)
                    .Any(c => c.QEvalLst.qEAir.fValue > 0 || c.QEvalLst.qEGr.fValue > 0 || 
                              c.QEvalLst.qEWW.fValue > 0)))
            {
                MapRenewableHeatpump();
            }
        }

        /// <summary>
        /// Map hard limits.
        /// </summary>
        private void MapHardLimits()
        {
            // Each hard limit group follows its matching visibility flag set in `MapVisibilities`.
            if (_outProject.Visibilities.IsHeated)
            {
                MapHardLimitsHeating();
            }

            if (_outProject.Visibilities.HasDHW)
            {
                MapHardLimitsWaterHeating();
            }

            if (_outProject.Visibilities.IsCooled)
            {
                MapHardLimitsCooling();
            }

            if (_outProject.Visibilities.IsMechanicallyVentilated)
            {
                MapHardLimitsVentilation();
            }

            // Unlike the heat pump renewables check, this needs only an HP component, whatever its
            // energy values.
            if (_building.UnitHeating.Values
                .Cast<P5HeatGenerationUnit>()
                .Any(u => u.Components
                    .Any(c => c.enumHeatGenHeatProdCategory == P5HeatGenHeatProdCategory.HP)))
            {
                MapHardLimitsHeatPump();
            }

            // General limits are mapped unconditionally, after the other groups.
            MapHardLimitsGeneral();
        }
    }
}
