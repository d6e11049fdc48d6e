/*
 * Maps the building model's life-cycle inputs and results, and its lighting data, onto the
 * exchange model held by _project. TransferLCAData reads AdditObjects and Results from _building,
 * fills a new AlsaDex.LCA and assigns it to _project.LCA. It then rebuilds the assessed object's
 * carrier list from the QNG energy sources. TransferLightingInformation replaces
 * _project.Building.Lighting with a new object and adds area-weighted sums over every lighting
 * domain of every zone that has lighting results. It then calls TransferLightingEnergyBalanceData,
 * which depends on that object already existing. GetEnergyCarrierName and getDiminLuxforEff are
 * small lookups used during these mappings.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Remoting;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.LCA;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P7Cooling;
using AlsaDex;
using static DIN18599DataModel.LCA.LCAEnums;

namespace DalveDex
{
    /// <summary>
    ///     Data model mapping to SOLRETEC Connect data model for Ökobilanz
    /// </summary>
    public partial class DataMappingLCA : IDataMappingLCA
    {
        /// <summary>
        ///     Check if DHW is generated
        /// </summary>
        /// <param name="generator">Wärmeerzeuger</param>
        /// <returns>True if DHW is generating false otherwise</returns>
        private bool isDHWGenerating
            (P5HeatGenerationUnit generator)
        {
            // start searching
            foreach (var component in generator.Generators)
            {
                // A linked DHW unit ID on any component is enough, whatever the component type.
                // The ID is compared only against the empty string.
                if (component.strLinkedDHWUnitID != "")
                {
                    // The method returns at the first matching component, so the order of
                    // Generators does not change the answer.
                    return true;
                }

                // Only boiler components are checked for a DHW share. Any value above zero counts,
                // so a fraction of 0.01 already makes the generator DHW-generating.
                if (component is P58HeatGeneratorBoilerComponent a
                    && (a as P58HeatGeneratorBoilerComponent)
                    .fGeneratorFractionDHW.fValue > 0)
                {
                    return true;
                }
            }

            // Reached when no component matched, and also when Generators is empty.
            return false;
        }


        /// <summary>
        ///     Heizkreis Poly
        /// </summary>
        /// <param name="cooling">Kälteerzeuger</param>
        /// <returns>Class</returns>
        private string HeizkreisPoly(P7ColdGeneratorComponent cooling)
        {
            return "";
        }

        /// <summary>
        /// Resolves an energy source ID to its display name through _building. An unknown ID gives
        /// an empty name instead of an exception, so the carrier mappings below still produce an
        /// entry for it.
        /// </summary>
        private string GetEnergyCarrierName(string id)
        {
            var theResult = _building.GetEnergySource(id);
            // GetEnergySource signals an unknown ID with null. That case maps to the empty string.
            if (theResult == null)
            {
                return "";
            }

            return theResult.strName;
        }


        /// <summary>
        ///     The Energieergebnisse für Lebenszyklus-Analyse
        /// </summary>
        private ResultsLCABuilding Results => _building.EnergyResultsLCA;

        /// <summary>
        ///     The additional input data for LCA
        /// </summary>
        private AdditionalInputLCA AdditObjects => _building.theAdditionalInputLCA;


        /// <summary>
        ///     Transfers data from DIN18599 model to Oekobilanz
        /// </summary>
        public void TransferLCAData()
        {
            // Without results or additional input, the method leaves _project.LCA untouched and
            // nothing is thrown.
            if (Results == null || AdditObjects == null) return;
            var strLogmessage = "";
            try
            {
                // The exchange object is built completely before it is assigned to the project. If
                // anything throws before that assignment, the project keeps its earlier LCA
                // object and the exception is rethrown to the caller.
                var lca = new AlsaDex.LCA();

                // Mapping additional inputs
                var addit_obj = new AdditionalLCAInput();
                {
                    // Copies the horizontal roof projection, tagged with the unit m2 as a string.
                    // The other area fields below follow the same pattern.
                    addit_obj.PlanProjectionOfRoofArea = new DimensionedFloat
                    {
                        uom = "m2",
                        Value = AdditObjects.fA_RoofHorizontalArea
                    };


                    // Gives one classification entry per building usage, and every entry is named
                    // after the single AdditObjects.enumLCAClass. With three usages, the list
                    // holds three entries with the same name. With no usages, one entry with that
                    // name is emitted, so the list is never empty. Enum.GetName returns null when
                    // the class value is not a defined member.
                    addit_obj.BuildingClassification = AdditObjects.BuildingUsages.Any()
                        ? AdditObjects.BuildingUsages.Select(u => new BuildingClass
                        {
                            name = Enum.GetName(typeof(LCAClass), AdditObjects.enumLCAClass)
                        }).ToList()
                        : new List<BuildingClass>
                            { new BuildingClass { name = Enum.GetName(typeof(LCAClass), AdditObjects.enumLCAClass) } };
                    // Gives one cooling specification per key of CoolingFluids. The key's name is
                    // looked up in enumCoolingTechnology. An empty CoolingFluids gives an empty
                    // list.
                    addit_obj.CoolingTechnology = AdditObjects.CoolingFluids
                        .Select(u => new CoolingSpecification { name = Enum.GetName(typeof(CoolingSpecification.enumCoolingTechnology), u.Key) }).ToList();
                    // Gross floor area, net area and heated net area are copied unchanged as
                    // separate m2 values. Nothing here checks how they relate to each other.
                    addit_obj.GrossFloorArea = new DimensionedFloat
                    {
                        uom = "m2",
                        Value = AdditObjects.fArea_bgf
                    };
                    addit_obj.NetBuildingArea = new DimensionedFloat
                    {
                        uom = "m2",
                        Value = AdditObjects.fArea_nrf
                    };
                    addit_obj.NetBuildingAreaHeated = new DimensionedFloat
                    {
                        uom = "m2",
                        Value = AdditObjects.fArea_nrf_heated
                    };

                    // Five fixed usage categories, 1 to 5, are always emitted with fixed intensity
                    // texts and times. Only NumberOfElevators comes from input: it counts the
                    // elevators whose Use equals the category number. An elevator with Use 0 or 6
                    // is counted in no category but still appears in Elevators. Each elevator is
                    // named "E" followed by its area factor and its Use, formatted with the
                    // current culture, so area factor 2 and Use 3 give "E23". Its modernisation
                    // measures are copied field by field into new objects.
                    addit_obj.ElevatorInformation = new ElevatorInformation
                    {
                        // Standard
                        ElevatorUsageCategories = new List<ElevatorUsageCategory>
                        {
                            new ElevatorUsageCategory
                            {
                                // String concatenation turns "ElevatorCat" + 1 into
                                // "ElevatorCat1". In every category the average travel and
                                // standing times add up to 24 h/d, for example 0.2 + 23.8 here and
                                // 6 + 18 in category 5.
                                categoryId = "ElevatorCat" + 1,
                                catNumber = 1,
                                NumberOfElevators = AdditObjects.Elevators.Where(e => e.Use == 1).Count(),
                                IntensityOfUse = "sehr gering, sehr selten",
                                TypeOfUse = "kleines Büro und Verwaltungsgebäude mit wenig Betrieb",
                                AverageTravelTime = new MeanValueOfRange
                                {
                                    uom = "h/d", Value = 0.2f, maxValue = 0.3f, rangeTerm = ">=0.3"
                                },
                                AverageStandingTime = new MeanValueOfRange
                                {
                                    uom = "h/d",
                                    Value = 23.8f
                                }
                            },
                            new ElevatorUsageCategory
                            {
                                categoryId = "ElevatorCat" + 2,
                                catNumber = 2,
                                NumberOfElevators = AdditObjects.Elevators.Where(e => e.Use == 2).Count(),
                                IntensityOfUse = "gering, selten",
                                TypeOfUse =
                                    "kleines Büro und Verwaltungsgebäude mit 2 bis 5 Geschossen, Lastenaufzug mit wenig Betrieb",
                                AverageTravelTime = new MeanValueOfRange
                                {
                                    uom = "h/d", Value = 0.5f, minValue = 0.3f, maxValue = 1f, rangeTerm = ">0.3>=1"
                                },
                                AverageStandingTime = new MeanValueOfRange
                                {
                                    uom = "h/d",
                                    Value = 23.5f
                                }
                            },
                            new ElevatorUsageCategory
                            {
                                categoryId = "ElevatorCat" + 3,
                                catNumber = 3,
                                NumberOfElevators = AdditObjects.Elevators.Where(e => e.Use == 3).Count(),
                                IntensityOfUse = "mittel, gelegentlich",
                                TypeOfUse =
                                    "mittleres Büro- und Verwaltungsgebäude mit bis zu 10 Geschossen, Lastenaufzug mit mittleren Betrieb",
                                AverageTravelTime = new MeanValueOfRange
                                {
                                    uom = "h/d", Value = 1.5f, minValue = 1f, maxValue = 2f, rangeTerm = ">1>=2"
                                },
                                AverageStandingTime = new MeanValueOfRange
                                {
                                    uom = "h/d",
                                    Value = 22.5f
                                }
                            },
                            new ElevatorUsageCategory
                            {
                                categoryId = "ElevatorCat" + 4,
                                catNumber = 4,
                                NumberOfElevators = AdditObjects.Elevators.Where(e => e.Use == 4).Count(),
                                IntensityOfUse = "stark, häufig",
                                TypeOfUse =
                                    "hohes Büro- und Verwaltungsgebäude mit über 10 Geschossen, Lastenaufzug in Produktionsprozess bei einer Schicht",
                                AverageTravelTime = new MeanValueOfRange
                                {
                                    uom = "h/d", Value = 3f, minValue = 2f, maxValue = 4.5f, rangeTerm = ">2>=4.5"
                                },
                                AverageStandingTime = new MeanValueOfRange
                                {
                                    uom = "h/d",
                                    Value = 21f
                                }
                            },
                            new ElevatorUsageCategory
                            {
                                categoryId = "ElevatorCat" + 5,
                                catNumber = 5,
                                NumberOfElevators = AdditObjects.Elevators.Where(e => e.Use == 5).Count(),
                                IntensityOfUse = "sehr stark, sehr häufig",
                                TypeOfUse =
                                    "Büro- und Verwaltungsgebäude über 100 m Höhe, Lastenaufzug in Produktionsprozess bei mehreren Schichten",
                                AverageTravelTime = new MeanValueOfRange
                                {
                                    uom = "h/d", Value = 6f, minValue = 4.5f, rangeTerm = ">4.5"
                                },
                                AverageStandingTime = new MeanValueOfRange
                                {
                                    uom = "h/d",
                                    Value = 18f
                                }
                            }
                        },
                        Elevators = AdditObjects.Elevators.Select(elevator =>
                                new ElevatorDetails
                                {
                                    NameOrNumber = $"E{elevator.fAreaFactor}{elevator.Use}",
                                    ModernisationMeasuresImplemented = elevator.modernisation
                                        .Select(modernisation => new ModernisationMeasures
                                        {
                                            Descriptionmodernmeasures = modernisation.Descriptionmodernmeasures,
                                            C1Factor = modernisation.C1Factor,
                                            C2Factor = modernisation.C2Factor,
                                            C3Factor = modernisation.C3Factor,
                                            C4Factor = modernisation.C4Factor,
                                            C5Factor = modernisation.C5Factor,
                                            YearModernisation = modernisation.YearModernisation
                                        })
                                        .ToList()
                                }).ToList()
                        // End Standard
                    };


                    // Area of trade, car parking spaces, workplaces, storeys above and below
                    // ground, and the business area type are copied unchanged. Only the trade area
                    // is given a unit.
                    addit_obj.LCADocumentation = new LCADocumentation
                    {
                        AreaOfTrade = new DimensionedFloat
                        {
                            uom = "m2",
                            Value = AdditObjects.fAreaOfTrade
                        },
                        NumberOfCarParking = AdditObjects.iNumberOfCarParking,
                        NumberOfWorkplaces = AdditObjects.iNumberOfWorkplaces,
                        StoreyAboveGround = AdditObjects.iNumberOfUpperStoreys,
                        StoreyBelowGround = AdditObjects.iNumberOfLowerStoreys,
                        TypeOfBusinessArea = AdditObjects.strTypeOfBusinessAreas
                    };

                    // This emits one system entry per counted system, each with the same
                    // efficiency class. A count of zero gives an empty list. A negative count
                    // makes Enumerable.Range throw, and the catch below rethrows it, so no LCA
                    // object is assigned.
                    addit_obj.LowVoltageSystemInformation = new LowVoltageSystemInformation
                    {
                        NumberOfSystems = AdditObjects.iNumberOfLowVoltageSystems,
                        Systems = Enumerable
                            .Range(0, AdditObjects.iNumberOfLowVoltageSystems)
                            .Select(i => new LowVoltageSystem
                            {
                                ClassForEnergyEfficientLowVoltageSystems = AdditObjects
                                    .ClassForEnergyEfficientLowVoltageSystems
                            }).ToList()
                    };


                    // Uses a fixed demand of 0.6 per unit of surveilled area, and the total is
                    // that factor times the area. For example, 250 gives a total of 0.6 × 250 =
                    // 150.
                    addit_obj.SurveillanceSystemInformation = new SurveillanceSystemInformation
                    {
                        Area = AdditObjects.fVideoSurveilleidArea,
                        ElectricalEnergyDemandRelatedToArea = 0.6f,
                        TotalAnnualElectricalEnergyDemand =
                            0.6f * AdditObjects.fVideoSurveilleidArea
                    };
                }
                // The braces above only limit scope. The finished input object is attached here.
                // Next come the energy results for the assessed and the reference building and the
                // LCA module results. All of them are read from Results and still held only in the
                // local lca.
                lca.AdditionalLCAInput = addit_obj;

                // Mapping  Results all the other sources energycarriers not eletricity and heat
                lca.EnergyResultsLCA = new EnergyResultsLCA
                {
                    ResultsAssessedObject = new EnergyResultsLCACommon
                    {
                        ElectricalEnergyUsedProduced = Results.theResultsBuildingAsIs
                            .fFinalEnergy_ElectricalPower_ProducedAndUsedOnSite,
                        ElectricalEnergyDemand =
                            Results.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_1,
                        ElectricalEnergyDemandAdditionalServices =
                            Results.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_2,
                        ElectricalEnergyDemandUserServices =
                            Results.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_3,
                        ElectricalEnergyDemandWithoutRenewables =
                            Results.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6,
                        ElectricalEnergyProduced =
                            Results.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_ProducedOnSite,
                        OtherEnergySources = new EnergyResultsForServicesAndByCarriers
                        {
                            ByEnergyCarrier = Results.theResultsBuildingAsIs.OtherEnergySourcesByEnergyCarrier_HI
                                .Select(r => new RawEnergyResultsByService
                                {
                                    DisplacedElectricityForHeat = r.FinalEnergy_Displacement_ElectricalPowerFinalEnergy
                                        .DisplacedElectricityForHeat,
                                    Name = this.GetEnergyCarrierName(r.EnergySourceID_HI),
                                    AmbientHeat = r.FinalEnergy_RawEnergy.AmbientHeat,
                                    CoolingForCooling = r.FinalEnergy_RawEnergy.CoolingForCooling,
                                    DistrictHeating = r.FinalEnergy_RawEnergy.DistrictHeating,
                                    Gas = r.FinalEnergy_RawEnergy.Gas,
                                    HotWater = r.FinalEnergy_RawEnergy.DistrictHeating,
                                    Oil = r.FinalEnergy_RawEnergy.Oil,
                                    Others = r.FinalEnergy_RawEnergy.Others,
                                    Solar = r.FinalEnergy_RawEnergy.Solar,
                                    Solid = r.FinalEnergy_RawEnergy.Solid,
                                    Total = r.FinalEnergy_RawEnergy.Total,
                                    TotalPrimaryEnergyFactorIncludingRenewables =
                                        r.FinalEnergy_RawEnergy.TotalPrimaryEnergyFactorIncludingRenewables
                                }).ToList()
                        }
                    },
                    // Energy results of reference building 
                    ResultsNotionalBuilding = new EnergyResultsLCACommon
                    {
                        ElectricalEnergyUsedProduced = Results.theResultsReferenceBuilding
                            .fFinalEnergy_ElectricalPower_ProducedAndUsedOnSite,
                        ElectricalEnergyDemand =
                            Results.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6_1,
                        ElectricalEnergyDemandAdditionalServices =
                            Results.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6_2,
                        ElectricalEnergyDemandUserServices =
                            Results.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6_3,
                        ElectricalEnergyDemandWithoutRenewables =
                            Results.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6,
                        ElectricalEnergyProduced =
                            Results.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_ProducedOnSite,
                        OtherEnergySources = new EnergyResultsForServicesAndByCarriers
                        {
                            ByEnergyCarrier = Results.theResultsReferenceBuilding
                                .OtherEnergySourcesByEnergyCarrier_HI
                                .Select(r => new RawEnergyResultsByService
                                {
                                    DisplacedElectricityForHeat = r.FinalEnergy_Displacement_ElectricalPowerFinalEnergy
                                        .DisplacedElectricityForHeat,
                                    Name = this.GetEnergyCarrierName(r.EnergySourceID_HI),
                                    AmbientHeat = r.FinalEnergy_RawEnergy.AmbientHeat,
                                    CoolingForCooling = r.FinalEnergy_RawEnergy.CoolingForCooling,
                                    DistrictHeating = r.FinalEnergy_RawEnergy.DistrictHeating,
                                    Gas = r.FinalEnergy_RawEnergy.Gas,
                                    HotWater = r.FinalEnergy_RawEnergy.DistrictHeating,
                                    Oil = r.FinalEnergy_RawEnergy.Oil,
                                    Others = r.FinalEnergy_RawEnergy.Others,
                                    Solar = r.FinalEnergy_RawEnergy.Solar,
                                    Solid = r.FinalEnergy_RawEnergy.Solid,
                                    Total = r.FinalEnergy_RawEnergy.Total,
                                    TotalPrimaryEnergyFactorIncludingRenewables =
                                        r.FinalEnergy_RawEnergy.TotalPrimaryEnergyFactorIncludingRenewables
                                }).ToList()
                        }
                    },
                    ResultProcessingContext = enumEnergyResultsProcessingContext.qng
                };
                // read LCA results and transfer
                lca.LCAResults = new LCAResults
                {
                    ModuleB6 = new LCAModulResult
                    {
                        Submodule1 = new LCAResult
                        {
                            GWP = new DimensionedFloat
                            {
                                uom = "kg CO2-equivalent",
                                Value = Results.theResultsBuildingAsIs.GWP.B6_1
                            },
                            PENRT = new DimensionedFloat
                            { uom = "kWh", Value = Results.theResultsBuildingAsIs.PENRT.B6_1 }
                        },
                        Submodule2 = new LCAResult
                        {
                            GWP = new DimensionedFloat
                            {
                                uom = "kg CO2-equivalent",
                                Value = Results.theResultsBuildingAsIs.GWP.B6_2
                            },
                            PENRT = new DimensionedFloat
                            { uom = "kWh", Value = Results.theResultsBuildingAsIs.PENRT.B6_2 }
                        },
                        Submodule3 = new LCAResult
                        {
                            GWP = new DimensionedFloat
                            {
                                uom = "kg CO2-equivalent",
                                Value = Results.theResultsBuildingAsIs.GWP.B6_3
                            },
                            PENRT = new DimensionedFloat
                            { uom = "kWh", Value = Results.theResultsBuildingAsIs.PENRT.B6_3 }
                        },
                        GWP = new DimensionedFloat
                        {
                            uom = "kg CO2-equivalent",
                            Value = Results.theResultsBuildingAsIs.GWP.B6
                        },
                        PENRT = new DimensionedFloat { uom = "kWh", Value = Results.theResultsBuildingAsIs.PENRT.B6 }
                    },
                    ModuleB1 = new LCAResult
                    {
                        GWP = new DimensionedFloat
                        {
                            uom = "kg CO2-equivalent",
                            Value = Results.theResultsBuildingAsIs.GWP.B1
                        },
                        PENRT = new DimensionedFloat { uom = "kWh", Value = Results.theResultsBuildingAsIs.PENRT.B1 }
                    },
                    Total = new LCAResult
                    {
                        GWP = new DimensionedFloat
                        {
                            uom = "kg CO2-equivalent",
                            Value = Results.theResultsBuildingAsIs.GWP.A1_3 +
                                    Results.theResultsBuildingAsIs.GWP.B4 +
                                    Results.theResultsBuildingAsIs.GWP.B6 +
                                    Results.theResultsBuildingAsIs.GWP.C3 +
                                    Results.theResultsBuildingAsIs.GWP.C4 +
                                    Results.theResultsBuildingAsIs.GWP.baseAmount_Plus_A_C
                        },
                        PENRT = new DimensionedFloat
                        {
                            uom = "kWh",
                            Value = Results.theResultsBuildingAsIs.PENRT.A1_3 +
                                    Results.theResultsBuildingAsIs.PENRT.B4 +
                                    Results.theResultsBuildingAsIs.PENRT.B6 +
                                    Results.theResultsBuildingAsIs.PENRT.C3 +
                                    Results.theResultsBuildingAsIs.PENRT.C4 +
                                    Results.theResultsBuildingAsIs.PENRT.baseAmount_Plus_A_C
                        }
                    },
                    ModuleA1ToA3 = new LCAResult
                    {
                        GWP = new DimensionedFloat
                        {
                            uom = "kg CO2-equivalent",
                            Value = Results.theResultsBuildingAsIs.GWP.A1_3
                        },
                        PENRT = new DimensionedFloat { uom = "kWh", Value = Results.theResultsBuildingAsIs.PENRT.A1_3 }
                    },
                    ModuleAToC = new LCAResult
                    {
                        GWP = new DimensionedFloat
                        {
                            uom = "kg CO2-equivalent",
                            Value = Results.theResultsBuildingAsIs.GWP.baseAmount_Plus_A_C
                        },
                        PENRT = new DimensionedFloat
                        { uom = "kWh", Value = Results.theResultsBuildingAsIs.PENRT.baseAmount_Plus_A_C }
                    },
                    ModuleC3AndC4 = new LCAResult
                    {
                        GWP = new DimensionedFloat
                        {
                            uom = "kg CO2-equivalent",
                            Value = Results.theResultsBuildingAsIs.GWP.C3 + Results.theResultsBuildingAsIs.GWP.C4
                        },
                        PENRT = new DimensionedFloat
                        { uom = "kWh", Value = Results.theResultsBuildingAsIs.PENRT.C3 + Results.theResultsBuildingAsIs.PENRT.C4 }
                    },
                    ModuleB4 = new LCAResult
                    {
                        GWP = new DimensionedFloat
                        {
                            uom = "kg CO2-equivalent",
                            Value = Results.theResultsBuildingAsIs.GWP.B4
                        },
                        PENRT = new DimensionedFloat { uom = "kWh", Value = Results.theResultsBuildingAsIs.PENRT.B4 }
                    },
                    ModuleD1AndD2 = new LCAResult
                    {
                        GWP = new DimensionedFloat
                        {
                            uom = "kg CO2-equivalent",
                            Value = Results.theResultsBuildingAsIs.GWP.D1 + Results.theResultsBuildingAsIs.GWP.D2
                        },
                        PENRT =
                            new DimensionedFloat
                            { uom = "kWh", Value = Results.theResultsBuildingAsIs.PENRT.D1 + Results.theResultsBuildingAsIs.PENRT.D2 }
                    }
                };
                // From here on, _project holds the new object and replaces any earlier one. Every
                // LCA module result above comes from the as-is building only. The Total adds A1_3,
                // B4, B6, C3, C4 and baseAmount_Plus_A_C, so D1 and D2 appear only in their own
                // module. For example, GWP values of 100, 10, 50, 5, 5 and 20 give a total of 190.
                // The reference building feeds only the energy results.
                _project.LCA = lca;

                // The carriers are listed again from the QNG energy sources, each with its name, QNG
                // code and amount.
                this._project.LCA.EnergyResultsLCA.ResultsAssessedObject.OtherEnergySources.ByEnergyCarrier.Clear();
                // This runs after the assignment above. If it throws, _project keeps the new LCA
                // object with a partly filled carrier list. Only the assessed object's list is
                // rebuilt, and the reference building's list stays as mapped above.
                Results.theLCACalculationData_Energysources.ForEach(eInfo =>
                {
                    // Only Name, qngID and Total are set on each entry. The other quantities of
                    // RawEnergyResultsByService keep their defaults.
                    this._project.LCA.EnergyResultsLCA.ResultsAssessedObject.OtherEnergySources.ByEnergyCarrier.Add(
                        new RawEnergyResultsByService { Name = eInfo.strName, qngID = eInfo.strQNGCode, Total = eInfo.fAmount });
                });
            }
            catch (Exception e)
            {
                // The bare throw rethrows with the original stack trace, so the caller sees the
                // first exception unchanged.
                throw;
            }
        }

        // lighting calculation per tie area according to 18599-4
        private void TransferLightingInformation()
        {
            // Every call starts from a new Lighting object that replaces any earlier one on the
            // project building. As a result, counters and sums never carry over between runs.
            var theLighting = _project.Building.Lighting = new Lighting
            {
                NumberOfZones = 0,
                NumberOfLightingAreas = 0,
                FullOperatingTimeOfLighting = 0
            };
            // The serviced area starts at zero and collects the sum of all domain areas. It is the
            // divisor for the weighted means after the loop.
            theLighting.EnergyBalance = new LightingEnergyBalance { TotalServicedArea = 0 };

            // During the loop, these two fields hold sums weighted by area (E_m × A and p × A),
            // not final values. They become means or are rescaled only after the loop.
            theLighting.Characteristics = new LightingCharacteristics
            {
                LightingMaintenanceValue = 0, RatedElectricalEfficiencyCharacteristicValue = 0,
                RatedElectricalEfficiency = 0
            };
            theLighting.Areas = new List<LightingArea>();

            // curlighting is the same object as theLighting, so every change through it also shows
            // on _project.Building.Lighting.
            var curlighting = theLighting;
            LightingArea curlightingArea = null;
            // Gives every area added to the list a consecutive 1-based Index across all zones.
            // Domains of zones missing from the project building get no index, so no gap appears.
            var tmpCounter = 1;
            // loop over zones
            foreach (var Z in _building.Zones.Values)
            {
                // A zone without lighting results is skipped entirely. It adds nothing to the zone
                // count, the area counts or any sum.
                if(Z.P4LightingResults == null)
                {
                    continue;
                }

                // new zone
                curlighting.NumberOfZones++;
                // full operation time of lighting == lighting zone loop
                foreach (var areas in Z.LightingDomains.Values)
                {
                    // Every domain of a counted zone goes into the counts and sums, including
                    // those of a zone that has no matching project zone and so gets no
                    // LightingArea entry.
                    curlighting.NumberOfLightingAreas++;
                    // Energiebedarfbilanzierung
                    curlighting.EnergyBalance.TotalServicedArea += areas.fA;
                    // Adds maintenance value times area. For example, domains of 100 at 500 and 50
                    // at 300 add 50000 and 15000.
                    curlighting.Characteristics.LightingMaintenanceValue +=
                        areas.ResultsParameterLightingDomain.fE_m * areas.fA;
                    // Adds the rated value per area times the area, which gives the domain's
                    // absolute rating. For example, 10 per unit area on 100 adds 1000.
                    curlighting.Characteristics.RatedElectricalEfficiency +=
                        areas.fp * areas.fA;
                    // The project zone is looked up by the model zone's object ID. Only when it
                    // exists is a LightingArea built and linked to it.
                    if (_project.Building.GetZoneByID(Z.strObjectID) != null)
                    {
                        curlightingArea = new LightingArea
                        {
                            ContainingZone = _project.Building.GetZoneByID(Z.strObjectID).Link(),
                            Description = areas.strName,
                            Name = areas.strName
                        };
                        curlightingArea.Index = tmpCounter++;
                        curlightingArea.Prefix = enumCodePrefix.L;
                        curlightingArea.LightsAndBallasts = areas.ArtificialLighting.strName;
                        curlightingArea.TypeOfLighting = areas.LightingControl.strName;
                        curlightingArea.SolarProtectionSolution = "";
                        // These flags are set by the loop over construction elements further down,
                        // and they decide WindowArrangement.
                        bool inclined = false, window=false;
                        // ToString on the enum value gives its member name.
                        curlightingArea.AutomaticLightControl = areas.LightingControl.enumDaylightDependingControl.ToString();
                        // DaylightSuppliedAreaShare is a percentage, so 30 of 50 gives 60.
                        // ShareOfZone is a plain fraction of the zone's net floor area, so 50 of
                        // 200 gives 0.25. WindowArrangement is only a placeholder until the flags
                        // below are evaluated.
                        curlightingArea.Geometry = new LightingGeometry
                        {
                            Area = areas.fA,
                            DaylightSuppliedArea = areas.fA_TL,
                            DaylightSuppliedAreaShare = areas.fA_TL / areas.fA * 100,
                            ShareOfZone = areas.fA / Z.Geometry.fA_NGF,
                            WindowArrangement = ""
                        };
                        // The classification comes from the daylight quotient through the
                        // threshold steps of getDiminLuxforEff.
                        curlightingArea.DaylightCharacteristic = new DaylightCharacteristic
                        {
                            AverageQuotient = areas.Daylighting.fD_RB,
                            SupplyClassification = this.getDiminLuxforEff(areas.Daylighting.fD_RB),
                            SupplyFactor = areas.fC_TL_Vers
                        };
                        // Full operating time is final lighting energy ÷ rated value per area ÷
                        // area × 1000, and the int cast drops the fraction. For example, 5000 ÷ 10
                        // ÷ 100 × 1000 gives 5000.
                        curlightingArea.FullOperationTime =
                            (int)(areas.ResultsParameterLightingDomain.ResultEnergy.Q_l_f.fValue / areas.fp / areas.fA * 1000);
                        // Unlike the building total, the per-area RatedElectricalEfficiency stays
                        // p × A and is never divided by 1000. The characteristic value is p ÷ E_m
                        // × 100, so 10 and 500 give 2.
                        curlightingArea.Characteristics = new LightingCharacteristics
                        {
                            LightingMaintenanceValue = areas.ResultsParameterLightingDomain.fE_m,
                            RatedElectricalEfficiency = areas.fp * areas.fA,
                            RatedElectricalEfficiencyCharacteristicValue = areas.fp /
                                                                           areas.ResultsParameterLightingDomain
                                                                               .fE_m * 100,
                            RatedElectricalEfficiencyPerArea = areas.fp
                        };

                        // The area is added before the loop over construction elements. This still
                        // works because WindowArrangement is later set on the same Geometry object
                        // the list holds.
                        curlighting.Areas.Add(curlightingArea);
                        // Each fenestration system sets one flag. A roof light dome or shed counts
                        // as a window. Any other system sets inclined when its element's incline
                        // is above 60, and window otherwise. Elements without fenestration systems
                        // set neither flag.
                        foreach (var fs in areas.ConstructionElements)
                        {
                            foreach (var f in fs.FenestrationSystems)
                            {
                                if (f is P0RoofLightDome)
                                {
                                    window = true;
                                } else if (f is P0RoofLightShed)
                                {
                                    window = true;
                                }
                                else if(fs.fIncline > 60)
                                {
                                    inclined = true;
                                }
                                else
                                {
                                    window = true;
                                }
                            }
                        }

                        // The flags map to four texts: both give "Fassade, Oberlicht", inclined
                        // alone gives "Fassade", window alone gives "Oberlicht", and neither gives
                        // "keine".
                        if (inclined)
                        {
                            if(window)
                            {
                                curlightingArea.Geometry.WindowArrangement = "Fassade, Oberlicht";
                            }
                            else
                            {
                                curlightingArea.Geometry.WindowArrangement = "Fassade";
                            }
                        }
                        else if(window)
                        {
                            curlightingArea.Geometry.WindowArrangement = "Oberlicht";
                        }
                        else
                        {
                            curlightingArea.Geometry.WindowArrangement = "keine";
                        }
                    }
                }
            }

            // The building's full operating time is total lighting final energy ÷ summed p × A ×
            // 1000, so 20000 ÷ 2000 × 1000 gives 10000. With no rated power, it stays 0. This must
            // run before the division by 1000 below.
            if (curlighting.Characteristics.RatedElectricalEfficiency > 0)
            {
                curlighting.FullOperatingTimeOfLighting = (int)(this._building.FinalEnergyHs.TotalFinalEnergy.Q_f_in.Lighting.fValue /
                                                                curlighting.Characteristics.RatedElectricalEfficiency *
                                                                1000);
            }

            // Turns the sum of E_m × A into the area-weighted mean. The example domains give
            // (50000 + 15000) ÷ 150 ≈ 433.3. With no serviced area, the field is left as the zero
            // sum.
            if (curlighting.EnergyBalance.TotalServicedArea > 0)
            {
                // gewichteten mittelwert
                curlighting.Characteristics.LightingMaintenanceValue /=
                    curlighting.EnergyBalance.TotalServicedArea;
            }

            // The mean rated value per area uses the sum before its conversion below. For example,
            // 2000 over 200 gives 10.
            if (curlighting.EnergyBalance.TotalServicedArea > 0)
            {
                curlighting.Characteristics.RatedElectricalEfficiencyPerArea =
                    curlighting.Characteristics.RatedElectricalEfficiency /
                    curlighting.EnergyBalance.TotalServicedArea;
            }

            // Only the building total is rescaled, so 2000 becomes 2. The lines above read the
            // unscaled sum, so this step has to come last.
            curlighting.Characteristics.RatedElectricalEfficiency /= 1000;
            // umrechnung watt auf kw
            TransferLightingEnergyBalanceData();
        }

        // lighting calculation per tie area according to 18599-4
        private void TransferLightingEnergyBalanceData()
        {
            // Reads the EnergyBalance created in TransferLightingInformation. The method therefore
            // depends on that object being set first and only adds fields to it.
            var balanceresults = _project.Building.Lighting.EnergyBalance;
            balanceresults.TotalConditionedArea = this._building.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
            // Net energy goes to b, and lighting final energy goes to both f and f_in. The system
            // overhead is their difference, so 12000 and 10000 give 2000. Self-produced energy is
            // fixed at zero.
            balanceresults.EnergyAbsolute = new BaseEnergyForConditionedAreas
            {
                b = this._building.NetEnergy.Lighting.fValue,
                f = this._building.FinalEnergyHs.TotalFinalEnergy.Q_f_in.Lighting.fValue,
                OverheadOfSystem = this._building.FinalEnergyHs.TotalFinalEnergy.Q_f_in.Lighting.fValue -
                                   this._building.NetEnergy.Lighting.fValue,
                f_in = this._building.FinalEnergyHs.TotalFinalEnergy.Q_f_in.Lighting.fValue,
                f_self = 0
            };
            // The expenditure number is final over net energy, so 12000 ÷ 10000 gives 1.2. When
            // net energy is zero or below, the ratio is 0 instead of a division. Only f_in is set
            // on this new object.
            balanceresults.ExpenditureNumber = new BaseEnergyForConditionedAreas
            {
                f_in = balanceresults.EnergyAbsolute.b > 0 ? balanceresults.EnergyAbsolute.f_in / balanceresults.EnergyAbsolute.b : 0
            };
        }

        /// <summary>
        /// Maps a daylight quotient to a resource text by descending thresholds. The first
        /// threshold the value reaches decides, so 4.5 passes 4.0 and returns Resources.g before
        /// the 2.0 check is made.
        /// </summary>
        private string getDiminLuxforEff(float weightendefficiency)
        {
            // The value 6.0 itself already falls in this top step, because each comparison
            // includes its bound.
            if (weightendefficiency >= 6.0f)
            {
                return Resources.e;
            }

            if (weightendefficiency >= 4.0f)
            {
                return Resources.g;
            }

            if (weightendefficiency >= 2.0f)
            {
                return Resources.f;
            }

            // Anything below 2.0 ends here, and so does NaN, because every comparison with NaN is
            // false.
            return Resources.h;
        }
    }
}
