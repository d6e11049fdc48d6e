/*
 * Maps a calculated DIN 18599 building model into an AlsaDex Supplement3Project for life-cycle
 * assessment. The entry point returns null unless the model has calculation results with at least
 * one iteration, LCA energy results and a calculation mode of "GEG23" or "EnergyForQNG". Otherwise
 * it creates the project and runs the private transfer steps in a fixed order, then lets the
 * project calculate and validate itself before TransferLCAData runs. The steps share state through
 * fields: the source model, the target project, its report building, the chosen database name and
 * a reciprocal floor area, so they only work after the entry point has set these. Any exception
 * raised while mapping is rethrown as DataMappingExceptionLCA.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P58HeatingDHWSystems;
using AlsaDex;
using EnergySource = AlsaDex.EnergySource;
using System.Runtime.InteropServices;

namespace DalveDex
{
    /// <summary>
    ///     Implementation of Data Mapping LCA
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public partial class DataMappingLCA : IDataMappingLCA
    {
        /// <summary>
        /// Target project, created anew by every entry-point call that passes the guards; its
        /// Visibilities flags are set from the model's unit counts and later read by the generator
        /// step.
        /// </summary>
        private AlsaDex.Supplement3Project lca;
        /// <summary>
        /// Report building of the target project, fetched once the project exists; every transfer
        /// step writes into it.
        /// </summary>
        private AlsaDex.Building m_lcaBuilding;
        /// <summary>
        /// Source model, stored at the start of each entry-point call, even when a guard then
        /// returns null; every step reads it.
        /// </summary>
        private DIN18599DataModel.P0GeneralModel.DIN18599Building m_mod18599;
        /// <summary>
        /// LCA database name; null until the two-argument entry point sets it, after which it stays
        /// on the instance for later calls.
        /// </summary>
        private string strDbLca = null;
        /// <summary>
        /// Reciprocal of the thermally conditioned net floor area, set in
        /// TransferBuildingAreaVolume before the system transfer steps run.
        /// </summary>
        private float m_fTotOcc;

        /// <summary>
        /// True when no database name has been set or when the name equals the default used by the
        /// two-argument entry point.
        /// </summary>
        private bool Is0DinSquared => this.strDbLca == null || this.strDbLca == "OBD_2021_I";

        /// <summary>
        ///     EntryPoint for the Mapping for LCA
        /// </summary>
        public AlsaDex.Supplement3Project TransferdataFromDIN18599BuildingForLCA(
            DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, string pLcaDb = "OBD_2021_I")
        {
            // The single-argument overload does not reset this field, so a later call through that
            // overload reuses the last name set here.
            this.strDbLca = pLcaDb;
            // Delegates so that both entry points share the same guards and the same transfer
            // sequence.
            return TransferdataFromDIN18599BuildingForLCA(pBuilding);
        }

        /// <summary>
        ///     EntryPoint for the Mapping for LCA
        /// </summary>
        public AlsaDex.Supplement3Project TransferdataFromDIN18599BuildingForLCA(
            DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            // The guards run inside this try but return null rather than throwing, so a caller
            // gets null for an unusable model and an exception only for a failure during mapping.
            try
            {
                // Stored before the guards run, so the field holds the latest input even when null
                // is returned.
                m_mod18599 = pBuilding;

                // Check if building is calculated already
                if (m_mod18599?.ResultsParameterBuilding == null)
                {
                    // The null-conditional check also catches a null building, which returns null
                    // here instead of throwing.
                    return null;
                }

                // A model whose calculation has not completed at least one iteration is treated as
                // not yet calculated.
                if (m_mod18599.ResultsParameterBuilding.StatusOfCalculation.sNumberOfIterations < 1)
                {
                    return null;
                }

                // The LCA-specific energy results must be present as well; without them no project
                // is produced.
                if (m_mod18599.EnergyResultsLCA == null)
                {
                    return null;
                }

                // The comparison is exact and case-sensitive, so any other mode string, including
                // null, leads to a null result.
                if (m_mod18599.ResultsParameterBuilding.enumCalculationDoneAccordingTo != "GEG23" &&
                    m_mod18599.ResultsParameterBuilding.enumCalculationDoneAccordingTo != "EnergyForQNG")
                {
                    return null;
                }

                // Create Project
                this.lca = new AlsaDex.Supplement3Project {Building = new Building {Utilization = new Utilization()}};
                // The fresh project runs its visibility check before any building data is mapped
                // into it.
                lca.DoVisibilitiesCheck();

                fillUpDesignationDictionary();

                // Create Building
                m_lcaBuilding = lca.ReportBuildingData;

                // Transfer DIN18599Building data to LCABuilding
                TransferBuildingGeneralFromDIN18599Building();

                fillUpZonesFromDIN();
                // Runs after fillUpZonesFromDIN has filled the zone list; each zone's construction
                // elements are passed to the fabric-totals mapper one zone at a time.
                this.m_lcaBuilding.Zones.ForEach(zone => Mapping4BuildingFabricTotals.TransferSimplifiedConstructionElementsToCERawData(zone.ConstructionElements));
                // These two calls read BuildingFabric.RawElements, which
                // TransferBuildingGeneralFromDIN18599Building has just replaced, so that step has
                // to come first; non-transparent elements are transferred before transparent ones.
                Hlp.TransferLcaCes2InLcaCesNonTransparent(this.m_lcaBuilding.BuildingFabric.RawElements);
                Hlp.TransferLcaCes2InLcaCesTransparent(this.m_lcaBuilding.BuildingFabric.RawElements);

                // Per-zone data transfer runs only after the construction-element raw data has
                // been prepared for every zone.
                this.m_lcaBuilding.Zones.ForEach(this.TransferZoneDataFromDIN18599Zone);

                // Reads ThermalConditionedAreas and the BuildingFabric totals filled by the
                // earlier steps, and derives compactness and window ratios from them.
                TransferBuildingFabricRawFromDIN18599SimplifiedGeometry();
                TransformCesToConformUpstreamLcaRequirements();
                TransferBuildingAreaVolume();

                // The project's own calculation and validation runs after every mapping step, so
                // it sees the complete building; TransferLCAData runs after it.
                this.lca.CalculateValuesAndValidateValues(true);

                this.TransferLCAData();

                return lca;
            }
            catch (Exception ex)
            {
                // A failure in any step, such as a null sub-object in the model, comes out as
                // DataMappingExceptionLCA, with the original exception kept as the inner
                // exception.
                throw new DataMappingExceptionLCA("Error while Transferring data", ex);
            }
        }

        /// <summary>
        /// Fills the report building's identity, utilization, geometry, fabric characteristics and
        /// all energy results from the model, and ends by replacing BuildingFabric, mapping its raw
        /// elements from the simplified geometry when that is present. Later steps rely on the
        /// Geometry, EnergyResults and BuildingFabric objects created here.
        /// </summary>
        private void TransferBuildingGeneralFromDIN18599Building()
        {
            // BuildingGeneral
            if (m_mod18599.ResultsParameterBuilding == null)
            {
                // The entry point has already returned null when this is null, so on that path
                // this guard is never taken.
                return;
            }

            // Typ
            this.m_lcaBuilding.lcaDB = this.strDbLca;
            this.m_lcaBuilding.objectID = m_mod18599.strObjectID;
            this.m_lcaBuilding.Name = m_mod18599.strName;

            // The ModelType created here is the object whose single-zone and multi-zone flags
            // TransferBuildingFabricRawFromDIN18599SimplifiedGeometry sets later.
            this.m_lcaBuilding.Utilization = new Utilization {TypeOfBuildingUse = new TypeOfBuildingUse(), ModelType = new ModelType()};

            // Nutzung
            float? fCurArea;
            // fCurArea serves below as a scratch variable for the unconditioned area.
            fCurArea = 0f;

            // seit Option VL 20 zur Verdunkelung, BGF/BRI für thermisch konditionierte Zonen getrennt ausgeben
            this.m_lcaBuilding.Geometry = new BuildingGeometry
            {
                NetFloorArea = m_mod18599.BuildingAreaAndVolume.AreaVolume_total.fA_NGF,
                Volume = m_mod18599.BuildingAreaAndVolume.AreaVolume_total.fV_e, 
                NumberOfFullFloors = m_mod18599.BuildingGeometry.sn_G
            };
            // Total areas always use the full net floor area; Volume is set to fV_e here and
            // overwritten later in TransferBuildingFabricRawFromDIN18599SimplifiedGeometry.
            this.m_lcaBuilding.Geometry.TotalAreas = new ConditionedAreaQuantities {Area = m_mod18599.BuildingAreaAndVolume.AreaVolume_total.fA_NGF};
            // The conditioned-area object is replaced, and marked as reference area, only when the
            // conditioned net floor area exceeds 0.01; otherwise it stays as the BuildingGeometry
            // constructor leaves it, and later steps still read its Area.
            if (m_mod18599.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF > 0.01f)
            {
                this.m_lcaBuilding.Geometry.ThermalConditionedAreas = new ConditionedAreaQuantities
                {
                    Area = m_mod18599.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF, 
                    IsReferenceArea = true
                };
            }

            // Computed only when the newly created geometry already holds a non-null
            // NotConditionedAreas; the value is total minus conditioned net floor area, with
            // anything below 0.01 set to 0. Example: 1200 total and 1000 conditioned give 200,
            // while equal areas give 0.
            this.m_lcaBuilding.Geometry.NotConditionedAreas = this.m_lcaBuilding.Geometry.NotConditionedAreas == null
                ? null
                : new ConditionedAreaQuantities
                {
                    Area = (fCurArea = m_mod18599.BuildingAreaAndVolume.AreaVolume_total.fA_NGF -
                            m_mod18599.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF) < 0.01f
                        ? 0
                        : fCurArea.Value
                };

            // The residential area taken from the GEG results is filled only when a residential
            // result exists and its area is above 0.1.
            if (m_mod18599.ResultsGEG20 != null && m_mod18599.ResultsGEG20.Residential != null &&
                m_mod18599.ResultsGEG20.Residential.fA_N > 0.1f)
            {
                this.m_lcaBuilding.Geometry.Residential.NetFloorAreaFromOtherQuantity = new ConditionedAreaQuantities
                {
                    Area = m_mod18599.ResultsGEG20.Residential.fA_N
                };
            }

            float fAReferenceResidential = 0;
            // When any zone has the residential main category, the living-area quantity takes
            // fAReferenceResidential, which is 0 at this point, and the number of living units is
            // set to 0.
            if (m_mod18599.Zones.Values.Cast<P0Zone>().
                Select(x => x).Where(x => x.enMainCategory == ZoneMainCategory.Residential)
                .Any())
            {

                this.m_lcaBuilding.Geometry.Residential.NetFloorAreaFromLivingArea = new ConditionedAreaQuantities
                { 
                    Area = fAReferenceResidential
                    
                };
                this.m_lcaBuilding.Geometry.Residential.NumberOfLivingUnits = 0;
            }


            // The assignment inside the initializer below sets this flag before
            // IsDetailedEntryOfConstructionElements reads it; object-initializer members are
            // evaluated in written order, so the two flags always end up opposite.
            bool bIsSimplifiedGeometricEntry = false;

            // Simplified entry is true only when simplified geometry exists and has at least one
            // construction element; the ternary just returns that same value. Both
            // characteristic-length flags follow bGetLandBFromSimplificationP1.
            this.m_lcaBuilding.Characteristics = new BuildingCharacteristics()
            {
                BuildingFabricSpecs = new BuildingFabricSpecs()
                {
                    IsSimplifiedEntryOfConstructionElements = (bIsSimplifiedGeometricEntry = m_mod18599.SimplifiedGeometryAssigningFromBuilding != null &&
                                                              m_mod18599.SimplifiedGeometryAssigningFromBuilding.ConstructionElements.Count > 0)
                        ? bIsSimplifiedGeometricEntry
                        : false,
                    IsDetailedEntryOfConstructionElements = bIsSimplifiedGeometricEntry == false,
                    IsCharacteristicLengthAndWidthApproximation =
                        m_mod18599.BuildingGeometry.bGetLandBFromSimplificationP1 == true,
                    IsCharacteristicLengthAndWidthStandard =
                        m_mod18599.BuildingGeometry.bGetLandBFromSimplificationP1 == false
                }
            };

            // Ergebnisdaten
            this.m_lcaBuilding.EnergyResults = new EnergyResults {EnergyNeed = new AlsaDex.EnergyResult {Absolute = new EnergyResultWithShareAndEnergyCarriers()}};

            // Nutzenergiebedarf
            this.TransferNutzenergieFromDIN18599Building(this.m_lcaBuilding.EnergyResults.EnergyNeed.Absolute, m_mod18599.NetEnergy);

            // Endenergiebedarf    
            this.m_lcaBuilding.EnergyResults.RawEnergyResultsBySource = new RawEnergyResultsBySource {EnergySource = new List<EnergySource>()};
            // One raw entry is added per final-energy source, in the dictionary's enumeration
            // order, regardless of the type switch further down.
            foreach (P1FinalEnergyValues curEnergyOfSrc in m_mod18599.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                this.m_lcaBuilding.EnergyResults.RawEnergyResultsBySource.EnergySource.Add(Hlp.Map18599FinalEnergyValuesToLCAEnergySource(curEnergyOfSrc, m_mod18599));
            }


            // The loop below only writes into sub-objects of these three containers, so they are
            // created before it starts.
            this.m_lcaBuilding.EnergyResults.DeliveredEnergy = new DeliveredEnergy();
            this.m_lcaBuilding.EnergyResults.PrimaryEnergy = new EnergyResultConversionAggregates();
            this.m_lcaBuilding.EnergyResults.CO2 = new EnergyResultConversionAggregates();

            // Target containers for one source (delivered energy, primary energy and CO2); they
            // are reset to null for every source.
            AlsaDex.EnergyResultConversionAndEnergyCarriers curERCurentEnergy = null;
            AlsaDex.EnergyResultConversionAndEnergyCarriers curERCurentPrimaryEnergy = null;
            AlsaDex.EnergyResultConversionAndEnergyCarriers curERCurentCO2 = null;

            DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource curES = null;
            // Conversion factors for the current source; each pass resets them to 1, and they are
            // overwritten from the energy source when the lookup finds one.
            float fConversionFactorFromFinalEnergyToPrimaryOnlyRenewable = 0;
            float fConversionFactorFromFinalEnergyToCO2 = 0;

            foreach (P1FinalEnergyValues curEnergyOfSrc in m_mod18599.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                curERCurentEnergy = null;
                curERCurentPrimaryEnergy = null;
                curERCurentCO2 = null;
                fConversionFactorFromFinalEnergyToPrimaryOnlyRenewable = 1;
                fConversionFactorFromFinalEnergyToCO2 = 1;
                curES = m_mod18599.GetEnergySource(curEnergyOfSrc.strEnergySourceID);
                // A source whose ID has no matching energy source in the model is skipped
                // entirely, because the switch only runs when the lookup succeeds.
                if (curES != null)
                {
                    fConversionFactorFromFinalEnergyToPrimaryOnlyRenewable =
                        curES.GetConversionFactorFromFinalEnergyToPrimaryOnlyRenewable();
                    fConversionFactorFromFinalEnergyToCO2 = curES.GetConversionFactorFromFinalEnergyToCO2();
                    // Chooses the target containers by flow type: incoming electricity, other
                    // incoming sources, produced electricity, or other produced energy; any other
                    // type is ignored. A break inside an if leaves only the switch, so the loop
                    // continues with the next source.
                    switch (curEnergyOfSrc.enTypeOfEnergySource)
                    {
                        case TypeOfEnergySource.In:
                            // Incoming electricity is written twice: first into
                            // ElectricalEnergyDemand through the plain helpers, then into
                            // ElectricalEnergyIn through the ScopeCustomer helpers, each time with
                            // a scale factor of 1.
                            if (curES.enCategory ==
                                DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource
                                    .Electrical) // PV (=in)
                            {
                                curERCurentEnergy =
                                    this.m_lcaBuilding.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute;
                                curERCurentPrimaryEnergy =
                                    this.m_lcaBuilding.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute;
                                curERCurentCO2 = this.m_lcaBuilding.EnergyResults.CO2.ElectricalEnergyDemand.Absolute;
                                // A null Absolute on the demand container skips both writes for
                                // this source.
                                if (curERCurentEnergy == null)
                                {
                                    break;
                                }

                                EnergyResultsWithShares lcaCurrentEnergyStreamScopeCityHall =
                                    Hlp.TransferEndenergieFromDIN18599BuildingForOneSource(
                                        curERCurentEnergy.ByEnergyCarrier, curERCurentEnergy, curEnergyOfSrc, 1f);
                                // Primary energy and CO2 are filled in one call from the same
                                // source values, using the renewable-only primary factor and the
                                // CO2 factor read above.
                                Hlp.TransferPrimaerenergieFromDIN18599BuildingForOneSource(
                                    curERCurentPrimaryEnergy.ByEnergyCarrier,
                                    curERCurentPrimaryEnergy,
                                    curERCurentCO2.ByEnergyCarrier,
                                    curERCurentCO2,
                                    curEnergyOfSrc,
                                    fConversionFactorFromFinalEnergyToPrimaryOnlyRenewable,
                                    fConversionFactorFromFinalEnergyToCO2);
                                curERCurentEnergy = this.m_lcaBuilding.EnergyResults.DeliveredEnergy
                                    .ElectricalEnergyIn.Absolute;
                                curERCurentPrimaryEnergy = this.m_lcaBuilding.EnergyResults.PrimaryEnergy
                                    .ElectricalEnergyIn.Absolute;
                                curERCurentCO2 = this.m_lcaBuilding.EnergyResults.CO2.ElectricalEnergyIn.Absolute;
                                // By this point the demand side has already been written, so only
                                // the ElectricalEnergyIn part is skipped.
                                if (curERCurentEnergy == null)
                                {
                                    break;
                                }

                                EnergyResultsWithShares lcaCurrentEnergyStreamLocalConsumption =
                                    Hlp.TransferEndenergieFromDIN18599BuildingForOneSourceScopeCustomer(
                                        curERCurentEnergy.ByEnergyCarrier, curERCurentEnergy, curEnergyOfSrc, 1f);
                                Hlp.TransferPrimaerenergieFromDIN18599BuildingForOneSourceScopeCustomer(
                                    curERCurentPrimaryEnergy.ByEnergyCarrier,
                                    curERCurentPrimaryEnergy,
                                    curERCurentCO2.ByEnergyCarrier,
                                    curERCurentCO2,
                                    curEnergyOfSrc,
                                    fConversionFactorFromFinalEnergyToPrimaryOnlyRenewable,
                                    fConversionFactorFromFinalEnergyToCO2);
                            }
                            else
                            {
                                // Non-electrical incoming sources go only into OtherEnergySources,
                                // through the ScopeCustomer helpers.
                                curERCurentEnergy =
                                    this.m_lcaBuilding.EnergyResults.DeliveredEnergy.OtherEnergySources.Absolute;
                                curERCurentPrimaryEnergy =
                                    this.m_lcaBuilding.EnergyResults.PrimaryEnergy.OtherEnergySources.Absolute;
                                curERCurentCO2 = this.m_lcaBuilding.EnergyResults.CO2.OtherEnergySources.Absolute;
                                if (curERCurentEnergy == null)
                                {
                                    break;
                                }

                                EnergyResultsWithShares lcaCurrentEnergyStreamLocalConsumption =
                                    Hlp.TransferEndenergieFromDIN18599BuildingForOneSourceScopeCustomer(
                                        curERCurentEnergy.ByEnergyCarrier, curERCurentEnergy, curEnergyOfSrc, 1f);
                                Hlp.TransferPrimaerenergieFromDIN18599BuildingForOneSourceScopeCustomer(
                                    curERCurentPrimaryEnergy.ByEnergyCarrier,
                                    curERCurentPrimaryEnergy,
                                    curERCurentCO2.ByEnergyCarrier,
                                    curERCurentCO2,
                                    curEnergyOfSrc,
                                    fConversionFactorFromFinalEnergyToPrimaryOnlyRenewable,
                                    fConversionFactorFromFinalEnergyToCO2);
                            }

                            break;
                        case TypeOfEnergySource.Produced:
                            // Produced sources are split by an ordinal, case-sensitive substring
                            // test on the source's object ID, not by its category as in the
                            // incoming case.
                            if (curES.strObjectID.Contains("Electrical")) // PV (=out)
                            {
                                curERCurentEnergy =
                                    this.m_lcaBuilding.EnergyResults.DeliveredEnergy.ElectricalEnergyProduced.Absolute;
                                curERCurentPrimaryEnergy =
                                    this.m_lcaBuilding.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced.Absolute;
                                curERCurentCO2 = this.m_lcaBuilding.EnergyResults.CO2.ElectricalEnergyProduced.Absolute;
                                // A null Absolute here just skips the write instead of breaking
                                // out of the switch; the effect on the result is the same.
                                if (curERCurentEnergy != null)
                                {
                                    EnergyResultsWithShares lcaCurrentEnergyStreamScopeCityHall =
                                        Hlp.TransferEndenergieFromDIN18599BuildingForOneSourceProduced(
                                            curERCurentEnergy.ByEnergyCarrier, curERCurentEnergy, curEnergyOfSrc, 1f);
                                    Hlp.TransferPrimaerenergieFromDIN18599BuildingForOneSourceProduced(
                                        curERCurentPrimaryEnergy.ByEnergyCarrier,
                                        curERCurentPrimaryEnergy,
                                        curERCurentCO2.ByEnergyCarrier,
                                        curERCurentCO2,
                                        curEnergyOfSrc,
                                        fConversionFactorFromFinalEnergyToPrimaryOnlyRenewable,
                                        fConversionFactorFromFinalEnergyToCO2);
                                }
                            }
                            else
                            {
                                // These containers come from the DeliveredEnergy, PrimaryEnergy and CO2
                                // constructors above and are shared by every produced non-electrical
                                // source, so every such source ends up in the result.

                                curERCurentEnergy = this.m_lcaBuilding.EnergyResults.DeliveredEnergy
                                    .ProducedAndUsedThermalEnergies.Absolute;
                                curERCurentPrimaryEnergy = this.m_lcaBuilding.EnergyResults.PrimaryEnergy
                                    .ProducedAndUsedThermalEnergies.Absolute;
                                curERCurentCO2 = this.m_lcaBuilding.EnergyResults.CO2.ProducedAndUsedThermalEnergies
                                    .Absolute;
                                if (curERCurentEnergy != null)
                                {
                                    EnergyResultsWithShares lcaCurrentEnergyStreamScopeCityHall =
                                        Hlp.TransferEndenergieFromDIN18599BuildingForOneSourceProduced(
                                            curERCurentEnergy.ByEnergyCarrier, curERCurentEnergy, curEnergyOfSrc, 1f);
                                    Hlp.TransferPrimaerenergieFromDIN18599BuildingForOneSourceProduced(
                                        curERCurentPrimaryEnergy.ByEnergyCarrier,
                                        curERCurentPrimaryEnergy,
                                        curERCurentCO2.ByEnergyCarrier,
                                        curERCurentCO2,
                                        curEnergyOfSrc,
                                        fConversionFactorFromFinalEnergyToPrimaryOnlyRenewable,
                                        fConversionFactorFromFinalEnergyToCO2);
                                }
                            }


                            break;
                        default:
                            break;
                    }
                }
            }


            #region DeliveredEnergyUsedAndProduced

            // Electricity used is the demand total minus the ElectricalEnergyIn total, with a null
            // ElectricalEnergyIn counted as 0. Example: a demand of 5000 and an incoming amount of
            // 3000 give 2000.
            this.m_lcaBuilding.EnergyResults.DeliveredEnergy.ElectricalEnergyUsedProduced.Absolute.Total =
                this.m_lcaBuilding.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute.Total -
                (this.m_lcaBuilding.EnergyResults.DeliveredEnergy.ElectricalEnergyIn != null
                    ? this.m_lcaBuilding.EnergyResults.DeliveredEnergy.ElectricalEnergyIn.Absolute.Total
                    : 0);

            // Unlike the delivered-energy side, the primary-energy container for this difference
            // is created here; both of its fields are then set by the same subtraction.
            this.m_lcaBuilding.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced =
                new EnergyResultConversion {Absolute = new EnergyResultConversionAndEnergyCarriers()};
            this.m_lcaBuilding.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy =
                this.m_lcaBuilding.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.DeliveredEnergy -
                (this.m_lcaBuilding.EnergyResults.PrimaryEnergy.ElectricalEnergyIn != null
                    ? this.m_lcaBuilding.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute.DeliveredEnergy
                    : 0);
            this.m_lcaBuilding.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 =
                this.m_lcaBuilding.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2 -
                (this.m_lcaBuilding.EnergyResults.PrimaryEnergy.ElectricalEnergyIn != null
                    ? this.m_lcaBuilding.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute.PrimaryEnergyOrCO2
                    : 0);


            // The CO2 side repeats the two subtractions, for delivered energy and for the CO2
            // value.
            this.m_lcaBuilding.EnergyResults.CO2.ElectricalEnergyUsedProduced =
                new EnergyResultConversion {Absolute = new EnergyResultConversionAndEnergyCarriers()};
            this.m_lcaBuilding.EnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy =
                this.m_lcaBuilding.EnergyResults.CO2.ElectricalEnergyDemand.Absolute.DeliveredEnergy -
                (this.m_lcaBuilding.EnergyResults.CO2.ElectricalEnergyIn != null
                    ? this.m_lcaBuilding.EnergyResults.CO2.ElectricalEnergyIn.Absolute.DeliveredEnergy
                    : 0);
            this.m_lcaBuilding.EnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 =
                this.m_lcaBuilding.EnergyResults.CO2.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2 -
                (this.m_lcaBuilding.EnergyResults.CO2.ElectricalEnergyIn != null
                    ? this.m_lcaBuilding.EnergyResults.CO2.ElectricalEnergyIn.Absolute.PrimaryEnergyOrCO2
                    : 0);

            #endregion

            #region DeliveredEnergy

            // Each of the six delivered-energy aggregates gets a new container filled by its own
            // helper; the three without environmental energy read Q_f_in and the three including
            // it read Q_f.
            this.m_lcaBuilding.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux =
                new EnergyResult {Absolute = new EnergyResultWithShareAndEnergyCarriers()};
            Hlp.TransferEnergyWithoutEnvironmentalWithoutAux("", m_lcaBuilding.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, m_mod18599.FinalEnergyHs.TotalFinalEnergy.Q_f_in);

            this.m_lcaBuilding.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux =
                new EnergyResult {Absolute = new EnergyResultWithShareAndEnergyCarriers()};
            Hlp.TransferEnergyWithoutEnvironmentalOnlyAux("", m_lcaBuilding.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute, m_mod18599.FinalEnergyHs.TotalFinalEnergy.Q_f_in);

            this.m_lcaBuilding.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux =
                new EnergyResult {Absolute = new EnergyResultWithShareAndEnergyCarriers()};
            Hlp.TransferEnergyWithoutEnvironmentalIncludingAux("", m_lcaBuilding.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, m_mod18599.FinalEnergyHs.TotalFinalEnergy.Q_f_in);

            this.m_lcaBuilding.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux =
                new EnergyResult {Absolute = new EnergyResultWithShareAndEnergyCarriers()};
            Hlp.TransferEnergyIncludingEnvironmentalWithoutAux("", m_lcaBuilding.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.Absolute, m_mod18599.FinalEnergyHs.TotalFinalEnergy.Q_f);

            this.m_lcaBuilding.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux =
                new EnergyResult {Absolute = new EnergyResultWithShareAndEnergyCarriers()};
            Hlp.TransferEnergyIncludingEnvironmentalOnlyAux("", m_lcaBuilding.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.Absolute, m_mod18599.FinalEnergyHs.TotalFinalEnergy.Q_f);

            // This is the only aggregate that gets a MonthlyValues list before its helper runs.
            this.m_lcaBuilding.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux =
                new EnergyResult {Absolute = new EnergyResultWithShareAndEnergyCarriers {MonthlyValues = new List<EnergyResultWithShareAndEnergyCarriers>()}};
            Hlp.TransferEnergyIncludingEnvironmentalIncludingAux("", m_lcaBuilding.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.Absolute, m_mod18599.FinalEnergyHs.TotalFinalEnergy.Q_f);

            #endregion

            #region PrimaryEnergy

            // Primary energy has only the three aggregates without environmental energy, and all
            // three read the non-renewable Q_p_in.
            this.m_lcaBuilding.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux =
                new EnergyResult {Absolute = new EnergyResultWithShareAndEnergyCarriers()};
            Hlp.TransferEnergyWithoutEnvironmentalWithoutAux("", m_lcaBuilding.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, m_mod18599.PrimaryEnergyNonRenewable.Q_p_in);

            this.m_lcaBuilding.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux =
                new EnergyResult {Absolute = new EnergyResultWithShareAndEnergyCarriers()};
            Hlp.TransferEnergyWithoutEnvironmentalOnlyAux("", m_lcaBuilding.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute, m_mod18599.PrimaryEnergyNonRenewable.Q_p_in);

            this.m_lcaBuilding.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux =
                new EnergyResult {Absolute = new EnergyResultWithShareAndEnergyCarriers()};
            Hlp.TransferEnergyWithoutEnvironmentalIncludingAux("", m_lcaBuilding.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, m_mod18599.PrimaryEnergyNonRenewable.Q_p_in);

            #endregion



            // Gebäudehülle und Tragstruktur
            this.m_lcaBuilding.BuildingFabric = new BuildingFabricTotals();

            // BuildingFabric has just been replaced, so without simplified geometry its
            // RawElements stay as the BuildingFabricTotals constructor sets them; the entry point
            // reads RawElements shortly after this method.
            if (m_mod18599.SimplifiedGeometryAssigningFromBuilding != null)
            {
                this.m_lcaBuilding.BuildingFabric.RawElements = Hlp.MapConstructionElementsToBaseCE(m_lcaBuilding, m_mod18599.SimplifiedGeometryAssigningFromBuilding.ConstructionElements, false, true, m_mod18599, lca);
            }
        }

        /// <summary>
        /// Derives the zone model type, volumes, compactness, mean U-values and window ratios from
        /// the geometry and fabric filled earlier. The transmission-area sum is computed first
        /// because most ratios below divide it or divide by it.
        /// </summary>
        private void TransferBuildingFabricRawFromDIN18599SimplifiedGeometry()
        {
            if (m_mod18599.ResultsParameterBuilding == null)
            {
                return;
            }

            // AddUpAndGetShares receives the conditioned area and returns the summed transmission
            // area used in the compactness and window ratios.
            float fSumNormTransmissionArea = this.m_lcaBuilding.BuildingFabric.AddUpAndGetShares(m_lcaBuilding.Geometry.ThermalConditionedAreas.Area);
            float fSumNormTransparentArea = (float) this.m_lcaBuilding.BuildingFabric.TotalTransparentAreas.Area;

            // More than one conditioned zone gives a multi-zone model and exactly one gives a
            // single-zone model; with zero zones neither flag is changed here.
            if (m_lcaBuilding.Geometry.NumberOfZonesThermallyConditioned > 1)
            {
                m_lcaBuilding.Utilization.ModelType.MultiZone = true;
                m_lcaBuilding.Utilization.ModelType.SingleZone = false;
            }

            if (m_lcaBuilding.Geometry.NumberOfZonesThermallyConditioned == 1)
            {
                m_lcaBuilding.Utilization.ModelType.MultiZone = false;
                m_lcaBuilding.Utilization.ModelType.SingleZone = true;
            }

            var bIsThermallyConditionedAreaNonzero = m_lcaBuilding.Geometry.ThermalConditionedAreas.Area > 0.1f;

            // Volume is overwritten with fV, replacing the fV_e set in the general step; fV_e
            // moves to BuildingVolume.
            m_lcaBuilding.Geometry.Volume = m_mod18599.BuildingAreaAndVolume.AreaVolume_total.fV;
            m_lcaBuilding.Geometry.BuildingVolume = m_mod18599.BuildingAreaAndVolume.AreaVolume_total.fV_e;

            // Each ratio is formed only when its divisor is above 0.1: both ratios when volume and
            // conditioned area qualify, one ratio when only one of them does, and null when
            // neither does. Example: transmission area 1500, conditioned area 1000 and volume 4000
            // give 1.5 and 0.375.
            m_lcaBuilding.Geometry.Compactness =
                m_lcaBuilding.Geometry.BuildingVolume > 0.1f && bIsThermallyConditionedAreaNonzero
                    ? new CompactnessRatios
                    {
                        CompactnessToNetFloorArea = fSumNormTransmissionArea / m_lcaBuilding.Geometry.ThermalConditionedAreas.Area,
                        CompactnessToVolume = fSumNormTransmissionArea / m_lcaBuilding.Geometry.BuildingVolume
                    }
                    : m_lcaBuilding.Geometry.BuildingVolume > 0.1f
                        ? new CompactnessRatios {CompactnessToVolume = fSumNormTransmissionArea / m_lcaBuilding.Geometry.BuildingVolume}
                        : bIsThermallyConditionedAreaNonzero
                            ? new CompactnessRatios {CompactnessToNetFloorArea = fSumNormTransmissionArea / m_lcaBuilding.Geometry.ThermalConditionedAreas.Area}
                            : (CompactnessRatios) null;

            // Mean values are copied unchanged from the model's results; the same four component
            // groups are filled for normal-temperature and low-temperature zones.
            m_lcaBuilding.EnvelopeAndStructure.MeanTransmissionHeatGain =
                m_mod18599.ResultsParameterBuilding.fH_T_rel_IncludingFX;
            m_lcaBuilding.EnvelopeAndStructure.HeatTransferCoefficients = new HeatTransferCoefficients
            {
                DefaultTempreatureZones = new MeanValueOfComponentTypes
                {
                    OpaqueComponents = m_mod18599.ResultsParameterBuilding.MeanUValueNormalTemperature.OpaqueCEsToOutside.MeanUValue,
                    WallAndRoofWindows = m_mod18599.ResultsParameterBuilding.MeanUValueNormalTemperature.TransparentFenestrationSystems.MeanUValue,
                    GlassRoofsAndSkylightDome = m_mod18599.ResultsParameterBuilding.MeanUValueNormalTemperature.Rooflights.MeanUValue,
                    GlassDoubleAndCurtainFacade = m_mod18599.ResultsParameterBuilding.MeanUValueNormalTemperature.CurtainWalls.MeanUValue
                },
                LowTemperatureZones = new MeanValueOfComponentTypes
                {
                    OpaqueComponents = m_mod18599.ResultsParameterBuilding.MeanUValueLowTemperature.OpaqueCEsToOutside.MeanUValue,
                    WallAndRoofWindows = m_mod18599.ResultsParameterBuilding.MeanUValueLowTemperature.TransparentFenestrationSystems.MeanUValue,
                    GlassRoofsAndSkylightDome = m_mod18599.ResultsParameterBuilding.MeanUValueLowTemperature.Rooflights.MeanUValue,
                    GlassDoubleAndCurtainFacade = m_mod18599.ResultsParameterBuilding.MeanUValueLowTemperature.CurtainWalls.MeanUValue
                }
            };

            // Unlike the compactness ratios, these divisions have no threshold; they are
            // floating-point, so a zero divisor gives infinity or NaN rather than an exception.
            // Example: transparent area 300, transmission area 1500 and conditioned area 1000 give
            // 0.2 and 0.3.
            m_lcaBuilding.Geometry.WindowAreaShares = new WindowAreaRatios
            {
                AreaPerTotalHullArea = fSumNormTransparentArea / fSumNormTransmissionArea,
                AreaPerNetFloorArea =
                    fSumNormTransparentArea / m_lcaBuilding.Geometry.ThermalConditionedAreas.Area,
                AreaPerTotalHullAreaToOutsideAir = fSumNormTransparentArea
                    / m_lcaBuilding.BuildingFabric.TotalFacadeToOutsideAir.Area
            };

            // Share objects are created empty, one for each area quantity that exists;
            // TotalAreaShares is created in every case.
            if (this.m_lcaBuilding.Geometry.ThermalConditionedAreas != null)
            {
                this.m_lcaBuilding.Geometry.ThermalConditionedAreaShares = new ConditionedAreaQuantities();
            }

            if (this.m_lcaBuilding.Geometry.NotConditionedAreas != null)
            {
                this.m_lcaBuilding.Geometry.NotConditionedAreaShares = new ConditionedAreaQuantities();
            }

            m_lcaBuilding.Geometry.TotalAreaShares = new ConditionedAreaQuantities();
        }

        /// <summary>
        /// Runs the system component transfers in a fixed order, after setting the shared
        /// reciprocal area and the visibility flags.
        /// </summary>
        private void TransferBuildingAreaVolume()
        {
            gju.Clear();

            this.m_fTotOcc = 1 / m_mod18599.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            // Has to run before transfer4Generator, which checks IsHeated to decide whether to map
            // generator units.
            this.fillUpVisibilitiesFromDIN();

            this.transfer4OverallSystem();

            this.transfer4Generator();

            this.transfer4Terminals();

            this.transfer4Storage();

            this.transfer4EnergyCarriers();

            this.transfer4Cooling();

            this.transfer4Network();
        }

        /// <summary>
        /// Each flag is true when the model has at least one unit of that kind; AC units mark the
        /// building as mechanically ventilated.
        /// </summary>
        private void fillUpVisibilitiesFromDIN()
        {
            this.lca.Visibilities.IsHeated = m_mod18599.UnitHeating.Count > 0;
            this.lca.Visibilities.HasDHW = m_mod18599.UnitDHW.Count > 0;
            this.lca.Visibilities.IsCooled = m_mod18599.UnitCooling.Count > 0;
            this.lca.Visibilities.IsMechanicallyVentilated = m_mod18599.UnitAC.Count > 0;
        }

        /// <summary>
        /// Network transfer runs last in TransferBuildingAreaVolume and has no condition.
        /// </summary>
        private void transfer4Network()
        {
            TransferBuildingFabricRawFromDIN18599HeatingDHWNetworks();
        }

        /// <summary>
        /// Circulation terminals need DHW units, while distribution terminals need DHW units or DHW
        /// circuits, so with circuits but no units only the distribution step runs.
        /// </summary>
        private void transfer4Terminals()
        {
            if (m_mod18599.UnitDHW.Values.Count > 0)
            {
                TransferBuildingFabricRawFromDIN18599HeatingDHWCirculationTerminalsUnits();
            }

            if ((m_mod18599.UnitDHW.Values.Count > 0) || (m_mod18599.CircuitDHW.Values.Count > 0))
            {
                TransferBuildingFabricRawFromDIN18599HeatingDHWDistributionTerminalsUnits();
            }
        }

        /// <summary>
        /// Each generator-side transfer runs only when the model contains matching units or
        /// circuits; generator and heat source types are matched by name, ignoring case.
        /// </summary>
        private void transfer4Generator()
        {
            // Both generator-unit steps depend on IsHeated, which fillUpVisibilitiesFromDIN sets
            // from the heating unit count.
            if (this.lca.Visibilities.IsHeated)
            {
                TransferBuildingFabricRawFromDIN18599HeatingDHWGeneratorUnits();
            }

            if (this.lca.Visibilities.IsHeated)
            {
                TransferBuildingFabricRawFromDIN18599HeatingDHWGeneratorUnitsAggregate();
            }

            // Air-circuit and recirculation stations are mapped here; their circuits follow only
            // after the collector and heat pump steps.
            if (m_mod18599.CircuitAir.Values.Count > 0)
            {
                TransferBuildingFabricRawFromDIN18599HeatingDHWAirCirculationStation();
            }

            if (m_mod18599.CircuitHeatAirRV.Values.Count > 0)
            {
                TransferBuildingFabricRawFromDIN18599HeatingDHWAirCirculationStationRecirc();
            }

            if (m_mod18599.UnitHeating.Values.Count > 0)
            {
                // Cast throws InvalidCastException if any heating unit is not a
                // P5HeatGenerationUnit, and a null generator type throws NullReferenceException
                // because Equals is called on it; either surfaces as DataMappingExceptionLCA. The
                // collector step runs when any unit is "SolarFlat".
                if (
                    Enumerable.Any(from P5HeatGenerationUnit curUnit in
                            m_mod18599.UnitHeating.Values.Cast<P5HeatGenerationUnit>()
                        where curUnit.enumGeneratorType.Equals("SolarFlat", StringComparison.InvariantCultureIgnoreCase)
                        select curUnit))
                {
                    TransferBuildingFabricRawFromDIN18599HeatingDHWCollectorUnit();
                }
            }

            // Heat pump units are mapped in one call when at least one heating unit is a heat
            // pump, however many there are.
            if (m_mod18599.UnitHeating.Values.Count > 0)
            {
                if (
                    Enumerable.Any(from P5HeatGenerationUnit curUnit in
                            m_mod18599.UnitHeating.Values.Cast<P5HeatGenerationUnit>()
                        where curUnit.enumGeneratorType.Equals("HeatPump", StringComparison.InvariantCultureIgnoreCase)
                        select curUnit))
                {
                    TransferBuildingFabricRawFromDIN18599HeatingDHWHeatPumpUnit();
                }
            }

            if (m_mod18599.CircuitAir.Values.Count > 0)
            {
                TransferBuildingFabricRawFromDIN18599HeatingDHWAirCirculationStationCircuit();
            }

            if (m_mod18599.CircuitHeatAirRV.Values.Count > 0)
            {
                TransferBuildingFabricRawFromDIN18599HeatingDHWAirCirculationStationRecircCircuit();
            }

            // The heat exchanger is mapped when any heat pump uses "Exhaust" or "Both" as heat
            // source; the heat source type is null-checked before comparing, unlike the generator
            // type. Because && binds tighter than ||, each half also requires heating units.
            if (
                m_mod18599.UnitHeating.Values.Count > 0 &&
                Enumerable.Any(
                    from P5HeatGenerationUnit curUnit in m_mod18599.UnitHeating.Values.Cast<P5HeatGenerationUnit>()
                    where curUnit.enumGeneratorType.Equals("HeatPump", StringComparison.InvariantCultureIgnoreCase)
                          && curUnit.enumHeatSourceType != null
                          && curUnit.enumHeatSourceType.Equals("Exhaust", StringComparison.InvariantCultureIgnoreCase)
                    select curUnit)
                || m_mod18599.UnitHeating.Values.Count > 0 &&
                Enumerable.Any(
                    from P5HeatGenerationUnit curUnit in m_mod18599.UnitHeating.Values.Cast<P5HeatGenerationUnit>()
                    where curUnit.enumGeneratorType.Equals("HeatPump", StringComparison.InvariantCultureIgnoreCase)
                          && curUnit.enumHeatSourceType != null
                          && curUnit.enumHeatSourceType.Equals("Both", StringComparison.InvariantCultureIgnoreCase)
                    select curUnit))
            {
                TransferBuildingFabricRawFromDIN18599HeatingDHWHeatExchanger();
            }
        }
    }
}
