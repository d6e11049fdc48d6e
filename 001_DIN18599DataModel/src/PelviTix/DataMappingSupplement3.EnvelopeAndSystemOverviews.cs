/*
 * Maps calculated building results into the Supplement 3 export model.
 * SetEnvelopeAndEnergyCharacteristics fills the target building's geometry flags, envelope
 * compactness, mean U-values, window ratios and area shares. FillP7 clears fsh, computes the
 * reciprocal conditioned floor area, then calls a fixed sequence of setters. SetVisibilities runs
 * first in that sequence because the heating setter and the overview setter read the visibility
 * flags it writes. Each later setter tests the calculated building's unit and circuit collections
 * and calls only the detailed fill methods for equipment that is present.
 */
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P7Cooling;
using CyvaNo;
using System.Linq;

namespace PelviTix
{
    /// <summary>
    /// provides functionality for filling in the data for supplement 3 export
    /// </summary>
    public partial class DataMappingSupplement3 : IDataMappingSupplement3
    {
        /// <summary>
        /// populates the general building geometry, envelope and energy characteristics
        /// </summary>
        /// <param name="Supplement3Building">the target Supplement 3 building</param>
        private void SetEnvelopeAndEnergyCharacteristics(CyvaNo.Building Supplement3Building)
        {
            // building output data possible
            if (this.calculatedBuilding.ResultsParameterBuilding == null)
                return;

            // add shares of net floor area
            ExtensionLisOfElementsAndTotals.OrderAndSetIndices(reportProject.Building.EnvelopeElements);
            // The conditioned net floor area is passed as the reference for the shares. The
            // returned fA_building is the numerator of both compactness ratios and the denominator
            // of the hull-area window share.
            var fA_NGF = (float)Supplement3Building.Geometry.NetFloorAreaOnlyThermallyConditioned;
            var fA_building = ExtensionLisOfElementsAndTotals.AddUpAndGetShares(reportProject.Building.EnvelopeElements, fA_NGF);
            // The total transparent area is the numerator of all three window ratios built below.
            var fA_window = (float)reportProject.Building.EnvelopeElements.TotalTransparentAreas.Area;

            // multi / single zone
            if (Supplement3Building.Geometry.NumberOfZonesThermallyConditioned > 1)
            {
                // More than one thermally conditioned zone marks the model as multi-zone.
                Supplement3Building.Utilization.ModelType.MultiZone = true;
                Supplement3Building.Utilization.ModelType.SingleZone = false;
            }

            // Exactly one zone marks it single-zone. With zero zones neither branch runs, and both
            // ModelType flags keep whatever values they already had.
            if (Supplement3Building.Geometry.NumberOfZonesThermallyConditioned == 1)
            {
                Supplement3Building.Utilization.ModelType.MultiZone = false;
                Supplement3Building.Utilization.ModelType.SingleZone = true;
            }

            // A new instance is created on each call, so envelope data from an earlier call is
            // replaced rather than merged.
            Supplement3Building.EnvelopeAndStructure = new EnvelopeAndStructure();

            // The 0.1 threshold treats a near-zero floor area as absent, so it is not used as a
            // compactness divisor.
            var hasNFA = Supplement3Building.Geometry.NetFloorAreaOnlyThermallyConditioned > 0.1f;

            // Compactness has four cases: if fV_e and the floor area are both above 0.1, both
            // ratios are set; if only one is, only its ratio is set; if neither is, the result is
            // null. For example, fA_building 1200, fV_e 3000 and floor area 800 give 0.4 to volume
            // and 1.5 to floor area. The U-value blocks copy the mean of each component type
            // separately for normal-temperature and low-temperature zones.
            Supplement3Building.EnvelopeAndStructure.Characteristics =
                new EnvelopeCharacteristic()
                {
                    MeanTransmissionHeatLoss = this.calculatedBuilding.ResultsParameterBuilding.fH_T_rel_IncludingFX,
                    Volume = this.calculatedBuilding.BuildingAreaAndVolume.AreaVolume_total.fV,
                    BuildingVolume = this.calculatedBuilding.BuildingAreaAndVolume.AreaVolume_total.fV_e,
                    Compactness =
                        this.calculatedBuilding.BuildingAreaAndVolume.AreaVolume_total.fV_e > 0.1f && hasNFA
                        ? new CompactnessRatios () {
                            CompactnessToNetFloorArea = fA_building / Supplement3Building.Geometry.NetFloorAreaOnlyThermallyConditioned,
                            CompactnessToVolume = fA_building / this.calculatedBuilding.BuildingAreaAndVolume.AreaVolume_total.fV_e,
                        }
                        : this.calculatedBuilding.BuildingAreaAndVolume.AreaVolume_total.fV_e > 0.1f
                          ? new CompactnessRatios {
                              CompactnessToVolume = fA_building / this.calculatedBuilding.BuildingAreaAndVolume.AreaVolume_total.fV_e,
                          }
                          : hasNFA
                            ? new CompactnessRatios {
                                CompactnessToNetFloorArea = fA_building / Supplement3Building.Geometry.NetFloorAreaOnlyThermallyConditioned
                            }
                            : null,
                    HeatTransferCoefficients = new HeatTransferCoefficients()
                    {
                        DefaultTempreatureZones = new MeanValueOfComponentTypes()
                        {
                            OpaqueComponents = this.calculatedBuilding.ResultsParameterBuilding.MeanUValueNormalTemperature.OpaqueCEsToOutside.MeanUValue,
                            WallAndRoofWindows = this.calculatedBuilding.ResultsParameterBuilding.MeanUValueNormalTemperature.TransparentFenestrationSystems.MeanUValue,
                            GlassRoofsAndSkylightDome = this.calculatedBuilding.ResultsParameterBuilding.MeanUValueNormalTemperature.Rooflights.MeanUValue,
                            GlassDoubleAndCurtainFacade = this.calculatedBuilding.ResultsParameterBuilding.MeanUValueNormalTemperature.CurtainWalls.MeanUValue,
                        },
                        LowTemperatureZones = new MeanValueOfComponentTypes()
                        {
                            OpaqueComponents = this.calculatedBuilding.ResultsParameterBuilding.MeanUValueLowTemperature.OpaqueCEsToOutside.MeanUValue,
                            WallAndRoofWindows = this.calculatedBuilding.ResultsParameterBuilding.MeanUValueLowTemperature.TransparentFenestrationSystems.MeanUValue,
                            GlassRoofsAndSkylightDome = this.calculatedBuilding.ResultsParameterBuilding.MeanUValueLowTemperature.Rooflights.MeanUValue,
                            GlassDoubleAndCurtainFacade = this.calculatedBuilding.ResultsParameterBuilding.MeanUValueLowTemperature.CurtainWalls.MeanUValue,
                        },
                    },
                    WindowAreaShares = new WindowAreaRatios() {
                        AreaPerTotalHullArea = fA_window / fA_building,
                        AreaPerNetFloorArea = fA_window / Supplement3Building.Geometry.NetFloorAreaOnlyThermallyConditioned,
                        AreaPerTotalHullAreaToOutsideAir = fA_window / reportProject.Building.EnvelopeElements.TotalFacadeToOutsideAir.Area,
                    },
                };

            // populate the the area ratios
            if (Supplement3Building.Geometry.ThermalConditionedAreas != null)
            {
                // Shares are built only when the source areas exist. Otherwise the share property
                // is left as it was.
                Supplement3Building.Geometry.ThermalConditionedAreaShares = new ConditionedAreaQuantities();
                Supplement3Building.Geometry.ThermalConditionedAreaShares.GetShares(Supplement3Building.Geometry.ThermalConditionedAreas);
            }

            if (Supplement3Building.Geometry.NotConditionedAreas != null)
            {
                Supplement3Building.Geometry.NotConditionedAreaShares = new ConditionedAreaQuantities();
                Supplement3Building.Geometry.NotConditionedAreaShares.GetShares(Supplement3Building.Geometry.NotConditionedAreas);
            }

            // Totals combine the conditioned and not conditioned areas, and they must be computed
            // before TotalAreaShares, which derives its shares from them.
            Supplement3Building.Geometry.TotalAreas.Summarize(
                Supplement3Building.Geometry.ThermalConditionedAreas,
                Supplement3Building.Geometry.NotConditionedAreas
                );

            // Unlike the two share sets above, total shares are always rebuilt, with no null check
            // on the source.
            Supplement3Building.Geometry.TotalAreaShares = new CyvaNo.ConditionedAreaQuantities();
            Supplement3Building.Geometry.TotalAreaShares.GetShares(Supplement3Building.Geometry.TotalAreas);

        }


        /// <summary>
        /// makes all the parameters for the P7 model
        /// </summary>
        private void FillP7()
        {
            // fsh is emptied before any setter runs, so entries from an earlier fill do not remain
            // in it.
            fsh.Clear();
            // inverseConditionedArea holds the reciprocal of the conditioned net floor area. For example, 500 m²
            // gives 0.002.
            inverseConditionedArea = 1f / this.calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            // SetVisibilities has to come first. SetSystemOverviews and SetPHeat branch on the
            // Visibilities flags, and those flags would still hold stale values if they ran before
            // it.
            SetVisibilities();
            SetSystemOverviews();
            SetPHeat();
            SetPDHW();
            SetPCold();
            SetPAC();
            SetLightingAndPV();
            SetP1EnergyBalancePerZone();

        }


        /// <summary>
        /// sets the visibilities
        /// </summary>
        private void SetVisibilities()
        {
            // Each flag is true only when the matching unit collection has at least one entry.
            // Mechanical ventilation is derived from the AC units.
            this.reportProject.Visibilities.IsHeated = this.calculatedBuilding.UnitHeating.Count > 0;
            this.reportProject.Visibilities.HasDHW = this.calculatedBuilding.UnitDHW.Count > 0;
            this.reportProject.Visibilities.IsCooled = this.calculatedBuilding.UnitCooling.Count > 0;
            this.reportProject.Visibilities.IsMechanicallyVentilated = this.calculatedBuilding.UnitAC.Count > 0;
        }

        /// <summary>
        /// sets the P1 results for each zone
        /// </summary>
        private void SetP1EnergyBalancePerZone()
        {
            // Sets the per-zone P1 results by calling SetP1Results.
            this.SetP1Results();
        }

        /// <summary>
        /// sets the DHW results
        /// </summary>
        private void SetPDHW()
        {
            // The generator part needs at least one DHW unit.
            if (this.calculatedBuilding.UnitDHW.Values.Count > 0)
            {
                this.SetPDHWGenerator();
            }

            // Storage is also filled when only DHW circuits exist without any DHW unit.
            if (this.calculatedBuilding.UnitDHW.Values.Count > 0 || this.calculatedBuilding.CircuitDHW.Values.Count > 0)
            {
                this.SetPDHWStorage();
            }
        }

        /// <summary>
        /// sets the heating results
        /// </summary>
        private void SetPHeat()
        {
            // Distribution and emission both depend on IsHeated, which SetVisibilities derived
            // from the UnitHeating count.
            if (this.reportProject.Visibilities.IsHeated)
            {
                this.SetPHeatDistribution();
            }

            if (this.reportProject.Visibilities.IsHeated)
            {
                this.SetPHeatEmission();
            }

            // Air circuits trigger the air heating and cooling fill here and the ground fill
            // further down.
            if (this.calculatedBuilding.CircuitAir.Values.Count > 0)
            {
                this.SetPHeatAirHeatingCooling();
            }

            // RV heat-air circuits drive the RV variants of the air and ground fills.
            if (this.calculatedBuilding.CircuitHeatAirRV.Values.Count > 0)
            {
                this.SetPHeatHeatAirRV();
            }

            if(this.calculatedBuilding.UnitHeating.Values.Count > 0)
            {
                // Cast throws if any value in UnitHeating is not a P5HeatGenerationUnit. The same
                // holds for every Cast in the checks below.
                if(this.calculatedBuilding.UnitHeating.Values.Cast<P5HeatGenerationUnit>().Where(x => x.IsHeatRecovery).Any())
                {
                    this.SetPHeatRecoveryForHeating();
                }
            }

            if (this.calculatedBuilding.UnitHeating.Values.Count > 0)
            {
                // Surface and facade heating is filled when any heating unit reports electric
                // heating.
                if (this.calculatedBuilding.UnitHeating.Values.Cast<P5HeatGenerationUnit>().Where(x => x.bHasHeatingElectrically).Any())
                {
                    this.SetPHeatSurfaceHeatFacadeHeating();
                }
            }

            // This second air-circuit fill uses the same condition as SetPHeatAirHeatingCooling
            // above.
            if (this.calculatedBuilding.CircuitAir.Values.Count > 0)
            {
                this.SetPHeatDirtGround();
            }

            // This second RV-circuit fill uses the same condition as SetPHeatHeatAirRV above.
            if (this.calculatedBuilding.CircuitHeatAirRV.Values.Count > 0)
            {
                this.SetPHeatDirtGroundRV();
            }

            if (this.calculatedBuilding.UnitHeating.Values.Count > 0)
            {
                // The two alternatives together select any water-heating generator with
                // IsEnergyBalance that is either a heat pump or not a P51GenericHeatingGenerator.
                // For example, a generic P51 generator that is not a heat pump alone does not
                // trigger the boiler fill.
                if (
                    this.calculatedBuilding.UnitHeating.Values.Cast<P5HeatGenerationUnit>().Where(x =>
                       x is P52HeatingGeneratorsForWaterHeating &&
                       !(x is P51GenericHeatingGenerator) &&
                       !(x is P52HeatHeatPump) &&
                       x.IsEnergyBalance).Any()
                    || this.calculatedBuilding.UnitHeating.Values.Count > 0 && this.calculatedBuilding.UnitHeating.Values.Cast<P5HeatGenerationUnit>().Where(x =>
                        x is P52HeatingGeneratorsForWaterHeating &&
                        x is P52HeatHeatPump &&
                        x.IsEnergyBalance).Any()
                        )
                {
                    this.SetPHeatBoiler();
                }
            }
        }

        /// <summary>
        /// sets the P7 results
        /// </summary>
        private void SetPCold()
        {
            // Each cooling fill below tests UnitCooling separately, so a single unit can trigger
            // several of them.
            if (this.calculatedBuilding.UnitCooling.Values.Count > 0)
            {
                // Heat-recovery data for cooling is filled only when at least one cold generation
                // unit has IsHeatRecovery set.
                if(this.calculatedBuilding.UnitCooling.Values.Cast<P7ColdGenerationUnit>().Where(x => x.IsHeatRecovery).Any())
                {
                    this.SetPColdHeatRecovery();
                }
            }

            // The && binds before the ||, so the free-cooling fill runs if any unit has free
            // cooling active, or if any cold-water circuit exists, even with no cooling units.
            if (this.calculatedBuilding.UnitCooling.Values.Count > 0 &&
                this.calculatedBuilding.UnitCooling.Values.Cast<P7ColdGenerationUnit>().Where(x => x.IsFreeCoolingActive).Any()
                || this.calculatedBuilding.CircuitColdWater.Values.Count > 0)
            {
                this.SetPColdFreeCooling();
            }

            if (this.calculatedBuilding.UnitCooling.Values.Count > 0)
            {
                // The cooling source is matched by exact, case-sensitive string equality. A unit
                // with "CFC" gets the compression chiller fill, and "CAC" selects absorption
                // below.
                if(this.calculatedBuilding.UnitCooling.Values.Cast<P7ColdGenerationUnit>().Where(x => x.sCoolingSource == "CFC").Any())
                {
                    this.SetPColdChillerCompression();
                }
            }

            if (this.calculatedBuilding.UnitCooling.Values.Count > 0)
            {
                if (this.calculatedBuilding.UnitCooling.Values.Cast<P7ColdGenerationUnit>().Where(x => x.sCoolingSource == "CAC").Any())
                {
                    this.SetPColdChillerAbsorption();
                }
            }

            if (this.calculatedBuilding.UnitCooling.Values.Count > 0)
            {
                // iCirculationAirCoolingHall value 1 selects hall air cooling. Value 2 selects the
                // dehumidifying variant below, and any other value selects neither.
                if (this.calculatedBuilding.UnitCooling.Values.Cast<P7ColdGenerationUnit>().Where(x => x.iCirculationAirCoolingHall == 1).Any())
                {
                    this.SetPColdHalfAirCooling();
                }
            }

            if (this.calculatedBuilding.UnitCooling.Values.Count > 0)
            {
                if (this.calculatedBuilding.UnitCooling.Values.Cast<P7ColdGenerationUnit>().Where(x => x.iCirculationAirCoolingHall == 2).Any())
                {
                    this.SetPColdHalfAirCoolingWithDehumification();
                }
            }

            // Hall cooling is driven by air circuits, not by cooling units.
            if (this.calculatedBuilding.CircuitAir.Values.Count > 0)
            {
                this.SetPColdHall();

            }

            // RV heat-air circuits drive this variant of hall cooling.
            if (this.calculatedBuilding.CircuitHeatAirRV.Values.Count > 0)
            {
                this.SetPColdHallVerA();
            }

            // As in the free-cooling check, && binds first: any "HP" cooling unit, or any
            // cold-water AC circuit alone, triggers the capacity-control fill.
            if (this.calculatedBuilding.UnitCooling.Values.Count > 0 && this.calculatedBuilding.UnitCooling.Values.Cast<P7ColdGenerationUnit>().Where(x => x.sCoolingSource == "HP").Any()
                || this.calculatedBuilding.CircuitColdWaterAC.Values.Count > 0)
            {
                this.SetPColdHeatPumpCapacityControl();
            }
        }


        /// <summary>
        /// sets the air conditioning results
        /// </summary>
        private void SetPAC()
        {
            if (this.calculatedBuilding.UnitAC.Values.Count > 0)
            {
                // Hall AC data is filled only for units with iTermAC equal to 1 whose
                // iTypeRegulation is anything other than 1.
                if(this.calculatedBuilding.UnitAC.Values.Cast<P7ACSystemUnit>().Where(u => u.iTermAC == 1 && 
                    !(u.iTypeRegulation == 1)).Any())
                {
                    this.SetPACHall();

                }
            }
        }

        /// <summary>
        /// populates the lighting and PV data
        /// </summary>
        private void SetLightingAndPV()
        {
            // The PV fill requires at least one PV generator returned by UnitRenewable.
            if(this.calculatedBuilding.UnitRenewable.GetPVGenerators().Count > 0)
            {
                this.SetPV();
            }
            // The battery fill depends only on bHasBattery, independent of whether PV is present.
            if (this.calculatedBuilding.UnitRenewable.bHasBattery)
            {
                this.SetBattery();
            }
            // The summary is also filled when there is no PV or wind but a positive Q_gridneed
            // value.
            if (this.calculatedBuilding.UnitRenewable.GetPVGenerators().Count > 0 || this.calculatedBuilding.UnitRenewable.GetWindGenerators().Count > 0 || this.calculatedBuilding.UnitRenewable.ResultsEnergy.Q_gridneed.fValue > 0)
            {
                this.SetPVSummary();
            }
            // The wind fill requires at least one wind generator.
            if (this.calculatedBuilding.UnitRenewable.GetWindGenerators().Count > 0)
            {
                this.SetWind();
            }

            if(this.calculatedBuilding.UnitHeating.Values.Count > 0)
            {
                // The cogeneration units of every heating unit are flattened and each entry's
                // Value is checked. A positive nominal Pth triggers this fill.
                if(this.calculatedBuilding.UnitHeating.Values.Cast<DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit>().SelectMany(x => x.GetHeatPowerCogenerationUnits()).Select(x => (x.Value)).Where(x => x.nominalValues.Pth.fValue > 0).Any())
                {
                    this.SetPHeatBIHKW();
                }
            }

            if(this.calculatedBuilding.UnitHeating.Values.Count > 0)
            {
                // A positive nominal Pel triggers this fill, so a unit with both Pth and Pel above
                // zero triggers both fills.
                if (this.calculatedBuilding.UnitHeating.Values.Cast<DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit>().SelectMany(x => x.GetHeatPowerCogenerationUnits()).Select(x => (x.Value)).Where(x => x.nominalValues.Pel.fValue > 0).Any())
                {
                    this.SetPHeatFuelCellHeautingPower();
                }
            }

        }

        /// <summary>
        /// sets the overviews of the building services present
        /// </summary>
        private void SetSystemOverviews()
        {
            // The four overviews below follow the visibility flags, which FillP7 sets just before
            // calling this method.
            if (this.reportProject.Visibilities.IsHeated)
            {
                this.SetHeatingOverview();
            }

            if (this.reportProject.Visibilities.HasDHW)
            {
                this.SetDHWOverview();
            }

            if (this.reportProject.Visibilities.IsCooled)
            {
                this.SetCoolingOverview();
            }

            if (this.reportProject.Visibilities.IsMechanicallyVentilated)
            {
                this.SetACOverview();
            }

            // The cogeneration overview uses the same Pel > 0 test as the fuel-cell fill in
            // SetLightingAndPV.
            if (this.calculatedBuilding.UnitHeating.Values.Count > 0)
            {
                if (this.calculatedBuilding.UnitHeating.Values.Cast<DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit>().SelectMany(x => x.GetHeatPowerCogenerationUnits()).Select(x => (x.Value)).Where(x => x.nominalValues.Pel.fValue > 0).Any())
                {
                    this.SetCogenerationOverview();
                }
            }

            // The energy supply overview is set unconditionally, even when no other system is
            // present.
            this.SetEnergySupplyOverview();
        }
    }
}
