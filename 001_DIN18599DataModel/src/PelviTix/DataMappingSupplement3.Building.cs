/*
 * Copies one calculated building's results into two report structures: project data goes into
 * reportProject, and geometry, characteristics, energy results and envelope elements go into the
 * building object passed to MapBuilding. The method only reads from calculatedBuilding, and it
 * returns at once, writing nothing, when there is no building results parameter. Energy results
 * are built in one pass over the final energy values per carrier. Each carrier is routed into a
 * delivered, primary-energy and CO2 block chosen by its source type and category, and the
 * electrical used/produced balance is derived only after that loop. Envelope elements come from
 * the simplified geometry assignment: opaque elements and their windows are filed into collections
 * that Lorrevio helpers return, and ground-contact elements are added in a second pass.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Xml.Serialization;
using CyvaNo;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P2HeatingCooling;

using P1Enums = DIN18599DataModel.DIN18599Enumerations.P1Enums;
using P2Enums = DIN18599DataModel.DIN18599Enumerations.P2Enums;

namespace PelviTix
{
    public partial class DataMappingSupplement3 : IDataMappingSupplement3
    {
        /// <summary>
        /// Reads the class fields calculatedBuilding and reportProject and writes into building. It
        /// dereferences calculatedBuilding.InputEnEV, BuildingGeometry, BuildingAreaAndVolume,
        /// FinalEnergyHs and Zones, as well as reportProject.Building, without checks, so these
        /// must be non-null.
        /// </summary>
        private void MapBuilding(CyvaNo.Building building)
        {
            // Without a building results parameter the method returns before touching
            // reportProject or building, so both keep whatever state they already had.
            if (calculatedBuilding.ResultsParameterBuilding == null) return;

            // The calculated building's name is used for the project name, the full name and the
            // variant name alike.
            reportProject.Name = calculatedBuilding.strName;
            reportProject.FullName = calculatedBuilding.strName;
            reportProject.Variant = new ProjectVariant();
            // The chained assignment writes the same name to Variant.Name and, a second time, to
            // FullName.
            reportProject.Variant.Name = reportProject.FullName = calculatedBuilding.strName;

            // TypeOfProject is replaced rather than updated, so flags from an earlier call do not
            // carry over.
            reportProject.TypeOfProject = new TypeOfProject();
            // Plain, case-sensitive substring tests on the calculation basis text choose the
            // branch. Text containing EnEV or GEG counts as an energy certificate calculation; any
            // other text counts as energy advice.
            if ((calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("EnEV")) ||
                (calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("GEG")))
            {
                reportProject.TypeOfProject.EPC = true;
                if (calculatedBuilding.IsReferenceBuilding)
                {
                    reportProject.Variant.IsReferenceBuilding = true;
                }

                // If the text contains both markers, the GEG test runs second and its edition
                // wins. For example, a basis containing both EnEV and GEG ends with the 2018-09
                // edition.
                if (calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("EnEV"))
                {
                    reportProject.CalculatedBasedOn18599Edition = "DIN V 18599:2011-12";
                }

                if (calculatedBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo.Contains("GEG"))
                {
                    reportProject.CalculatedBasedOn18599Edition = "DIN V 18599:2018-09";
                }
            }
            else
            {
                // In the advice branch the variant is never a reference building and is always
                // flagged as a building assessment, regardless of
                // calculatedBuilding.IsReferenceBuilding.
                reportProject.TypeOfProject.EnergyAdvice = true;
                reportProject.Variant.IsReferenceBuilding = false;
                reportProject.Variant.IsBuildingAssessment = true;

                // The three year tests run in the order 2011, 2018, 2007, and each match
                // overwrites the previous one. Text containing both 2011 and 2007 therefore ends
                // with the 2007-02 edition, and text with none of the years leaves the edition
                // unchanged.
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

            // A reference building is also marked as a building assessment. In the certificate
            // branch, a non-reference building leaves IsBuildingAssessment as it was.
            if (reportProject.Variant.IsReferenceBuilding)
            {
                reportProject.Variant.IsBuildingAssessment = reportProject.Variant.IsReferenceBuilding;
            }

            // New and existing are always set as a pair, so exactly one of the two flags is true.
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

            // The reported version is that of the assembly running this code, read at run time
            // through reflection.
            reportProject.Software = new ProjectSoftware
            {
                Name = "evdania - Rechenkern zur DIN 18599",
                SoftwareManufacturer = "Bravavex-Institut für Bauphyik (SOLRETEC)",
                SoftwareVersion = Assembly.GetExecutingAssembly().GetName().Version.ToString()
            };

            reportProject.BuildingContext = new BuildingContext();
            // Without a climatic zone, the climate name becomes an empty string and the reference
            // flag is false.
            if (calculatedBuilding.ResultsParameterBuilding.ClimaticZone != null)
            {
                reportProject.BuildingContext.NameOfClimate = calculatedBuilding.ResultsParameterBuilding.ClimaticZone.strName;
                // The reference-climate flag comes from a case-sensitive test for the text
                // Referenz in the zone name.
                reportProject.BuildingContext.IsReferenceClimate = calculatedBuilding.ResultsParameterBuilding.ClimaticZone.strName.Contains("Referenz");
            }
            else
            {
                reportProject.BuildingContext.NameOfClimate = "";
                reportProject.BuildingContext.IsReferenceClimate = false;
            }


            // The full floor count is copied from BuildingGeometry.sn_G unchanged.
            reportProject.Building.NumberOfFullFloors = calculatedBuilding.BuildingGeometry.sn_G;


            // Utilization gets empty use-type and model-type objects here; nothing later in this
            // method fills them.
            reportProject.Building.Utilization = new Utilization
            {
                TypeOfBuildingUse = new TypeOfBuildingUse(),
                ModelType = new ModelType()
            };

            float? dblLiving = 0f;

            // building.Geometry is replaced, so every area below comes from this calculation only.
            building.Geometry = new BuildingGeometry
            {
                NetFloorAreaTotal = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_total.fA_NGF,
                NetFloorAreaOnlyThermallyConditioned = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF
            };

            // The non-conditioned area is the difference between the two net floor areas. For
            // example, 250 m² total and 200 m² conditioned give 50 m².
            dblLiving = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_total.fA_NGF - calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            float refTO_Residential = 0;

            // Any difference below 0.01, including negative ones, is written as 0. A rounding
            // residue such as 0.005 or -0.005 therefore becomes 0 instead of a tiny or negative
            // area.
            building.Geometry.NetFloorAreaOnlyNotThermallyConditioned = (dblLiving < 0.01f) ? 0f : (float)dblLiving;

            building.Geometry.TotalAreas = new ConditionedAreaQuantities { NetArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_total.fA_NGF };

            // The conditioned-area block exists only when that area exceeds 0.01, and it is the
            // only area block flagged as the reference area.
            if (calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF > 0.01f)
            {
                building.Geometry.ThermalConditionedAreas = new ConditionedAreaQuantities { NetArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF, IsReferenceArea = true };
            }

            // NotConditionedAreas is created even when its area is 0, unlike the conditioned block
            // above.
            building.Geometry.NotConditionedAreas = new ConditionedAreaQuantities { NetArea = building.Geometry.NetFloorAreaOnlyNotThermallyConditioned };

            // CalculatedArea is set only when GEG 2020 residential results exist and their fA_N is
            // above 0.1; otherwise it stays unset.
            if (calculatedBuilding.ResultsGEG20 != null && calculatedBuilding.ResultsGEG20.Residential != null && calculatedBuilding.ResultsGEG20.Residential.fA_N > .1f)
                building.Geometry.CalculatedArea = new ConditionedAreaQuantities { NetArea = calculatedBuilding.ResultsGEG20.Residential.fA_N };

            refTO_Residential = 0;
            if (calculatedBuilding.Zones.Values.Cast<P0Zone>().Select(x => x).Where(calculatedBuilding.IsLivingArea).Any())
            {
                // LivingArea is created only when at least one zone passes IsLivingArea. Its net
                // area is taken from refTO_Residential, which is 0 at this point.
                building.Geometry.LivingArea = new ConditionedAreaQuantities { NetArea = refTO_Residential };
                // Each living zone counts as one unit. For example, three zones of which two are
                // living give NumberOfLivingUnits = 2.
                building.Geometry.NumberOfLivingUnits = 0;
                // Select is lazy, so ToList is what makes the lambda run once for each zone. The
                // returned zeros are discarded; only the counter increment matters.
                calculatedBuilding.Zones.Values.Cast<P0Zone>().Select(c =>
                {
                    if (calculatedBuilding.IsLivingArea(c))
                    {
                        building.Geometry.NumberOfLivingUnits += 1;
                    }

                    return 0;
                }).ToList();
            }

            var blnFndExSimpGeoAssigned = false;
            {
                // An object initializer assigns its members in written order, so
                // IsDetailedEntryOfConstructionElements reads the value just stored in
                // blnFndExSimpGeoAssigned. The two entry flags are always opposites, and so are
                // the two length/width flags.
                building.Characteristics =
                    new BuildingCharacteristics
                    {
                        IsSimplifiedEntryOfConstructionElements =
                            blnFndExSimpGeoAssigned = calculatedBuilding.SimplifiedGeometryAssigningFromBuilding != null &&
                                                      calculatedBuilding.SimplifiedGeometryAssigningFromBuilding.ConstructionElements.Count > 0,
                        IsDetailedEntryOfConstructionElements = !blnFndExSimpGeoAssigned,
                        IsCharacteristicLengthAndWidthApproximation = calculatedBuilding.BuildingGeometry.bGetLandBFromSimplificationP1,
                        IsCharacteristicLengthAndWidthStandard = !calculatedBuilding.BuildingGeometry.bGetLandBFromSimplificationP1
                    };
            }

            // EnergyNeed is filled from NetEnergy through WriteEnergyResultValues. The delivered,
            // primary and CO2 containers start empty and receive sub-blocks only as the carrier
            // loop below needs them.
            building.EnergyResults = new EnergyResults { EnergyNeed = new EnergyResult { Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers() } };


            WriteEnergyResultValues(building.EnergyResults.EnergyNeed.Absolute, calculatedBuilding.NetEnergy);
            building.EnergyResults.DeliveredEnergy = new DeliveredEnergy();
            building.EnergyResults.PrimaryEnergy = new EnergyResultPrimaryEnergyCO2();
            building.EnergyResults.CO2 = new EnergyResultPrimaryEnergyCO2();


            // These handles point at the result blocks the current carrier writes into; they are
            // reset for each carrier before its blocks are chosen.
            EnergyResultsWithSharesAndListOfEnergyCarriers DeliEnergySum = null;
            EnergyResultConversionSharesAndListOfEnergyCarriers PrimarySum = null;
            EnergyResultConversionSharesAndListOfEnergyCarriers CO2Sum = null;
            DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource energySource = null;

            float dblConversionP = 0, dblConversionCO2 = 0;

            // Each entry of FinalEnergyByEnergySource is one energy carrier, and its values are
            // added into the blocks chosen by its source type and category.
            foreach (P1FinalEnergyValues finalEnergyValue in calculatedBuilding.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                DeliEnergySum = null;
                PrimarySum = null;
                CO2Sum = null;

                dblConversionP = 1f;
                dblConversionCO2 = 1f;

                // The energy source is looked up by ID. A carrier whose source is not found is
                // skipped and adds nothing to any sum.
                energySource = calculatedBuilding.GetEnergySource(finalEnergyValue.strEnergySourceID);


                if (energySource != null)

                {
                    bool Demand = false, Used = false, Produced = false;

                    // Both factors are read from the energy source and passed, together with the
                    // final energy value, to the primary/CO2 helpers below.
                    dblConversionP = energySource.GetConversionFactorFromFinalEnergyToPrimaryOnlyRenewable();
                    dblConversionCO2 = energySource.GetConversionFactorFromFinalEnergyToCO2();

                    // Only purchased (In) and Produced carriers are handled; a carrier of any
                    // other type adds nothing to the delivered, primary or CO2 results.
                    switch (finalEnergyValue.enTypeOfEnergySource)
                    {
                        // A purchased carrier fills its own result slots. A block is created only
                        // when it is missing, so two purchased electrical carriers add up in the
                        // same block, each with its own entry in ByEnergyCarrier.
                        case P1Enums.TypeOfEnergySource.In:
                            Demand = true;
                            // Purchased carriers are split by category: electrical ones go to the
                            // demand and purchased-electricity blocks, all others to
                            // OtherEnergySources.
                            if (energySource.enCategory == P1Enums.CategoryEnergySource.Electrical)
                            {
                                building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand = building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand ?? new EnergyResult();
                                building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand = building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();
                                building.EnergyResults.CO2.ElectricalEnergyDemand = building.EnergyResults.CO2.ElectricalEnergyDemand ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();

                                // The chained assignments fill the output model and keep a local
                                // handle in one step. The helper calls below then write into the
                                // same objects that end up in building.
                                DeliEnergySum = building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute = building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute ?? new EnergyResultsWithSharesAndListOfEnergyCarriers();
                                PrimarySum = building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute = building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();
                                CO2Sum = building.EnergyResults.CO2.ElectricalEnergyDemand.Absolute = building.EnergyResults.CO2.ElectricalEnergyDemand.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();

                                if (DeliEnergySum != null)
                                {
                                    // The ByEnergyCarrier list is created inside the argument, and
                                    // the assignment runs before the call, so the helper appends
                                    // to the list already stored on the block.
                                    Lorrevio.AddSummaryOfOneEnergyCarrierInFinalAfterDistribution(DeliEnergySum.ByEnergyCarrier = DeliEnergySum.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), DeliEnergySum, finalEnergyValue, 1);

                                    // Primary energy and CO2 are added in one call that receives
                                    // both conversion factors and both target blocks.
                                    Lorrevio.AddSummaryOfOneEnergyCarrierFinalToFinalConversion(PrimarySum.ByEnergyCarrier = PrimarySum.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), PrimarySum, CO2Sum.ByEnergyCarrier = CO2Sum.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), CO2Sum, finalEnergyValue, dblConversionP, dblConversionCO2);
                                }

                                // The same electrical carrier is written a second time, into the
                                // ElectricalEnergyIn blocks, using the In variants of the helpers
                                // instead of the after-distribution and final-to-final ones. This
                                // pair is what the balance after the loop subtracts from the
                                // demand.
                                building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn = building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn ?? new EnergyResult();
                                building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn = building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();
                                building.EnergyResults.CO2.ElectricalEnergyIn = building.EnergyResults.CO2.ElectricalEnergyIn ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();

                                DeliEnergySum = building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn.Absolute = building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn.Absolute ?? new EnergyResultsWithSharesAndListOfEnergyCarriers();
                                PrimarySum = building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute = building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();
                                CO2Sum = building.EnergyResults.CO2.ElectricalEnergyIn.Absolute = building.EnergyResults.CO2.ElectricalEnergyIn.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();


                                if (DeliEnergySum != null)
                                {
                                    Lorrevio.AddSummaryOfOneEnergyCarrierInFinal(DeliEnergySum.ByEnergyCarrier = DeliEnergySum.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), DeliEnergySum, finalEnergyValue, 1);


                                    PrimarySum.ByEnergyCarrier = PrimarySum.ByEnergyCarrier ?? new List<EnergyResultsConversion>();
                                    Lorrevio.AddSummaryOfOneEnergyCarrierInFinalToFinalConversion(
                                        PrimarySum.ByEnergyCarrier,
                                        PrimarySum,
                                        CO2Sum.ByEnergyCarrier = CO2Sum.ByEnergyCarrier ?? new List<EnergyResultsConversion>(),
                                        CO2Sum,
                                        finalEnergyValue,
                                        dblConversionP,
                                        dblConversionCO2);
                                }
                            }
                            else
                            {
                                // Non-electrical purchased carriers are gathered in
                                // OtherEnergySources, using the same helpers as the
                                // purchased-electricity blocks.
                                building.EnergyResults.DeliveredEnergy.OtherEnergySources = building.EnergyResults.DeliveredEnergy.OtherEnergySources ?? new EnergyResult();
                                building.EnergyResults.PrimaryEnergy.OtherEnergySources = building.EnergyResults.PrimaryEnergy.OtherEnergySources ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();
                                building.EnergyResults.CO2.OtherEnergySources = building.EnergyResults.CO2.OtherEnergySources ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();

                                DeliEnergySum = building.EnergyResults.DeliveredEnergy.OtherEnergySources.Absolute = building.EnergyResults.DeliveredEnergy.OtherEnergySources.Absolute ?? new EnergyResultsWithSharesAndListOfEnergyCarriers();
                                PrimarySum = building.EnergyResults.PrimaryEnergy.OtherEnergySources.Absolute = building.EnergyResults.PrimaryEnergy.OtherEnergySources.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();
                                CO2Sum = building.EnergyResults.CO2.OtherEnergySources.Absolute = building.EnergyResults.CO2.OtherEnergySources.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();

                                if (DeliEnergySum != null)
                                {
                                    Lorrevio.AddSummaryOfOneEnergyCarrierInFinal(DeliEnergySum.ByEnergyCarrier = DeliEnergySum.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), DeliEnergySum, finalEnergyValue, 1);



                                    PrimarySum.ByEnergyCarrier = PrimarySum.ByEnergyCarrier ?? new List<EnergyResultsConversion>();
                                    Lorrevio.AddSummaryOfOneEnergyCarrierInFinalToFinalConversion(
                                        PrimarySum.ByEnergyCarrier,
                                        PrimarySum,
                                        CO2Sum.ByEnergyCarrier = CO2Sum.ByEnergyCarrier ?? new List<EnergyResultsConversion>(),
                                        CO2Sum,
                                        finalEnergyValue,
                                        dblConversionP, dblConversionCO2);
                                }
                            }

                            break;

                        case P1Enums.TypeOfEnergySource.Produced:
                            Produced = true;

                            // Produced carriers are split by a case-sensitive test for Electrical
                            // in the source object ID, not by enCategory as purchased carriers
                            // are.
                            if (energySource.strObjectID.Contains("Electrical"))
                            {
                                building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyProduced = building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyProduced ?? new EnergyResult();
                                building.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced = building.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();
                                building.EnergyResults.CO2.ElectricalEnergyProduced = building.EnergyResults.CO2.ElectricalEnergyProduced ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();

                                DeliEnergySum = building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyProduced.Absolute = building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyProduced.Absolute ?? new EnergyResultsWithSharesAndListOfEnergyCarriers();
                                PrimarySum = building.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced.Absolute = building.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();
                                CO2Sum = building.EnergyResults.CO2.ElectricalEnergyProduced.Absolute = building.EnergyResults.CO2.ElectricalEnergyProduced.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();

                                if (DeliEnergySum != null)
                                {
                                    // Produced carriers use the production helpers, both for
                                    // delivered energy and for primary energy with CO2.
                                    Lorrevio.AddSummaryOfOneEnergyCarrierInFinalProductionToFinal(DeliEnergySum.ByEnergyCarrier = DeliEnergySum.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), DeliEnergySum, finalEnergyValue, 1);


                                    PrimarySum.ByEnergyCarrier = PrimarySum.ByEnergyCarrier ?? new List<EnergyResultsConversion>();
                                    Lorrevio.AddSummaryOfOneEnergyCarrierInFinalProductionToFinalToFinalConversion(
                                        PrimarySum.ByEnergyCarrier,
                                        PrimarySum,
                                        CO2Sum.ByEnergyCarrier = CO2Sum.ByEnergyCarrier ?? new List<EnergyResultsConversion>(),
                                        CO2Sum,
                                        finalEnergyValue,
                                        dblConversionP,
                                        dblConversionCO2);
                                }
                            }
                            else
                            {
                                // Every produced carrier whose object ID lacks Electrical ends up
                                // in ProducedAndUsedThermalEnergies.
                                building.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies = building.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies ?? new EnergyResult();
                                building.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies = building.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();
                                building.EnergyResults.CO2.ProducedAndUsedThermalEnergies = building.EnergyResults.CO2.ProducedAndUsedThermalEnergies ?? new EnergyResultAbsoluteOrRelatedToAreaConversion();


                                DeliEnergySum = building.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies.Absolute = building.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies.Absolute ?? new EnergyResultsWithSharesAndListOfEnergyCarriers();
                                PrimarySum = building.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies.Absolute = building.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();
                                CO2Sum = building.EnergyResults.CO2.ProducedAndUsedThermalEnergies.Absolute = building.EnergyResults.CO2.ProducedAndUsedThermalEnergies.Absolute ?? new EnergyResultConversionSharesAndListOfEnergyCarriers();


                                if (DeliEnergySum != null)
                                {
                                    Lorrevio.AddSummaryOfOneEnergyCarrierInFinalProductionToFinal(DeliEnergySum.ByEnergyCarrier = DeliEnergySum.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), DeliEnergySum, finalEnergyValue, 1);


                                    PrimarySum.ByEnergyCarrier = PrimarySum.ByEnergyCarrier ?? new List<EnergyResultsConversion>();
                                    Lorrevio.AddSummaryOfOneEnergyCarrierInFinalProductionToFinalToFinalConversion(
                                        PrimarySum.ByEnergyCarrier,
                                        PrimarySum,
                                        CO2Sum.ByEnergyCarrier = CO2Sum.ByEnergyCarrier ?? new List<EnergyResultsConversion>(),
                                        CO2Sum,
                                        finalEnergyValue,
                                        dblConversionP,
                                        dblConversionCO2);
                                }
                            }

                            break;
                    }
                }
            }

            // The delivered used/produced electricity total is demand minus purchase, with a
            // missing purchase block counted as 0; for example, a demand total of 12000 and a
            // purchase total of 9000 give 3000. This line dereferences ElectricalEnergyDemand,
            // which the loop creates only for a purchased electrical carrier. It also expects
            // ElectricalEnergyEnergyUsedProduced to be present already.
            building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyUsedProduced.Absolute.Total = building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute.Total - (building.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn?.Absolute.Total ?? 0);

            // The primary and CO2 used/produced blocks are built fresh on each call. The same
            // demand-minus-purchase rule is applied to both DeliveredEnergy and
            // PrimaryEnergyOrCO2, and these blocks carry no per-carrier list.
            building.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced = new EnergyResultAbsoluteOrRelatedToAreaConversion
            {
                Absolute = new EnergyResultConversionSharesAndListOfEnergyCarriers
                {
                    DeliveredEnergy = building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.DeliveredEnergy - (building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn?.Absolute.DeliveredEnergy ?? 0),
                    PrimaryEnergyOrCO2 = building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2 - (building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn?.Absolute.PrimaryEnergyOrCO2 ?? 0)
                }
            };

            building.EnergyResults.CO2.ElectricalEnergyUsedProduced = new EnergyResultAbsoluteOrRelatedToAreaConversion
            {
                Absolute = new EnergyResultConversionSharesAndListOfEnergyCarriers
                {
                    DeliveredEnergy = building.EnergyResults.CO2.ElectricalEnergyDemand.Absolute.DeliveredEnergy - (building.EnergyResults.CO2.ElectricalEnergyIn?.Absolute.DeliveredEnergy ?? 0),
                    PrimaryEnergyOrCO2 = building.EnergyResults.CO2.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2 - (building.EnergyResults.CO2.ElectricalEnergyIn?.Absolute.PrimaryEnergyOrCO2 ?? 0)
                }
            };


            // The six delivered aggregates differ in the Lorrevio helper used (on-site, in-situ,
            // or both) and in their source. The variants without environmental energy read
            // TotalFinalEnergy.Q_f_in, and those including it read Q_f. Each one is passed an
            // empty name.
            building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux = new EnergyResult { Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers() };
            Lorrevio.UpdateEnergyConversionWithNameAndValuesForOnsite("", building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in);
            building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux = new EnergyResult { Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers() };
            Lorrevio.UpdateEnergyConversionWithNameAndValuesForInSitu("", building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute, calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in);
            building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux = new EnergyResult { Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers() };
            Lorrevio.UpdateEnergyResultWithNameAndValuesForInOutsite("", building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in);
            building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux = new EnergyResult { Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers() };
            Lorrevio.UpdateEnergyResultWithNameAndValuesForOnsite("", building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.Absolute, calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f);
            building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux = new EnergyResult { Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers() };
            Lorrevio.UpdateEnergyResultWithNameAndValuesForInSitu("", building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.Absolute, calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f);
            // Only this aggregate is created with a MonthlyValues list before its helper runs.
            building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux = new EnergyResult { Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers { MonthlyValues = new List<EnergyResultsWithSharesAndListOfEnergyCarriers>() } };
            Lorrevio.UpdateEnergyResultWithNameAndValuesForInOutsite("", building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.Absolute, calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f);

            // Primary energy gets only the three variants without environmental energy, all
            // computed from PrimaryEnergyNonRenewable.Q_p_in.
            building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux = new EnergyResult { Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers() };
            Lorrevio.UpdateEnergyConversionWithNameAndValuesForOnsite("", building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, calculatedBuilding.PrimaryEnergyNonRenewable.Q_p_in);
            building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux = new EnergyResult { Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers() };
            Lorrevio.UpdateEnergyConversionWithNameAndValuesForInSitu("", building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute, calculatedBuilding.PrimaryEnergyNonRenewable.Q_p_in);
            building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux = new EnergyResult { Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers() };
            Lorrevio.UpdateEnergyResultWithNameAndValuesForInOutsite("", building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, calculatedBuilding.PrimaryEnergyNonRenewable.Q_p_in);

            // The building-level envelope collections start empty on each call; the ground pass
            // below adds to SlabToGround and SlabToHeatedBasement in this object.
            building.EnvelopeElements = new LisOfElementsAndTotals();

            var totalAreaOfTransparentConstructionElements = 0f;

            EnvelopeElement envelopeElement = null;
            EnvelopeElement sub = null;
            ElementCollection collectionOfElements = null;
            P2ResultsParameterConstructionElement resultsParameterConstructionElement = null;
            P2ResultsParameterFenestrationSystem resultsParameterFenestrationSystem = null;

            // Envelope elements are read only from the simplified geometry assignment. When it is
            // absent or has no construction elements, the building gets no envelope elements here.
            if (calculatedBuilding.SimplifiedGeometryAssigningFromBuilding?.ConstructionElements != null)
                if (calculatedBuilding.SimplifiedGeometryAssigningFromBuilding?.ConstructionElements.Count > 0)
                {
                    // First pass: each construction element, and each window inside it, becomes an
                    // envelope element.
                    foreach (P0ConstructionElement constructionElement in calculatedBuilding.SimplifiedGeometryAssigningFromBuilding
                                 .ConstructionElements.Values)
                    {
                        envelopeElement = new EnvelopeElement();
                        envelopeElement.ReferenceID = constructionElement.strObjectID;
                        // The prefix is chosen from the element alone, with a null parent
                        // argument, and it later drives the per-prefix numbering.
                        envelopeElement.Prefix = Lorrevio.GetPrefixByIfcType(constructionElement, null);
                        envelopeElement.Name = constructionElement.strName;
                        envelopeElement.Area = constructionElement.fA;
                        envelopeElement.Orientiation = Lorrevio.GetOrientationText(constructionElement.enOrientation);
                        envelopeElement.Inclination = Lorrevio.GetInclineText(constructionElement.enIncline);

                        // This flag is only ever set to true here, so one element with
                        // Fx.bCalculateCaseHeatingWithFx is enough to mark the whole building.
                        if (constructionElement.Fx.bCalculateCaseHeatingWithFx)
                        {
                            building.Characteristics.IsHeatFlowToSoilWithTemperatureCorrectionFactors = true;
                        }

                        // Results are matched by object ID. Without a match, the U-value and
                        // correction factor are written as 0 rather than left unset.
                        resultsParameterConstructionElement = Lorrevio.GetP2HeatingCoolingFromConstructionElementsWithStringReference(calculatedBuilding, constructionElement.strObjectID);
                        if (resultsParameterConstructionElement != null)
                        {
                            envelopeElement.UValue = resultsParameterConstructionElement.fU;
                            envelopeElement.TemperatureCorrectionFactor = resultsParameterConstructionElement.fFx;
                        }
                        else
                        {
                            envelopeElement.UValue = 0;
                            envelopeElement.TemperatureCorrectionFactor = 0;
                        }

                        // Only elements with positive area get an index and a place in a
                        // collection. The windows of a zero-area element are still processed and
                        // still take its orientation, inclination and correction factor.
                        if (constructionElement.fA > 0)
                        {
                            // The target collection is picked from the element type; the same
                            // false argument is passed in both the opaque-element and window
                            // lookups.
                            collectionOfElements = Lorrevio.GetEnvelopeElementFromTypeOfConstructionElement(building, calculatedBuilding, false, constructionElement);
                            if (collectionOfElements != null)
                            {
                                // Indexes count per prefix within the target list; with two
                                // entries of the same prefix already present, this element gets 3.
                                // Computing the index before Add keeps the element itself out of
                                // the count.
                                envelopeElement.Index = collectionOfElements.ListOfElements.Where(x => x.Prefix == envelopeElement.Prefix).Count() + 1;
                                collectionOfElements.ListOfElements.Add(envelopeElement);
                            }
                            else
                            {
                                // Without a collection, the index continues the count over all
                                // zones' envelope lists for the same prefix, but the element
                                // itself is not stored anywhere. building.Zones must be non-null
                                // here.
                                envelopeElement.Index = building.Zones.Select(x => x.EnvelopeElements.ListOfElements.Where(y => y.Prefix == envelopeElement.Prefix).Count()).Sum() + 1;
                            }
                        }

                        foreach (P0FenestrationSystem fenestrationSystem in constructionElement.FenestrationSystems)
                        {
                            sub = new EnvelopeElement();
                            sub.ReferenceID = fenestrationSystem.strObjectID;
                            sub.Prefix = Lorrevio.GetPrefixByIfcType(fenestrationSystem, constructionElement);
                            sub.Name = fenestrationSystem.strName;
                            sub.Area = fenestrationSystem.fA;
                            totalAreaOfTransparentConstructionElements += fenestrationSystem.fA;
                            // Windows inherit orientation and inclination from their parent
                            // element instead of reading their own.
                            sub.Orientiation = envelopeElement.Orientiation;
                            sub.Inclination = envelopeElement.Inclination;


                            // Window results are looked up by the window's own ID. Without a
                            // match, every thermal and optical value is written as 0.
                            resultsParameterFenestrationSystem = Lorrevio.GetP2HeatingCoolingFromFenestrationSystemsWithStringReference(calculatedBuilding, fenestrationSystem.strObjectID);
                            if (resultsParameterFenestrationSystem != null)
                            {
                                sub.UValue = resultsParameterFenestrationSystem.fU;
                                sub.TotalSolarTransmission = resultsParameterFenestrationSystem.fg;
                                sub.taud65 = resultsParameterFenestrationSystem.ftau_D_65_SNA;
                                sub.TotalSolarTransmissionWinter = resultsParameterFenestrationSystem.g_eff_winter_heating.fg_tot;
                                // The summer value comes from the summer shading results only when
                                // the window has separate winter and summer shading; otherwise it
                                // repeats the winter value.
                                if (fenestrationSystem.bDifferentShadingSystemsForWinterAndSummer)
                                {
                                    sub.TotalSolarTransmissionSummer = resultsParameterFenestrationSystem.g_eff_summer_heating.fg_tot;
                                }
                                else
                                {
                                    sub.TotalSolarTransmissionSummer = sub.TotalSolarTransmissionWinter;
                                }
                            }
                            else
                            {
                                sub.UValue = 0;
                                sub.TotalSolarTransmission = 0;
                                sub.taud65 = 0;
                                sub.TotalSolarTransmissionWinter = 0;
                                sub.TotalSolarTransmissionSummer = 0;
                            }


                            // The correction factor always comes from the parent element, so it is
                            // 0 for windows whose parent had no results.
                            sub.TemperatureCorrectionFactor = envelopeElement.TemperatureCorrectionFactor;


                            // The shading mode sets building-wide flags that are never cleared.
                            // One simplified window sets the standard-values flag, one detailed
                            // window sets the free-entry flag, and a mix of windows sets both. Any
                            // other mode changes nothing.
                            switch ((P2Enums.CalculationModeShadingByBuildings)fenestrationSystem.enumCalculationShadingByBuildings)
                            {
                                case P2Enums.CalculationModeShadingByBuildings.Simplified:
                                    building.Characteristics.AreShadingCorrectionFactorsForLightingFromStandardValues = true;
                                    break;

                                case P2Enums.CalculationModeShadingByBuildings.DetailedCaluclation:
                                    building.Characteristics.AreShadingCorrectionFactorsForLightingFreeEntry = true;
                                    break;
                            }

                            // Windows are filed the same way as their parents: the index is
                            // counted per prefix in the target list, or across all zones when no
                            // list is found.
                            collectionOfElements = Lorrevio.GetFenestrationElementFromFenestrationType(building, calculatedBuilding, false, constructionElement, fenestrationSystem);
                            if (collectionOfElements != null)
                            {
                                sub.Index = collectionOfElements.ListOfElements.Where(x => x.Prefix == sub.Prefix).Count() + 1;
                                collectionOfElements.ListOfElements.Add(sub);
                            }
                            else
                            {
                                sub.Index = building.Zones.Select(x => x.EnvelopeElements.ListOfElements.Where(y => y.Prefix == sub.Prefix).Count()).Sum() + 1;
                            }
                        }
                    }

                    // Second pass over the same elements. Each element with a defined
                    // ground-contact type is added again as a ground element, separate from its
                    // first-pass entry.
                    foreach (P0ConstructionElement constructionElement in calculatedBuilding.SimplifiedGeometryAssigningFromBuilding
                                 .ConstructionElements.Values)
                    {
                        if (constructionElement.DIN13370Ground != null &&
                            constructionElement.DIN13370Ground.enConstructionElementToGroundType !=
                            P2Enums.ConstructionElementToGroundType.NotDefined)
                        {
                            envelopeElement = new EnvelopeElement();
                            envelopeElement.ReferenceID = constructionElement.strObjectID;
                            // Every ground entry gets the prefix enumCodePrefix.C whatever its
                            // ground type, and no Index is set for it.
                            envelopeElement.Prefix = CyvaNo.enumCodePrefix.C;
                            envelopeElement.Name = constructionElement.strName;
                            // The correction factor comes from the element's own ResultsParameter,
                            // not from the string lookup used in the first pass, so
                            // ResultsParameter must be non-null for ground elements.
                            envelopeElement.TemperatureCorrectionFactor = constructionElement.ResultsParameter.fFx;
                            envelopeElement.ExposedPerimeter =
                                constructionElement.DIN13370Ground
                                    .fP;
                            // The full element area is written as AreaToGround; Area itself is not
                            // set for these entries.
                            envelopeElement.AreaToGround = constructionElement.fA;
                            envelopeElement.SlabMeasurement = constructionElement.Fx.fB;

                            // Floors to ground go to SlabToGround, while basement floors and
                            // basement walls both go to SlabToHeatedBasement. Any other defined
                            // type is built but not added anywhere.
                            switch (constructionElement.DIN13370Ground.enConstructionElementToGroundType)
                            {
                                case P2Enums.ConstructionElementToGroundType.FloorToGround: //erdberührend
                                    building.EnvelopeElements.SlabToGround.ListOfElements.Add(envelopeElement);
                                    break;

                                case P2Enums.ConstructionElementToGroundType.BasementFloorToGround:
                                case P2Enums.ConstructionElementToGroundType.BasementWallToGround: //erdberührend
                                    building.EnvelopeElements.SlabToHeatedBasement.ListOfElements.Add(envelopeElement);
                                    break;
                            }
                        }
                    }
                }

            return;
        }
    }
}
