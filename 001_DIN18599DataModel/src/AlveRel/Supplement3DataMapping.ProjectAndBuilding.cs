/*
 * Copies a finished building calculation from the calculatedBuilding field into the report
 * objects: reportProject and the building passed in. GetSupplement3Data works in a fixed order. It
 * first sets the project data: names, variant, edition of the standard, new or existing building,
 * software and climate. It then fills building geometry and entry flags, and after that the energy
 * results. Final energy is sorted per energy source into parallel delivered, primary and CO2
 * trees, and the PelviTix.Lorrevio helpers add each source into those trees. Building totals
 * follow. Last, the envelope elements and windows of the simplified geometry are placed into
 * element collections and ground lists.
 */
using System;
using System.Linq;
using System.Collections.Generic;

using System.Runtime.InteropServices;


using CyvaNo;

using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.DIN18599Enumerations;

using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;

using TypeOfEnergySource = DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfEnergySource;
using CategoryEnergySource = DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource;
using CalculationModeShadingByBuildings = DIN18599DataModel.DIN18599Enumerations.P2Enums.CalculationModeShadingByBuildings;
using ConstructionElementToGroundType = DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementToGroundType;

namespace AlveRel
{
    public partial class Supplement3DataMapping : IAlveRel
    {
        /// <summary>
        /// Fills the report model (reportProject and the given building) from the calculation results in calculatedBuilding.
        /// It does nothing when calculatedBuilding has no building results, so reportProject keeps whatever it held before.
        /// </summary>
        void GetSupplement3Data(Building building)
        {
            // Every later step reads ResultsParameterBuilding or data computed with it, so this
            // guard comes before any change to the report objects.
            if (calculatedBuilding.ResultsParameterBuilding == null)
                return;

            reportProject.Name = calculatedBuilding.strName;
            reportProject.FullName = calculatedBuilding.strName;


            // Variant and TypeOfProject are built fresh on each call, so reference, assessment and
            // project-type flags from an earlier call never carry over.
            reportProject.Variant = new ProjectVariant();
            // The chained assignment sets both the variant name and reportProject.FullName to calculatedBuilding.strName.
            reportProject.Variant.Name = reportProject.FullName = calculatedBuilding.strName;

            reportProject.TypeOfProject = new TypeOfProject();

            // The text of the calculation basis decides the project kind. If it names EnEV or GEG,
            // the result is an energy certificate and the reference-building flag is copied. Any
            // other text is treated as energy advice.
            if (calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("EnEV") || calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("GEG"))
            {
                reportProject.TypeOfProject.EPC = true;
                if (calculatedBuilding.IsReferenceBuilding)
                {
                    reportProject.Variant.IsReferenceBuilding = true;
                }

                if (calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("EnEV"))
                {
                    reportProject.CalculatedBasedOn18599Edition = "DIN V 18599:2011-12";
                }

                // This check runs after the EnEV one. A basis naming both EnEV and GEG therefore
                // ends with the 2018-09 edition.
                if (calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("GEG"))
                {
                    reportProject.CalculatedBasedOn18599Edition = "DIN V 18599:2018-09";
                }
            }
            else
            {
                // Energy advice is never a reference building and is always marked as a building
                // assessment.
                reportProject.TypeOfProject.EnergyAdvice = true;
                reportProject.Variant.IsReferenceBuilding = false;
                reportProject.Variant.IsBuildingAssessment = true;

                // The three year checks run in the order 2011, 2018, 2007, and each match
                // overwrites the last. Text containing both "2018" and "2007" yields the 2007-02
                // edition. If none match, CalculatedBasedOn18599Edition keeps the value it already
                // had.
                if (calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("2011"))
                {
                    reportProject.CalculatedBasedOn18599Edition = "DIN V 18599:2011-12";
                }
                if (calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("2018"))
                {
                    reportProject.CalculatedBasedOn18599Edition = "DIN V 18599:2018-09";
                }
                if (calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("2007"))
                {
                    reportProject.CalculatedBasedOn18599Edition = "DIN V 18599:2007-02";
                }
            }

            // Only the EnEV/GEG branch can leave IsReferenceBuilding true. When it does, the
            // variant is also flagged as a building assessment.
            if (reportProject.Variant.IsReferenceBuilding)
            {
                reportProject.Variant.IsBuildingAssessment = reportProject.Variant.IsReferenceBuilding;
            }

            // The new and existing flags are always set as a pair, so exactly one of them is true.
            if (calculatedBuilding.InputEnEV.bIsExistingBuilding)
            {
                reportProject.TypeOfProject.NewBuilding = false;
                reportProject.TypeOfProject.ExistingBuilding = true;
            }
            else
            {
                reportProject.TypeOfProject.NewBuilding = true;
                reportProject.TypeOfProject.ExistingBuilding = false;
            }

            // The version string comes from the assembly that runs this code, so the report shows
            // the calculation core's build version.
            reportProject.Software = new ProjectSoftware()
            {
                Name = "evdania - Rechenkern zur DIN 18599",
                SoftwareManufacturer = "Example Energy Lab",
                SoftwareVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
            };


            reportProject.BuildingContext = new BuildingContext();

            if (calculatedBuilding.ResultsParameterBuilding.ClimaticZone != null)
            {
                reportProject.BuildingContext.NameOfClimate = calculatedBuilding.ResultsParameterBuilding.ClimaticZone.strName;
                // string.Contains here is an ordinal, case-sensitive match. A climate zone named,
                // for example, "Referenzklima Potsdam" counts as a reference climate, while
                // "referenz" in lower case would not.
                reportProject.BuildingContext.IsReferenceClimate = calculatedBuilding.ResultsParameterBuilding.ClimaticZone.strName.Contains("Referenz");
            }
            else
            {
                // Without a climate zone the name is an empty string rather than null, and the
                // climate is not treated as a reference climate.
                reportProject.BuildingContext.NameOfClimate = "";
                reportProject.BuildingContext.IsReferenceClimate = false;
            }

            // Unlike building.Geometry, reportProject.Building is not created here, so it must
            // already exist when this method runs.
            reportProject.Building.NumberOfFullFloors = calculatedBuilding.BuildingGeometry.sn_G;

            // Utilization is replaced with empty TypeOfBuildingUse and ModelType objects, which
            // drops any use data set earlier.
            reportProject.Building.Utilization = new Utilization()
            {
                TypeOfBuildingUse = new TypeOfBuildingUse(),
                ModelType = new ModelType()
            };

            // Both areas come from BuildingAreaAndVolume. The total covers all zones, and the
            // second covers only thermally conditioned ones.
            building.Geometry = new BuildingGeometry()
            {
                NetFloorAreaTotal = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_total.fA_NGF,
                NetFloorAreaOnlyThermallyConditioned = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF
            };



            // The unconditioned area is the difference between the total and conditioned net floor
            // areas.
            float? fa_ngf_not = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_total.fA_NGF - calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            // Differences under 0.01 m² are set to 0, which also removes float rounding noise and
            // negative results. Example: 1200.005 - 1200.0 = 0.005, which becomes 0, while 1350 -
            // 1200 = 150 stays 150.
            building.Geometry.NetFloorAreaOnlyNotThermallyConditioned = fa_ngf_not < 0.01f ? 0 : (float)fa_ngf_not;

            building.Geometry.TotalAreas = new ConditionedAreaQuantities()
            {
                NetArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_total.fA_NGF
            };

            // The conditioned-area block, which is the one marked as reference area, is added only
            // when more than 0.01 m² is conditioned. Otherwise ThermalConditionedAreas is not set
            // here.
            if (calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF > 0.01f)
            {
                building.Geometry.ThermalConditionedAreas = new ConditionedAreaQuantities()
                {
                    NetArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF,
                    IsReferenceArea = true
                };
            }

            // NotConditionedAreas is always created, even when its net area was clamped to 0.
            building.Geometry.NotConditionedAreas = new ConditionedAreaQuantities()
            {
                NetArea = building.Geometry.NetFloorAreaOnlyNotThermallyConditioned
            };

            // CalculatedArea is set only when GEG residential results exist and their A_N exceeds
            // 0.1 m². Each null level along the way skips the block without error.
            if (calculatedBuilding.ResultsGEG20 != null)
            {
                if (calculatedBuilding.ResultsGEG20.Residential != null)
                {
                    if (calculatedBuilding.ResultsGEG20.Residential.fA_N > 0.1f)
                    {
                        building.Geometry.CalculatedArea = new ConditionedAreaQuantities()
                        {
                            NetArea = calculatedBuilding.ResultsGEG20.Residential.fA_N
                        };
                    }
                }
            }

            float livingArea = 0;
            // Cast<P0Zone> throws InvalidCastException if any zone value is not a P0Zone. The
            // LivingArea block is created as soon as one zone passes
            // calculatedBuilding.IsLivingArea.
            if (calculatedBuilding.Zones.Values.Cast<P0Zone>().Select(p0z => p0z).Where(p0z => calculatedBuilding.IsLivingArea(p0z)).Any())
            {
                building.Geometry.LivingArea = new ConditionedAreaQuantities()
                {
                    NetArea = livingArea
                };
                building.Geometry.NumberOfLivingUnits = 0;
            }


            bool bIsSimplified = false;

            // Object initializers run their assignments in written order. The ternary on the first
            // property sets bIsSimplified to true when simplified construction elements exist. The
            // next line then reads that updated local, so exactly one of the simplified and
            // detailed flags ends up true.
            building.Characteristics = new BuildingCharacteristics()
            {
                IsSimplifiedEntryOfConstructionElements = (calculatedBuilding.SimplifiedGeometryAssigningFromBuilding != null && calculatedBuilding.SimplifiedGeometryAssigningFromBuilding.ConstructionElements.Count > 0) ? bIsSimplified = true : false,
                IsDetailedEntryOfConstructionElements = !bIsSimplified,
                IsCharacteristicLengthAndWidthApproximation = calculatedBuilding.BuildingGeometry.bGetLandBFromSimplificationP1,
                IsCharacteristicLengthAndWidthStandard = !calculatedBuilding.BuildingGeometry.bGetLandBFromSimplificationP1,


            };


            // Only EnergyNeed.Absolute is created up front. MapEnergyResults then fills it from
            // the net energy results of calculatedBuilding.
            building.EnergyResults = new EnergyResults()
            {
                EnergyNeed = new EnergyResult()
                {
                    Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers()
                }

            };

            MapEnergyResults(building.EnergyResults.EnergyNeed.Absolute, calculatedBuilding.NetEnergy);

            // Delivered, primary and CO2 results are kept as three parallel trees. Each source
            // below is added to the same category node in all three.
            building.EnergyResults.DeliveredEnergy = new DeliveredEnergy();
            building.EnergyResults.PrimaryEnergy = new EnergyResultPrimaryEnergyCO2();
            building.EnergyResults.CO2 = new EnergyResultPrimaryEnergyCO2();

            EnergyResultsWithSharesAndListOfEnergyCarriers ergys = null;
            EnergyResultConversionSharesAndListOfEnergyCarriers pEns = null;
            EnergyResultConversionSharesAndListOfEnergyCarriers Co2 = null;

            P1EnergySource energySource = null;

            bool IsSourceIn;
            bool IsSourceProduced;
            bool bDone;

            float primaryConversionFactor = 0;
            float CO2ConversionFactor = 0;

            // Each final-energy entry is looked up by its energy source ID. That gives the
            // source's conversion factors and category, and these decide which branch of the three
            // trees receives it.
            foreach (P1FinalEnergyValues fEnergyHSSource in calculatedBuilding.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                ergys = null;
                pEns = null;
                Co2 = null;
                primaryConversionFactor = 1;
                CO2ConversionFactor = 1;
                energySource = calculatedBuilding.GetEnergySource(fEnergyHSSource.strEnergySourceID);

                // Entries whose source ID is unknown to GetEnergySource add nothing to any tree.
                if (energySource == null)
                    continue;

                IsSourceIn = false;
                IsSourceProduced = false;
                bDone = false;

                // Each source uses its own primary-energy and CO2 factors. These factors travel
                // with the source into the conversion helper, so mixed sources in one category are
                // each converted by their own factors.
                primaryConversionFactor = energySource.GetConversionFactorFromFinalEnergyToPrimaryOnlyRenewable();
                CO2ConversionFactor = energySource.GetConversionFactorFromFinalEnergyToCO2();

                // Only the In and Produced types are mapped; any other type leaves the trees
                // unchanged for this entry.
                switch (fEnergyHSSource.enTypeOfEnergySource)
                {
                    case TypeOfEnergySource.In:
                        IsSourceIn = true;
                        // An electrical source of type In goes into two nodes:
                        // ElectricalEnergyDemand and ElectricalEnergyEnergyIn. Each node receives
                        // the same entry values and the same factors.
                        if (energySource.enCategory == CategoryEnergySource.Electrical)
                        {
                            // The category objects are created only when missing. With several
                            // sources of one category, their values add up there.
                            building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand = building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand ?? new EnergyResult();
                            building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand = building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();
                            building.EnergyResults.CO2.ElectricalEnergyDemand = building.EnergyResults.CO2.ElectricalEnergyDemand ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();

                            // The chained assignment attaches a new Absolute node only if it is
                            // missing. It also keeps a local reference to that node so the helpers
                            // can add to it.
                            ergys = building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute = building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute ?? new EnergyResultsWithSharesAndListOfEnergyCarriers();
                            pEns = building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute = building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();
                            Co2 = building.EnergyResults.CO2.ElectricalEnergyDemand.Absolute = building.EnergyResults.CO2.ElectricalEnergyDemand.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();

                            if (ergys == null)
                                continue;

                            // A ByEnergyCarrier list is attached when missing, so the carrier list
                            // holds an entry for each source of the category.
                            var enshares = PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierInFinal(ergys.ByEnergyCarrier = ergys.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), ergys, fEnergyHSSource, 1);
                            // This helper receives the primary and CO2 carrier lists together with
                            // both factors. It adds the converted values for this source to both
                            // trees in one call.
                            PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierInFinalToFinalConversion(pEns.ByEnergyCarrier = pEns.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), pEns, Co2.ByEnergyCarrier = Co2.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), Co2, fEnergyHSSource, primaryConversionFactor, CO2ConversionFactor);

                            // The second electrical node is built in the same way as the first,
                            // with create-if-missing steps. This lets several In sources share it.
                            building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn = building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn ?? new EnergyResult();
                            building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn = building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();
                            building.EnergyResults.CO2.ElectricalEnergyIn = building.EnergyResults.CO2.ElectricalEnergyIn ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();

                            ergys = building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn.Absolute = building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn.Absolute ?? new EnergyResultsWithSharesAndListOfEnergyCarriers();
                            pEns = building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute = building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();
                            Co2 = building.EnergyResults.CO2.ElectricalEnergyIn.Absolute = building.EnergyResults.CO2.ElectricalEnergyIn.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();

                            if (ergys == null)
                                continue;

                            enshares = PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierInFinal(ergys.ByEnergyCarrier = ergys.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), ergys, fEnergyHSSource, 1);
                            PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierInFinalToFinalConversion(pEns.ByEnergyCarrier = pEns.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), pEns, Co2.ByEnergyCarrier = Co2.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), Co2, fEnergyHSSource, primaryConversionFactor, CO2ConversionFactor);
                        }
                        else
                        {
                            // Non-electrical In sources, for example gas or oil when their
                            // category is not Electrical, are gathered under OtherEnergySources in
                            // all three trees.
                            building.EnergyResults.DeliveredEnergy.OtherEnergySources = building.EnergyResults.DeliveredEnergy.OtherEnergySources ?? new EnergyResult();
                            building.EnergyResults.PrimaryEnergy.OtherEnergySources = building.EnergyResults.PrimaryEnergy.OtherEnergySources ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();
                            building.EnergyResults.CO2.OtherEnergySources = building.EnergyResults.CO2.OtherEnergySources ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();

                            ergys = building.EnergyResults.DeliveredEnergy.OtherEnergySources.Absolute = building.EnergyResults.DeliveredEnergy.OtherEnergySources.Absolute ?? new EnergyResultsWithSharesAndListOfEnergyCarriers();
                            pEns = building.EnergyResults.PrimaryEnergy.OtherEnergySources.Absolute = building.EnergyResults.PrimaryEnergy.OtherEnergySources.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();
                            Co2 = building.EnergyResults.CO2.OtherEnergySources.Absolute = building.EnergyResults.CO2.OtherEnergySources.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();

                            if (ergys == null)
                                continue;

                            var enshares = PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierInFinal(ergys.ByEnergyCarrier = ergys.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), ergys, fEnergyHSSource, 1);
                            PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierInFinalToFinalConversion(pEns.ByEnergyCarrier = pEns.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), pEns, Co2.ByEnergyCarrier = Co2.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), Co2, fEnergyHSSource, primaryConversionFactor, CO2ConversionFactor);
                        }
                        break;

                    case TypeOfEnergySource.Produced:
                        IsSourceProduced = true;

                        // For produced energy, the electrical test matches the text "Electrical"
                        // in the source's object ID. It does not use enCategory as the In branch
                        // does, so the ID naming decides where produced energy lands.
                        if (energySource.strObjectID.Contains("Electrical"))
                        {
                            building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyProduced = building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyProduced ?? new EnergyResult();
                            building.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced = building.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();
                            building.EnergyResults.CO2.ElectricalEnergyProduced = building.EnergyResults.CO2.ElectricalEnergyProduced ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();

                            ergys = building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyProduced.Absolute = building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyProduced.Absolute ?? new EnergyResultsWithSharesAndListOfEnergyCarriers();
                            pEns = building.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced.Absolute = building.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();
                            Co2 = building.EnergyResults.CO2.ElectricalEnergyProduced.Absolute = building.EnergyResults.CO2.ElectricalEnergyProduced.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();

                            if (ergys != null)
                            {
                                // The helpers add produced electricity, such as on-site
                                // generation, to ElectricalEnergyEnergyProduced in the delivered,
                                // primary and CO2 trees.
                                var enshares = PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierInFinal(ergys.ByEnergyCarrier = ergys.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), ergys, fEnergyHSSource, 1);
                                PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierInFinalToFinalConversion(pEns.ByEnergyCarrier = pEns.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), pEns, Co2.ByEnergyCarrier = Co2.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), Co2, fEnergyHSSource, primaryConversionFactor, CO2ConversionFactor);
                            }
                        }
                        else
                        {
                            // Every produced source whose ID lacks "Electrical" goes to
                            // ProducedAndUsedThermalEnergies in all three trees.
                            building.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies = building.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies ?? new EnergyResult();
                            building.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies = building.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();
                            building.EnergyResults.CO2.ProducedAndUsedThermalEnergies = building.EnergyResults.CO2.ProducedAndUsedThermalEnergies ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();

                            ergys = building.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies.Absolute = building.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies.Absolute ?? new EnergyResultsWithSharesAndListOfEnergyCarriers();
                            pEns = building.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies.Absolute = building.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();
                            Co2 = building.EnergyResults.CO2.ProducedAndUsedThermalEnergies.Absolute = building.EnergyResults.CO2.ProducedAndUsedThermalEnergies.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();

                            if (ergys != null)
                            {
                                var enshares = PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierInFinal(ergys.ByEnergyCarrier = ergys.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), ergys, fEnergyHSSource, 1);
                                PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierInFinalToFinalConversion(pEns.ByEnergyCarrier = pEns.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), pEns, Co2.ByEnergyCarrier = Co2.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), Co2, fEnergyHSSource, primaryConversionFactor, CO2ConversionFactor);
                            }
                        }

                        break;
                }
            }


            building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyUsedProduced.Absolute.Total = building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute.Total - (building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn != null ? building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn.Absolute.Total : 0);

            // The net electrical value in the primary and CO2 trees is demand minus In. These
            // subtractions read ElectricalEnergyDemand, which the loop creates only when an
            // electrical source of type In was found.
            building.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced = new EnergyResultAbsoluteOrRelatedToAreaConversion()
            {
                Absolute = new EnergyResultConversionSharesAndListOfEnergyCarriers()
            };

            // When no In node exists, 0 is subtracted. Example: delivered demand 5000 kWh and In
            // 1200 kWh give 3800 kWh, and primary energy is computed the same way from its own
            // totals.
            building.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy = building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.DeliveredEnergy - (building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn != null ? building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute.DeliveredEnergy : 0);

            building.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 = building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2 - (building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn != null ? building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute.PrimaryEnergyOrCO2 : 0);

            building.EnergyResults.CO2.ElectricalEnergyUsedProduced = new EnergyResultAbsoluteOrRelatedToAreaConversion()
            {
                Absolute = new EnergyResultConversionSharesAndListOfEnergyCarriers()
            };

            // The CO2 tree uses the same demand-minus-In rule as the primary tree, with its own
            // DeliveredEnergy and converted totals.
            building.EnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy = building.EnergyResults.CO2.ElectricalEnergyDemand.Absolute.DeliveredEnergy - (building.EnergyResults.CO2.ElectricalEnergyIn != null ? building.EnergyResults.CO2.ElectricalEnergyIn.Absolute.DeliveredEnergy : 0);


            building.EnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 = building.EnergyResults.CO2.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2 - (building.EnergyResults.CO2.ElectricalEnergyIn != null ? building.EnergyResults.CO2.ElectricalEnergyIn.Absolute.PrimaryEnergyOrCO2 : 0);

            // The building totals below each get a fresh EnergyResult with an empty name. The
            // "without environmental" totals are filled from the final energy Q_f_in, and the
            // "including environmental" totals from Q_f.
            building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux = new EnergyResult()
            {
                Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers()
            };

            PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValuesForInOutsite("", building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in);
            building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux = new EnergyResult()
            {
                Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers()
            };

            PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValuesForInOutsite("", building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in);

            // This total is also filled from Q_f_in, the same source as the "without
            // environmental, without aux" total above.
            building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux = new EnergyResult()
            {
                Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers()
            };

            PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValuesForInOutsite("", building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in);

            building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux = new CyvaNo.EnergyResult()
            {
                Absolute = new CyvaNo.EnergyResultsWithSharesAndListOfEnergyCarriers()
            };

            PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValuesForInOutsite("", building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.Absolute, calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f);

            // This total takes the full Q_f value, the same one as the other "including
            // environmental" totals.
            building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux = new EnergyResult()
            {
                Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers()
            };

            PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValuesForInOutsite("", building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.Absolute, calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f);

            // Only this total starts with an empty MonthlyValues list, so the helper has a list it
            // can add monthly entries to.
            building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux = new CyvaNo.EnergyResult()
            {
                Absolute = new CyvaNo.EnergyResultsWithSharesAndListOfEnergyCarriers()
                {
                    MonthlyValues = new List<EnergyResultsWithSharesAndListOfEnergyCarriers>()
                }
            };

            PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValuesForInOutsite("", building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.Absolute, calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f);

            // Primary-energy totals are filled from the non-renewable primary energy Q_p_in, not
            // from any sum of the per-source conversions above.
            building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux = new EnergyResult()
            {
                Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers()
            };

            PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValuesForInOutsite("", building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, calculatedBuilding.PrimaryEnergyNonRenewable.Q_p_in);

            building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux = new EnergyResult()
            {
                Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers()
            };

            PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValuesForInOutsite("", building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, calculatedBuilding.PrimaryEnergyNonRenewable.Q_p_in);

            building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux = new EnergyResult()
            {
                Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers()
            };

            PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValuesForInOutsite("", building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, calculatedBuilding.PrimaryEnergyNonRenewable.Q_p_in);

            // EnvelopeElements is replaced on each call. Without simplified construction elements,
            // it stays in its freshly constructed state.
            building.EnvelopeElements = new LisOfElementsAndTotals();

            var TotalWindowArea = 0.0f;

            EnvelopeElement envelopeElementConstructionElemennt = null;
            EnvelopeElement envelopeElementWindowElemennt = null;

            ElementCollection ElementCollection = null;

            P2ResultsParameterConstructionElement resConstructionElement = null;
            P2ResultsParameterFenestrationSystem resFenestrationSystem = null;

            // The envelope is built only from the simplified geometry. The first pass adds
            // construction elements and their windows to type collections. The second pass adds
            // ground-contact entries.
            if (calculatedBuilding.SimplifiedGeometryAssigningFromBuilding?.ConstructionElements!=null)
            {
                if (calculatedBuilding.SimplifiedGeometryAssigningFromBuilding?.ConstructionElements.Count > 0)
                {
                    foreach (P0ConstructionElement p0ce in calculatedBuilding.SimplifiedGeometryAssigningFromBuilding.ConstructionElements.Values)
                    {
                        // The element's name, area, ID, orientation and inclination come straight
                        // from the P0 element. Helpers turn the enum values into text and choose
                        // the prefix.
                        envelopeElementConstructionElemennt = new EnvelopeElement();
                        envelopeElementConstructionElemennt.ReferenceID = p0ce.strObjectID;
                        envelopeElementConstructionElemennt.Prefix = PelviTix.Lorrevio.GetPrefixByIfcType(p0ce, null);
                        envelopeElementConstructionElemennt.Name = p0ce.strName;
                        envelopeElementConstructionElemennt.Area = p0ce.fA;
                        envelopeElementConstructionElemennt.Orientiation = PelviTix.Lorrevio.GetOrientationText(p0ce.enOrientation);
                        envelopeElementConstructionElemennt.Inclination = PelviTix.Lorrevio.GetInclineText(p0ce.enIncline);

                        // If any element computes its heating case with Fx factors, the building
                        // flag is set to true. Nothing here sets it back to false.
                        if (p0ce.Fx.bCalculateCaseHeatingWithFx)
                        {
                            building.Characteristics.IsHeatFlowToSoilWithTemperatureCorrectionFactors = true;
                        }

                        // The calculated U-value and temperature correction factor are looked up
                        // by object ID. An element without results gets 0 for both.
                        resConstructionElement = PelviTix.Lorrevio.GetP2HeatingCoolingFromConstructionElementsWithStringReference(calculatedBuilding, p0ce.strObjectID);

                        if (resConstructionElement != null)
                        {
                            envelopeElementConstructionElemennt.UValue = resConstructionElement.fU;
                            envelopeElementConstructionElemennt.TemperatureCorrectionFactor = resConstructionElement.fFx;
                        }
                        else
                        {
                            envelopeElementConstructionElemennt.UValue = 0;
                            envelopeElementConstructionElemennt.TemperatureCorrectionFactor = 0;
                        }

                        // Only elements with positive area are added to a collection. Windows of a
                        // zero-area element are still processed below.
                        if (p0ce.fA > 0)
                        {
                            ElementCollection = PelviTix.Lorrevio.GetEnvelopeElementFromTypeOfConstructionElement(building, calculatedBuilding, false, p0ce);
                            if (ElementCollection != null)
                            {
                                // The index counts the entries in the collection that have a
                                // ReferenceID, plus one. Example: three entries, one of them
                                // without a ReferenceID, give index 3.
                                envelopeElementConstructionElemennt.Index = ElementCollection.ListOfElements.Where(ecd => ecd.ReferenceID != null).Count() + 1;
                                ElementCollection.ListOfElements.Add(envelopeElementConstructionElemennt);
                            }
                            else
                            {
                                // Without a matching collection, the index is one more than the
                                // sum of NumberOfElements over building.Zones, and the element is
                                // added to no list. Example: zones with 4 and 6 elements give
                                // index 11.
                                envelopeElementConstructionElemennt.Index = building.Zones.Select(z => z.NumberOfElements).Sum() + 1;
                            }
                        }

                        // Each window inherits orientation, inclination and temperature correction
                        // factor from its parent construction element.
                        foreach (P0FenestrationSystem p0fw in p0ce.FenestrationSystems)
                        {
                            envelopeElementWindowElemennt = new EnvelopeElement();
                            envelopeElementWindowElemennt.ReferenceID = p0fw.strObjectID;
                            envelopeElementWindowElemennt.Prefix = PelviTix.Lorrevio.GetPrefixByIfcType(p0fw, p0ce);
                            envelopeElementWindowElemennt.Name = p0fw.strName;
                            envelopeElementWindowElemennt.Area = p0fw.fA;


                            // Window areas are summed across all construction elements, including
                            // those with zero area.
                            TotalWindowArea = TotalWindowArea + p0fw.fA;

                            envelopeElementWindowElemennt.Orientiation = envelopeElementConstructionElemennt.Orientiation;
                            envelopeElementWindowElemennt.Inclination = envelopeElementConstructionElemennt.Inclination;

                            resFenestrationSystem = PelviTix.Lorrevio.GetP2HeatingCoolingFromFenestrationSystemsWithStringReference(calculatedBuilding, p0fw.strObjectID);

                            if (resFenestrationSystem != null)
                            {
                                envelopeElementWindowElemennt.UValue = resFenestrationSystem.fU;
                                // The window's g-value, tau_D65 and winter total g are taken from
                                // its calculated fenestration results.
                                envelopeElementWindowElemennt.TotalSolarTransmission = resFenestrationSystem.fg;
                                envelopeElementWindowElemennt.taud65 = resFenestrationSystem.ftau_D_65_SNA;
                                envelopeElementWindowElemennt.TotalSolarTransmissionWinter = resFenestrationSystem.g_eff_winter_heating.fg_tot;

                                // A separate summer total g is used only when the window has
                                // different shading systems for winter and summer. Otherwise
                                // summer equals winter.
                                if (p0fw.bDifferentShadingSystemsForWinterAndSummer)
                                {
                                    envelopeElementWindowElemennt.TotalSolarTransmissionSummer = resFenestrationSystem.g_eff_summer_heating.fg_tot;
                                }
                                else
                                {
                                    envelopeElementWindowElemennt.TotalSolarTransmissionSummer = envelopeElementWindowElemennt.TotalSolarTransmissionWinter;
                                }
                            }
                            else
                            {
                                // A window without calculated results reports 0 for its U-value
                                // and for every solar transmission value.
                                envelopeElementWindowElemennt.UValue = 0;
                                envelopeElementWindowElemennt.TotalSolarTransmission = 0;
                                envelopeElementWindowElemennt.taud65 = 0;
                                envelopeElementWindowElemennt.TotalSolarTransmissionWinter = 0;
                                envelopeElementWindowElemennt.TotalSolarTransmissionSummer = 0;
                            }

                            envelopeElementWindowElemennt.TemperatureCorrectionFactor = envelopeElementConstructionElemennt.TemperatureCorrectionFactor;

                            // Each window can set one of the two building flags for shading
                            // correction factors. A building whose windows mix simplified and
                            // detailed modes ends with both flags true. Other modes change neither
                            // flag.
                            switch ((CalculationModeShadingByBuildings)p0fw.enumCalculationShadingByBuildings)
                            {
                                case CalculationModeShadingByBuildings.Simplified:
                                    building.Characteristics.AreShadingCorrectionFactorsForLightingFromStandardValues = true;
                                    break;

                                case CalculationModeShadingByBuildings.DetailedCaluclation:
                                    building.Characteristics.AreShadingCorrectionFactorsForLightingFreeEntry = true;
                                    break;
                            }

                            // Window placement follows the same index rules as construction
                            // elements. Every window is placed, whatever the area of its parent
                            // element.
                            ElementCollection = PelviTix.Lorrevio.GetFenestrationElementFromFenestrationType(building, calculatedBuilding, false, p0ce, p0fw);
                            if (ElementCollection != null)
                            {
                                envelopeElementWindowElemennt.Index = ElementCollection.ListOfElements.Where(ecd => ecd.ReferenceID != null).Count() + 1;
                                ElementCollection.ListOfElements.Add(envelopeElementWindowElemennt);
                            }
                            else
                            {
                                envelopeElementWindowElemennt.Index = building.Zones.Select(z => z.NumberOfElements).Sum() + 1;
                            }
                        }
                    }

                    // The second pass runs after all windows are placed, so ground entries are
                    // added to the ground lists after the type collections are filled. An element
                    // can therefore appear both in its type collection and in a ground list.
                    foreach (P0ConstructionElement p0ce in calculatedBuilding.SimplifiedGeometryAssigningFromBuilding.ConstructionElements.Values)
                    {
                        if (p0ce.DIN13370Ground != null)
                        {
                            // Only elements with a defined DIN 13370 ground type produce a ground
                            // entry.
                            if (p0ce.DIN13370Ground.enConstructionElementToGroundType != ConstructionElementToGroundType.NotDefined)
                            {
                                envelopeElementConstructionElemennt = new EnvelopeElement();
                                envelopeElementConstructionElemennt.ReferenceID = p0ce.strObjectID;
                                // Ground entries always use prefix C. The temperature correction
                                // factor is read directly from p0ce.ResultsParameter rather than
                                // through the ID lookup used above, so that object must be set
                                // here.
                                envelopeElementConstructionElemennt.Prefix = enumCodePrefix.C;
                                envelopeElementConstructionElemennt.Name = p0ce.strName;
                                envelopeElementConstructionElemennt.TemperatureCorrectionFactor = p0ce.ResultsParameter.fFx;
                                // The exposed perimeter P comes from the DIN 13370 data, and the
                                // slab measurement B from the element's Fx data.
                                envelopeElementConstructionElemennt.ExposedPerimeter = p0ce.DIN13370Ground.fP;
                                envelopeElementConstructionElemennt.AreaToGround = p0ce.fA;
                                envelopeElementConstructionElemennt.SlabMeasurement = p0ce.Fx.fB;

                                // Floors on ground go to SlabToGround, and basement walls and
                                // floors go to SlabToHeatedBasement. Any other defined type is
                                // built but added to neither list.
                                switch (p0ce.DIN13370Ground.enConstructionElementToGroundType)
                                {
                                    case ConstructionElementToGroundType.FloorToGround:
                                        {
                                            building.EnvelopeElements.SlabToGround.ListOfElements.Add(envelopeElementConstructionElemennt);
                                            break;
                                        }

                                    case ConstructionElementToGroundType.BasementWallToGround:
                                    case ConstructionElementToGroundType.BasementFloorToGround:
                                        {
                                            building.EnvelopeElements.SlabToHeatedBasement.ListOfElements.Add(envelopeElementConstructionElemennt);
                                            break;
                                        }
                                }
                            }
                        }
                    }
                }
            }
        }
    };
}
