/*
 * Builds a Supplement3Project report for life-cycle assessment output from a DIN18599Building that
 * has already been calculated. The public entry method turns away a building without results or
 * with no completed iteration. It then runs a fixed sequence of private steps; each step reads the
 * source building held in _P1Building and writes into the report building held in _Suppl3Building.
 * TransferUtilitzationData has to run before Create_Report_BuildingVolume, because it creates the
 * utilization, geometry and building-fabric objects that the volume step reads and writes. Energy
 * values are sorted into report slots by direction and carrier, and the electrical balances and
 * delivered and primary totals are then derived from those slots. Any exception raised in the
 * sequence is rethrown as an OutputTemplateException.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using FenreRia;

namespace GarvoZa
{
    /// <inheritdoc />
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    public partial class Supplement3DataMapping : IGarvoZa
    {
        /// <summary>
        /// Report project created fresh on each call to the entry method and returned at the end of
        /// that call.
        /// </summary>
        private Supplement3Project _P1Suppl3;
        /// <summary>
        /// Points to the project's ReportBuildingData once PrepareReportBuildingData has run; every
        /// later step writes the report through this field.
        /// </summary>
        private Building _Suppl3Building;
        /// <summary>
        /// Source building of the current transfer. Because these fields hold the state of one
        /// transfer, an instance handles one transfer at a time.
        /// </summary>
        private DIN18599Building _P1Building;
        /// <summary>
        /// Reciprocal of the thermally conditioned net floor area, set in
        /// Create_Report_BuildingArea.
        /// </summary>
        private float _fAreaToSumUsingMonthlyMethod;

        /// <inheritdoc />
        public Supplement3Project TransferdataFromDIN18599BuildingForLCA(DIN18599Building pBuilding)
        {
            // Everything inside this block, including a NullReferenceException when pBuilding is
            // null, ends in the catch below.
            try
            {
                // A new project on each call, so nothing from an earlier transfer is carried into
                // this one.
                _P1Suppl3 = new Supplement3Project()
                {
                    Building = new Building() { Utilization = new Utilization() },
                };
                _P1Building = pBuilding;

                // Both early exits return null instead of throwing, so callers must check the
                // result for null.
                if (_P1Building.ResultsParameterBuilding == null)
                {
                    return null;
                }
                if (_P1Building.ResultsParameterBuilding.StatusOfCalculation.sNumberOfIterations < 1) // else enrgy values are wrong
                {
                    return null;
                }

                _P1Suppl3.DoVisibilitiesCheck();
                #region Report-Areas
                // PrepareReportBuildingData must run before the next line, which takes the report
                // building from the project. Every following step writes through that reference.
                PrepareReportBuildingData();
                _Suppl3Building = _P1Suppl3.ReportBuildingData;

                // Order matters here: this step creates Utilization.ModelType, Geometry and
                // BuildingFabric, and Create_Report_BuildingVolume dereferences all of them.
                TransferUtilitzationData();
                TransferBuildingGeometry();
                Create_Report_BuildingVolume();
                TransferAdditionalData();
                Create_Report_BuildingArea();
                #endregion

                // Runs after every report-area step has filled the building and before the LCA
                // data is transferred.
                _P1Suppl3.CalculateValuesAndValidateValues(true);
                TransferLCAData();
                return _P1Suppl3;
            }
            catch (Exception)
            {
                // The new exception carries only this fixed message, so callers do not see the
                // original exception.
                throw new TorlaFen.OutputTemplateException("Error while Transferring data");
            }
        }

        #region Transfering Data

        /// <summary>
        /// Fills utilization, geometry areas, construction-entry flags, energy results and raw
        /// fabric elements. The whole body runs only when calculation results exist.
        /// </summary>
        private void TransferUtilitzationData()
        {
            if (_P1Building.ResultsParameterBuilding != null)
            {
                // Replaces any earlier Utilization with one whose ModelType exists, because
                // Create_Report_BuildingVolume sets MultiZone and SingleZone on it.
                this._Suppl3Building.Utilization = new Utilization() { TypeOfBuildingUse = new TypeOfBuildingUse(), ModelType = new ModelType() };

                // Volume is first taken from fV_e here. Create_Report_BuildingVolume later
                // overwrites it with fV and puts fV_e into BuildingVolume.
                this._Suppl3Building.Geometry = new BuildingGeometry()
                {
                    NetFloorArea = _P1Building.BuildingAreaAndVolume.AreaVolume_total.fA_NGF,
                    Volume = _P1Building.BuildingAreaAndVolume.AreaVolume_total.fV_e,
                    NumberOfFullFloors = _P1Building.BuildingGeometry.sn_G,
                };

                this._Suppl3Building.Geometry.TotalAreas = new ConditionedAreaQuantities() { Area = _P1Building.BuildingAreaAndVolume.AreaVolume_total.fA_NGF };

                // The thermally conditioned area entry is created only above 0.01 and marked as
                // the reference area. Otherwise ThermalConditionedAreas keeps whatever value the
                // new geometry has.
                if (_P1Building.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF > 0.01f)
                {
                    this._Suppl3Building.Geometry.ThermalConditionedAreas = new ConditionedAreaQuantities()
                    {
                        Area = _P1Building.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF,
                        IsReferenceArea = true
                    };
                }

                // Unconditioned area is total minus thermally conditioned net floor area, set to 0
                // when the difference is below 0.01. Example: 1200 − 1150 gives 50, and 1000 −
                // 1000 or a negative difference gives 0.
                if (_Suppl3Building.Geometry.NotConditionedAreas == null)
                {
                    _Suppl3Building.Geometry.NotConditionedAreas = new ConditionedAreaQuantities()
                    {
                        Area = (_P1Building.BuildingAreaAndVolume.AreaVolume_total.fA_NGF - _P1Building.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF) < .01f ? 0 : (float)(_P1Building.BuildingAreaAndVolume.AreaVolume_total.fA_NGF - _P1Building.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF)
                    };
                }

                // Residential net floor area from the GEG results is written only when those
                // results exist and fA_N exceeds 0.1.
                if (_P1Building.ResultsGEG20 != null)
                {
                    if (_P1Building.ResultsGEG20.Residential != null)
                    {

                        if (_P1Building.ResultsGEG20.Residential.fA_N > .1f)
                        {
                            this._Suppl3Building.Geometry.Residential.NetFloorAreaFromOtherQuantity = new ConditionedAreaQuantities() { Area = _P1Building.ResultsGEG20.Residential.fA_N };
                        }
                    }
                }

                float fArea = 0f;
                // If at least one zone is used as living space, a living-area entry is recorded
                // with area fArea, which is 0 at this point, and with zero living units.
                if (_P1Building.Zones.Values.Cast<P0Zone>().Select(com => com).Where(zn => zn.ZoneParameters.enZoneUsage == DIN18599DataModel.DIN18599Enumerations.P0Enums.ZoneUsage.Living).Any())
                {
                    this._Suppl3Building.Geometry.Residential.NetFloorAreaFromLivingArea = new ConditionedAreaQuantities() { Area = fArea };
                    this._Suppl3Building.Geometry.Residential.NumberOfLivingUnits = 0;
                }
                // bSimp is assigned inside the first initializer, so the ternary always yields
                // that same condition. IsSimplified is true only when simplified geometry exists
                // and has at least one construction element, and IsDetailed is its opposite.
                // Initializers run in written order, so IsDetailed reads the bSimp value already
                // set.
                bool bSimp = false;
                this._Suppl3Building.Characteristics = new BuildingCharacteristics()
                {
                    BuildingFabricSpecs = new BuildingFabricSpecs()
                    {
                        IsSimplifiedEntryOfConstructionElements = (bSimp = _P1Building.SimplifiedGeometryAssigningFromBuilding != null && _P1Building.SimplifiedGeometryAssigningFromBuilding.ConstructionElements.Count > 0) ? bSimp : false,
                        IsDetailedEntryOfConstructionElements = !bSimp,
                        IsCharacteristicLengthAndWidthApproximation = _P1Building.BuildingGeometry.bGetLandBFromSimplificationP1,
                        IsCharacteristicLengthAndWidthStandard = !_P1Building.BuildingGeometry.bGetLandBFromSimplificationP1,
                    },
                };
                // Energy need uses only the Absolute branch, filled from the building's net
                // energy.
                this._Suppl3Building.EnergyResults = new EnergyResults()
                {
                    EnergyNeed = new EnergyResult()
                    {
                        Absolute = new EnergyResultWithShareAndEnergyCarriers()
                    }
                };
                AssignEnergyResultWithSharesToProfile(this._Suppl3Building.EnergyResults.EnergyNeed.Absolute, _P1Building.NetEnergy);

                // New containers for delivered, primary and CO2 results. The loop below fills
                // their sub-slots only when at least one source maps to them, so slots with no
                // matching source stay null.
                this._Suppl3Building.EnergyResults.DeliveredEnergy = new DeliveredEnergy();
                this._Suppl3Building.EnergyResults.PrimaryEnergy = new EnergyResultConversionAggregates();
                this._Suppl3Building.EnergyResults.CO2 = new EnergyResultConversionAggregates();
                EnergyResultWithShareAndEnergyCarriers electricalenergyproduced = null;
                EnergyResultConversionAndEnergyCarriers primaryenergyelectricalenergyproduced = null;
                EnergyResultConversionAndEnergyCarriers CO2electricalenergyproduced = null;
                P1EnergySource energysource = null;
                float fPrimaryFactor = 0f;
                float fCO2Factor = 0f;
                // Each final energy entry is written into one report slot, chosen by its direction
                // (In or Produced) and its carrier. A slot's container is created only when it
                // is missing, so several sources that map to the same slot add up there.
                foreach (P1FinalEnergyValues Finalenergy in _P1Building.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                {
                    // Reset for each entry so a slot reference from the previous entry cannot be
                    // used for this one.
                    electricalenergyproduced = null;
                    primaryenergyelectricalenergyproduced = null;
                    CO2electricalenergyproduced = null;
                    fPrimaryFactor = 1f;
                    fCO2Factor = 1f;
                    energysource = _P1Building.GetEnergySource(Finalenergy.strEnergySourceID);
                    // Skips entries whose source ID does not resolve to an energy source. No slot
                    // is created for them.
                    if ((P0BaseClass)energysource == (P0BaseClass)null) continue;
                    bool isdemand = false;
                    bool incfromenv = false;
                    bool isproduced = false;
                    // Both factors come from the resolved source and are passed unchanged to the
                    // conversion helpers. The 1f set above is always replaced before any use.
                    fPrimaryFactor = energysource.GetConversionFactorFromFinalEnergyToPrimaryOnlyRenewable();
                    fCO2Factor = energysource.GetConversionFactorFromFinalEnergyToCO2();
                    switch (Finalenergy.enTypeOfEnergySource)
                    {
                        // An electrical input is written twice: once into the
                        // ElectricalEnergyDemand slot through the demand helpers, and once into
                        // the ElectricalEnergyIn slot through the input helpers. Every other input
                        // category goes only to OtherEnergySources.
                        case TypeOfEnergySource.In:
                            isdemand = true;
                            if (energysource.enCategory == CategoryEnergySource.Electrical)
                            {
                                this._Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand = this._Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand ?? new EnergyResult();
                                this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand = this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand ?? new EnergyResultConversion();
                                this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyDemand = this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyDemand ?? new EnergyResultConversion();
                                electricalenergyproduced = this._Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute = this._Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute ?? new EnergyResultWithShareAndEnergyCarriers();
                                primaryenergyelectricalenergyproduced = this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute = this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute ?? new EnergyResultConversionAndEnergyCarriers();
                                CO2electricalenergyproduced = this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyDemand.Absolute = this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyDemand.Absolute ?? new EnergyResultConversionAndEnergyCarriers();
                                if (electricalenergyproduced == null) continue;
                                // The carrier list is created lazily inside the argument, so the
                                // helper always receives a non-null list that belongs to the
                                // slot's Absolute object.
                                EnergyResultMappingHelper.AssignElectricalDemandWithShares(electricalenergyproduced.ByEnergyCarrier = electricalenergyproduced.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), electricalenergyproduced, Finalenergy, 1f);
                                EnergyResultMappingHelper.AssignElectricalDemandConversion(primaryenergyelectricalenergyproduced.ByEnergyCarrier = primaryenergyelectricalenergyproduced.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), primaryenergyelectricalenergyproduced, CO2electricalenergyproduced.ByEnergyCarrier = CO2electricalenergyproduced.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), CO2electricalenergyproduced, Finalenergy, fPrimaryFactor, fCO2Factor);
                                this._Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyIn = this._Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyIn ?? new EnergyResult();
                                this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn = this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn ?? new EnergyResultConversion();
                                this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyIn = this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyIn ?? new EnergyResultConversion();
                                electricalenergyproduced = this._Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyIn.Absolute = this._Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyIn.Absolute ?? new EnergyResultWithShareAndEnergyCarriers();
                                primaryenergyelectricalenergyproduced = this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute = this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute ?? new EnergyResultConversionAndEnergyCarriers();
                                CO2electricalenergyproduced = this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyIn.Absolute = this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyIn.Absolute ?? new EnergyResultConversionAndEnergyCarriers();
                                if (electricalenergyproduced != null)
                                {
                                    EnergyResultMappingHelper.AssignEnergyInWithShares(electricalenergyproduced.ByEnergyCarrier = electricalenergyproduced.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), electricalenergyproduced, Finalenergy, 1f);
                                    EnergyResultMappingHelper.AssignEnergyInConversion(primaryenergyelectricalenergyproduced.ByEnergyCarrier = primaryenergyelectricalenergyproduced.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), primaryenergyelectricalenergyproduced, CO2electricalenergyproduced.ByEnergyCarrier = CO2electricalenergyproduced.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), CO2electricalenergyproduced, Finalenergy, fPrimaryFactor, fCO2Factor);
                                }
                            }
                            else
                            {
                                // All non-electrical inputs share this one slot, so their values
                                // are combined in the same aggregate and carrier list.
                                this._Suppl3Building.EnergyResults.DeliveredEnergy.OtherEnergySources = this._Suppl3Building.EnergyResults.DeliveredEnergy.OtherEnergySources ?? new EnergyResult();
                                this._Suppl3Building.EnergyResults.PrimaryEnergy.OtherEnergySources = this._Suppl3Building.EnergyResults.PrimaryEnergy.OtherEnergySources ?? new EnergyResultConversion();
                                this._Suppl3Building.EnergyResults.CO2.OtherEnergySources = this._Suppl3Building.EnergyResults.CO2.OtherEnergySources ?? new EnergyResultConversion();
                                electricalenergyproduced = this._Suppl3Building.EnergyResults.DeliveredEnergy.OtherEnergySources.Absolute = this._Suppl3Building.EnergyResults.DeliveredEnergy.OtherEnergySources.Absolute ?? new EnergyResultWithShareAndEnergyCarriers();
                                primaryenergyelectricalenergyproduced = this._Suppl3Building.EnergyResults.PrimaryEnergy.OtherEnergySources.Absolute = this._Suppl3Building.EnergyResults.PrimaryEnergy.OtherEnergySources.Absolute ?? new EnergyResultConversionAndEnergyCarriers();
                                CO2electricalenergyproduced = this._Suppl3Building.EnergyResults.CO2.OtherEnergySources.Absolute = this._Suppl3Building.EnergyResults.CO2.OtherEnergySources.Absolute ?? new EnergyResultConversionAndEnergyCarriers();
                                if (electricalenergyproduced != null)
                                {
                                    EnergyResultMappingHelper.AssignEnergyInWithShares(electricalenergyproduced.ByEnergyCarrier = electricalenergyproduced.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), electricalenergyproduced, Finalenergy, 1f);
                                    EnergyResultMappingHelper.AssignEnergyInConversion(primaryenergyelectricalenergyproduced.ByEnergyCarrier = primaryenergyelectricalenergyproduced.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), primaryenergyelectricalenergyproduced, CO2electricalenergyproduced.ByEnergyCarrier = CO2electricalenergyproduced.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), CO2electricalenergyproduced, Finalenergy, fPrimaryFactor, fCO2Factor);
                                }
                            }
                            break;
                        // Produced energy is classified by whether the source's object ID contains
                        // "Electrical". This is an ordinal, case-sensitive match, unlike the
                        // category check used for inputs. Any other direction value matches no
                        // case and writes nothing.
                        case TypeOfEnergySource.Produced:
                            isproduced = true;
                            if (energysource.strObjectID.Contains("Electrical"))
                            {
                                this._Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyProduced = this._Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyProduced ?? new EnergyResult();
                                this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced = this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced ?? new EnergyResultConversion();
                                this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyProduced = this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyProduced ?? new EnergyResultConversion();
                                electricalenergyproduced = this._Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyProduced.Absolute = this._Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyProduced.Absolute ?? new EnergyResultWithShareAndEnergyCarriers();
                                primaryenergyelectricalenergyproduced = this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced.Absolute = this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced.Absolute ?? new EnergyResultConversionAndEnergyCarriers();
                                CO2electricalenergyproduced = this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyProduced.Absolute = this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyProduced.Absolute ?? new EnergyResultConversionAndEnergyCarriers();
                                if (electricalenergyproduced != null)
                                {
                                    EnergyResultMappingHelper.AssignProducedWithShares(electricalenergyproduced.ByEnergyCarrier = electricalenergyproduced.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), electricalenergyproduced, Finalenergy, 1f);
                                    EnergyResultMappingHelper.AssignProducedConversion(primaryenergyelectricalenergyproduced.ByEnergyCarrier = primaryenergyelectricalenergyproduced.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), primaryenergyelectricalenergyproduced, CO2electricalenergyproduced.ByEnergyCarrier = CO2electricalenergyproduced.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), CO2electricalenergyproduced, Finalenergy, fPrimaryFactor, fCO2Factor);
                                }
                            }
                            else
                            {
                                // Every produced source whose ID does not match goes into the
                                // produced-and-used thermal slot.
                                this._Suppl3Building.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies = this._Suppl3Building.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies ?? new EnergyResult();
                                this._Suppl3Building.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies = this._Suppl3Building.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies ?? new EnergyResultConversion();
                                this._Suppl3Building.EnergyResults.CO2.ProducedAndUsedThermalEnergies = this._Suppl3Building.EnergyResults.CO2.ProducedAndUsedThermalEnergies ?? new EnergyResultConversion();
                                electricalenergyproduced = this._Suppl3Building.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies.Absolute = this._Suppl3Building.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies.Absolute ?? new EnergyResultWithShareAndEnergyCarriers();
                                primaryenergyelectricalenergyproduced = this._Suppl3Building.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies.Absolute = this._Suppl3Building.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies.Absolute ?? new EnergyResultConversionAndEnergyCarriers();
                                CO2electricalenergyproduced = this._Suppl3Building.EnergyResults.CO2.ProducedAndUsedThermalEnergies.Absolute = this._Suppl3Building.EnergyResults.CO2.ProducedAndUsedThermalEnergies.Absolute ?? new EnergyResultConversionAndEnergyCarriers();
                                if (electricalenergyproduced != null)
                                {
                                    EnergyResultMappingHelper.AssignProducedWithShares(electricalenergyproduced.ByEnergyCarrier = electricalenergyproduced.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), electricalenergyproduced, Finalenergy, 1f);
                                    EnergyResultMappingHelper.AssignProducedConversion(primaryenergyelectricalenergyproduced.ByEnergyCarrier = primaryenergyelectricalenergyproduced.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), primaryenergyelectricalenergyproduced, CO2electricalenergyproduced.ByEnergyCarrier = CO2electricalenergyproduced.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), CO2electricalenergyproduced, Finalenergy, fPrimaryFactor, fCO2Factor);
                                }
                            }
                            break;
                    }
                }
                //Electrical Energy
                // Delivered Energy
                this._Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyUsedProduced = new EnergyResult() { Absolute = new EnergyResultWithShareAndEnergyCarriers() };
                // Electrical balance = demand total minus input total, with a missing slot counted
                // as 0. Example: demand 5000 and input 3000 give 2000; with no electrical input at
                // all, both slots are null and the result is 0.
                this._Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyUsedProduced.Absolute.Total =
                    (_Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand != null
                        ? _Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute.Total
                        : 0f) -
                    (this._Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyIn != null
                        ? this._Suppl3Building.EnergyResults.DeliveredEnergy.ElectricalEnergyIn.Absolute.Total
                        : 0f);

                // Primary Energy
                this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced = new EnergyResultConversion()
                { Absolute = new EnergyResultConversionAndEnergyCarriers() };

                // Same difference for the primary-energy results, taken separately for the
                // delivered-energy figure and, below, for the converted figure.
                this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy =
                    (_Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand != null
                        ? _Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.DeliveredEnergy
                        : 0f) -
                    (this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn != null
                        ? this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute
                            .DeliveredEnergy
                        : 0f);

                this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 =
                    (_Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand != null
                        ? _Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2
                        : 0f) -
                    (this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn != null
                        ? this._Suppl3Building.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute
                            .PrimaryEnergyOrCO2
                        : 0f);

                // CO2 Emissions
                this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyUsedProduced = new EnergyResultConversion()
                { Absolute = new EnergyResultConversionAndEnergyCarriers() };

                // Same difference again for the CO2 results, for both the delivered and the
                // converted figure.
                this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy =
                    (_Suppl3Building.EnergyResults.CO2.ElectricalEnergyDemand != null
                        ? _Suppl3Building.EnergyResults.CO2.ElectricalEnergyDemand.Absolute.DeliveredEnergy
                        : 0f) -
                    (this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyIn != null
                        ? this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyIn.Absolute.DeliveredEnergy
                        : 0f);

                this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 =
                    (_Suppl3Building.EnergyResults.CO2.ElectricalEnergyDemand != null
                        ? _Suppl3Building.EnergyResults.CO2.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2
                        : 0f) -
                    (this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyIn != null
                        ? this._Suppl3Building.EnergyResults.CO2.ElectricalEnergyIn.Absolute.PrimaryEnergyOrCO2
                        : 0f);

                // This slot is replaced two lines below, so the value that stays is the one from
                // AssignTotalWithoutEnvironmentalWithoutAux.
                this._Suppl3Building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux = new EnergyResult() { Absolute = new EnergyResultWithShareAndEnergyCarriers() };
                EnergyResultMappingHelper.AssignTotal("", this._Suppl3Building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, _P1Building.FinalEnergyHs.TotalFinalEnergy.Q_f_in);
                this._Suppl3Building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux = new EnergyResult() { Absolute = new EnergyResultWithShareAndEnergyCarriers() };
                EnergyResultMappingHelper.AssignTotalWithoutEnvironmentalWithoutAux("", this._Suppl3Building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, _P1Building.FinalEnergyHs.TotalFinalEnergy.Q_f_in);
                // The totals that exclude environmental energy are taken from Q_f_in, and the
                // totals that include it are taken from Q_f.
                this._Suppl3Building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux = new EnergyResult() { Absolute = new EnergyResultWithShareAndEnergyCarriers() };
                EnergyResultMappingHelper.AssignTotalWithoutEnvironmentalIncludingAux("", this._Suppl3Building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, _P1Building.FinalEnergyHs.TotalFinalEnergy.Q_f_in);
                this._Suppl3Building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux = new EnergyResult() { Absolute = new EnergyResultWithShareAndEnergyCarriers() };
                EnergyResultMappingHelper.AssignTotalIncludingEnvironmentalWithoutAux("", this._Suppl3Building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.Absolute, _P1Building.FinalEnergyHs.TotalFinalEnergy.Q_f);
                this._Suppl3Building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux = new EnergyResult() { Absolute = new EnergyResultWithShareAndEnergyCarriers() };
                EnergyResultMappingHelper.AssignTotalIncludingEnvironmentalOnlyAux("", this._Suppl3Building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.Absolute, _P1Building.FinalEnergyHs.TotalFinalEnergy.Q_f);
                // Only this slot is given a MonthlyValues list before its helper runs.
                this._Suppl3Building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux = new EnergyResult() { Absolute = new EnergyResultWithShareAndEnergyCarriers() { MonthlyValues = new List<EnergyResultWithShareAndEnergyCarriers>() } };
                EnergyResultMappingHelper.AssignTotalIncludingEnvironmentalIncludingAux("", this._Suppl3Building.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.Absolute, _P1Building.FinalEnergyHs.TotalFinalEnergy.Q_f);

                // Primary totals are taken from the non-renewable primary-energy Q_p_in. As with
                // the delivered slot above, the first fill is replaced by the next assignment.
                this._Suppl3Building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux = new EnergyResult() { Absolute = new EnergyResultWithShareAndEnergyCarriers() };
                EnergyResultMappingHelper.AssignTotal("", this._Suppl3Building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, _P1Building.PrimaryEnergyNonRenewable.Q_p_in);
                this._Suppl3Building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux = new EnergyResult() { Absolute = new EnergyResultWithShareAndEnergyCarriers() };
                EnergyResultMappingHelper.AssignTotalWithoutEnvironmentalWithoutAux("", this._Suppl3Building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, _P1Building.PrimaryEnergyNonRenewable.Q_p_in);
                this._Suppl3Building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux = new EnergyResult() { Absolute = new EnergyResultWithShareAndEnergyCarriers() };
                EnergyResultMappingHelper.AssignTotalWithoutEnvironmentalIncludingAux("", this._Suppl3Building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, _P1Building.PrimaryEnergyNonRenewable.Q_p_in);

                // Always created, even when no raw elements follow, because
                // Create_Report_BuildingVolume reads BuildingFabric.
                _Suppl3Building.BuildingFabric = new BuildingFabricTotals();
                // Raw elements are built only from simplified geometry with at least one
                // construction element.
                if (_P1Building.SimplifiedGeometryAssigningFromBuilding?.ConstructionElements != null)
                {
                    if (_P1Building.SimplifiedGeometryAssigningFromBuilding?.ConstructionElements.Count > 0)
                    {
                        _Suppl3Building.BuildingFabric.RawElements = EnergyResultMappingHelper.CreateRawElementsFromBuilding(_Suppl3Building, _P1Building.SimplifiedGeometryAssigningFromBuilding.ConstructionElements, false, true, _P1Building);
                    }
                }
            }
        }

        /// <summary>
        /// Derives zone model type, compactness, U-values, transmission value and window-area
        /// ratios. Depends on the objects created in TransferUtilitzationData.
        /// </summary>
        private void Create_Report_BuildingVolume()
        {
            if (_P1Building.ResultsParameterBuilding == null) return;
            // The value returned by AddUpAndGetShares for the conditioned area is the numerator of
            // both compactness ratios and the denominator of the first window ratio.
            float fConditionedButUntemperedVentilatedNetFloorArea = _Suppl3Building.BuildingFabric.AddUpAndGetShares(_Suppl3Building.Geometry.ThermalConditionedAreas.Area);
            float fTransparentHullArea = (float)_Suppl3Building.BuildingFabric.TotalTransparentAreas.Area;
            // More than one thermally conditioned zone gives multi-zone and exactly one gives
            // single-zone. For zero zones both flags keep their earlier values.
            if (_Suppl3Building.Geometry.NumberOfZonesThermallyConditioned > 1)
            {
                _Suppl3Building.Utilization.ModelType.MultiZone = true;
                _Suppl3Building.Utilization.ModelType.SingleZone = false;
            }

            if (_Suppl3Building.Geometry.NumberOfZonesThermallyConditioned == 1)
            {
                _Suppl3Building.Utilization.ModelType.MultiZone = false;
                _Suppl3Building.Utilization.ModelType.SingleZone = true;
            }

            // check on netVolume>0.1f *.Geometry.ConditionedArea.Area>0.1f ?
            bool bConditionedAreaNonZero = _Suppl3Building.Geometry.ThermalConditionedAreas.Area > .1f;
            _Suppl3Building.Geometry.Volume = _P1Building.BuildingAreaAndVolume.AreaVolume_total.fV;
            _Suppl3Building.Geometry.BuildingVolume = _P1Building.BuildingAreaAndVolume.AreaVolume_total.fV_e;
            // Four cases. Volume > 0.1 and area > 0.1 set both ratios; only volume sets the volume
            // ratio; only area sets the area ratio; neither gives null. Example: 2400 with area
            // 1000 and volume 3000 gives 2.4 and 0.8.
            _Suppl3Building.Geometry.Compactness = _Suppl3Building.Geometry.BuildingVolume > 0.1f && bConditionedAreaNonZero
                ? new CompactnessRatios
                {
                    CompactnessToNetFloorArea = fConditionedButUntemperedVentilatedNetFloorArea / _Suppl3Building.Geometry.ThermalConditionedAreas.Area,
                    CompactnessToVolume = fConditionedButUntemperedVentilatedNetFloorArea / _Suppl3Building.Geometry.BuildingVolume
                }
                : _Suppl3Building.Geometry.BuildingVolume > 0.1f
                    ? new CompactnessRatios
                    {
                        CompactnessToVolume = fConditionedButUntemperedVentilatedNetFloorArea / _Suppl3Building.Geometry.BuildingVolume
                    }
                    : !bConditionedAreaNonZero
                        ? null
                        : new CompactnessRatios
                        {
                            CompactnessToNetFloorArea = fConditionedButUntemperedVentilatedNetFloorArea / _Suppl3Building.Geometry.ThermalConditionedAreas.Area
                        };

            // Copied as is from the calculation results. Normal and low temperature zones take
            // their mean U-values from separate result groups.
            _Suppl3Building.EnvelopeAndStructure.MeanTransmissionHeatGain = _P1Building.ResultsParameterBuilding.fH_T_rel_IncludingFX;
            _Suppl3Building.EnvelopeAndStructure.HeatTransferCoefficients = new HeatTransferCoefficients()
            {
                DefaultTempreatureZones = new MeanValueOfComponentTypes()
                {
                    OpaqueComponents = _P1Building.ResultsParameterBuilding.MeanUValueNormalTemperature.OpaqueCEsToOutside.MeanUValue,
                    WallAndRoofWindows = _P1Building.ResultsParameterBuilding.MeanUValueNormalTemperature.TransparentFenestrationSystems.MeanUValue,
                    GlassRoofsAndSkylightDome = _P1Building.ResultsParameterBuilding.MeanUValueNormalTemperature.Rooflights.MeanUValue,
                    GlassDoubleAndCurtainFacade = _P1Building.ResultsParameterBuilding.MeanUValueNormalTemperature.CurtainWalls.MeanUValue,
                },
                LowTemperatureZones = new MeanValueOfComponentTypes()
                {
                    OpaqueComponents = _P1Building.ResultsParameterBuilding.MeanUValueLowTemperature.OpaqueCEsToOutside.MeanUValue,
                    WallAndRoofWindows = _P1Building.ResultsParameterBuilding.MeanUValueLowTemperature.TransparentFenestrationSystems.MeanUValue,
                    GlassRoofsAndSkylightDome = _P1Building.ResultsParameterBuilding.MeanUValueLowTemperature.Rooflights.MeanUValue,
                    GlassDoubleAndCurtainFacade = _P1Building.ResultsParameterBuilding.MeanUValueLowTemperature.CurtainWalls.MeanUValue,
                }
            };
            // These ratios have no threshold check, so a zero denominator gives Infinity or NaN as
            // float division does, without throwing.
            _Suppl3Building.Geometry.WindowAreaShares = new WindowAreaRatios
            {
                AreaPerTotalHullArea = fTransparentHullArea / fConditionedButUntemperedVentilatedNetFloorArea,
                AreaPerNetFloorArea = fTransparentHullArea / _Suppl3Building.Geometry.ThermalConditionedAreas.Area,
                AreaPerTotalHullAreaToOutsideAir = fTransparentHullArea / _Suppl3Building.BuildingFabric.TotalFacadeToOutsideAir.Area
            };

            // Share containers are created empty, each only where its matching area container
            // exists. The total share container is always created.
            if (_Suppl3Building.Geometry.ThermalConditionedAreas != null)
            {
                _Suppl3Building.Geometry.ThermalConditionedAreaShares = new ConditionedAreaQuantities();
            }
            if (_Suppl3Building.Geometry.NotConditionedAreas != null)
            {
                _Suppl3Building.Geometry.NotConditionedAreaShares = new ConditionedAreaQuantities();
            }
            _Suppl3Building.Geometry.TotalAreaShares = new ConditionedAreaQuantities();
        }

        #endregion

        #region New Methods

        /// <summary>
        /// Sets the area reciprocal, then runs the area assignment steps in a fixed order, with the
        /// energy certificates last.
        /// </summary>
        private void Create_Report_BuildingArea()
        {
            fea.Clear();
            // Reciprocal of the thermally conditioned net floor area; for example, 1250 m² gives
            // 0.0008.
            _fAreaToSumUsingMonthlyMethod = 1 / _P1Building.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
            #region Area calculation Step1:
            AssignVisibilities();
            AssignUnitHeating();
            AssignUnitCooling();
            AssignDHW();
            AssignUnitAirCondition();
            AssignUnitLightning();
            CheckforDifferenTwoZoneGroup();
            EnergyCertificates();
            #endregion
        }

        /// <summary>
        /// Each flag is recomputed on every call: true only when the matching unit collection has
        /// at least one entry, otherwise false.
        /// </summary>
        private void AssignVisibilities()
        {
            if (_P1Building.UnitHeating.Count > 0) { _P1Suppl3.Visibilities.IsHeated = true; } else _P1Suppl3.Visibilities.IsHeated = false;
            if (_P1Building.UnitDHW.Count > 0) { _P1Suppl3.Visibilities.HasDHW = true; } else _P1Suppl3.Visibilities.HasDHW = false;
            if (_P1Building.UnitCooling.Count > 0) { _P1Suppl3.Visibilities.IsCooled = true; } else _P1Suppl3.Visibilities.IsCooled = false;
            if (_P1Building.UnitAC.Count > 0) { _P1Suppl3.Visibilities.IsMechanicallyVentilated = true; } else _P1Suppl3.Visibilities.IsMechanicallyVentilated = false;
        }

        #region Calculation of Area

        /// <summary>
        /// Only forwards to AssignEnergyCertificates.
        /// </summary>
        private void EnergyCertificates()
        {
            AssignEnergyCertificates();
        }

        /// <summary>
        /// Unit data is assigned only when DHW units exist. Circuit data is assigned when either
        /// units or circuits exist, so circuits alone still produce circuit data.
        /// </summary>
        private void AssignDHW()
        {
            if (_P1Building.UnitDHW.Values.Count > 0)
            {
                AssignUnitDHW();
            }
            if (_P1Building.UnitDHW.Values.Count > 0 || _P1Building.CircuitDHW.Values.Count > 0)
            {
                AssignCircuitDHW();
            }
        }

        #endregion

        #endregion
    }
}
