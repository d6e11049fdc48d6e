/*
 * Turns monthly results of heating, hot-water, residential-ventilation, cooling and air-handling
 * units into zone and building balances of net, final and primary energy, and derives H_T' and
 * mean U-values from zone geometry. CollectNetAndFinalEnergyBeforeConsideringProducedEnergy clears
 * all results, runs DistributeEnergiesFromHVACToZones to split each unit's parts onto zones and
 * book final energy per energy source, then fills net energy and sums zone buckets into the
 * building. The primary-energy methods read factors that this step copies onto the buckets, so
 * they run after it. Many virtual members are empty or fixed so derived calculators can replace
 * single steps.
 */
using System;
using System.Linq;
using BeldeRen;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.EnEV;

namespace DIN18599P1Calculator
{
    /// <summary>
    /// This class is the base class for all calculator for P1. It offers "default" methods.
    /// If a method is not provided for DIN V 18599, ICalc Default is provided.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P1Calculator : IDIN18599P1Calculator
    {
        #region Properties, variables

        /// <summary>
        /// Consistency helper created once in the constructor with the same two interface bundles.
        /// The geometry, DHW-demand, internal-load and reference-building methods of this class
        /// only forward to it, so their results depend entirely on its implementation.
        /// </summary>
        internal P1CheckConsistency CheckConsistency;

        /// <summary>
        /// Bundle whose theEvents member carries warnings and errors. Every use in this class
        /// checks theEvents for null first, so a calculator built without an event sink runs
        /// without reporting anything.
        /// </summary>
        internal AdditionalInterfaces theAdditionalInterfaces;
        /// <summary>
        /// Second bundle, stored as passed and also handed to the consistency helper, so both
        /// objects work against the same calculator interfaces.
        /// </summary>
        internal CalculatorsInterfaces theCalculatorsInterfaces;

        #endregion

        #region Construction
        /// <summary>
        /// The constructor
        /// </summary>
        /// <param name="pAdditionalInterfaces"></param>
        /// <param name="pCalculatorsInterfaces"></param>
        public P1Calculator(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces)
        {
            // Both bundles are kept by reference. The helper created below receives the same
            // instances, so warnings raised here and warnings raised in the helper go to one event
            // sink.
            theAdditionalInterfaces = pAdditionalInterfaces;
            theCalculatorsInterfaces = pCalculatorsInterfaces;

            CheckConsistency = new P1CheckConsistency(pAdditionalInterfaces, pCalculatorsInterfaces);
        }
        #endregion

        /// <summary>
        /// The method indicates if a PV system should be placed in the ref building. This is relevant for EnEV (only).
        /// </summary>
        /// <returns></returns>
        protected internal virtual bool CanHavePVInReferenceBuilding()
        {
            // The base calculator never asks for a PV system in the reference building; a derived
            // calculator returns true to enable it.
            return false;
        }

        /// <summary>
        /// Resets the results of the energy balance. 
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal virtual void ResetResultsEnergyBuilding(DIN18599Building pBuilding)
        {
            // Each result object is replaced by a new instance rather than cleared in place, so
            // nothing computed in an earlier run survives in the building. The two final-energy
            // objects are bound to the building through their constructor argument.
            pBuilding.NetEnergy = new P1NetEnergy();
            pBuilding.FinalEnergyHi = new P1FinalEnergyBuilding(pBuilding);
            pBuilding.FinalEnergyHs = new P1FinalEnergyBuilding(pBuilding);
            pBuilding.PrimaryEnergyNonRenewable = new P1PrimaryEnergyBuilding();
            pBuilding.PrimaryEnergyTotal = new P1PrimaryEnergyBuilding();
        }

        /// <summary>
        /// Resets the results of the energy balance. 
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pZone"></param>
        protected internal virtual void ResetResultsEnergyZone(DIN18599Building pBuilding, P0Zone pZone)
        {
            // The P5, P7 and P8 result containers must be new here because the allocation methods
            // add their shares with += into them. Without this reset a second calculation would
            // add every unit's share on top of the values from the first run.
            pZone.NetEnergy = new P1NetEnergy();
            pZone.FinalEnergyHi = new P1FinalEnergy(pBuilding);
            pZone.FinalEnergyHs = new P1FinalEnergy(pBuilding);
            pZone.PrimaryEnergyNonRenewable = new P1EnergySummary();
            pZone.PrimaryEnergyTotal = new P1EnergySummary();
            pZone.P5ResultsHeating = new DIN18599DataModel.P58HeatingDHWSystems.P5ResultsEnergyHeat();
            pZone.P7ResultsAC = new DIN18599DataModel.P7Cooling.P7ResultsEnergyAC();
            pZone.P7ResultsCooling = new DIN18599DataModel.P7Cooling.P7ResultsEnergyCold();
            pZone.P8ResultsDHW = new DIN18599DataModel.P58HeatingDHWSystems.P8ResultsEnergyDHW();
        }

        /// <summary>
        /// Resets the results of the energy balance. 
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal virtual void ResetResultsEnergyBuildingAndZones(DIN18599Building pBuilding)
        {
            // Building level first, then each zone; when the building has no Zones collection only
            // the building results are cleared.
            ResetResultsEnergyBuilding(pBuilding);

            if (pBuilding.Zones != null)
            {
                foreach (P0Zone lvZone in pBuilding.Zones.Values)
                {
                    ResetResultsEnergyZone(pBuilding, lvZone);
                }
            }
        }
        /// <summary>
        /// This method adds up the geometric data from all zones. 
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal void SumUpBuildingGeometry(DIN18599Building pBuilding)
        {
            // Forwarded to the consistency helper; this class adds no logic of its own to the
            // geometry sums.
            CheckConsistency.SumUpBuildingGeometry(pBuilding);
        }
        /// <summary>
        /// This method gets the DHW demand of all zones. 
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pZone"></param>
        protected internal void GetDHWDemand(DIN18599Building pBuilding, P0Zone pZone)
        {
            // Forwarded to the consistency helper for the given zone.
            CheckConsistency.GetDHWDemand(pBuilding, pZone);
        }

        /// <summary>
        /// This method collects the values needed fo the primary energy calculation from the different zones. 
        /// The final energy demand is stored according to the different energy sources. 
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal virtual void CollectNetAndFinalEnergyBeforeConsideringProducedEnergy(DIN18599Building pBuilding)
        {
            // Full reset of building and zones comes first because distribution and the monthly
            // loop below add into the result containers; any value left from a previous run would
            // otherwise be counted twice.
            ResetResultsEnergyBuilding(pBuilding);
            P1FinalEnergyValues lvFinalEnergyBuildingIn;
            P1EnergySummary lvFinalZoneByESrc;

            foreach (P0Zone lvZone in pBuilding.Zones.Values)
            {
                ResetResultsEnergyZone(pBuilding, lvZone);
            }

            // DistributeEnergiesFromHVACToZones: allocation of the energy generation of each energy generating component to zone energies. 
            // AllocateResults: allocation of the energy demand of each generating component to zone energies. 
            DistributeEnergiesFromHVACToZones(pBuilding);

            // Keeps a reference to the building's freshly reset total final energy. Zones add into
            // it through AddUpFinalEnergyAndAddToFinalEnergyByEnergySource, and its totals are
            // formed only once every zone has been processed.
            lvFinalEnergyBuildingIn = pBuilding.FinalEnergyHs.TotalFinalEnergy;

            // Checks each energy source's ratio of upper to lower calorific value before any
            // summing starts.
            foreach (DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource lvESrc in pBuilding.EnergySources.Values)
            {
                // A ratio below 0.99 raises one simulation warning per source, carrying the
                // building ID, source ID, source name and a fixed warning key. The calculation
                // continues unchanged, and nothing is reported when theEvents is null.
                if (lvESrc.ff_HS_HI < 0.99f && theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, lvESrc.strObjectID, lvESrc.strName, (short)Warning.Simulation, "P1_Calculator_Warning_0004");
                }
            }

            foreach (P0Zone lvZone in pBuilding.Zones.Values)
            {
                // Zone bucket for the electrical energy source, found with the building
                // parameter's source ID and the results parameter's electrical source as fallback.
                // Lighting and ventilation final energy of all twelve months goes into this single
                // bucket.
                lvFinalZoneByESrc = lvZone.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.GetEnergySourceOrDefault(pBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy, pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy));

                // Set only for ventilated non-residential zones whose mechanical-ventilation
                // result object exists at every level of the chain, by copying
                // bIsVVS_VVS_ForEntireCooling; any missing link leaves it false. When true, static
                // cooling net energy Q_c_b stays zero for all twelve months of the zone.
                bool bPV_Or_CHP_is_needed = false;
                if (lvZone.ResultsParameterZone.bIsNonResidentialZone && lvZone.ResultsParameterZone.IsVentilated)
                {
                    if (lvZone.ZoneVentilation != null)
                    {
                        if (lvZone.ZoneVentilation.MechanicalVentilationForNonResZone != null)
                        {
                            if (lvZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation != null)
                            {
                                bPV_Or_CHP_is_needed = lvZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation.bIsVVS_VVS_ForEntireCooling;
                            }
                        }
                    }
                }

                // Months run from index 0 to 11, the indexing shared by every monthly array in
                // this class.
                for (short lvMonth = 0; lvMonth < 12; lvMonth++)
                {
                    // Noch benötigte Energieströme, nicht im P2Results (bekannt eine Zone): 
                    //   Q_l_b, Q_h_b, Q_w_b
                    if (lvZone.ResultsParameterZone.IsHeatedByStaticSystem)
                    {
                        // Static heating net energy is copied only for zones with a static heating
                        // system; in all other zones Q_h_b keeps the zero it received in the
                        // reset.
                        lvZone.NetEnergy.Q_h_b[lvMonth] = lvZone.P2Results.Q_h_b_a.Q_b_mth[lvMonth].fValue;
                    }

                    // The building parameter chooses the zone flag that admits cooling net energy:
                    // with it set, only zones cooled by a static system qualify, otherwise any
                    // cooled zone does. In both branches the ventilation flag computed above can
                    // still suppress Q_c_b.
                    if (pBuilding.BuildingParameters.ConsiderStaticCoolingAlsoForAirConditioningIfNoStaticCoolingEmissionIsPresent)
                    {
                        if (lvZone.ResultsParameterZone.IsCooledByStaticSystem && !bPV_Or_CHP_is_needed)
                        {
                            lvZone.NetEnergy.Q_c_b[lvMonth] = lvZone.P2Results.Q_c_b_a.Q_b_mth[lvMonth].fValue;
                        }
                    }
                    else
                    {
                        if (lvZone.ResultsParameterZone.IsCooled && !bPV_Or_CHP_is_needed)
                        {
                            lvZone.NetEnergy.Q_c_b[lvMonth] = lvZone.P2Results.Q_c_b_a.Q_b_mth[lvMonth].fValue;
                        }
                    }

                    lvZone.NetEnergy.Q_w_b[lvMonth] = lvZone.ResultsParameterZone.fQ_w_b[lvMonth];
                    // DHW net energy comes from the zone parameters, while the air-heating, RV,
                    // cooling-air and chiller-heat b parts are read from the zone containers that
                    // DistributeEnergiesFromHVACToZones filled earlier in this method; read before
                    // distribution they would all be zero.
                    lvZone.NetEnergy.Q_h_ac_b[lvMonth] = lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h_ac.b;
                    lvZone.NetEnergy.Q_rv_b[lvMonth] = lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_rv.b;
                    lvZone.NetEnergy.Q_c_ac_b[lvMonth] = lvZone.P7ResultsCooling.Monthly[lvMonth].fQ_c_ac.b;
                    lvZone.NetEnergy.Q_h_r_b[lvMonth] = lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h_r.b;
                    // Steam net energy for ventilation exists only for zones with P3 results; in
                    // other zones Q_st_ac_b stays zero.
                    if (lvZone.P3Results != null)
                    {
                        lvZone.NetEnergy.Q_st_ac_b[lvMonth] = lvZone.P3Results.fQ_V_St_b[lvMonth];
                    }

                    // do not consider Q_cool_red_ed (ined. Kühlung) in this sum.
                    // do not consider Q_cool_red_vent (red. Kühlung) in this sum.
                    // do not consider Q_c_rc because this is part of Q_cool_red.

                    AssignResultsP4ToNetAndFinalEnergy(lvZone.NetEnergy, lvFinalZoneByESrc, lvZone.P4LightingResults, lvMonth);

                    // final energy balance - ventilation
                    AssignResultsP3ToFinalEnergy(lvFinalZoneByESrc, lvZone.P3Results, lvMonth);

                }
                // Annual net totals of the zone are formed before the zone is added to the
                // building, so the building sum also receives this zone's annual values and not
                // only its months.
                lvZone.NetEnergy.AddUp();

                // The + operator of the net-energy type accumulates every zone into the building
                // result that was reset at the start of this method.
                pBuilding.NetEnergy += lvZone.NetEnergy;

                // Additional electricity demand. 
                if (ConsiderAdditionalElectricityDemand(pBuilding))
                {
                    // This bucket is looked up from the results parameter's electrical source
                    // only, without the building-parameter ID used for lighting and ventilation,
                    // so the additional demand can land in a different bucket when the building
                    // names its own electrical source.
                    P1EnergySummary lvFinalZoneByESrc2 = lvZone.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy);

                    float lvConversionValue = 0.0f;
                    for (short lvMonth = 0; lvMonth < 12; lvMonth++)
                    {
                        // Each month's Q_el is assigned rather than added to AdditionalPower, so
                        // the monthly entries always equal the zone's Q_el values.
                        lvConversionValue = lvZone.ResultsParameterZone.Q_el[lvMonth];

                        lvFinalZoneByESrc2.AdditionalPower[lvMonth] = lvConversionValue; // monthly variant
                    }

                    // The annual value is copied from Q_el.fValue instead of being summed from the
                    // twelve monthly entries just written.
                    lvConversionValue = lvZone.ResultsParameterZone.Q_el.fValue;

                    lvFinalZoneByESrc2.AdditionalPower.fValue = lvConversionValue; // Annual Value = SUM(nutzungsfelder_ref.Q_el)
                }

                // Every per-source bucket of the zone, including those created during distribution
                // for heating, DHW and cooling sources, is summed and merged into the zone total
                // and into the matching building bucket.
                foreach (P1EnergySummary lvFinalZoneByESrc2 in lvZone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                {
                    AddUpFinalEnergyAndAddToFinalEnergyByEnergySource(pBuilding, lvZone, lvFinalZoneByESrc2);
                }

                lvZone.NetEnergy.AddUp();
                // Zone final-energy totals are formed after all of the zone's buckets have been
                // merged into them.
                lvZone.FinalEnergyHs.AddUp();
            }

            // Add additional electricity demand...

            AddAdditionalElectricityDemandFromLCA(pBuilding);

            // Building-level per-source totals are formed only after every zone has contributed
            // its share.
            foreach (P1FinalEnergyValues lvFinalBuildingByESrc in pBuilding.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                lvFinalBuildingByESrc.AddUp();
            }

            pBuilding.NetEnergy.AddUp();
            pBuilding.FinalEnergyHs.AddUp();

            // Totals of the building's overall final energy, which every zone fed through the
            // reference taken before the zone loop.
            lvFinalEnergyBuildingIn.AddUp();

            // Fuer die PEB-Bilanz benoetigte Energietraeger-Infos eintragen
            foreach (P1FinalEnergyValues lvESrc in pBuilding.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                // Copies conversion data from each source definition onto its building bucket.
                // CalculateFinalEnergyInAndPrimaryEnergy later reads fConversionFactor and
                // ff_HS_HI from these buckets, not from the source objects, so this copy must
                // happen before it.
                DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource lvEnergySource = pBuilding.GetEnergySource(lvESrc.strEnergySourceID);
                // A bucket whose source ID no longer resolves to an energy source keeps its
                // default factors.
                if (lvEnergySource != null)
                {
                    // Both factors go through GetPrimaryEnergyFactor, so an imported source with a
                    // biogenic share already carries the blend with its linked source.
                    lvESrc.fConversionFactor = GetPrimaryEnergyFactor(pBuilding, lvEnergySource, TypeOfPrimaryEnergyFactor.NonRenewable);
                    lvESrc.fConversionFactorTotal = GetPrimaryEnergyFactor(pBuilding, lvEnergySource, TypeOfPrimaryEnergyFactor.Total);

                    lvESrc.ff_HS_HI = lvEnergySource.ff_HS_HI;
                    // A ratio below 0.1, including an unset 0, is replaced by 1 so that the later
                    // divisions by ff_HS_HI leave the factor unchanged; e.g. 0 becomes 1 while
                    // 1.11 is kept as it is.
                    if (lvESrc.ff_HS_HI < 0.1f)
                    {
                        lvESrc.ff_HS_HI = 1.0f;
                    }

                    // The CO2 factor is blended with the linked biogenic source in the same way
                    // through GetCO2EmissionFactor.
                    lvESrc.fCO2 = GetCO2EmissionFactor(pBuilding, lvEnergySource);
                    lvESrc.enTypeOfEnergySource = lvEnergySource.enTypeOfEnergySource;
                }
            }

            // The same copy for every zone bucket, so zone-level primary energy uses exactly the
            // factors applied at building level.
            foreach (P0Zone lvZone in pBuilding.Zones.Values)
            {
                foreach (P1EnergySummary lvESrc in lvZone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                {
                    DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource lvEnergySource = pBuilding.GetEnergySource(lvESrc.strEnergySourceID);

                    if (lvEnergySource != null)
                    {
                        lvESrc.fConversionFactor = GetPrimaryEnergyFactor(pBuilding, lvEnergySource, TypeOfPrimaryEnergyFactor.NonRenewable);
                        lvESrc.fConversionFactorTotal = GetPrimaryEnergyFactor(pBuilding, lvEnergySource, TypeOfPrimaryEnergyFactor.Total);

                        lvESrc.ff_HS_HI = lvEnergySource.ff_HS_HI;
                        // Same 0.1 floor as for the building buckets, for the same reason.
                        if (lvESrc.ff_HS_HI < 0.1f)
                        {
                            lvESrc.ff_HS_HI = 1.0f;
                        }

                        lvESrc.fCO2 = GetCO2EmissionFactor(pBuilding, lvEnergySource);
                        lvESrc.enTypeOfEnergySource = lvEnergySource.enTypeOfEnergySource;

                    }
                }
            }
        }

        /// <summary>
        /// This is a default method. If EnEV, it returns false. If not, true. 
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <returns></returns>
        internal virtual bool ConsiderAdditionalElectricityDemand(DIN18599Building pBuilding)
        {
            // The base calculator always books the zone's Q_el as additional electricity;
            // returning false in a derived calculator skips that step for every zone.
            return true;
        }

        /// <summary>
        /// Some methods allow a self use method (Eigenstromnutzung). This is DIN V, but also LCA (SIA 2032). 
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <returns></returns>
        internal virtual bool GetCalculateSelfUseDIN18599(DIN18599Building pBuilding)
        {
            // The base calculator never performs a self-use calculation.
            return false;
        }

        /// <summary>
        /// Overriden in SIA. 
        /// </summary>
        /// <param name="pBuilding"></param>
        internal virtual void AddAdditionalElectricityDemandFromLCA(DIN18599Building pBuilding)
        {
        }

        /// <summary>
        /// Calculates the need for final energy in comparison to the demand for final energy by multiplying with f_W. 
        /// Calculates the primary energy need by using the given primary energy factors. 
        /// Part of DIN V 18599-1. 
        /// 
        /// Thermal energies are added up, to gain the final energy resources.
        /// Used for the primary energy calculation.
        /// 
        /// No weighting on FINAL ENERGY LEVEL between thermal and electrical energy!
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal virtual void CalculateFinalEnergyInAndPrimaryEnergy(DIN18599Building pBuilding)
        {
            // Converts building-level final energy per source into imported energy and
            // non-renewable primary energy, then does the same per zone. It relies on
            // fConversionFactor and ff_HS_HI already being copied onto the buckets by the
            // collection step.
            DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource lvEnergySource;
            // Reference to the imported-energy part of the building total; every imported source
            // adds its amounts into it.
            P1EnergyIn lvFinalEnergyIn = pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in;
            P1PrimaryEnergyBuilding lvPEnonRenewable;
            float lvFinalEnergyToPrimaryEnergyFactor;     // [-] Umrechnungsfaktor der Endenergie auf Primärenenergie

            foreach (P1FinalEnergyValues lvFinalEnergyByESrc in pBuilding.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                // Fossile, regenerative oder netz-bezogene Quellen
                if (lvFinalEnergyByESrc.enTypeOfEnergySource == TypeOfEnergySource.In)
                {
                    // Energieimport = Bedarf
                    lvFinalEnergyByESrc.Q_f_in.TransferEnergiesFrom_Q_f(lvFinalEnergyByESrc.Q_f);
                    // Only sources of type In reach this point; all other buckets keep their
                    // Q_f_in untouched and add nothing to the building's imported total.
                    lvEnergySource = pBuilding.GetEnergySource(lvFinalEnergyByESrc.strEnergySourceID);

                    // EnEV2014
                    if ((lvEnergySource != null) && (lvEnergySource.enumCategory == (short)CategoryEnergySource.Electrical)
                        && (lvEnergySource.enTypeOfEnergySource == TypeOfEnergySource.In))
                    {
                        // Imported electricity is additionally scaled month by month with the
                        // bucket's alpha_f_in values; other imported sources keep the amounts
                        // transferred from Q_f.
                        lvFinalEnergyByESrc.Q_f_in.MultiplyWithMonthlyFactor(lvFinalEnergyByESrc.alpha_f_in.fValues); // ... calc fQ_f_in with f_W only. 
                    }

                    // The possibly scaled amounts are added to the building's imported total.
                    lvFinalEnergyIn.AddEnergy(lvFinalEnergyByESrc.Q_f_in);
                }
            }
            // Annual totals of the imported energy, formed once all sources are in.
            lvFinalEnergyIn.AddUp();

            // calc primary energy...
            lvPEnonRenewable = pBuilding.PrimaryEnergyNonRenewable;
            // Starting value only; each bucket below overwrites it with its own factor.
            lvFinalEnergyToPrimaryEnergyFactor = 1.0f;
            foreach (P1FinalEnergyValues lvFinalEnergyByESrc in pBuilding.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                // The stored non-renewable factor is divided by ff_HS_HI when that ratio exceeds
                // 0.001; e.g. factor 1.1 with ratio 1.11 gives about 0.991, while a ratio at or
                // below 0.001 leaves 1.1 unchanged.
                lvFinalEnergyToPrimaryEnergyFactor = lvFinalEnergyByESrc.fConversionFactor; // no biogenic components are conidered in this calculation!!
                if (lvFinalEnergyByESrc.ff_HS_HI > 0.001f)
                {
                    lvFinalEnergyToPrimaryEnergyFactor = lvFinalEnergyToPrimaryEnergyFactor / lvFinalEnergyByESrc.ff_HS_HI;
                }

                // Import, demand and export are each multiplied by the same factor and added to
                // the building's non-renewable primary energy, so a source with factor 0 adds
                // nothing to any of the three.
                lvPEnonRenewable.Q_p_in.ImportAndAddP0MonthlyValueWithFactor(lvFinalEnergyByESrc.Q_f_in, lvFinalEnergyToPrimaryEnergyFactor);
                lvPEnonRenewable.Q_p.ImportAndAddP0MonthlyValueWithFactor(lvFinalEnergyByESrc.Q_f, lvFinalEnergyToPrimaryEnergyFactor);
                lvPEnonRenewable.Q_p_out.ImportAndAddP0MonthlyValueWithFactor(lvFinalEnergyByESrc.Q_f_out, lvFinalEnergyToPrimaryEnergyFactor); ;
            }
            // Annual primary-energy totals after all sources have been added.
            lvPEnonRenewable.Q_p_in.AddUp();
            lvPEnonRenewable.Q_p.AddUp();
            lvPEnonRenewable.Q_p_out.AddUp();

            // The zone level uses the same factor rule on every zone bucket, passing the whole
            // bucket in one call instead of three separate parts.
            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                foreach (P1EnergySummary lvFinalEnergyByESrc in zone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                {
                    lvFinalEnergyToPrimaryEnergyFactor = lvFinalEnergyByESrc.fConversionFactor; // no biogenic components are conidered in this calculation!!
                    if (lvFinalEnergyByESrc.ff_HS_HI > 0.001f)
                    {
                        lvFinalEnergyToPrimaryEnergyFactor = lvFinalEnergyToPrimaryEnergyFactor / lvFinalEnergyByESrc.ff_HS_HI;
                    }

                    zone.PrimaryEnergyNonRenewable.ImportAndAddP0MonthlyValueWithFactor(lvFinalEnergyByESrc, lvFinalEnergyToPrimaryEnergyFactor);
                }

                // Annual zone totals once all of its buckets are in.
                zone.PrimaryEnergyNonRenewable.AddUp();
            }
        }

        /// <summary>
        /// Converts the final energy to the lower calorific value (H_i) and calculates the total primary energy 
        /// by using the total primary energy factors. 
        /// Part of DIN V 18599-1. 
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal virtual void GetFinalEnergyHiAndPrimaryEnergyTotal(DIN18599Building pBuilding)
        {
            // Builds Hi-based final energy for zones and building and then total primary energy.
            // Factors are fetched again from the sources through GetPrimaryEnergyFactor, while the
            // Hs-to-Hi ratio comes from the buckets filled during collection.
            DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource lvEnergySource;
            P1PrimaryEnergyBuilding lvPEnonRenewable;
            float lvFinalEnergyToPrimaryEnergyFactor;     // [-] Umrechnungsfaktor der Endenergie auf Primärenenergie

            foreach (P0Zone lvZone in pBuilding.Zones.Values)
            {
                // Each zone gets a new Hi object constructed from its Hs results, which is then
                // converted to the lower calorific value.
                lvZone.FinalEnergyHi = new P1FinalEnergy(lvZone.FinalEnergyHs);
                lvZone.FinalEnergyHi.GetFinalEnergyToRelatedToLowerCalorificValue();
            }
            // The building gets the same treatment through its own conversion method.
            pBuilding.FinalEnergyHi = new P1FinalEnergyBuilding(pBuilding.FinalEnergyHs);
            pBuilding.FinalEnergyHi.ConvertFinalEnergyToRelatedToLowerCalorificValue();

            // calc primary energy...
            lvPEnonRenewable = pBuilding.PrimaryEnergyTotal;
            // Starting value only; overwritten for every bucket.
            lvFinalEnergyToPrimaryEnergyFactor = 1.0f;
            foreach (P0Zone lvZone in pBuilding.Zones.Values)
            {
                foreach (P1EnergySummary lvFinalEnergyByESrc in lvZone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                {
                    lvEnergySource = pBuilding.GetEnergySource(lvFinalEnergyByESrc.strEnergySourceID);

                    // The total factor is recomputed from the source here instead of being read
                    // from fConversionFactorTotal, so it reflects any biogenic blend at the time
                    // of this call.
                    lvFinalEnergyToPrimaryEnergyFactor = GetPrimaryEnergyFactor(pBuilding, lvEnergySource, TypeOfPrimaryEnergyFactor.Total); // no biogenic components are conidered in this calculation!!
                    if (lvFinalEnergyByESrc.ff_HS_HI > 0.001f)
                    {
                        // Dividing by ff_HS_HI applies the factor to the Hs values: e.g. 1000 kWh
                        // with factor 1.2 and ratio 1.11 add about 1081 kWh.
                        lvFinalEnergyToPrimaryEnergyFactor = lvFinalEnergyToPrimaryEnergyFactor / lvFinalEnergyByESrc.ff_HS_HI;
                    }

                    lvZone.PrimaryEnergyTotal.ImportAndAddP0MonthlyValueWithFactor(lvFinalEnergyByESrc, lvFinalEnergyToPrimaryEnergyFactor);
                }

                // Annual zone totals of total primary energy.
                lvZone.PrimaryEnergyTotal.AddUp();
            }

            foreach (P1FinalEnergyValues lvFinalEnergyByESrc in pBuilding.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                lvEnergySource = pBuilding.GetEnergySource(lvFinalEnergyByESrc.strEnergySourceID);

                lvFinalEnergyToPrimaryEnergyFactor = GetPrimaryEnergyFactor(pBuilding, lvEnergySource, TypeOfPrimaryEnergyFactor.Total); // no biogenic components are conidered in this calculation!!
                if (lvFinalEnergyByESrc.ff_HS_HI > 0.001f)
                {
                    lvFinalEnergyToPrimaryEnergyFactor = lvFinalEnergyToPrimaryEnergyFactor / lvFinalEnergyByESrc.ff_HS_HI;
                }

                // The condition reduces to "parameter not set, or source not of type Produced":
                // with the parameter set, sources of type Produced are left out of the building's
                // total primary energy, otherwise every source counts. The zone totals above apply
                // no such filter.
                if ((pBuilding.BuildingParameters.IgnoreOnsiteProducedEnergyOtherThanElectricityInTotalPrimaryEnergy
                    && lvEnergySource.enTypeOfEnergySource != TypeOfEnergySource.Produced)
                    || !pBuilding.BuildingParameters.IgnoreOnsiteProducedEnergyOtherThanElectricityInTotalPrimaryEnergy)
                {
                    lvPEnonRenewable.Q_p_in.ImportAndAddP0MonthlyValueWithFactor(lvFinalEnergyByESrc.Q_f_in, lvFinalEnergyToPrimaryEnergyFactor);
                    lvPEnonRenewable.Q_p.ImportAndAddP0MonthlyValueWithFactor(lvFinalEnergyByESrc.Q_f, lvFinalEnergyToPrimaryEnergyFactor);
                    lvPEnonRenewable.Q_p_out.ImportAndAddP0MonthlyValueWithFactor(lvFinalEnergyByESrc.Q_f_out, lvFinalEnergyToPrimaryEnergyFactor);
                }
            }
            // Annual building totals of total primary energy.
            lvPEnonRenewable.Q_p_in.AddUp();
            lvPEnonRenewable.Q_p.AddUp();
            lvPEnonRenewable.Q_p_out.AddUp();
        }


        /// <summary>
        /// Calculates balances over several technical systems negative results overlaid by positive results... e.g. Genset example. 
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal virtual void CalculateBalancesAtSystemBoundaries(DIN18599Building pBuilding)
        {
        }

        /// <summary>
        /// Allocates the results calculated in the Energy Hvac calculations onto the zones. 
        /// </summary>
        /// <param name="pBuilding"></param>
        protected void DistributeEnergiesFromHVACToZones(DIN18599Building pBuilding)
        {
            // Order matters: P5, P6 and P8 allocation (including generator fractions) first, then
            // P7, and only then DistributeZoneToFinal, which reads the auxiliary energies the two
            // earlier steps have added into the zone containers.
            DistributeEnergiesFromHVACToZonesP589(pBuilding);
            DistributeEnergiesFromHVACToZonesP7(pBuilding);
            DistributeZoneToFinal(pBuilding);   // [Heating] [Cooling] [DHW] [Auxiliary] [Ventilation]
        }

        /// <summary>
        /// Verteilung der Endenergieergebnisse der Anlagenteile der P5, P8 und P9.
        /// </summary>
        /// <param name="pBuilding"></param>
        public void DistributeEnergiesFromHVACToZonesP589(DIN18599Building pBuilding)
        {
            // Control sums per month; for DHW and part 6 the first index is the ratio kind b=0,
            // d=1, out=2, while for heating the process comes first and the ratio kind second.
            float[,] lvControlSum_DHW = new float[3, 12];
            float[,,] lvControlSum_Heating = new float[5, 3, 12]; // heat water heat_AC heat_chiller heat_RV
            float[,] lvControlSum_Part6 = new float[3, 12];       // RV

            // Berechnen der Gesamtanteile des Gerätes an den jeweiligen Prozessen.
            GetGeneratorFraction(pBuilding);

            // DHW-Systems
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit lvUnitDHW in pBuilding.UnitDHW.Values)
            {
                // Each DHW unit is allocated once per zone relation; a zone served by two units
                // receives shares of both.
                foreach (P0ZoneRelation lvZoneRelationDHW in lvUnitDHW.OperatingData.ZoneRelationDHW)
                {
                    AllocateResultsP8DHW(lvZoneRelationDHW, lvUnitDHW, pBuilding, lvControlSum_DHW);
                }
            }

            // heating systems
            foreach (P5HeatGenerationUnit unit in pBuilding.UnitHeating.Values)
            {
                // Each call handles exactly one process, picked by the single true flag; a zone
                // listed in several of a unit's relation lists receives the sum of the separate
                // allocations.
                foreach (P0ZoneRelation zoneRelationHeatWater in unit.OperatingData.ZoneRelationHeatWater)
                {
                    AllocateResults(pBuilding, zoneRelationHeatWater, unit, true, false, false, false, false, lvControlSum_Heating);
                }

                foreach (P0ZoneRelation zoneRelationHeatWaterAC in unit.OperatingData.ZoneRelationHeatWaterAC)
                {
                    AllocateResults(pBuilding, zoneRelationHeatWaterAC, unit, false, true, false, false, false, lvControlSum_Heating);
                }

                foreach (P0ZoneRelation zoneRelationHeatWaterChiller in unit.OperatingData.ZoneRelationHeatWaterChiller)
                {
                    AllocateResults(pBuilding, zoneRelationHeatWaterChiller, unit, false, false, true, false, false, lvControlSum_Heating);
                }

                foreach (P0ZoneRelation zoneRelationHeatWaterRV in unit.OperatingData.ZoneRelationHeatWaterRV)
                {
                    AllocateResults(pBuilding, zoneRelationHeatWaterRV, unit, false, false, false, true, false, lvControlSum_Heating);
                }

                foreach (P0ZoneRelation zoneRelationHeatWaterForDHW in unit.OperatingData.ZoneRelationHeatForDHW)
                {
                    AllocateResults(pBuilding, zoneRelationHeatWaterForDHW, unit, false, false, false, false, true, lvControlSum_Heating);
                }

            }

            // ventilation systems RV
            foreach (DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit unitRV in pBuilding.UnitRV.Values)
            {
                // Residential ventilation units only distribute their auxiliary energy, through
                // AllocateResultsPart6.
                foreach (P0ZoneRelation zoneRelationHeatRV in unitRV.OperatingData.ZoneRelationHeatAirRV)
                {
                    AllocateResultsPart6(pBuilding, zoneRelationHeatRV, unitRV, lvControlSum_Part6);
                }
            }

        }

        /// <summary>
        /// Zuordung der von den einzelne Erzeuger erbrachten Leistung angeteilig in % (prozentual) 
        /// für do. Zustände action, RV, cold, ventilation, station, solar heat und renewable
        /// 
        /// Genutzt in: distributeenergiesfromhvactozonesp589
        /// </summary>
        /// <param name="pBuilding"></param>
        public void GetGeneratorFraction(DIN18599Building pBuilding)
        {
            // Summenstrukturen für die P5 (brauchbare Heizwärme + changelg. Luftheizung)
            var lvEnergyForHeat = new P0MonthlyValue();
            // Summenstrukturen für die P8 (brauchbare Warmwasserwärme)
            var lvEnergyForDHW = new P0MonthlyValue();
            // Summenstrukturen für die Heizung der Solar-Warmwasser-Erwärmung
            var lvENGEN_Qout_h_sol = new P0MonthlyValue();      // für solarthermische Anlagen
            // Solar DHW output capped at the linked unit's DHW demand, per month.
            var lvQ_w_sol_for_demand = new P0MonthlyValue();
            var lvENGEN_Qout_h = new P0MonthlyValue();   // für Wärmepumpenanlagen (HZ)
            var lvQ_w_outg_HP = new P0MonthlyValue();    // für Wärmepumpenanlagen (TWW)
            var lvENGEN_Qout_h_bu = new P0MonthlyValue();// für Wärmepumpenanlagen ohne Mehrfachnutzung der Wärme
            var lvQ_w_outg_bu = new P0MonthlyValue();    // für Wärmepumpenanalgen bei Mehrfachnutzung
            var lvENGEN_Qout_h_HP = new P0MonthlyValue();// für Wärmepumpenanlagen ohne Mehrfachnutzung der Wärme
            // lvQ_w_outg -> Wärmemenge vom Heizungserzeuger für die Trinkwassererwärmung
            var lvQ_w_outg = new P0MonthlyValue();       // für Anlagen mit Mehrfachnutzung
            var lvFractionOfHeatingTotalHC = new P0MonthlyValue(); // für die Berechnung des Lufterhitzers
            var lvFractionOfDHWTotalDHW = new P0MonthlyValue();   // für die Berechnung des Lufterhitzers
            var lvQ_h_outg_CHP = new P0MonthlyValue();   // für HKA (HZ)
            var lvQ_w_outg_CHP = new P0MonthlyValue();   // für HKA (TWW)
            var lvENGEN_Qout_h_default = new P0MonthlyValue();   // für sonstige Erzeuger (HZ)
            var lvENGEN_Qout_w = new P0MonthlyValue();   // für sonstige Erzeuger (TWW)
            // Running sums of the heating and DHW fractions of every generator handled, whatever
            // its type.
            var lvFractionOfSolarHeat = new P0MonthlyValue();
            var lvFractionOfSolarDHW = new P0MonthlyValue();

            // Berechnung des Anteils der jeweiligen Erzeuger [Tab 86, 87 für die Trinkwassererwärmung und 93 für die Verteilung der Wärmeströme]

            // Wärme/Kälteerzeuger
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit lvUnitHeating in pBuilding.UnitHeating.Values)
            {
                // Referenzen vom Wärmeerzeuger zum Trinkwassererwärmer //

                lvEnergyForHeat.Reset();
                // For every generator of every heating unit, then every DHW unit, sets
                // fGeneratorFractionHeating and fGeneratorFractionDHW as the part of the unit's
                // monthly and annual demand that generator covers. Heating units come first so
                // DHW-linked generators can overwrite the DHW fractions of their heating
                // counterparts afterwards. Only the demand sums and default-output sums are reset
                // per unit; the other scratch sums are overwritten month by month.
                lvEnergyForDHW.Reset();
                lvENGEN_Qout_h_default.Reset();
                lvENGEN_Qout_w.Reset();

                // Unit heat demand: b, ce, d and s of fQ_h, fQ_h_ac, fQ_h_r, fQ_rv and fQ_w,
                // summed per month. It is the denominator of every heating fraction of this unit.
                for (short month = 0; month < 12; month++)
                {
                    // "Summe Heizen/Lüften": lvEnergyForHeat[Month]
                    lvEnergyForHeat[month] =
                          lvUnitHeating.ResultsEnergy.Monthly[month].fQ_h.b
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_h.ce
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_h.d
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_h.s
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_h_ac.b
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_h_ac.ce
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_h_ac.d
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_h_ac.s
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_h_r.b
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_h_r.ce
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_h_r.d
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_h_r.s
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_rv.b
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_rv.ce
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_rv.d
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_rv.s
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_w.b
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_w.ce
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_w.d
                        + lvUnitHeating.ResultsEnergy.Monthly[month].fQ_w.s
                    ;
                }

                // Annual demand, the denominator of the annual heating fractions.
                lvEnergyForHeat.AddUp();

                // lvEnergyFactor is 1 divided by feta_HN of each CHP generator in the unit: one
                // CHP with 0.8 gives 1.25, two with 0.8 and 0.5 give 2.5. It enlarges the demand
                // denominator for CHP and default generators; with float arithmetic a feta_HN of 0
                // makes it infinite and those fractions 0.
                float lvEnergyFactor = 1.0f;
                // correct lvQ_out_gen_tot[Month] with factor for CHP
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent lvHeatGen in lvUnitHeating.Generators)
                {
                    if (lvHeatGen.enumGenerationType == (short)HgHeatGenerationType.CombinedHeatPowerGeneration)
                    {
                        DIN18599DataModel.P58HeatingDHWSystems.P9CombinedHeatPowerGeneration lvHeatGenCHP
                            = (DIN18599DataModel.P58HeatingDHWSystems.P9CombinedHeatPowerGeneration)lvHeatGen;
                        lvEnergyFactor = lvEnergyFactor / lvHeatGenCHP.feta_HN;
                    }
                }

                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent lvHeatGen in lvUnitHeating.Generators)
                {
                    // Both fractions are cleared before each type fills in only what applies, so a
                    // generator without a DHW link keeps a zero DHW fraction.
                    lvHeatGen.fGeneratorFractionHeating.Reset();
                    lvHeatGen.fGeneratorFractionDHW.Reset();

                    switch (lvHeatGen.enumGenerationType)
                    {
                        // Solar: delivered heat is the solar yield capped at the month's demand.
                        case (short)HgHeatGenerationType.Solar:
                            {
                                DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent lvHeatGenSolar
                                    = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent)lvHeatGen;

                                //Verteilung anteilig auf Gerät (%)
                                for (short month = 0; month < 12; month++)
                                {
                                    if (lvEnergyForHeat[month] > 0)
                                    {
                                        // Solar output counted as delivered is capped at the
                                        // month's demand. Monthly and annual fractions are capped
                                        // output over demand, e.g. min(120, 100) / 100 = 1.
                                        lvENGEN_Qout_h_sol[month] = (float)Math.Min(lvHeatGenSolar.fQ_h_sol[month], lvEnergyForHeat[month]);

                                        lvHeatGen.fGeneratorFractionHeating[month] = lvENGEN_Qout_h_sol[month] / lvEnergyForHeat[month];
                                    }
                                    else
                                    {
                                        lvHeatGen.fGeneratorFractionHeating[month] = 0;
                                    }
                                    // Added to the running sum of heating fractions.
                                    lvFractionOfSolarHeat[month] += lvHeatGen.fGeneratorFractionHeating[month];

                                    // DHW ...
                                    DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit lvUnitDHW
                                        = lvHeatGenSolar.LinkedDHWUnit;
                                    // DHW demand of the linked DHW unit, less Q_w_DWHR. A solar
                                    // generator in a heating unit must have LinkedDHWUnit set,
                                    // since it is read for every month.
                                    lvEnergyForDHW[month] =
                                          lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.b
                                        + lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.ce
                                        + lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.d
                                        + lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.s
                                        - lvUnitDHW.OperatingData.Monthly[month].Q_w_DWHR
                                        ;
                                    if (lvEnergyForDHW[month] > 0)
                                    {
                                        // Solar DHW output is capped at DHW demand as for heating:
                                        // 50 of yield against 40 of demand counts as 40, giving
                                        // fraction 1.
                                        lvQ_w_sol_for_demand[month] = (float)Math.Min(lvHeatGenSolar.fQ_w_sol[month], lvEnergyForDHW[month]);

                                        lvHeatGen.fGeneratorFractionDHW[month] = lvQ_w_sol_for_demand[month] / lvEnergyForDHW[month];
                                    }
                                    else
                                    {
                                        lvHeatGen.fGeneratorFractionDHW[month] = 0;
                                    }
                                    lvFractionOfSolarDHW[month] += lvHeatGen.fGeneratorFractionDHW[month];
                                }
                                // Annual sums follow the twelve months; the annual fraction is the
                                // ratio of annual sums, not the mean of monthly fractions: months
                                // 10/10 and 0/30 give 10/40 = 0.25, not 0.5.
                                lvEnergyForHeat.AddUp();
                                lvEnergyForDHW.AddUp();
                                lvENGEN_Qout_h_sol.AddUp();
                                lvQ_w_sol_for_demand.AddUp();

                                // Without annual demand the annual fraction is 0 instead of a
                                // division by zero.
                                if (lvEnergyForHeat.fValue > 0)
                                {
                                    lvHeatGen.fGeneratorFractionHeating.fValue = lvENGEN_Qout_h_sol.fValue / lvEnergyForHeat.fValue;
                                }
                                else
                                {
                                    lvHeatGen.fGeneratorFractionHeating.fValue = 0;
                                }
                                lvFractionOfSolarHeat.fValue += lvHeatGen.fGeneratorFractionHeating.fValue;

                                if (lvEnergyForDHW.fValue > 0)
                                {
                                    lvHeatGen.fGeneratorFractionDHW.fValue = lvQ_w_sol_for_demand.fValue / lvEnergyForDHW.fValue;
                                }
                                else
                                {
                                    lvHeatGen.fGeneratorFractionDHW.fValue = 0;
                                }
                                lvFractionOfSolarDHW.fValue += lvHeatGen.fGeneratorFractionDHW.fValue;

                                break;
                            }

                        // Heat pump: the total fraction covers its whole output, and two extra
                        // fractions separate the heat-pump-only part from the backup part.
                        case (short)HgHeatGenerationType.HeatPump:
                            {
                                DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent lvHeatGenHP
                                    = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent)lvHeatGen;

                                for (short month = 0; month < 12; month++)
                                {
                                    if (lvEnergyForHeat[month] > 0)
                                    {
                                        // Heat-pump-only output is the total fQ_outg_h_g minus
                                        // backup fQ_h_outg_bu, floored at 0: 80 total and 20
                                        // backup over demand 100 give 0.6 here and 0.8 for the
                                        // total fraction.
                                        lvENGEN_Qout_h_HP[month] = (float)Math.Max(0, lvHeatGenHP.fQ_outg_h_g[month] - lvHeatGenHP.fQ_h_outg_bu[month]);
                                        lvHeatGenHP.fGeneratorFractionHeatingHeatpumpOnly[month] = lvENGEN_Qout_h_HP[month] / lvEnergyForHeat[month];

                                        lvENGEN_Qout_h[month] = (float)Math.Max(0, lvHeatGenHP.fQ_outg_h_g[month]);
                                        lvHeatGen.fGeneratorFractionHeating[month] = lvENGEN_Qout_h[month] / lvEnergyForHeat[month];

                                        // The backup fraction counts fQ_h_outg_bu only for an
                                        // integrated backup; otherwise it is 0 even when the
                                        // backup output is not.
                                        if (lvHeatGenHP.bIntegratedBackupSystemHeating)
                                        {
                                            lvENGEN_Qout_h_bu[month] = (float)Math.Max(0, lvHeatGenHP.fQ_h_outg_bu[month]);
                                        }
                                        else
                                        {
                                            lvENGEN_Qout_h_bu[month] = 0.0f;
                                        }

                                        lvHeatGenHP.fGeneratorFractionHeatingBackup[month] = lvENGEN_Qout_h_bu[month] / lvEnergyForHeat[month];
                                    }
                                    else
                                    {
                                        lvHeatGenHP.fGeneratorFractionHeatingBackup[month] = 0;
                                        lvHeatGenHP.fGeneratorFractionHeatingHeatpumpOnly[month] = 0;
                                        lvHeatGen.fGeneratorFractionHeating[month] = 0;
                                    }
                                    lvFractionOfSolarHeat[month] += lvHeatGen.fGeneratorFractionHeating[month];

                                    // DHW fractions are set only for a heat pump with a linked DHW
                                    // unit ID; without one its DHW fractions keep their reset
                                    // values.
                                    if (lvHeatGenHP.strLinkedDHWUnitID != null && lvHeatGenHP.strLinkedDHWUnitID != "")
                                    {
                                        DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit lvUnitDHW
                                            = lvHeatGenHP.LinkedDHWUnit;
                                        lvEnergyForDHW[month] =
                                            lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.b
                                            + lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.ce
                                            + lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.d
                                            + lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.s
                                            - lvUnitDHW.OperatingData.Monthly[month].Q_w_DWHR
                                            ;

                                        if (lvEnergyForDHW[month] > 0)
                                        {
                                            lvQ_w_outg_HP[month] = (float)Math.Max(0, lvHeatGenHP.fQ_outg_w_g[month]);
                                            lvHeatGen.fGeneratorFractionDHW[month] = lvQ_w_outg_HP[month] / lvEnergyForDHW[month];

                                            // DHW heat-pump-only output likewise excludes
                                            // fQ_w_outg_bu, floored at 0.
                                            lvQ_w_outg[month] = (float)Math.Max(0, lvHeatGenHP.fQ_outg_w_g[month] - lvHeatGenHP.fQ_w_outg_bu[month]);
                                            lvHeatGenHP.fGeneratorFractionDHWHeatpumpOnly[month] = lvQ_w_outg[month] / lvEnergyForDHW[month];

                                            // Integrated DHW backup is counted only when flagged.
                                            if (lvHeatGenHP.bIntegratedBackupSystemDHW)
                                            {
                                                lvQ_w_outg_bu[month] = (float)Math.Max(0, lvHeatGenHP.fQ_w_outg_bu[month]);
                                            }
                                            else
                                            {
                                                lvQ_w_outg_bu[month] = 0.0f;
                                            }

                                            lvHeatGenHP.fGeneratorFractionDHWBackup[month] = lvQ_w_outg_bu[month] / lvEnergyForDHW[month];
                                        }
                                        else
                                        {
                                            lvHeatGen.fGeneratorFractionDHW[month] = 0;
                                            lvHeatGenHP.fGeneratorFractionDHWBackup[month] = 0;
                                            lvHeatGenHP.fGeneratorFractionDHWHeatpumpOnly[month] = 0;
                                        }
                                        lvFractionOfSolarDHW[month] += lvHeatGen.fGeneratorFractionDHW[month];
                                    }
                                }
                                lvEnergyForHeat.AddUp();
                                lvEnergyForDHW.AddUp();
                                lvENGEN_Qout_h.AddUp();
                                lvQ_w_outg_HP.AddUp();
                                lvENGEN_Qout_h_bu.AddUp();
                                lvQ_w_outg_bu.AddUp();
                                lvENGEN_Qout_h_HP.AddUp();
                                lvQ_w_outg.AddUp();

                                // Annual fractions again from annual sums; all three are zeroed
                                // together when there is no annual demand.
                                if (lvEnergyForHeat.fValue > 0)
                                {
                                    lvHeatGen.fGeneratorFractionHeating.fValue = lvENGEN_Qout_h.fValue / lvEnergyForHeat.fValue;
                                    lvHeatGenHP.fGeneratorFractionHeatingHeatpumpOnly.fValue = lvENGEN_Qout_h_HP.fValue / lvEnergyForHeat.fValue;
                                    lvHeatGenHP.fGeneratorFractionHeatingBackup.fValue = lvENGEN_Qout_h_bu.fValue / lvEnergyForHeat.fValue;
                                }
                                else
                                {
                                    lvHeatGen.fGeneratorFractionHeating.fValue = 0;
                                    lvHeatGenHP.fGeneratorFractionHeatingHeatpumpOnly.fValue = 0;
                                    lvHeatGenHP.fGeneratorFractionHeatingBackup.fValue = 0;
                                }
                                lvFractionOfSolarHeat.fValue += lvHeatGen.fGeneratorFractionHeating.fValue;

                                if (lvEnergyForDHW.fValue > 0)
                                {
                                    lvHeatGen.fGeneratorFractionDHW.fValue = lvQ_w_outg_HP.fValue / lvEnergyForDHW.fValue;
                                    lvHeatGenHP.fGeneratorFractionDHWHeatpumpOnly.fValue = lvQ_w_outg.fValue / lvEnergyForDHW.fValue;
                                    lvHeatGenHP.fGeneratorFractionDHWBackup.fValue = lvQ_w_outg_bu.fValue / lvEnergyForDHW.fValue;
                                }
                                else
                                {
                                    lvHeatGen.fGeneratorFractionDHW.fValue = 0;
                                    lvHeatGenHP.fGeneratorFractionDHWHeatpumpOnly.fValue = 0;
                                    lvHeatGenHP.fGeneratorFractionDHWBackup.fValue = 0;
                                }
                                lvFractionOfSolarDHW.fValue += lvHeatGen.fGeneratorFractionDHW.fValue;

                                break;
                            }

                        // Ventilation heat pump: counted output is fQ_outg_h_g minus
                        // fQ_h_outg_remaining, floored at 0, with no separate backup fraction.
                        case (short)HgHeatGenerationType.HeatPumpRV:
                            {
                                DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent lvHeatGenHP
                                    = (DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent)lvHeatGen;

                                for (short month = 0; month < 12; month++)
                                {
                                    if (lvEnergyForHeat[month] > 0)
                                    {
                                        // e.g. 70 output with 10 remaining over demand 100 gives a
                                        // heating fraction of 0.6.
                                        lvFractionOfHeatingTotalHC[month] = (float)Math.Max(0, lvHeatGenHP.fQ_outg_h_g[month] - lvHeatGenHP.fQ_h_outg_remaining[month]);
                                        lvHeatGen.fGeneratorFractionHeating[month] = lvFractionOfHeatingTotalHC[month] / lvEnergyForHeat[month];
                                    }
                                    else
                                    {
                                        lvHeatGen.fGeneratorFractionHeating[month] = 0;
                                    }
                                    lvFractionOfSolarHeat[month] += lvHeatGen.fGeneratorFractionHeating[month];

                                    if (lvHeatGenHP.strLinkedDHWUnitID != null && lvHeatGenHP.strLinkedDHWUnitID != "")
                                    {
                                        DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit lvUnitDHW
                                            = lvHeatGenHP.LinkedDHWUnit;
                                        lvEnergyForDHW[month] =
                                            lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.b
                                            + lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.ce
                                            + lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.d
                                            + lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.s
                                            - lvUnitDHW.OperatingData.Monthly[month].Q_w_DWHR
                                            ;

                                        if (lvEnergyForDHW[month] > 0)
                                        {
                                            // DHW output likewise excludes fQ_w_outg_remaining,
                                            // floored at 0.
                                            lvFractionOfDHWTotalDHW[month] = (float)Math.Max(0, lvHeatGenHP.fQ_outg_w_g[month] - lvHeatGenHP.fQ_w_outg_remaining[month]);
                                            lvHeatGen.fGeneratorFractionDHW[month] = lvFractionOfDHWTotalDHW[month] / lvEnergyForDHW[month];
                                        }
                                        else
                                        {
                                            lvHeatGen.fGeneratorFractionDHW[month] = 0;
                                        }
                                        lvFractionOfSolarDHW[month] += lvHeatGen.fGeneratorFractionDHW[month];
                                    }
                                }
                                lvEnergyForHeat.AddUp();
                                lvEnergyForDHW.AddUp();
                                lvFractionOfHeatingTotalHC.AddUp();
                                lvFractionOfDHWTotalDHW.AddUp();

                                if (lvEnergyForHeat.fValue > 0)
                                {
                                    lvHeatGen.fGeneratorFractionHeating.fValue = lvFractionOfHeatingTotalHC.fValue / lvEnergyForHeat.fValue;
                                }
                                else
                                {
                                    lvHeatGen.fGeneratorFractionHeating.fValue = 0;
                                }
                                lvFractionOfSolarHeat.fValue += lvHeatGen.fGeneratorFractionHeating.fValue;

                                if (lvEnergyForDHW.fValue > 0)
                                {
                                    lvHeatGen.fGeneratorFractionDHW.fValue = lvFractionOfDHWTotalDHW.fValue / lvEnergyForDHW.fValue;
                                }
                                else
                                {
                                    lvHeatGen.fGeneratorFractionDHW.fValue = 0;
                                }
                                lvFractionOfSolarDHW.fValue += lvHeatGen.fGeneratorFractionDHW.fValue;

                                break;
                            }

                        // CHP: its output is divided by demand times lvEnergyFactor.
                        case (short)HgHeatGenerationType.CombinedHeatPowerGeneration:
                            {
                                DIN18599DataModel.P58HeatingDHWSystems.P9CombinedHeatPowerGeneration lvHeatGenCHP
                                    = (DIN18599DataModel.P58HeatingDHWSystems.P9CombinedHeatPowerGeneration)lvHeatGen;

                                for (short month = 0; month < 12; month++)
                                {
                                    if (lvEnergyForHeat[month] > 0)
                                    {
                                        lvQ_h_outg_CHP[month] = lvHeatGenCHP.fQ_h_outg_CHP[month];
                                        // With CHP heat 60, demand 100 and feta_HN 0.8 the
                                        // fraction is 60 / 125 = 0.48.
                                        lvHeatGen.fGeneratorFractionHeating[month] = lvQ_h_outg_CHP[month] / (lvEnergyForHeat[month] * lvEnergyFactor);
                                    }
                                    else
                                    {
                                        lvHeatGen.fGeneratorFractionHeating[month] = 0;
                                    }
                                    lvFractionOfSolarHeat[month] += lvHeatGen.fGeneratorFractionHeating[month];

                                    if (lvHeatGenCHP.strLinkedDHWUnitID != null && lvHeatGenCHP.strLinkedDHWUnitID != "")
                                    {
                                        DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit lvUnitDHW
                                            = lvHeatGenCHP.LinkedDHWUnit;
                                        // Unlike the solar and heat-pump branches, this DHW demand
                                        // is not reduced by Q_w_DWHR.
                                        lvEnergyForDHW[month] =
                                            lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.b
                                            + lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.ce
                                            + lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.d
                                            + lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.s
                                            ;
                                        if (lvEnergyForDHW[month] > 0)
                                        {
                                            lvQ_w_outg_CHP[month] = lvHeatGenCHP.fQ_w_outg_CHP[month];
                                            // The DHW fraction uses the same enlarged denominator
                                            // as the heating fraction.
                                            lvHeatGen.fGeneratorFractionDHW[month] = lvQ_w_outg_CHP[month] / (lvEnergyForDHW[month] * lvEnergyFactor);
                                        }
                                        else
                                        {
                                            lvHeatGen.fGeneratorFractionDHW[month] = 0;
                                        }
                                        lvFractionOfSolarDHW[month] += lvHeatGen.fGeneratorFractionDHW[month];
                                    }
                                }
                                lvEnergyForHeat.AddUp();
                                lvEnergyForDHW.AddUp();
                                lvQ_h_outg_CHP.AddUp();
                                lvQ_w_outg_CHP.AddUp();

                                if (lvEnergyForHeat.fValue > 0)
                                {
                                    lvHeatGen.fGeneratorFractionHeating.fValue = lvQ_h_outg_CHP.fValue / (lvEnergyForHeat.fValue * lvEnergyFactor);
                                }
                                else
                                {
                                    lvHeatGen.fGeneratorFractionHeating.fValue = 0;
                                }
                                lvFractionOfSolarHeat.fValue += lvHeatGen.fGeneratorFractionHeating.fValue;

                                if (lvEnergyForDHW.fValue > 0)
                                {
                                    lvHeatGen.fGeneratorFractionDHW.fValue = lvQ_w_outg_CHP.fValue / (lvEnergyForDHW.fValue * lvEnergyFactor);
                                }
                                else
                                {
                                    lvHeatGen.fGeneratorFractionDHW.fValue = 0;
                                }
                                lvFractionOfSolarDHW.fValue += lvHeatGen.fGeneratorFractionDHW.fValue;

                                break;
                            }

                        // Any other generator type: fQ_outg_h_g over demand times lvEnergyFactor,
                        // so in a unit containing a CHP these fractions shrink by the same factor.
                        // DHW fractions are not set here and stay 0.
                        default:
                            {
                                for (short month = 0; month < 12; month++)
                                {
                                    if (lvEnergyForHeat[month] > 0)
                                    {
                                        lvENGEN_Qout_h_default[month] = lvHeatGen.fQ_outg_h_g[month];
                                        lvHeatGen.fGeneratorFractionHeating[month] = lvENGEN_Qout_h_default[month] / (lvEnergyForHeat[month] * lvEnergyFactor);
                                    }
                                    else
                                    {
                                        lvHeatGen.fGeneratorFractionHeating[month] = 0;
                                    }
                                    lvFractionOfSolarHeat[month] += lvHeatGen.fGeneratorFractionHeating[month];
                                }
                                lvENGEN_Qout_h_default.AddUp();

                                if (lvEnergyForHeat.fValue > 0)
                                {
                                    lvHeatGen.fGeneratorFractionHeating.fValue = lvENGEN_Qout_h_default.fValue / (lvEnergyForHeat.fValue * lvEnergyFactor);
                                }
                                else
                                {
                                    lvHeatGen.fGeneratorFractionHeating.fValue = 0;
                                }
                                lvFractionOfSolarHeat.fValue += lvHeatGen.fGeneratorFractionHeating.fValue;

                                break;
                            }
                    }   // switch (lvHeatGen.enumGenerationType) //
                }   // foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent lvHeatGen in lvUnitHeating.Generators) //
            }   // foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit lvUnitHeating in pBuilding.UnitHeating.Values) //

            // Von Berechnung: DHW-Systems //
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit lvUnitDHW in pBuilding.UnitDHW.Values)
            {
                // Referenzen vom Trinkwassererwärmer zum Wärmeerzeuger //
                lvEnergyForDHW.Reset();

                // DHW-unit pass: the unit's DHW demand is b, ce, d and s of fQ_w less Q_w_DWHR.
                // Generators of DHW units only receive DHW fractions; their heating fractions stay
                // 0.
                for (short month = 0; month < 12; month++)
                {
                    // "Summe Warmwasser": lvEnergyForDHW[Month]
                    // "Warmwasser - Anlagebedarf"
                    lvEnergyForDHW[month] =
                          lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.b
                        + lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.ce
                        + lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.d
                        + lvUnitDHW.ResultsEnergy.Monthly[month].fQ_w.s
                        ;
                    lvEnergyForDHW[month] -= lvUnitDHW.OperatingData.Monthly[month].Q_w_DWHR;
                }

                lvEnergyForDHW.AddUp();

                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent lvDHWGen in lvUnitDHW.Generators)
                {
                    lvDHWGen.fGeneratorFractionHeating.Reset();
                    lvDHWGen.fGeneratorFractionDHW.Reset();

                    switch (lvDHWGen.enumGenerationType)
                    {
                        case (short)HgHeatGenerationType.Solar:
                            {
                                DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent lvDHWGenSolar
                                        = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent)lvDHWGen;

                                //Verteilung anteilig auf Gerät (%)
                                for (short month = 0; month < 12; month++)
                                {
                                    if (lvEnergyForDHW[month] > 0)
                                    {
                                        // Solar yield capped at demand, as in the heating pass.
                                        lvQ_w_sol_for_demand[month] = (float)Math.Min(lvDHWGenSolar.fQ_w_sol[month], lvEnergyForDHW[month]);

                                        lvDHWGen.fGeneratorFractionDHW[month] = lvQ_w_sol_for_demand[month] / lvEnergyForDHW[month];
                                    }
                                    else
                                    {
                                        lvDHWGen.fGeneratorFractionDHW[month] = 0;
                                    }
                                    lvFractionOfSolarDHW[month] += lvDHWGen.fGeneratorFractionDHW[month];
                                }
                                lvEnergyForDHW.AddUp();
                                lvQ_w_sol_for_demand.AddUp();

                                if (lvEnergyForDHW.fValue > 0)
                                {
                                    lvDHWGen.fGeneratorFractionDHW.fValue = lvQ_w_sol_for_demand.fValue / lvEnergyForDHW.fValue;
                                }
                                else
                                {
                                    lvDHWGen.fGeneratorFractionDHW.fValue = 0;
                                }
                                lvFractionOfSolarDHW.fValue += lvDHWGen.fGeneratorFractionDHW.fValue;

                                break;
                            }

                        case (short)HgHeatGenerationType.HeatPump:
                            {
                                DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent lvDHWGenHP
                                        = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent)lvDHWGen;

                                for (short month = 0; month < 12; month++)
                                {
                                    if (lvEnergyForDHW[month] > 0)
                                    {
                                        // Same split as for a heat pump in a heating unit,
                                        // measured against the DHW unit's demand.
                                        lvQ_w_outg_HP[month] = (float)Math.Max(0, lvDHWGenHP.fQ_outg_w_g[month]);
                                        lvDHWGen.fGeneratorFractionDHW[month] = lvQ_w_outg_HP[month] / lvEnergyForDHW[month];

                                        lvQ_w_outg[month] = (float)Math.Max(0, lvDHWGenHP.fQ_outg_w_g[month] - lvDHWGenHP.fQ_w_outg_bu[month]);
                                        lvDHWGenHP.fGeneratorFractionDHWHeatpumpOnly[month] = lvQ_w_outg[month] / lvEnergyForDHW[month];

                                        if (lvDHWGenHP.bIntegratedBackupSystemDHW)
                                        {
                                            lvQ_w_outg_bu[month] = (float)Math.Max(0, lvDHWGenHP.fQ_w_outg_bu[month]);
                                        }
                                        else
                                        {
                                            lvQ_w_outg_bu[month] = 0.0f;
                                        }

                                        lvDHWGenHP.fGeneratorFractionDHWBackup[month] = lvQ_w_outg_bu[month] / lvEnergyForDHW[month];
                                    }
                                    else
                                    {
                                        lvDHWGen.fGeneratorFractionDHW[month] = 0;
                                    }
                                    lvFractionOfSolarDHW[month] += lvDHWGen.fGeneratorFractionDHW[month];
                                }
                                lvEnergyForDHW.AddUp();
                                lvQ_w_outg_HP.AddUp();
                                lvQ_w_outg.AddUp();
                                lvQ_w_outg_bu.AddUp();

                                if (lvEnergyForDHW.fValue > 0)
                                {
                                    lvDHWGen.fGeneratorFractionDHW.fValue = lvQ_w_outg_HP.fValue / lvEnergyForDHW.fValue;
                                    lvDHWGenHP.fGeneratorFractionDHWHeatpumpOnly.fValue = lvQ_w_outg.fValue / lvEnergyForDHW.fValue;
                                    lvDHWGenHP.fGeneratorFractionDHWBackup.fValue = lvQ_w_outg_bu.fValue / lvEnergyForDHW.fValue;
                                }
                                else
                                {
                                    lvDHWGen.fGeneratorFractionDHW.fValue = 0;
                                    lvDHWGenHP.fGeneratorFractionDHWHeatpumpOnly.fValue = 0;
                                    lvDHWGenHP.fGeneratorFractionDHWBackup.fValue = 0;
                                }
                                lvFractionOfSolarDHW.fValue += lvDHWGen.fGeneratorFractionDHW.fValue;

                                break;
                            }

                        case (short)HgHeatGenerationType.HeatPumpRV:
                            {
                                DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent lvDHWGenHP
                                        = (DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent)lvDHWGen;
                                for (short month = 0; month < 12; month++)
                                {
                                    if (lvEnergyForDHW[month] > 0)
                                    {
                                        // Counted output excludes fQ_w_outg_remaining, floored at
                                        // 0.
                                        lvFractionOfDHWTotalDHW[month] = (float)Math.Max(0, lvDHWGenHP.fQ_outg_w_g[month] - lvDHWGenHP.fQ_w_outg_remaining[month]);
                                        lvDHWGen.fGeneratorFractionDHW[month] = lvFractionOfDHWTotalDHW[month] / lvEnergyForDHW[month];
                                    }
                                    else
                                    {
                                        lvDHWGen.fGeneratorFractionDHW[month] = 0;
                                    }
                                    lvFractionOfSolarDHW[month] += lvDHWGen.fGeneratorFractionDHW[month];
                                }
                                lvEnergyForDHW.AddUp();
                                lvFractionOfDHWTotalDHW.AddUp();

                                if (lvEnergyForDHW.fValue > 0)
                                {
                                    lvDHWGen.fGeneratorFractionDHW.fValue = lvFractionOfDHWTotalDHW.fValue / lvEnergyForDHW.fValue;
                                }
                                else
                                {
                                    lvDHWGen.fGeneratorFractionDHW.fValue = 0;
                                }
                                lvFractionOfSolarDHW.fValue += lvDHWGen.fGeneratorFractionDHW.fValue;

                                break;
                            }

                        case (short)HgHeatGenerationType.CombinedHeatPowerGeneration:
                            {
                                DIN18599DataModel.P58HeatingDHWSystems.P9CombinedHeatPowerGeneration lvDHWGenCHP
                                    = (DIN18599DataModel.P58HeatingDHWSystems.P9CombinedHeatPowerGeneration)lvDHWGen;
                                for (short month = 0; month < 12; month++)
                                {
                                    if (lvEnergyForDHW[month] > 0)
                                    {
                                        lvQ_w_outg_CHP[month] = lvDHWGenCHP.fQ_w_outg_CHP[month];
                                        // CHP output is divided by DHW demand alone here;
                                        // lvEnergyFactor is formed only for heating units.
                                        lvDHWGen.fGeneratorFractionDHW[month] = lvQ_w_outg_CHP[month] / lvEnergyForDHW[month];
                                    }
                                    else
                                    {
                                        lvDHWGen.fGeneratorFractionDHW[month] = 0;
                                    }
                                    lvFractionOfSolarDHW[month] += lvDHWGen.fGeneratorFractionDHW[month];
                                }
                                lvEnergyForDHW.AddUp();
                                lvQ_w_outg_CHP.AddUp();

                                if (lvEnergyForDHW.fValue > 0)
                                {
                                    lvDHWGen.fGeneratorFractionDHW.fValue = lvQ_w_outg_CHP.fValue / lvEnergyForDHW.fValue;
                                }
                                else
                                {
                                    lvDHWGen.fGeneratorFractionDHW.fValue = 0;
                                }
                                lvFractionOfSolarDHW.fValue += lvDHWGen.fGeneratorFractionDHW.fValue;

                                break;
                            }

                        default:
                            {
                                for (short month = 0; month < 12; month++)
                                {
                                    if (lvEnergyForDHW[month] > 0)
                                    {
                                        // Default DHW generators use fQ_outg_g, the generator's
                                        // general output, rather than a DHW-specific field.
                                        lvENGEN_Qout_w[month] = lvDHWGen.fQ_outg_g[month];
                                        lvDHWGen.fGeneratorFractionDHW[month] = lvENGEN_Qout_w[month] / lvEnergyForDHW[month];
                                    }
                                    else
                                    {
                                        lvDHWGen.fGeneratorFractionDHW[month] = 0;
                                    }
                                    lvFractionOfSolarDHW[month] += lvDHWGen.fGeneratorFractionDHW[month];
                                }
                                lvENGEN_Qout_w.AddUp();

                                if (lvEnergyForDHW.fValue > 0)
                                {
                                    lvDHWGen.fGeneratorFractionDHW.fValue = lvENGEN_Qout_w.fValue / lvEnergyForDHW.fValue;
                                }
                                else
                                {
                                    lvDHWGen.fGeneratorFractionDHW.fValue = 0;
                                }
                                lvFractionOfSolarDHW.fValue += lvDHWGen.fGeneratorFractionDHW.fValue;
                                // A DHW generator linked to heating copies its monthly and annual
                                // DHW fractions onto the linked heating generator, replacing what
                                // the heating pass wrote there; this works only because DHW units
                                // are processed after heating units.
                                if (lvDHWGen is DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorLinkedToHeating)
                                {
                                    (lvDHWGen as DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorLinkedToHeating).LinkedGenerator.fGeneratorFractionDHW.ImportFloatArray(lvDHWGen.fGeneratorFractionDHW.fValues);
                                    (lvDHWGen as DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorLinkedToHeating).LinkedGenerator.fGeneratorFractionDHW.fValue = lvDHWGen.fGeneratorFractionDHW.fValue;
                                }
                                // A district component with a linked generator copies its monthly
                                // DHW fractions there; the annual value comes from AddUpAverage on
                                // the linked generator rather than from this generator's annual
                                // fraction.
                                if (lvDHWGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrictComponent)
                                {
                                    if ((lvDHWGen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrictComponent).LinkedGenerator != null)
                                    {
                                        (lvDHWGen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrictComponent).LinkedGenerator.fGeneratorFractionDHW.ImportFloatArray(lvDHWGen.fGeneratorFractionDHW.fValues);
                                        (lvDHWGen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrictComponent).LinkedGenerator.fGeneratorFractionDHW.AddUpAverage();
                                    }
                                }
                                break;
                            }
                    }   // switch (lvDHWGen.enumGenerationType) //
                }   // foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent lvDHWGen in lvUnitDHW.Generators) //
            }   // foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit lvUnitDHW in pBuilding.UnitDHW.Values) //
        }


        /// <summary>
        /// Allocates the results of a heat generation unit onto the zone of the relation.
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pRelation"></param>
        /// <param name="pUnit"></param>
        private void AllocateResults(DIN18599Building pBuilding, P0ZoneRelation pRelation, DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit pUnit,
            bool pHeatWater, bool pHeatWaterAC, bool pHeatWaterChiller, bool pHeatWaterRV, bool pHeatWaterForDHW, float[, ,] pControlSum)
        {
            // Adds one relation's share of a heating unit's results to the zone for the single
            // flagged process, then books the zone's final energy per source. Shares are added
            // into the zone containers, so the zone reset must precede the first call.
            DIN18599DataModel.P58HeatingDHWSystems.P5ResultsEnergyHeat lvResultsUnit = pUnit.ResultsEnergy;
            // Zone named by the relation; every share below is added into its P5 and P8
            // containers.
            P0Zone lvZone = pBuilding.GetZone(pRelation.strZoneID);
            // Three monthly ratios: lvEnergyUseToZoneRatio (relation energy use over unit b)
            // scales b, ce and s; lvAreaRatio (zone over unit floor area, times fContribution)
            // scales d; lvZoneRatio (zone outg over unit outg) scales f_prod, g, f_in, the CHP
            // bonus and generator auxiliary energy.
            float[] lvEnergyUseToZoneRatio = new float[12];
            float[] lvAreaRatio = new float[12];
            float[] lvZoneRatio = new float[12];
            float lvResults_w_outg = 0;

            // Areaquotient der RV-WRG nach "Anteiliges Gewicht verknüpfter Raeume" an der gesamten beheitzten NGF
            if (pHeatWaterRV && lvZone.GetfA_rv() > 0.01f)
            {
                // f_rv_part is the zone's RV area over its net floor area, clamped to 0..1 with a
                // negative value set to 1; e.g. 60 of 100 m² gives 0.6. It is stored on the unit,
                // so it also applies in the final-energy step and to later calls until another RV
                // relation replaces it.
                pUnit.OperatingData.f_rv_part = lvZone.GetfA_rv() / lvZone.ResultsParameterZone.fA_NGF;
                if (pUnit.OperatingData.f_rv_part < 0)
                    pUnit.OperatingData.f_rv_part = 1;

                if (pUnit.OperatingData.f_rv_part > 1)
                    pUnit.OperatingData.f_rv_part = 1;
            }

            // Unit totals are refreshed before any share is read from them.
            lvResultsUnit.AddUp();

            for (short lvMonth = 0; lvMonth < 12; lvMonth++)
            {
                // Verteilung Heizung
                if (pHeatWater)
                {
                    // The energy-based split needs both unit b demand and unit floor area; the
                    // product test covers both, so b 500 with area 0 falls to the area-only
                    // branch.
                    if (lvResultsUnit.Monthly[lvMonth].fQ_h.b * pUnit.OperatingData.fA_NGF > 0.0f)
                    {
                        // e.g. relation use 120 of unit b 400 gives 0.3, and a 200 m² zone of an
                        // 800 m² unit with fContribution 1 gives an area ratio of 0.25.
                        lvEnergyUseToZoneRatio[lvMonth] = pRelation.fEnergyUse_h[lvMonth] / lvResultsUnit.Monthly[lvMonth].fQ_h.b;
                        lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF * pRelation.fContribution;

                        CalcAllocation1(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h, lvResultsUnit.Monthly[lvMonth].fQ_h, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth]);

                        // outg = b + ce + d + s Monat
                        lvResults_w_outg = lvResultsUnit.Monthly[lvMonth].fQ_h.outg; // lvResults_w_outg_g erhalten
                        // The zone's outg, just written by CalcAllocation1, over the unit's outg
                        // gives lvZoneRatio; at 0.0001 or below the generator and auxiliary parts
                        // are not allocated this month.
                        if (lvResults_w_outg > 0.0001f)
                        {
                            lvZoneRatio[lvMonth] = (lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h.outg / lvResults_w_outg);
                            CalcAllocation2(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h, lvResultsUnit.Monthly[lvMonth].fQ_h, lvZoneRatio[lvMonth]);
                            CalcAllocationAuxiliaryEnergiesP58(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h_aux, lvResultsUnit.Monthly[lvMonth].fQ_h_aux, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth], lvZoneRatio[lvMonth]);
                        }
                        else
                        {
                            lvResults_w_outg = 0;
                        }

                    }
                    else
                    {
                        // Without unit b demand the area ratio alone splits the auxiliary energies
                        // and the f_prod, g, f_in and bonus parts; a unit area at or below 0.0001
                        // leaves it 0.
                        lvAreaRatio[lvMonth] = 0;
                        if (pUnit.OperatingData.fA_NGF > .0001f)
                        {
                            lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF * pRelation.fContribution;
                        }
                        // The area ratio also becomes the zone ratio, so the final-energy split
                        // later uses floor area for this month.
                        lvZoneRatio[lvMonth] = lvAreaRatio[lvMonth];
                        CalcAllocationAuxiliaryEnergiesP58(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h_aux, lvResultsUnit.Monthly[lvMonth].fQ_h_aux, lvAreaRatio[lvMonth], lvAreaRatio[lvMonth], lvAreaRatio[lvMonth]);

                        CalcAllocation2(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h, lvResultsUnit.Monthly[lvMonth].fQ_h, lvAreaRatio[lvMonth]);
                    }

                    // Steuersummen erstellen
                    // b=0, d=1, out=2
                    pControlSum[0, 0, lvMonth] += lvEnergyUseToZoneRatio[lvMonth];
                    // Control sums add the ratios of all relations of the same process; e.g. zones
                    // of 200 and 600 m² under an 800 m² unit, each with fContribution 1, sum to
                    // 0.25 + 0.75 = 1 for d.
                    pControlSum[0, 1, lvMonth] += lvAreaRatio[lvMonth];
                    pControlSum[0, 2, lvMonth] += lvZoneRatio[lvMonth];
                }

                // Verteilung Heizung lüftungstechnische Anlage
                if (pHeatWaterAC)
                {
                    // Air-heating process: same scheme with fEnergyUse_h_ac and fA_NGF_ac.
                    if (lvResultsUnit.Monthly[lvMonth].fQ_h_ac.b * pUnit.OperatingData.fA_NGF_ac > 0.0f)
                    {
                        lvEnergyUseToZoneRatio[lvMonth] = pRelation.fEnergyUse_h_ac[lvMonth] / lvResultsUnit.Monthly[lvMonth].fQ_h_ac.b;
                        lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF_ac * pRelation.fContribution;

                        CalcAllocation1(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h_ac, lvResultsUnit.Monthly[lvMonth].fQ_h_ac, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth]);

                        lvResults_w_outg = lvResultsUnit.Monthly[lvMonth].fQ_h_ac.outg;
                        if (lvResults_w_outg > 0.0001f)
                        {
                            lvZoneRatio[lvMonth] = (lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h_ac.outg / lvResults_w_outg);

                            CalcAllocation2(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h_ac, lvResultsUnit.Monthly[lvMonth].fQ_h_ac, lvZoneRatio[lvMonth]);
                            CalcAllocationAuxiliaryEnergiesP58(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h_ac_aux, lvResultsUnit.Monthly[lvMonth].fQ_h_ac_aux, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth], lvZoneRatio[lvMonth]);
                        }
                        else
                        {
                            lvResults_w_outg = 0;
                        }
                    }
                    else
                    {
                        // Here the area-only branch splits auxiliary energy only; lvZoneRatio is
                        // not set and stays 0 for the month.
                        lvAreaRatio[lvMonth] = 0;
                        if (pUnit.OperatingData.fA_NGF_ac > 0.0001f)
                        {
                            lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF_ac * pRelation.fContribution;
                        }
                        CalcAllocationAuxiliaryEnergiesP58(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h_ac_aux, lvResultsUnit.Monthly[lvMonth].fQ_h_ac_aux, lvAreaRatio[lvMonth], lvAreaRatio[lvMonth], lvAreaRatio[lvMonth]);
                    }

                    // Steuersummen erstellen
                    // b=0, d=1, out=2
                    pControlSum[1, 0, lvMonth] += lvEnergyUseToZoneRatio[lvMonth];
                    pControlSum[1, 1, lvMonth] += lvAreaRatio[lvMonth];
                    pControlSum[1, 2, lvMonth] += lvZoneRatio[lvMonth];
                }

                // Verteilung Heizen Kälteanlagen
                if (pHeatWaterChiller)
                {
                    // Chiller-heat process: same scheme with fA_NGF_r; the energy ratio uses the
                    // relation's fEnergyUse_h.
                    if (lvResultsUnit.Monthly[lvMonth].fQ_h_r.b * pUnit.OperatingData.fA_NGF_r > 0.0f)
                    {
                        lvEnergyUseToZoneRatio[lvMonth] = pRelation.fEnergyUse_h[lvMonth] / lvResultsUnit.Monthly[lvMonth].fQ_h_r.b;
                        lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF_r * pRelation.fContribution;

                        CalcAllocation1(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h_r, lvResultsUnit.Monthly[lvMonth].fQ_h_r, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth]);

                        // Unit output for chiller heat adds f_prod to outg.
                        lvResults_w_outg = lvResultsUnit.Monthly[lvMonth].fQ_h_r.outg + lvResultsUnit.Monthly[lvMonth].fQ_h_r.f_prod;
                        if (lvResults_w_outg > 0.0001f)
                        {
                            lvZoneRatio[lvMonth] = lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h_r.outg / lvResults_w_outg;

                            CalcAllocation2(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h_r, lvResultsUnit.Monthly[lvMonth].fQ_h_r, lvZoneRatio[lvMonth]);
                            CalcAllocationAuxiliaryEnergiesP58(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h_r_aux, lvResultsUnit.Monthly[lvMonth].fQ_h_r_aux, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth], lvZoneRatio[lvMonth]);
                        }
                        else
                        {
                            lvResults_w_outg = 0;
                        }
                    }
                    else
                    {
                        // Area-only branch: auxiliary energy only, the zone ratio stays 0.
                        lvAreaRatio[lvMonth] = 0;
                        if (pUnit.OperatingData.fA_NGF_r > 0.0001f)
                        {
                            lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF_r * pRelation.fContribution;
                        }
                        CalcAllocationAuxiliaryEnergiesP58(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_h_r_aux, lvResultsUnit.Monthly[lvMonth].fQ_h_r_aux, lvAreaRatio[lvMonth], lvAreaRatio[lvMonth], lvAreaRatio[lvMonth]);
                    }

                    // Steuersummen erstellen
                    // b=0, d=1, out=2
                    pControlSum[2, 0, lvMonth] += lvEnergyUseToZoneRatio[lvMonth];
                    pControlSum[2, 1, lvMonth] += lvAreaRatio[lvMonth];
                    pControlSum[2, 2, lvMonth] += lvZoneRatio[lvMonth];
                }

                // Verteilung Heizung RV
                if (pHeatWaterRV)
                {
                    if (lvResultsUnit.Monthly[lvMonth].fQ_rv.b * pUnit.OperatingData.fA_NGF_rv > 0.0f)
                    {
                        // For RV the unit's b is reduced by the monthly RV air-circuit losses
                        // before dividing; e.g. use 40 over b 110 minus losses 10 gives 0.4.
                        lvEnergyUseToZoneRatio[lvMonth] = pRelation.fEnergyUse_h[lvMonth] / (lvResultsUnit.Monthly[lvMonth].fQ_rv.b - pUnit.OperatingData.Monthly[lvMonth].fLossesInRVAirCircuit);
                        lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF_rv * pRelation.fContribution;

                        // Shares are also scaled by f_rv_part; afterwards the air-circuit losses
                        // are moved from the zone's b to its ce.
                        CalcAllocation1(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_rv, lvResultsUnit.Monthly[lvMonth].fQ_rv, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth], pUnit.OperatingData.f_rv_part);
                        lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_rv.b -= pUnit.OperatingData.Monthly[lvMonth].fLossesInRVAirCircuit;
                        lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_rv.ce += pUnit.OperatingData.Monthly[lvMonth].fLossesInRVAirCircuit;

                        // Unit output for RV is f_in plus f_prod, scaled by f_rv_part, rather than
                        // outg.
                        lvResults_w_outg = (lvResultsUnit.Monthly[lvMonth].fQ_rv.f_in + lvResultsUnit.Monthly[lvMonth].fQ_rv.f_prod) * pUnit.OperatingData.f_rv_part;
                        if (lvResults_w_outg > 0.0001f)
                        {
                            lvZoneRatio[lvMonth] = lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_rv.outg / lvResults_w_outg;

                            CalcAllocation2(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_rv, lvResultsUnit.Monthly[lvMonth].fQ_rv, lvZoneRatio[lvMonth], pUnit.OperatingData.f_rv_part);
                            CalcAllocationAuxiliaryEnergiesP58(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_rv_aux, lvResultsUnit.Monthly[lvMonth].fQ_rv_aux, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth], lvZoneRatio[lvMonth], pUnit.OperatingData.f_rv_part);
                        }
                        else
                        {
                            lvResults_w_outg = 0;
                        }
                    }
                    else
                    {
                        lvAreaRatio[lvMonth] = 0;
                        if (pUnit.OperatingData.fA_NGF_rv > 0.0001f)
                        {
                            lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF_rv * pRelation.fContribution;
                        }
                        CalcAllocationAuxiliaryEnergiesP58(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_rv_aux, lvResultsUnit.Monthly[lvMonth].fQ_rv_aux, lvAreaRatio[lvMonth], lvAreaRatio[lvMonth], lvAreaRatio[lvMonth], pUnit.OperatingData.f_rv_part);
                    }
                    // Steuersummen erstellen
                    // b=0, d=1, out=2
                    pControlSum[3, 0, lvMonth] += lvEnergyUseToZoneRatio[lvMonth];
                    pControlSum[3, 1, lvMonth] += lvAreaRatio[lvMonth];
                    pControlSum[3, 2, lvMonth] += lvZoneRatio[lvMonth];
                }

                // Verteilung Heizen für Warmwasseranlagen
                if (pHeatWaterForDHW)
                {
                    // DHW heat from a heating unit: the zone takes d in full and s scaled by
                    // fContribution through CalcAllocation1_ForStation, then f_prod, g, f_in,
                    // bonus and auxiliary energy in full; the zone ratio of 1 passes the unit's
                    // full DHW share to the final-energy step.
                    lvEnergyUseToZoneRatio[lvMonth] = 1.0f;
                    lvZoneRatio[lvMonth] = lvEnergyUseToZoneRatio[lvMonth];
                    if (lvResultsUnit.Monthly[lvMonth].fQ_w.b > 0.0f)
                    {
                        lvEnergyUseToZoneRatio[lvMonth] = pRelation.fContribution;
                        CalcAllocation1_ForStation(lvZone.P8ResultsDHW.Monthly[lvMonth].fQ_w, lvResultsUnit.Monthly[lvMonth].fQ_w, lvEnergyUseToZoneRatio[lvMonth], 1.0f, 1.0f);

                        CalcAllocation2(lvZone.P8ResultsDHW.Monthly[lvMonth].fQ_w, lvResultsUnit.Monthly[lvMonth].fQ_w, 1.0f, 1.0f);
                        CalcAllocationAuxiliaryEnergiesP58(lvZone.P8ResultsDHW.Monthly[lvMonth].fQ_w_aux, lvResultsUnit.Monthly[lvMonth].fQ_w_aux, 1.0f, 1.0f, 1.0f, 1.0f);
                    }

                    // Steuersummen erstellen
                    // b=0, d=1, out=2
                    pControlSum[3, 0, lvMonth] += lvEnergyUseToZoneRatio[lvMonth];
                    pControlSum[3, 1, lvMonth] += lvAreaRatio[lvMonth];
                    pControlSum[3, 2, lvMonth] += lvZoneRatio[lvMonth];
                }
            }

            // Endenergiebilanz für Heizung
            float[] lvResultsParameterZoneArea = new float[12];
            // After the loop lvZoneRatio holds each month's ratio for the flagged process and
            // drives the final-energy split; a fresh array collects the process shares that the
            // split adds.
            FinalEnergyZoneByEnergySourceHeating(lvZone, lvZoneRatio, pUnit, pHeatWater, pHeatWaterAC, pHeatWaterChiller, pHeatWaterRV, pHeatWaterForDHW, lvResultsParameterZoneArea, pBuilding);

            // Monthly part sums, then annual totals, of the zone's heating results after this
            // relation.
            lvZone.P5ResultsHeating.AddUpMonth();
            lvZone.P5ResultsHeating.AddUp();
        }

        /// <summary>
        /// AllocateResults - DHW
        /// </summary>
        /// <param name="pRelation"> Beziehung der Zonen zu den Anlagen</param>
        /// <param name="pUnit"> Anlagendaten</param>
        /// <param name="pBuilding"></param>
        /// <param name="pControlSum">Steuersummen zur  Zonebilanzierung </param>
        private void AllocateResultsP8DHW(P0ZoneRelation pRelation, DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit pUnit, DIN18599Building pBuilding, float[,] pControlSum)
        {
            // Nachweis der gesamt erzeugten WW-Energie
            DIN18599DataModel.P58HeatingDHWSystems.P8ResultsEnergyDHW lvResultsUnit = pUnit.ResultsEnergy;
            // Zone named by the relation; DHW shares are added into its P8 container.
            P0Zone lvZone = pBuilding.GetZone(pRelation.strZoneID);
            float[] lvEnergyUseToZoneRatio = new float[12];
            float[] lvAreaRatio = new float[12];
            float[] lvZoneRatio = new float[12];
            float lvResults_w_outg = 0;

            // Unit totals are refreshed before shares are read from them.
            lvResultsUnit.AddUp();

            // Finden des dazugehörigen Heizungsystems
            DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit lvDHWHeatGenUnit = null;
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent lvDHWGen in pUnit.Generators)
            {
                if (lvDHWGen.enGenerationType == HgHeatGenerationType.DHWStation)
                {
                    lvDHWHeatGenUnit = (lvDHWGen as DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorStationComponent).LinkedHeatingUnit;
                }
            }

            // Zuordnung der gesamten DHW - Systemanteile auf Zonen
            for (short lvMonth = 0; lvMonth < 12; lvMonth++)
            {
                // Verteilung DHW
                if (lvResultsUnit.Monthly[lvMonth].fQ_w.b * pUnit.OperatingData.fA_NGF > 0.0f)
                {
                    // The DHW split uses the relation's fEnergyUse_h against the unit's fQ_w.b,
                    // with the area ratio for d as in the heating allocation.
                    lvEnergyUseToZoneRatio[lvMonth] = pRelation.fEnergyUse_h[lvMonth] / lvResultsUnit.Monthly[lvMonth].fQ_w.b;
                    lvAreaRatio[lvMonth] = (lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF) * pRelation.fContribution;

                    CalcAllocation1(lvZone.P8ResultsDHW.Monthly[lvMonth].fQ_w, lvResultsUnit.Monthly[lvMonth].fQ_w, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth]);

                    lvResults_w_outg = lvResultsUnit.Monthly[lvMonth].fQ_w.outg;
                    if (lvResults_w_outg > 0.0001f)
                    {
                        // Berechnung des anteiligen Zonenverbrauchs
                        lvZoneRatio[lvMonth] = lvZone.P8ResultsDHW.Monthly[lvMonth].fQ_w.outg / lvResults_w_outg;
                        // The zone ratio is capped at 1, so one zone never takes more than the
                        // whole unit's generator and auxiliary g parts.
                        if (lvZoneRatio[lvMonth] > 1) { lvZoneRatio[lvMonth] = 1; }

                        // Verteilung der Hilfsenergie 
                        CalcAllocation2(lvZone.P8ResultsDHW.Monthly[lvMonth].fQ_w, lvResultsUnit.Monthly[lvMonth].fQ_w, lvZoneRatio[lvMonth]);
                        CalcAllocationAuxiliaryEnergiesP58(lvZone.P8ResultsDHW.Monthly[lvMonth].fQ_w_aux, lvResultsUnit.Monthly[lvMonth].fQ_w_aux, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth], lvZoneRatio[lvMonth]);
                    }
                    else
                    {
                        lvResults_w_outg = 0;
                    }

                }
                else
                {
                    // Without unit b demand only auxiliary energy is split by area, and
                    // lvZoneRatio stays 0 for the month.
                    lvAreaRatio[lvMonth] = 0;
                    if (pUnit.OperatingData.fA_NGF > .0001f)
                    {
                        lvAreaRatio[lvMonth] = (lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF) * pRelation.fContribution;
                    }
                    CalcAllocationAuxiliaryEnergiesP58(lvZone.P8ResultsDHW.Monthly[lvMonth].fQ_w_aux, lvResultsUnit.Monthly[lvMonth].fQ_w_aux, lvAreaRatio[lvMonth], lvAreaRatio[lvMonth], lvAreaRatio[lvMonth]);
                }

                // Steuersummen erstellen
                // b=0, d=1, out=2
                pControlSum[0, lvMonth] += lvEnergyUseToZoneRatio[lvMonth];
                pControlSum[1, lvMonth] += lvAreaRatio[lvMonth];
                pControlSum[2, lvMonth] += lvZoneRatio[lvMonth];
            }

            // Endenergiebilanz zugeortnet auf Energieträger ...
            FinalEnergyZoneByEnergySourceDHW(lvZone, lvZoneRatio, pUnit, pBuilding);

            // Monthly and annual totals of the zone's DHW results after this relation.
            lvZone.P8ResultsDHW.AddUpMonth();
            lvZone.P8ResultsDHW.AddUp();
        }


        /// <summary>
        /// Allocates the AllocateResults - for P6
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pRelation"> Beziehung der Zonen zu den Anlagen</param>
        /// <param name="pUnit"> Anlagendaten</param>
        /// <param name="pControlSum">Steuersummen zur  Zonebilanzierung </param>
        private void AllocateResultsPart6(DIN18599Building pBuilding, P0ZoneRelation pRelation, DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit pUnit, float[,] pControlSum)
        {
            // Splits a residential ventilation unit's auxiliary energy onto one zone; b, ce, d and
            // s are not allocated here.
            DIN18599DataModel.P58HeatingDHWSystems.P5ResultsEnergyHeat lvResultsUnit = pUnit.ResultsEnergy;
            // Zone named by the relation.
            P0Zone lvZone = pBuilding.GetZone(pRelation.strZoneID);

            float[] lvEnergyUseToZoneRatio = new float[12];
            float[] lvAreaRatio = new float[12];
            float[] lvZoneRatio = new float[12];
            float lvResults_w_outg = 0;

            // Areaquotient der RV-WRG nach "Anteiliges Gewicht verknüpfter Raeume" an der gesamten beheitzten NGF
            if (lvZone.GetfA_rv() > 0.01f)
            {
                // Same f_rv_part rule as in the heating allocation, stored on the RV unit.
                pUnit.OperatingData.f_rv_part = lvZone.GetfA_rv() / lvZone.ResultsParameterZone.fA_NGF;
                if (pUnit.OperatingData.f_rv_part < 0)
                    pUnit.OperatingData.f_rv_part = 1;

                if (pUnit.OperatingData.f_rv_part > 1)
                    pUnit.OperatingData.f_rv_part = 1;
            }

            for (short lvMonth = 0; lvMonth < 12; lvMonth++)
            {
                // Verteilung RV
                if (lvResultsUnit.Monthly[lvMonth].fQ_rv.b * pUnit.OperatingData.fA_NGF_rv > 0.0f)
                {
                    // Energy ratio from the relation's fEnergyUse_h over the unit's fQ_rv.b.
                    lvEnergyUseToZoneRatio[lvMonth] = pRelation.fEnergyUse_h[lvMonth] / lvResultsUnit.Monthly[lvMonth].fQ_rv.b;
                    lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF_rv * pRelation.fContribution;

                    // Unit output is outg plus f_prod, times f_rv_part; the zone ratio reads the
                    // zone's fQ_rv.outg from its P5 container, which this method does not fill
                    // itself.
                    lvResults_w_outg = (lvResultsUnit.Monthly[lvMonth].fQ_rv.outg + lvResultsUnit.Monthly[lvMonth].fQ_rv.f_prod) * pUnit.OperatingData.f_rv_part;
                    if (lvResults_w_outg > 0.0001f)
                    {
                        // CalculateZoneRatio
                        lvZoneRatio[lvMonth] = (lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_rv.outg / lvResults_w_outg);

                        // Generator auxiliary energy scales with zone ratio and f_rv_part; the
                        // other auxiliary parts with the energy and area ratios.
                        CalcAllocationAuxiliaryEnergiesP58(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_rv_aux, lvResultsUnit.Monthly[lvMonth].fQ_rv_aux, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth], lvZoneRatio[lvMonth], pUnit.OperatingData.f_rv_part);
                    }
                    else
                    {
                        lvResults_w_outg = 0;
                    }
                }
                else
                {
                    // Area-only split of auxiliary energy when the unit has no RV b demand.
                    lvAreaRatio[lvMonth] = 0;
                    if (pUnit.OperatingData.fA_NGF_rv > 0.0001f)
                    {
                        lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF_rv * pRelation.fContribution;
                    }
                    CalcAllocationAuxiliaryEnergiesP58(lvZone.P5ResultsHeating.Monthly[lvMonth].fQ_rv_aux, lvResultsUnit.Monthly[lvMonth].fQ_rv_aux, lvAreaRatio[lvMonth], lvAreaRatio[lvMonth], lvAreaRatio[lvMonth], pUnit.OperatingData.f_rv_part);
                }

                // Steuersummen erstellen
                // b=0, d=1, out=2
                pControlSum[0, lvMonth] += lvEnergyUseToZoneRatio[lvMonth];
                pControlSum[1, lvMonth] += lvAreaRatio[lvMonth];
                pControlSum[2, lvMonth] += lvZoneRatio[lvMonth];
            }

            // Zone totals after this relation.
            lvZone.P5ResultsHeating.AddUpMonth();
            lvZone.P5ResultsHeating.AddUp();
        }

        /// <summary>
        /// Final Energy Zone by Energy Source for DHW
        /// </summary>
        /// <param name="pZone"></param>
        /// <param name="pRatioZone"></param>
        /// <param name="pUnit"></param>
        /// <param name="pBuilding"></param>
        protected internal virtual void FinalEnergyZoneByEnergySourceDHW(P0Zone pZone, float[] pRatioZone,
            DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit pUnit, DIN18599Building pBuilding)
        {
            // Books DHW final energy of a DHW unit's generators into the zone's per-source
            // buckets, scaled per month by the zone ratio, then adds DHW final energy of combined
            // CHPs and heat pumps in the linking heating unit.
            float[] lvFinalEnergyZone = new float[12];
            float[] lvFinalHeatPumpZone = new float[12];
            float[] lvChpZone = new float[12];
            float[] lvFinalElectricityZone = new float[12];
            float[] lvProducedThermalHeatingEnergy = new float[12];

            P1EnergySummary lvFinalZoneByESrc;
            P1EnergySummary lvChpZoneByESrc = null;

            foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent lvGen in pUnit.Generators)
            {
                // A null source ID skips the generator, so neither its purchased nor its produced
                // energy is booked.
                string lvEnergySrcIDforHeat = GetEnergySourceForGenerator(lvGen, pBuilding);
                if (lvEnergySrcIDforHeat != null)
                {
                    // Purchased energy goes to the generator's source (fallback heating source),
                    // produced energy to strEnergySourceProd (fallback produced-thermal source).
                    lvFinalZoneByESrc = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.GetEnergySourceOrDefault(lvEnergySrcIDforHeat, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating));
                    lvChpZoneByESrc = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.GetEnergySourceOrDefault(lvGen.strEnergySourceProd, pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedThermalHeatingEnergy));
                    for (short month = 0; month < 12; month++)
                    {
                        // Electricity and produced-heat scratch values restart at 0 for each
                        // month.
                        lvFinalElectricityZone[month] = 0;
                        lvProducedThermalHeatingEnergy[month] = 0;
                        // Each generation type sets the purchased amount lvFinalEnergyZone and the
                        // produced amount lvChpZone for the month.
                        if (lvGen.enumGenerationType == (short)HgHeatGenerationType.DHWElectric)
                        {
                            // Electric DHW heaters: losses fQ_x plus output fQ_outg_g count as
                            // purchased.
                            lvFinalEnergyZone[month] = lvGen.ResultsEnergy.fQ_x[month] + lvGen.fQ_outg_g[month];
                            lvChpZone[month] = 0;
                        }
                        else if (lvGen.enumGenerationType == (short)HgHeatGenerationType.CombinedHeatPowerGeneration)
                        {
                            // CHP: purchased fQ_w_f; no produced amount is booked for DHW.
                            lvFinalEnergyZone[month] = (lvGen as DIN18599DataModel.P58HeatingDHWSystems.P9CombinedHeatPowerGeneration).fQ_w_f[month];
                            lvChpZone[month] = 0; //  Wichtig für DHW-Prozessberechnung
                        }
                        else if (lvGen.enumGenerationType == (short)HgHeatGenerationType.HeatPump)
                        {
                            // Heat pump: purchased fQ_w_f and produced fQ_w_in.
                            lvFinalEnergyZone[month] = (lvGen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent).fQ_w_f[month];
                            lvChpZone[month] = (lvGen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent).fQ_w_in[month];
                        }
                        else if (lvGen.enumGenerationType == (short)HgHeatGenerationType.HeatPumpRV)
                        {
                            // Ventilation heat pump: purchased fQ_rv_w_f_WP and produced
                            // fQ_rv_w_reg.
                            lvFinalEnergyZone[month] = (lvGen as DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent).fQ_rv_w_f_WP[month];
                            lvChpZone[month] = (lvGen as DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent).fQ_rv_w_reg[month];
                        }
                        else if (lvGen.enumGenerationType == (short)HgHeatGenerationType.Solar)
                        {
                            lvFinalEnergyZone[month] = 0;
                            lvFinalElectricityZone[month] = 0;
                            lvProducedThermalHeatingEnergy[month] = 0;
                            // Solar: nothing purchased; the DHW solar yield counts as produced.
                            lvChpZone[month] = (lvGen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent).fQ_w_sol[month]; //  Wichtig für DHW-Prozessberechnung
                        }
                        else if (lvGen.enumGenerationType == (short)HgHeatGenerationType.Boiler)
                        {
                            // Boiler: output plus losses fQ_x count as purchased.
                            lvFinalEnergyZone[month] = lvGen.fQ_outg_g[month] + lvGen.ResultsEnergy.fQ_x[month];
                            lvChpZone[month] = 0;
                        }
                        else if (lvGen.enumGenerationType == (short)HgHeatGenerationType.SorptionGasHeatPump)
                        {
                            // Sorption gas heat pump: output plus DHW losses count as purchased,
                            // and the DHW result's fQ_x_prod as produced.
                            lvFinalEnergyZone[month] = lvGen.fQ_outg_g[month] + (lvGen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPumpComponent).ResultsEnergyDHW.fQ_x[month];
                            lvChpZone[month] = (lvGen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPumpComponent).ResultsEnergyDHW.fQ_x_prod[month];
                        }
                        else if (lvGen.enumGenerationType == (short)HgHeatGenerationType.DHWStation)
                        {
                            lvFinalEnergyZone[month] = 0;
                            lvChpZone[month] = 0;
                            // Station: nothing purchased unless the backup is electric, in which
                            // case Q_w_outg_bu is; the station's output is kept in the produced
                            // scratch value, which is 0 here so += acts as assignment.
                            lvProducedThermalHeatingEnergy[month] += lvGen.fQ_outg_g[month];
                            if ((lvGen.Generator as DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorStation).bBackupHeatingElectric)
                            {
                                lvFinalEnergyZone[month] += (lvGen as DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorStationComponent).Q_w_outg_bu[month];
                            }
                        }
                        else
                        {
                            // Any other type: losses fQ_x are held as electricity and fQ_outg_g as
                            // produced heat; neither is purchased directly.
                            lvFinalEnergyZone[month] = 0;
                            lvChpZone[month] = 0;
                            lvFinalElectricityZone[month] += lvGen.ResultsEnergy.fQ_x[month];
                            lvProducedThermalHeatingEnergy[month] += lvGen.fQ_outg_g[month];
                        }

                        // Allocate values on month level
                        lvFinalZoneByESrc.DHW[month] += lvFinalEnergyZone[month] * pRatioZone[month];
                        // A generator with no purchased amount (at most 0.001) but positive
                        // electricity gets electricity plus produced heat booked as DHW under its
                        // source: fQ_x 5 and fQ_outg_g 40 at zone ratio 0.5 add 22.5.
                        if (lvFinalEnergyZone[month] <= 0.001 && lvFinalElectricityZone[month] > 0)
                        {
                            lvFinalZoneByESrc.DHW[month] += (lvFinalElectricityZone[month] + lvProducedThermalHeatingEnergy[month]) * pRatioZone[month];
                        }
                        // Produced amounts go to Prod.chp of the produced bucket, whatever the
                        // generator type.
                        if (lvChpZoneByESrc != null)
                        {
                            lvChpZoneByESrc.Prod.chp[month] += lvChpZone[month] * pRatioZone[month];
                        }
                    }
                }
            }

            // calculate energy for DHW which is produced in heat generators 
            if (pUnit.OperatingData.strLinkingHeatUnitID != "")
            {
                // Heating unit named by the DHW unit's linking ID; an ID that resolves to no unit
                // adds nothing.
                DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit lvHeatgenUnit =
                    pBuilding.GetUnitHeating(pUnit.OperatingData.strLinkingHeatUnitID);
                if (lvHeatgenUnit != null)
                {
                    foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent lvHeatGen in lvHeatgenUnit.Generators)
                    {
                        if (lvHeatGen != null)
                        {
                            if (lvHeatGen.enumGenerationType == (short)HgHeatGenerationType.CombinedHeatPowerGeneration)
                            {
                                DIN18599DataModel.P58HeatingDHWSystems.P9CombinedHeatPowerGeneration lvHeatGenCHP
                                    = (DIN18599DataModel.P58HeatingDHWSystems.P9CombinedHeatPowerGeneration)lvHeatGen;
                                // Only CHPs flagged bCombinedHeatingDHW add DHW final energy,
                                // under their own source with the heating source as fallback.
                                if (lvHeatGenCHP.bCombinedHeatingDHW)
                                {
                                    lvFinalZoneByESrc = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.GetEnergySourceOrDefault(lvHeatGen.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating));
                                    for (short month = 0; month < 12; month++)
                                    {
                                        lvFinalEnergyZone[month] = lvHeatGenCHP.fQ_w_f[month];
                                        lvFinalZoneByESrc.DHW[month] += lvFinalEnergyZone[month] * pRatioZone[month];
                                    }
                                }
                            }

                            if (lvHeatGen.enumGenerationType == (short)HgHeatGenerationType.HeatPump)
                            {
                                DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent lvHeatGenHP
                                    = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent)lvHeatGen;
                                // Combined heat pumps add fQ_w_f under their source, with the
                                // electrical source as fallback, and fQ_w_in as produced energy.
                                if (lvHeatGenHP.bCombinedHeatPump)
                                {
                                    lvFinalZoneByESrc = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.GetEnergySourceOrDefault(lvHeatGen.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy));
                                    for (short month = 0; month < 12; month++)
                                    {
                                        lvFinalEnergyZone[month] = lvHeatGenHP.fQ_w_f[month];
                                        lvFinalZoneByESrc.DHW[month] += lvFinalEnergyZone[month] * pRatioZone[month];
                                    }

                                    // Umweltenergie im HK Gerät veranlagen
                                    if (lvHeatGen.strEnergySourceProd == null)
                                    {
                                        // A missing produced-energy source ID is written onto the
                                        // generator itself, so the change stays in place after
                                        // this call.
                                        lvHeatGen.strEnergySourceProd = pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedThermalHeatingEnergy.strObjectID;
                                    }
                                    // Looked up without fallback; the produced amount is booked
                                    // only when a bucket comes back.
                                    lvChpZoneByESrc = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.GetEnergySource(lvHeatGen.strEnergySourceProd));
                                    if (lvChpZoneByESrc != null)
                                    {
                                        for (short month = 0; month < 12; month++)
                                        {
                                            lvFinalHeatPumpZone[month] = lvHeatGenHP.fQ_w_in[month];
                                            lvChpZoneByESrc.DHW[month] += lvFinalHeatPumpZone[month] * pRatioZone[month];
                                        }
                                    }
                                }
                            }
                            if (lvHeatGen.enumGenerationType == (short)HgHeatGenerationType.HeatPumpRV)
                            {
                                DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent lvHeatGenHP
                                    = (DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent)lvHeatGen;
                                // Combined ventilation heat pumps follow the same pattern with
                                // fQ_rv_w_f_WP as purchased and fQ_rv_w_reg as produced.
                                if (lvHeatGenHP.bCombinedHeatPump)
                                {
                                    lvFinalZoneByESrc = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.GetEnergySourceOrDefault(lvHeatGen.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy));
                                    for (short month = 0; month < 12; month++)
                                    {
                                        lvFinalEnergyZone[month] = lvHeatGenHP.fQ_rv_w_f_WP[month];
                                        lvFinalZoneByESrc.DHW[month] += lvFinalEnergyZone[month] * pRatioZone[month];
                                    }

                                    // Umweltenergie im HK Gerät veranlagen
                                    if (lvHeatGen.strEnergySourceProd == null)
                                    {
                                        // Same write-back of the produced-thermal source ID onto
                                        // the generator.
                                        lvHeatGen.strEnergySourceProd = pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedThermalHeatingEnergy.strObjectID;
                                    }
                                    lvChpZoneByESrc = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.GetEnergySource(lvHeatGen.strEnergySourceProd));
                                    if (lvChpZoneByESrc != null)
                                    {
                                        for (short month = 0; month < 12; month++)
                                        {
                                            lvFinalHeatPumpZone[month] = lvHeatGenHP.fQ_rv_w_reg[month];
                                            lvChpZoneByESrc.DHW[month] += lvFinalHeatPumpZone[month] * pRatioZone[month];
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Returns the ID of the energy source used by the generator.
        /// </summary>
        /// <param name="gen"></param>
        /// <param name="pBuilding"></param>
        protected internal virtual string GetEnergySourceForGenerator(DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent gen, DIN18599Building pBuilding)
        {
            // Base rule returns the generator's own strEnergySource; a null result makes both
            // final-energy methods skip the generator, and derived calculators may override it to
            // pick another source.
            return gen.strEnergySource;
        }

        /// <summary>
        /// Final Energy Zone by Energy Source for Heating
        /// </summary>
        /// <param name="pZone"></param>
        /// <param name="pRatioZone"></param>
        /// <param name="pUnit"></param>
        private void FinalEnergyZoneByEnergySourceHeating(P0Zone pZone, float[] pRatioZone, DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit pUnit,
            bool pHeatWater, bool pHeatWaterAC, bool pHeatWaterChiller, bool pHeatWaterRV, bool pHeatWaterforDHW, float[] pControlSum_Process, DIN18599Building pBuilding)
        {
            // Books each generator's final energy of a heating unit into the zone's per-source
            // buckets, for the one process flagged.
            float lvResultGen = 0;
            float lvQ_w_out_gen_tot = 0;
            float[] lvFinalEnergyZone = new float[12];
            float[] lvProducedThermalHeatingEnergy = new float[12];
            float[] lvChpZone = new float[12];
            float[] lvFinalHeatPumpZone = new float[12];

            P1EnergySummary lvFinalZoneByESrc;
            P1EnergySummary lvProdEnergyByESrc;

            foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent lvHeatGen in pUnit.Generators)
            {
                string lvEnergySrcIDforHeat = GetEnergySourceForGenerator(lvHeatGen, pBuilding);
                if (lvEnergySrcIDforHeat != null)
                {
                    // Purchased-energy bucket per generator (fallback heating source),
                    // produced-energy bucket per strEnergySourceProd (fallback produced-thermal
                    // source).
                    lvFinalZoneByESrc = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.GetEnergySourceOrDefault(lvEnergySrcIDforHeat, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating));
                    lvProdEnergyByESrc = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.GetEnergySourceOrDefault(lvHeatGen.strEnergySourceProd, pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedThermalHeatingEnergy));

                    for (short month = 0; month < 12; month++)
                    {
                        lvChpZone[month] = 0;
                        lvProducedThermalHeatingEnergy[month] = 0;
                        lvFinalHeatPumpZone[month] = 0;

                        // Sum of the unit's generator outputs over all five processes; each
                        // process's outg over this sum is its share of every generator's final
                        // energy, e.g. fQ_h.outg 300 of 400 gives 0.75.
                        lvQ_w_out_gen_tot =
                              pUnit.ResultsEnergy.Monthly[month].fQ_h.outg
                              + pUnit.ResultsEnergy.Monthly[month].fQ_h_ac.outg
                              + pUnit.ResultsEnergy.Monthly[month].fQ_h_r.outg
                              + pUnit.ResultsEnergy.Monthly[month].fQ_w.outg
                              + pUnit.ResultsEnergy.Monthly[month].fQ_rv.outg;

                        // Each type sets purchased lvFinalEnergyZone and produced
                        // lvProducedThermalHeatingEnergy for the month.
                        if (lvHeatGen.enumGenerationType == (short)HgHeatGenerationType.ElectricHeating)
                        {
                            // Electric heating: losses plus output count as purchased.
                            lvFinalEnergyZone[month] = lvHeatGen.ResultsEnergy.fQ_x[month] + lvHeatGen.fQ_outg_g[month];
                        }
                        else if (lvHeatGen.enumGenerationType == (short)HgHeatGenerationType.CombinedHeatPowerGeneration)
                        {
                            lvFinalEnergyZone[month] = (lvHeatGen as DIN18599DataModel.P58HeatingDHWSystems.P9CombinedHeatPowerGeneration).fQ_h_f[month];
                        }
                        else if (lvHeatGen.enumGenerationType == (short)HgHeatGenerationType.HeatPump)
                        {
                            lvFinalEnergyZone[month] = (lvHeatGen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent).fQ_h_f[month];
                            // Heat pump: ambient heat fQ_h_in counts as produced.
                            lvProducedThermalHeatingEnergy[month] = (lvHeatGen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent).fQ_h_in[month];
                        }
                        else if (lvHeatGen.enumGenerationType == (short)HgHeatGenerationType.SorptionGasHeatPump)
                        {
                            lvFinalEnergyZone[month] = (lvHeatGen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPumpComponent).Qh_f[month];
                            lvProducedThermalHeatingEnergy[month] = (lvHeatGen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPumpComponent).ResultsEnergy.fQ_x_prod[month];
                        }
                        else if (lvHeatGen.enumGenerationType == (short)HgHeatGenerationType.HeatPumpRV)
                        {
                            lvFinalEnergyZone[month] = (lvHeatGen as DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent).fQ_rv_h_f_WP[month];
                            lvProducedThermalHeatingEnergy[month] = (lvHeatGen as DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent).fQ_rv_h_reg[month];
                            // Electric reheating adds fQ_h_outg_remaining to the purchased amount.
                            if ((lvHeatGen as DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent).bReheatingElectric)
                            {
                                lvFinalEnergyZone[month] += (lvHeatGen as DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent).fQ_h_outg_remaining[month];
                            }
                        }
                        else if (lvHeatGen.enumGenerationType == (short)HgHeatGenerationType.Solar)
                        {
                            lvFinalEnergyZone[month] = 0;
                            // Solar: the heating yield is produced, nothing is purchased.
                            lvProducedThermalHeatingEnergy[month] = (lvHeatGen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent).fQ_h_sol[month];
                        }
                        else
                        {
                            // Other types: losses fQ_x plus heating output fQ_outg_h_g count as
                            // purchased.
                            lvFinalEnergyZone[month] = lvHeatGen.ResultsEnergy.fQ_x[month] + lvHeatGen.fQ_outg_h_g[month];
                        }

                        // Flags are tested in a fixed order and only the first true one is booked;
                        // every call in this class passes exactly one true flag.
                        if (pHeatWater)
                        {
                            if (lvQ_w_out_gen_tot > 0.0f)
                            {
                                lvResultGen = pUnit.ResultsEnergy.Monthly[month].fQ_h.outg / lvQ_w_out_gen_tot;
                            }
                            else
                            {
                                lvResultGen = 0;
                            }
                            pControlSum_Process[month] += lvResultGen;
                            // Booked amount = final energy × process share × zone ratio: 1000 ×
                            // 0.75 × 0.25 adds 187.5 to Heating.h.
                            lvFinalZoneByESrc.Heating.h[month] += lvFinalEnergyZone[month] * lvResultGen * pRatioZone[month];
                            if (lvProdEnergyByESrc != null)
                            {
                                lvProdEnergyByESrc.Heating.h[month] += lvProducedThermalHeatingEnergy[month] * lvResultGen * pRatioZone[month];
                            }
                        }
                        else if (pHeatWaterAC)
                        {
                            if (lvQ_w_out_gen_tot > 0.0f)
                            {
                                lvResultGen = pUnit.ResultsEnergy.Monthly[month].fQ_h_ac.outg / lvQ_w_out_gen_tot;
                            }
                            else
                            {
                                lvResultGen = 0;
                            }
                            pControlSum_Process[month] += lvResultGen;

                            // Air heating is booked under Heating.h_ac.
                            lvFinalZoneByESrc.Heating.h_ac[month] += lvFinalEnergyZone[month] * lvResultGen * pRatioZone[month];
                            if (lvProdEnergyByESrc != null)
                            {
                                lvProdEnergyByESrc.Heating.h_ac[month] += lvProducedThermalHeatingEnergy[month] * lvResultGen * pRatioZone[month];
                            }
                        }
                        else if (pHeatWaterChiller)
                        {
                            if (lvQ_w_out_gen_tot > 0.0f)
                            {
                                lvResultGen = pUnit.ResultsEnergy.Monthly[month].fQ_h_r.outg / lvQ_w_out_gen_tot;
                            }
                            else
                            {
                                lvResultGen = 0;
                            }
                            pControlSum_Process[month] += lvResultGen;

                            // Chiller heat is booked under Cooling.h_r.
                            lvFinalZoneByESrc.Cooling.h_r[month] += lvFinalEnergyZone[month] * lvResultGen * pRatioZone[month];
                            if (lvProdEnergyByESrc != null)
                            {
                                lvProdEnergyByESrc.Cooling.h_r[month] += lvProducedThermalHeatingEnergy[month] * lvResultGen * pRatioZone[month];
                            }
                        }
                        else if (pHeatWaterRV)
                        {
                            if (lvQ_w_out_gen_tot > 0.0f)
                            {
                                lvResultGen = pUnit.ResultsEnergy.Monthly[month].fQ_rv.outg / lvQ_w_out_gen_tot;
                            }
                            else
                            {
                                lvResultGen = 0;
                            }
                            pControlSum_Process[month] += lvResultGen;

                            // RV amounts are further scaled by the unit's f_rv_part.
                            lvFinalZoneByESrc.Heating.rv[month] += lvFinalEnergyZone[month] * lvResultGen * pRatioZone[month] * pUnit.OperatingData.f_rv_part;
                            if (lvProdEnergyByESrc != null)
                            {
                                lvProdEnergyByESrc.Heating.rv[month] += lvProducedThermalHeatingEnergy[month] * lvResultGen * pRatioZone[month] * pUnit.OperatingData.f_rv_part;
                            }
                        }
                        else if (pHeatWaterforDHW)
                        {
                            if (lvQ_w_out_gen_tot > 0.0f)
                            {
                                lvResultGen = pUnit.ResultsEnergy.Monthly[month].fQ_w.outg / lvQ_w_out_gen_tot;
                            }
                            else
                            {
                                lvResultGen = 0;
                            }
                            pControlSum_Process[month] += lvResultGen;

                            // DHW heat from a heating unit is booked under DHW.
                            lvFinalZoneByESrc.DHW[month] += lvFinalEnergyZone[month] * lvResultGen * pRatioZone[month];
                            if (lvProdEnergyByESrc != null)
                            {
                                lvProdEnergyByESrc.DHW[month] += lvProducedThermalHeatingEnergy[month] * lvResultGen * pRatioZone[month];
                            }
                        }
                    }
                }
            }
        }


        /// <summary>
        /// Allocation of energy on zones - 1
        /// </summary>
        /// <param name="pResultsZone"></param>
        /// <param name="pResultsHVAC"></param>
        /// <param name="pRatio_b"></param>
        /// <param name="pRatio_A"></param>
        /// <param name="pRatio_rv"></param>
        private void CalcAllocation1(P58ResultsEnergy pResultsZone, P58ResultsEnergy pResultsHVAC, float pRatio_b, float pRatio_A, float pRatio_rv = 1.0f)
        {
            // b, ce and s scale with the energy ratio, d with the area ratio, all with pRatio_rv;
            // parts are added while outg is overwritten with this call's share alone. e.g. b 100,
            // ce 10, d 20, s 5 at 0.3 and 0.25 give outg 30 + 3 + 5 + 1.5 = 39.5.
            pResultsZone.b += pResultsHVAC.b * pRatio_b * pRatio_rv;
            pResultsZone.ce += pResultsHVAC.ce * pRatio_b * pRatio_rv;
            pResultsZone.d += pResultsHVAC.d * pRatio_A * pRatio_rv;
            pResultsZone.s += pResultsHVAC.s * pRatio_b * pRatio_rv;

            pResultsZone.outg = pResultsHVAC.b * pRatio_b * pRatio_rv + pResultsHVAC.ce * pRatio_b * pRatio_rv + pResultsHVAC.d * pRatio_A * pRatio_rv + pResultsHVAC.s * pRatio_b * pRatio_rv; // Bedsf braucht nicht verteilt zu werden
        }

        /// <summary>
        /// Allocation of energy on zones - 1, for stations (only distribution and storage are allocated)
        /// </summary>
        /// <param name="pResultsZone"></param>
        /// <param name="pResultsHVAC"></param>
        /// <param name="pRatio_b"></param>
        /// <param name="pRatio_A"></param>
        /// <param name="pRatio_rv"></param>
        private void CalcAllocation1_ForStation(P58ResultsEnergy pResultsZone, P58ResultsEnergy pResultsHVAC, float pRatio_b, float pRatio_A, float pRatio_rv = 1.0f)
        {
            // Only d and s are taken over; outg is recomputed from the zone's accumulated b, ce, d
            // and s.
            pResultsZone.d += pResultsHVAC.d * pRatio_A * pRatio_rv;
            pResultsZone.s += pResultsHVAC.s * pRatio_b * pRatio_rv;

            pResultsZone.outg = pResultsZone.b + pResultsZone.ce + pResultsZone.d + pResultsZone.s; // Bedsf braucht nicht verteilt zu werden
        }

        /// <summary>
        /// Allocation of energy on zones - 2
        /// </summary>
        /// <param name="pResultsZone"></param>
        /// <param name="pResultsHVAC"></param>
        /// <param name="pRatio_outg"></param>
        /// copied from rc_zuweisung for V7.2 #11802
        private void CalcAllocation2(P58ResultsEnergy pResultsZone, P58ResultsEnergy pResultsHVAC, float pRatio_outg, float pRatio_rv = 1.0f)
        {
            // f_prod is added before outg is recomputed, so the new share is already subtracted;
            // outg is floored at 0, so parts of 39.5 with f_prod 50 give 0.
            pResultsZone.f_prod += pResultsHVAC.f_prod * pRatio_outg * pRatio_rv;
            pResultsZone.outg = (float)Math.Max((pResultsZone.b + pResultsZone.ce + pResultsZone.d + pResultsZone.s - pResultsZone.f_prod), 0);
            pResultsZone.g += pResultsHVAC.g * pRatio_outg * pRatio_rv;

            // g, f_in and the CHP bonus scale with the same output ratio.
            pResultsZone.f_in += pResultsHVAC.f_in * pRatio_outg * pRatio_rv; // Primärenergie für elektrische Energie

            pResultsZone.f_Bonus_CHP += pResultsHVAC.f_Bonus_CHP * pRatio_outg * pRatio_rv;
        }

        /// <summary>
        /// Copies each zone's monthly auxiliary energies from its P5, P7 and P8 containers into its
        /// electricity bucket; entries are assigned, not added, so the bucket mirrors the
        /// containers after the allocations.
        /// </summary>
        private void DistributeZoneToFinal(DIN18599Building pBuilding)
        {
            float lvResultsParameterZoneAuxiliaryElectricityCooling = 0;
            float lvResultsParameterZoneAuxiliaryElectricityCooling_ac = 0;
            float lvResultsParameterZoneAuxiliaryElectricityHeating = 0;
            float lvResultsParameterZoneAuxiliaryElectricityDHW = 0;
            float lvResultsParameterZoneAuxiliaryElectricityHeating_ac = 0;
            float lvResultsParameterZoneAuxiliaryElectricityHeating_r = 0;
            float lvResultsParameterZoneAuxiliaryElectricityCooling_rc = 0;
            float lvResultsParameterZoneAuxiliaryElectricityRV = 0;
            float lvResultsParameterZoneAuxiliaryElectricityAutomaton = 0;
            float lvResultsParameterZoneVentilationAir = 0;

            foreach (P0Zone lvZone in pBuilding.Zones.Values)
            {
                // Same electrical-bucket lookup as for lighting in the collection step.
                var lvElectricityZone = lvZone.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.GetEnergySourceOrDefault(pBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy, pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy));
                for (int month = 0; month < 12; month++)
                {
                    // Automation auxiliary energy is always 0 here.
                    lvResultsParameterZoneAuxiliaryElectricityAutomaton = 0.0f; // für AMEV skip mehrfachumveranlagung

                    lvResultsParameterZoneAuxiliaryElectricityCooling = lvZone.P7ResultsCooling.Monthly[month].fQ_c_aux.fValue;

                    lvResultsParameterZoneAuxiliaryElectricityCooling_ac = lvZone.P7ResultsCooling.Monthly[month].fQ_c_ac_aux.fValue;

                    lvResultsParameterZoneAuxiliaryElectricityHeating = lvZone.P5ResultsHeating.Monthly[month].fQ_h_aux.fValue;

                    lvResultsParameterZoneAuxiliaryElectricityHeating_ac = lvZone.P5ResultsHeating.Monthly[month].fQ_h_ac_aux.fValue;

                    lvResultsParameterZoneAuxiliaryElectricityHeating_r = lvZone.P5ResultsHeating.Monthly[month].fQ_h_r_aux.fValue;

                    lvResultsParameterZoneAuxiliaryElectricityCooling_rc = lvZone.P7ResultsCooling.Monthly[month].fQ_c_rc_aux.fValue;

                    lvResultsParameterZoneAuxiliaryElectricityRV = lvZone.P5ResultsHeating.Monthly[month].fQ_rv_aux.fValue;

                    // Air-handling humidifier auxiliary energy is booked under Aux.Cooling.st.
                    lvResultsParameterZoneVentilationAir = lvZone.P7ResultsAC.Monthly[month].fQ_m_ac_aux.fValue;

                    lvResultsParameterZoneAuxiliaryElectricityDHW = lvZone.P8ResultsDHW.Monthly[month].fQ_w_aux.fValue;

                    // Werte in Endenergiebilanzebene zuweisen ... siehe P1_Simulation_Heating
                    // using (22) --> Nutzenergie für Zone und Monat.
                    lvElectricityZone.Aux.Automation[month] = lvResultsParameterZoneAuxiliaryElectricityAutomaton;
                    lvElectricityZone.Aux.Cooling.c[month] = lvResultsParameterZoneAuxiliaryElectricityCooling;
                    lvElectricityZone.Aux.Cooling.c_ac[month] = lvResultsParameterZoneAuxiliaryElectricityCooling_ac;
                    lvElectricityZone.Aux.Heating.h[month] = lvResultsParameterZoneAuxiliaryElectricityHeating;
                    lvElectricityZone.Aux.Heating.h_ac[month] = lvResultsParameterZoneAuxiliaryElectricityHeating_ac;
                    lvElectricityZone.Aux.Cooling.h_r[month] = lvResultsParameterZoneAuxiliaryElectricityHeating_r;
                    lvElectricityZone.Aux.Cooling.c_rc[month] = lvResultsParameterZoneAuxiliaryElectricityCooling_rc;
                    lvElectricityZone.Aux.Heating.rv[month] = lvResultsParameterZoneAuxiliaryElectricityRV;
                    lvElectricityZone.Aux.Cooling.st[month] = lvResultsParameterZoneVentilationAir;
                    lvElectricityZone.Aux.DHW[month] = lvResultsParameterZoneAuxiliaryElectricityDHW;
                }
                // Bucket totals after all twelve months.
                lvElectricityZone.AddUp();
            }
        }


        /// <summary>
        /// AllocateResultsAuxiliaryEnergiesP58
        /// 
        /// pRatio_outg in P5, P5_AnlagenGen_verbr
        /// pRatio_outg is in P5, P8 - P58 -  FactorHeating.
        /// pRatio_rv added to keep the logic from the standard  #11802
        /// </summary>
        /// <param name="pResultsZone"></param>
        /// <param name="pResultsHVAC"></param>
        /// <param name="pRatio_b"></param>
        /// <param name="pRatio_A"></param>
        /// <param name="pRatio_outg"></param>
        /// <param name="pRatio_rv"></param>
        private void CalcAllocationAuxiliaryEnergiesP58(P58ResultsAuxiliary pResultsZone, P58ResultsAuxiliary pResultsHVAC, float pRatio_b, float pRatio_A, float pRatio_outg, float pRatio_rv = 1.0f)
        {
            // ce and s scale with the energy ratio, d with the area ratio, g with the output
            // ratio, all with pRatio_rv: g_aux 40 at 0.25 and 0.6 adds 6.
            pResultsZone.ce_aux += pResultsHVAC.ce_aux * pRatio_b * pRatio_rv;
            pResultsZone.d_aux += pResultsHVAC.d_aux * pRatio_A * pRatio_rv;
            pResultsZone.s_aux += pResultsHVAC.s_aux * pRatio_b * pRatio_rv;
            pResultsZone.g_aux += pResultsHVAC.g_aux * pRatio_outg * pRatio_rv;
        }


        /// <summary>
        /// Distributes the results of the central air conditioning and cold generation systems to each zone.
        /// </summary>
        /// <param name="pBuilding"></param>
        protected void DistributeEnergiesFromHVACToZonesP7(DIN18599Building pBuilding)
        {
            // Summenstrukturen für die P7
            //                                            warm /cold heat_w      heat_ac     cold_w    roomconditioning
            float[,,] lvControlSum_cooling = new float[3, 4, 12];
            // Control sums: the first index is the process, the second the ratio kind, the third
            // the month.
            float[,,] lvControlSum_ac = new float[2, 3, 12];  // ac = airconditioning //

            // Verteilung Lüftung/Kühlen //
            foreach (DIN18599DataModel.P7Cooling.P7ACSystemUnit lvUnitAC in pBuilding.UnitAC.Values)
            {
                // Each relation of an AC unit is allocated twice, heating air first and cooling
                // air second; humidification and humidifier final energy belong to the heating-air
                // pass only.
                foreach (P0ZoneRelation lvZoneRelationAir in lvUnitAC.OperatingData.ZoneRelationAir)
                {
                    AllocateResults(pBuilding, lvZoneRelationAir, lvUnitAC, true, false, lvControlSum_cooling);
                }

                foreach (P0ZoneRelation lvZoneRelationAir in lvUnitAC.OperatingData.ZoneRelationAir)
                {
                    AllocateResults(pBuilding, lvZoneRelationAir, lvUnitAC, false, true, lvControlSum_cooling);
                }

            }

            // Verteilung Kühlen //
            foreach (DIN18599DataModel.P7Cooling.P7ColdGenerationUnit lvUnitCooling in pBuilding.UnitCooling.Values)
            {
                // Cold-generation units are split per process list: cold water, cold water for AC,
                // and RV cooling.
                foreach (P0ZoneRelation lvZoneRelationColdWater in lvUnitCooling.OperatingData.ZoneRelationColdWater)
                {
                    AllocateResults(pBuilding, lvZoneRelationColdWater, lvUnitCooling, true, false, false, lvControlSum_ac);
                }

                foreach (P0ZoneRelation lvZoneRelationColdWaterForAC in lvUnitCooling.OperatingData.ZoneRelationColdWaterForAC)
                {
                    AllocateResults(pBuilding, lvZoneRelationColdWaterForAC, lvUnitCooling, false, true, false, lvControlSum_ac);
                }

                foreach (P0ZoneRelation lvZoneRelationCoolingRV in lvUnitCooling.OperatingData.ZoneRelationCoolingRV)
                {
                    AllocateResults(pBuilding, lvZoneRelationCoolingRV, lvUnitCooling, false, false, true, lvControlSum_ac);
                }
            }
        }

        /// <summary>
        /// AllocateResults
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pRelation"></param>
        /// <param name="pUnit"></param>
        /// <param name="pColdWater"></param>
        /// <param name="pColdWaterAC"></param>
        /// <param name="bCoolingRV"></param>
        /// <param name="pControlSum"></param>
        protected internal void AllocateResults(DIN18599Building pBuilding, P0ZoneRelation pRelation, DIN18599DataModel.P7Cooling.P7ColdGenerationUnit pUnit,
            bool pColdWater, bool pColdWaterAC, bool bCoolingRV, float[,,] pControlSum)
        {
            // Adds one relation's share of a cold-generation unit to the zone's P7 cooling
            // container, then books chiller final energy per source.
            DIN18599DataModel.P7Cooling.P7ResultsEnergyCold lvResultsUnit = pUnit.ResultsEnergy;
            // Zone named by the relation.
            P0Zone lvZone = pBuilding.GetZone(pRelation.strZoneID);

            float[] lvEnergyUseToZoneRatio = new float[12];
            float[] lvAreaRatio = new float[12];
            float[] lvZoneRatio = new float[12];


            for (short lvMonth = 0; lvMonth < 12; lvMonth++)
            {
                // Verteilung zu kaltem Wasser
                if (pColdWater)
                {
                    // The energy split needs both unit b demand and unit floor area.
                    if (lvResultsUnit.Monthly[lvMonth].fQ_c.b * pUnit.OperatingData.fA_NGF > 0.0f)
                    {
                        // Cooling shares use the relation's fEnergyUse_c.
                        lvEnergyUseToZoneRatio[lvMonth] = pRelation.fEnergyUse_c[lvMonth] / lvResultsUnit.Monthly[lvMonth].fQ_c.b;
                        lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF * pRelation.fContribution;

                        CalcAllocation1(lvZone.P7ResultsCooling.Monthly[lvMonth].fQ_c, lvResultsUnit.Monthly[lvMonth].fQ_c, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth]);

                        // Any positive unit outg allows the output split; there is no 0.0001
                        // tolerance as in heating.
                        if (lvResultsUnit.Monthly[lvMonth].fQ_c.outg > 0.0f)
                        {
                            lvZoneRatio[lvMonth] = lvZone.P7ResultsCooling.Monthly[lvMonth].fQ_c.outg / lvResultsUnit.Monthly[lvMonth].fQ_c.outg;

                            CalcAllocation2(lvZone.P7ResultsCooling.Monthly[lvMonth].fQ_c, lvResultsUnit.Monthly[lvMonth].fQ_c, lvZoneRatio[lvMonth]);
                            CalcAllocation(lvZone.P7ResultsCooling.Monthly[lvMonth].fQ_c_aux, lvResultsUnit.Monthly[lvMonth].fQ_c_aux, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth], lvZoneRatio[lvMonth]);
                        }
                    }
                    else if (pUnit.OperatingData.fA_NGF > 0.0f)
                    {
                        // The area-only branch splits auxiliary energy and leaves lvZoneRatio at
                        // 0, so no chiller final energy reaches the zone that month.
                        lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF * pRelation.fContribution;

                        CalcAllocation(lvZone.P7ResultsCooling.Monthly[lvMonth].fQ_c_aux, lvResultsUnit.Monthly[lvMonth].fQ_c_aux, lvAreaRatio[lvMonth], lvAreaRatio[lvMonth], lvAreaRatio[lvMonth]);
                    }

                    // Steuersummen erstellen
                    // b=0, d=1, out=2
                    pControlSum[0, 0, lvMonth] += lvEnergyUseToZoneRatio[lvMonth];
                    pControlSum[0, 1, lvMonth] += lvAreaRatio[lvMonth];
                    pControlSum[0, 2, lvMonth] += lvZoneRatio[lvMonth];
                }

                // Verteilung zu kaltem Wasser für lüfungstechnische Anlagen
                if (pColdWaterAC)
                {
                    // AC cold water: same scheme with fEnergyUse_c_ac and fA_NGF_c_ac.
                    if (lvResultsUnit.Monthly[lvMonth].fQ_c_ac.b * pUnit.OperatingData.fA_NGF_c_ac > 0.0f)
                    {
                        lvEnergyUseToZoneRatio[lvMonth] = pRelation.fEnergyUse_c_ac[lvMonth] / lvResultsUnit.Monthly[lvMonth].fQ_c_ac.b;
                        lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF_c_ac * pRelation.fContribution;

                        CalcAllocation1(lvZone.P7ResultsCooling.Monthly[lvMonth].fQ_c_ac, lvResultsUnit.Monthly[lvMonth].fQ_c_ac, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth]);

                        if (lvResultsUnit.Monthly[lvMonth].fQ_c_ac.outg > 0.0f)
                        {
                            lvZoneRatio[lvMonth] = lvZone.P7ResultsCooling.Monthly[lvMonth].fQ_c_ac.outg / lvResultsUnit.Monthly[lvMonth].fQ_c_ac.outg;
                            CalcAllocation2(lvZone.P7ResultsCooling.Monthly[lvMonth].fQ_c_ac, lvResultsUnit.Monthly[lvMonth].fQ_c_ac, lvZoneRatio[lvMonth]);

                            CalcAllocation(lvZone.P7ResultsCooling.Monthly[lvMonth].fQ_c_ac_aux, lvResultsUnit.Monthly[lvMonth].fQ_c_ac_aux, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth], lvZoneRatio[lvMonth]);
                        }
                    }
                    else if (pUnit.OperatingData.fA_NGF_c_ac > 0.0f)
                    {
                        lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF_c_ac * pRelation.fContribution;

                        CalcAllocation(lvZone.P7ResultsCooling.Monthly[lvMonth].fQ_c_ac_aux, lvResultsUnit.Monthly[lvMonth].fQ_c_ac_aux, lvAreaRatio[lvMonth], lvAreaRatio[lvMonth], lvAreaRatio[lvMonth]);
                    }

                    // Steuersummen erstellen
                    // b=0, d=1, out=2
                    pControlSum[1, 0, lvMonth] += lvEnergyUseToZoneRatio[lvMonth];
                    pControlSum[1, 1, lvMonth] += lvAreaRatio[lvMonth];
                    pControlSum[1, 2, lvMonth] += lvZoneRatio[lvMonth];
                }

                // Verteilung Kühlen RC
                if (bCoolingRV)
                {
                    if (lvResultsUnit.Monthly[lvMonth].fQ_c_rc.b * pUnit.OperatingData.fA_NGF > 0.0f)
                    {
                        // RC share: relation fEnergyUse_rc over the unit's monthly fQ_c_b, times
                        // ff_c_limit × ff_c_part; 50 over 200 with 0.8 × 0.5 gives 0.1.
                        float lvFactorPartLimit = pUnit.OperatingData.ff_c_limit * pUnit.OperatingData.ff_c_part;
                        lvEnergyUseToZoneRatio[lvMonth] = pRelation.fEnergyUse_rc[lvMonth] / pUnit.OperatingData.Monthly[lvMonth].fQ_c_b * lvFactorPartLimit;
                        lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF * pRelation.fContribution;

                        // The part-limit factor also scales outg and b_star in CalcAllocation1rc.
                        CalcAllocation1rc(lvZone.P7ResultsCooling.Monthly[lvMonth].fQ_c_rc, lvResultsUnit.Monthly[lvMonth].fQ_c_rc, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth], lvFactorPartLimit);


                        if (lvResultsUnit.Monthly[lvMonth].fQ_c_rc.outg > 0.0f)
                        {
                            lvZoneRatio[lvMonth] = lvZone.P7ResultsCooling.Monthly[lvMonth].fQ_c_rc.outg / lvResultsUnit.Monthly[lvMonth].fQ_c_rc.outg;

                            CalcAllocation2(lvZone.P7ResultsCooling.Monthly[lvMonth].fQ_c_rc, lvResultsUnit.Monthly[lvMonth].fQ_c_rc, lvZoneRatio[lvMonth]);

                            CalcAllocation(lvZone.P7ResultsCooling.Monthly[lvMonth].fQ_c_rc_aux, lvResultsUnit.Monthly[lvMonth].fQ_c_rc_aux, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth], lvZoneRatio[lvMonth]);
                        }
                    }
                    else if (pUnit.OperatingData.fA_NGF > 0.0f)
                    {
                        lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF * pRelation.fContribution;

                        CalcAllocation(lvZone.P7ResultsCooling.Monthly[lvMonth].fQ_c_rc_aux, lvResultsUnit.Monthly[lvMonth].fQ_c_rc_aux, lvAreaRatio[lvMonth], lvAreaRatio[lvMonth], lvAreaRatio[lvMonth]);
                    }

                    // Steuersummen erstellen
                    // b=0, d=1, out=2
                    pControlSum[0, 0, lvMonth] += lvEnergyUseToZoneRatio[lvMonth];
                    pControlSum[0, 1, lvMonth] += lvAreaRatio[lvMonth];
                    pControlSum[0, 2, lvMonth] += lvZoneRatio[lvMonth];
                }
            }

            // lvZoneRatio holds the ratio of the flagged process per month.
            FinalEnergyZoneByEnergySourceCooling(lvZone, lvZoneRatio, pUnit, pColdWater, pColdWaterAC, bCoolingRV);

            // Arbeitswerte balancieren
            lvZone.P7ResultsCooling.AddUp();
            // Annual totals and monthly part sums of the zone's cooling results.
            lvZone.P7ResultsCooling.AddUpMonth();
        }

        /// <summary>
        /// AllocateResults
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pRelation"></param>
        /// <param name="pUnit"></param>
        /// <param name="pHeatAir"></param>
        /// <param name="pColdAir"></param>
        /// <param name="pControlSum"></param>
        protected internal void AllocateResults(DIN18599Building pBuilding, P0ZoneRelation pRelation, DIN18599DataModel.P7Cooling.P7ACSystemUnit pUnit,
            bool pHeatAir, bool pColdAir, float[,,] pControlSum)
        {
            // Adds one relation's share of an AC unit's heater, cooler and humidifier results to
            // the zone's P7 AC container.
            DIN18599DataModel.P7Cooling.P7ResultsEnergyAC lvResultsUnit = pUnit.ResultsEnergy;
            // Zone named by the relation.
            P0Zone lvZone = pBuilding.GetZone(pRelation.strZoneID);

            float[] lvEnergyUseToZoneRatio = new float[12];
            float[] lvAreaRatio = new float[12];
            float[] lvZoneRatio = new float[12];
            float[] lvVentilationRatio = new float[12];


            // Energiebilanz für RLT-Hilfsenergie
            for (short lvMonth = 0; lvMonth < 12; lvMonth++)
            {
                //1. RLT-Erhitzer an Zone: anteilige Zuweisung des Nutzwärmebedarfes RLT-Erhitzer

                if ((lvResultsUnit.Monthly[lvMonth].fQ_vh.b * pUnit.OperatingData.fA_NGF_vh > 0.0f && pRelation.fEnergyUse_h[lvMonth] > 0.0f) && pHeatAir)
                {
                    //Ratio of energy related to the zone
                    lvEnergyUseToZoneRatio[lvMonth] = pRelation.fEnergyUse_h[lvMonth] / lvResultsUnit.Monthly[lvMonth].fQ_vh.b;
                    //Ratio of area (NGF)
                    lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF_vh * pRelation.fContribution;

                    // Allocation of energy on zones
                    CalcAllocation1(lvZone.P7ResultsAC.Monthly[lvMonth].fQ_vh, lvResultsUnit.Monthly[lvMonth].fQ_vh, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth]);

                    // Steuersummen erstellen
                    // b=0, d=1, out=2
                    pControlSum[0, 0, lvMonth] += lvEnergyUseToZoneRatio[lvMonth];
                    // Heater and cooler shares only fill the b-ratio and area-ratio control sums;
                    // they have no output ratio.
                    pControlSum[0, 1, lvMonth] += lvAreaRatio[lvMonth];
                }

                //2. RLT-Kühler an Zone: anteilige Zuweisung des Nutzkältebedarfes RLT-Kühler

                if ((lvResultsUnit.Monthly[lvMonth].fQ_vc.b * pUnit.OperatingData.fA_NGF_vc > 0.0f && pRelation.fEnergyUse_c[lvMonth] > 0.0f) && pColdAir)
                {
                    //Ratio of energy related to the zone
                    lvEnergyUseToZoneRatio[lvMonth] = pRelation.fEnergyUse_c[lvMonth] / lvResultsUnit.Monthly[lvMonth].fQ_vc.b;
                    //Ratio of area (NGF)
                    lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF_vc * pRelation.fContribution;

                    // The cooler share mirrors the heater with fEnergyUse_c and fA_NGF_vc, on the
                    // cooling-air pass only; CalcAllocation1 for this type keeps no outg.
                    CalcAllocation1(lvZone.P7ResultsAC.Monthly[lvMonth].fQ_vc, lvResultsUnit.Monthly[lvMonth].fQ_vc, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth]);

                    // Steuersummen erstellen
                    // b=0, d=1, out=2
                    pControlSum[1, 0, lvMonth] += lvEnergyUseToZoneRatio[lvMonth];
                    pControlSum[1, 1, lvMonth] += lvAreaRatio[lvMonth];
                }

                //3.RLT - Befeuchter an Zone: anteilige Zuweisung des Nutzenergiebedarfes RLT - Befeuchter
                if (lvZone.P3Results != null && lvZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation.bWithHumidification)
                {
                    // Humidification is split by energy use only on the heating-air pass, for
                    // zones with P3 results and humidification enabled, when unit b, unit area and
                    // the relation's fEnergyUse_vm are all positive.
                    if ((lvResultsUnit.Monthly[lvMonth].fQ_m_ac.b * pUnit.OperatingData.fA_NGF_vm > 0.0f && pRelation.fEnergyUse_vm[lvMonth] > 0.0f) && pHeatAir)
                    {
                        //Ratio of energy related to the zone
                        lvEnergyUseToZoneRatio[lvMonth] = pRelation.fEnergyUse_vm[lvMonth] / lvResultsUnit.Monthly[lvMonth].fQ_m_ac.b;
                        //Ratio of area (NGF)
                        lvAreaRatio[lvMonth] = lvZone.ResultsParameterZone.fA_NGF / pUnit.OperatingData.fA_NGF_vm * pRelation.fContribution;

                        // Allocation of energy on zones
                        CalcAllocation1(lvZone.P7ResultsAC.Monthly[lvMonth].fQ_m_ac, lvResultsUnit.Monthly[lvMonth].fQ_m_ac, lvEnergyUseToZoneRatio[lvMonth], lvAreaRatio[lvMonth]);

                        if (lvResultsUnit.Monthly[lvMonth].fQ_m_ac.outg > 0.0f)
                        {
                            //Ratio of energy delivered to the zone
                            lvZone.P7ResultsAC.Monthly[lvMonth].fQ_m_ac.outg =
                                pRelation.fEnergyUse_vm[lvMonth] + lvZone.P7ResultsAC.Monthly[lvMonth].fQ_m_ac.ce + lvZone.P7ResultsAC.Monthly[lvMonth].fQ_m_ac.d;
                            // The zone's humidifier outg is replaced by its own use plus allocated
                            // ce and d: use 30, ce 4 and d 6 over unit outg 200 give a zone ratio
                            // of 0.2.
                            lvZoneRatio[lvMonth] = lvZone.P7ResultsAC.Monthly[lvMonth].fQ_m_ac.outg / lvResultsUnit.Monthly[lvMonth].fQ_m_ac.outg;

                            CalcAllocation2(lvZone.P7ResultsAC.Monthly[lvMonth].fQ_m_ac, lvResultsUnit.Monthly[lvMonth].fQ_m_ac, lvZoneRatio[lvMonth]);
                            // Humidifier auxiliary energy mh_f_aux follows the energy ratio.
                            CalcAllocation(lvZone.P7ResultsAC.Monthly[lvMonth].fQ_m_ac_aux, lvResultsUnit.Monthly[lvMonth].fQ_m_ac_aux, lvEnergyUseToZoneRatio[lvMonth]);
                        }

                        // Steuersummen erstellen
                        // b=0, d=1, out=2
                        pControlSum[2, 0, lvMonth] += lvEnergyUseToZoneRatio[lvMonth];
                        pControlSum[2, 1, lvMonth] += lvAreaRatio[lvMonth];
                        pControlSum[2, 2, lvMonth] += lvZoneRatio[lvMonth];
                    }
                }
                else if ((lvZone.P3Results != null && lvZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation.bWithHumidification) && pHeatAir)
                {
                    // Calculate the volume flow of the zone relating to the entire volume flow of the HVAC system
                    float lvZone_V_dot_Mech = (float)Math.Max(lvZone.P3Results.fVdot_ac_ABL, lvZone.P3Results.fVdot_ac_ZUL);
                    if (pUnit.OperatingData.Monthly[lvMonth].fVdot_mech > 0)
                    {
                        lvVentilationRatio[lvMonth] = lvZone_V_dot_Mech / pUnit.OperatingData.Monthly[lvMonth].fVdot_mech;
                        CalcAllocation1(lvZone.P7ResultsAC.Monthly[lvMonth].fQ_m_ac, lvResultsUnit.Monthly[lvMonth].fQ_m_ac, lvVentilationRatio[lvMonth]);
                        CalcAllocation2(lvZone.P7ResultsAC.Monthly[lvMonth].fQ_m_ac, lvResultsUnit.Monthly[lvMonth].fQ_m_ac, lvVentilationRatio[lvMonth]);
                        CalcAllocation(lvZone.P7ResultsAC.Monthly[lvMonth].fQ_m_ac_aux, lvResultsUnit.Monthly[lvMonth].fQ_m_ac_aux, lvVentilationRatio[lvMonth]);
                    }
                    // Steuersummen erstellen
                    // b=0, d=1, out=2
                    pControlSum[2, 3, lvMonth] += lvVentilationRatio[lvMonth];
                }
            }

            // Humidifier final energy is booked only on the heating-air pass, so the cooling-air
            // pass does not add it again.
            if (pHeatAir)
            {
                FinalEnergyZoneByEnergySourceAC(lvZone, lvZoneRatio, pUnit, pHeatAir, pColdAir);
            }

            // Arbeitswerte balancieren
            lvZone.P7ResultsAC.AddUp();
            // Monthly part sums of the zone's AC results.
            lvZone.P7ResultsAC.AddUpMonth();
        }

        /// <summary>
        /// Final Energy Zone by Energy Source for Cooling
        /// </summary>
        /// <param name="pZone"></param>
        /// <param name="pRatioZone"></param>
        /// <param name="pUnit"></param>
        private void FinalEnergyZoneByEnergySourceCooling(P0Zone pZone, float[] pRatioZone, DIN18599DataModel.P7Cooling.P7ColdGenerationUnit pUnit, bool pColdWater,
            bool pColdWaterAC, bool pCoolingRV)
        {
            // Books chiller final energy per process into the zone bucket of each chiller's
            // source, scaled by process share and zone ratio.
            float lvResultGen = 0;
            float lvQ_w_out_gen_tot = 0;

            P1EnergySummary lvFinalZoneByESrc;

            foreach (DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent lvColdGen in pUnit.Generators)
            {
                // Falls back to the electrical source when the chiller names none.
                var lvEnergySource = pZone.Building.GetEnergySourceOrDefault(lvColdGen.strEnergySource, pZone.Building.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy);
                lvFinalZoneByESrc = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(lvEnergySource);
                for (short month = 0; month < 12; month++)
                {
                    // Unit total generator output over the three cooling processes; a process
                    // share is its outg over this sum.
                    lvQ_w_out_gen_tot =
                        pUnit.ResultsEnergy.Monthly[month].fQ_c.outg
                        + pUnit.ResultsEnergy.Monthly[month].fQ_c_ac.outg
                        + pUnit.ResultsEnergy.Monthly[month].fQ_c_rc.outg;
                    // A process is booked only when its unit f is positive and its flag is set;
                    // e.g. c outg 150 of 300 with zone ratio 0.2 puts 0.1 of the chiller's final
                    // energy under Cooling.c.
                    if (pUnit.ResultsEnergy.Monthly[month].fQ_c.f > 0 && pColdWater) // f ist die elektrische Arbeit, welche in der C-Bilanzierung innerhalb des P7-Moduls bislang aufsummiert wird. 
                    {
                        if (lvQ_w_out_gen_tot > 0.0f)
                        {
                            lvResultGen = pUnit.ResultsEnergy.Monthly[month].fQ_c.outg / lvQ_w_out_gen_tot;
                        }

                        // Absorption chillers book thermal final energy, all others electrical, in
                        // the same bucket.
                        if (lvColdGen.Generator.enumChiller == (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.Chiller.AbsorptionChiller)
                        {
                            lvFinalZoneByESrc.Cooling.c[month] += lvColdGen.fQ_C_f_therm[month] * lvResultGen * pRatioZone[month];
                        }
                        else
                        {
                            lvFinalZoneByESrc.Cooling.c[month] += lvColdGen.fQ_C_f_elektr[month] * lvResultGen * pRatioZone[month];
                        }
                    }
                    // AC cold water is booked under Cooling.c_ac.
                    if (pUnit.ResultsEnergy.Monthly[month].fQ_c_ac.f > 0.0f && pColdWaterAC) // f ist die elektrische Arbeit, welche in der C-Bilanzierung innerhalb des P7-Moduls bislang aufsummiert wird. 
                    {
                        if (lvQ_w_out_gen_tot > 0.0f)
                        {
                            lvResultGen = pUnit.ResultsEnergy.Monthly[month].fQ_c_ac.outg / lvQ_w_out_gen_tot;
                        }

                        if (lvColdGen.Generator.enumChiller == (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.Chiller.AbsorptionChiller)
                        {
                            lvFinalZoneByESrc.Cooling.c_ac[month] += lvColdGen.fQ_C_f_therm[month] * lvResultGen * pRatioZone[month];
                        }
                        else
                        {
                            lvFinalZoneByESrc.Cooling.c_ac[month] += lvColdGen.fQ_C_f_elektr[month] * lvResultGen * pRatioZone[month];
                        }
                    }
                    // RV cooling is booked under Cooling.c_rc.
                    if (pUnit.ResultsEnergy.Monthly[month].fQ_c_rc.f > 0.0f && pCoolingRV) // f ist die elektrische Arbeit, welche in der C-Bilanzierung innerhalb des P7-Moduls bislang aufsummiert wird. 
                    {
                        if (lvQ_w_out_gen_tot > 0.0f)
                        {
                            lvResultGen = pUnit.ResultsEnergy.Monthly[month].fQ_c_rc.outg / lvQ_w_out_gen_tot;
                        }

                        if (lvColdGen.Generator.enumChiller == (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.Chiller.AbsorptionChiller)
                        {
                            lvFinalZoneByESrc.Cooling.c_rc[month] += lvColdGen.fQ_C_f_therm[month] * lvResultGen * pRatioZone[month];
                        }
                        else
                        {
                            lvFinalZoneByESrc.Cooling.c_rc[month] += lvColdGen.fQ_C_f_elektr[month] * lvResultGen * pRatioZone[month];
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Final Energy Zone by Energy Source for AC  
        /// </summary>
        /// <param name="pZone"></param>
        /// <param name="pRatioZone"></param>
        /// <param name="pUnit"></param>
        private void FinalEnergyZoneByEnergySourceAC(P0Zone pZone, float[] pRatioZone, DIN18599DataModel.P7Cooling.P7ACSystemUnit pUnit,
            bool pHeatAir, bool pColdAir)
        {
            // Only units with a steam humidifier book final energy: the unit's humidifier f times
            // the zone ratio goes to Cooling.st under the humidifier's source, in months where the
            // zone has positive steam net energy.
            if (pUnit.SteamMoistener != null)
            {
                var lvEnergySource = pZone.Building.GetEnergySourceOrDefault(pUnit.SteamMoistener.strEnergySource, pZone.Building.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy);
                P1EnergySummary lvFinalZoneByESrc = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(lvEnergySource);
                for (short month = 0; month < 12; month++)
                {
                    if ((pUnit.ResultsEnergy.Monthly[month].fQ_m_ac.f > 0.0f && pZone.P3Results != null && pZone.P3Results.fQ_V_St_b[month] > 0.0f) && pHeatAir) // f ist die thermische Arbeit, welche in der C-Bilanzierung innerhalb des P7-Moduls bislang aufsummiert wird. 
                    {
                        lvFinalZoneByESrc.Cooling.st[month] += pUnit.ResultsEnergy.Monthly[month].fQ_m_ac.f * pRatioZone[month];
                    }
                }
            }
        }

        /// <summary>
        /// CalcAllocation1rc
        /// </summary>
        /// <param name="pResultsZone"></param>
        /// <param name="pResultsHVAC"></param>
        /// <param name="pRatio_b"></param>
        /// <param name="pRatio_A"></param>
        /// <param name="pFactorPartLimit">nur k? Begrenzung -> f_c_limit * f_c_part, letzteres noch nicht im Formel-Catalop berücksichtigt</param>
        private void CalcAllocation1rc(P7ResultsEnergyRC pResultsZone, P7ResultsEnergyRC pResultsHVAC, float pRatio_b, float pRatio_A, float pFactorPartLimit)
        {
            // Like CalcAllocation1, except that outg scales b by the part-limit factor while b
            // itself is added unscaled; b_star grows by the zone's b as just updated, times
            // pRatio_b and that factor.
            pResultsZone.b += pResultsHVAC.b * pRatio_b;
            pResultsZone.b_star += pResultsZone.b * pRatio_b * pFactorPartLimit;
            pResultsZone.ce += pResultsHVAC.ce * pRatio_b;
            pResultsZone.d += pResultsHVAC.d * pRatio_A;
            pResultsZone.s += pResultsHVAC.s * pRatio_b;

            pResultsZone.outg = pResultsHVAC.b * pRatio_b * pFactorPartLimit + pResultsHVAC.ce * pRatio_b + pResultsHVAC.d * pRatio_A + pResultsHVAC.s * pRatio_b;
        }

        /// <summary>
        /// CalcAllocation1
        /// </summary>
        /// <param name="pResultsZone"></param>
        /// <param name="pResultsHVAC"></param>
        /// <param name="pRatio_b"></param>
        /// <param name="pRatio_A"></param>
        private void CalcAllocation1(P7ResultsEnergyC pResultsZone, P7ResultsEnergyC pResultsHVAC, float pRatio_b, float pRatio_A)
        {
            // P7 split without pRatio_rv; outg holds this call's share only.
            pResultsZone.b += pResultsHVAC.b * pRatio_b;
            pResultsZone.ce += pResultsHVAC.ce * pRatio_b;
            pResultsZone.d += pResultsHVAC.d * pRatio_A;
            pResultsZone.s += pResultsHVAC.s * pRatio_b;

            pResultsZone.outg = pResultsHVAC.b * pRatio_b + pResultsHVAC.ce * pRatio_b + pResultsHVAC.d * pRatio_A + pResultsHVAC.s * pRatio_b;
        }

        /// <summary>
        /// CalcAllocation2
        /// </summary>
        /// <param name="pResultsZone"></param>
        /// <param name="pResultsHVAC"></param>
        /// <param name="pRatio_outg"></param>
        private void CalcAllocation2(P7ResultsEnergyC pResultsZone, P7ResultsEnergyC pResultsHVAC, float pRatio_outg)
        {
            // reg is added before outg is recomputed as accumulated parts minus reg; unlike the
            // P58 version outg is not floored, so it turns negative when reg exceeds the parts.
            pResultsZone.reg += pResultsHVAC.reg * pRatio_outg;
            pResultsZone.outg = pResultsZone.b + pResultsZone.ce + pResultsZone.d + pResultsZone.s - pResultsZone.reg;
            // f scales with the output ratio.
            pResultsZone.f += pResultsHVAC.f * pRatio_outg;
        }

        /// <summary>
        /// CalcAllocation
        /// </summary>
        /// <param name="pResultsZone"></param>
        /// <param name="pResultsHVAC"></param>
        /// <param name="pRatio_b"></param>
        /// <param name="pRatio_A"></param>
        /// <param name="pRatio_outg"></param>
        private void CalcAllocation(P7ResultsAuxiliaryC pResultsZone, P7ResultsAuxiliaryC pResultsHVAC, float pRatio_b, float pRatio_A, float pRatio_outg)
        {
            // P7 auxiliary split: ce and s by energy ratio, d by area, g by output ratio.
            pResultsZone.ce_aux += pResultsHVAC.ce_aux * pRatio_b;
            pResultsZone.d_aux += pResultsHVAC.d_aux * pRatio_A;
            pResultsZone.s_aux += pResultsHVAC.s_aux * pRatio_b;
            pResultsZone.g_aux += pResultsHVAC.g_aux * pRatio_outg;
        }


        /// <summary>
        /// CalcAllocation1
        /// </summary>
        /// <param name="pResultsZone"></param>
        /// <param name="pResultsHVAC"></param>
        /// <param name="pRatio"></param>
        private void CalcAllocation1(P7ResultsEnergyM pResultsZone, P7ResultsEnergyM pResultsHVAC, float pRatio)
        {
            // Humidifier split: b, ce and d by the single ratio; outg holds this call's share.
            pResultsZone.b += pResultsHVAC.b * pRatio;
            pResultsZone.ce += pResultsHVAC.ce * pRatio;
            pResultsZone.d += pResultsHVAC.d * pRatio;

            pResultsZone.outg = pResultsHVAC.b * pRatio + pResultsHVAC.ce * pRatio + pResultsHVAC.d * pRatio;
        }

        /// <summary>
        /// CalcAllocation2
        /// </summary>
        /// <param name="pResultsZone"></param>
        /// <param name="pResultsHVAC"></param>
        /// <param name="pRatio"></param>
        private void CalcAllocation2(P7ResultsEnergyM pResultsZone, P7ResultsEnergyM pResultsHVAC, float pRatio)
        {
            // outg from the accumulated parts; f added by the ratio.
            pResultsZone.outg = pResultsZone.b + pResultsZone.ce + pResultsZone.d;
            pResultsZone.f += pResultsHVAC.f * pRatio;
        }

        /// <summary>
        /// CalcAllocation
        /// </summary>
        /// <param name="pResultsZone"></param>
        /// <param name="pResultsHVAC"></param>
        /// <param name="pRatio_V_dot_mech"></param>
        private void CalcAllocation(P7ResultsAuxiliaryM pResultsZone, P7ResultsAuxiliaryM pResultsHVAC, float pRatio_V_dot_mech)
        {
            // Only mh_f_aux is split.
            pResultsZone.mh_f_aux += pResultsHVAC.mh_f_aux * pRatio_V_dot_mech;
        }

        /// <summary>
        /// CalcAllocation1
        /// </summary>
        /// <param name="pResultsZone"></param>
        /// <param name="pResultsHVAC"></param>
        /// <param name="pRatio_b"></param>
        /// <param name="pRatio_A"></param>
        private void CalcAllocation1(P7ResultsEnergyV pResultsZone, P7ResultsEnergyV pResultsHVAC, float pRatio_b, float pRatio_A)
        {
            // Heater and cooler split: b and ce by energy ratio, d by area; no outg is kept for
            // this type.
            pResultsZone.b += pResultsHVAC.b * pRatio_b;
            pResultsZone.ce += pResultsHVAC.ce * pRatio_b;
            pResultsZone.d += pResultsHVAC.d * pRatio_A;
        }

        /// <summary>
        /// AssignResultsP3ToFinalEnergy
        /// </summary>
        /// <param name="pFinalZoneByESrc"></param>
        /// <param name="P3Results"></param>
        protected internal virtual void AssignResultsP3ToFinalEnergy(P1EnergySummary pFinalZoneByESrc, DIN18599DataModel.P3AirConditioning.P3ResultsZone P3Results, int pMonth)
        {
            // Ventilation fan electricity from P3 is added to Aux.Ventilation; zones without P3
            // results add nothing.
            if (P3Results != null)
            {
                pFinalZoneByESrc.Aux.Ventilation[pMonth] += P3Results.fQ_V_E_m[pMonth];
            }
        }

        /// <summary>
        /// Assign values calculated in P4 to final and net energy level. 
        /// Part of P1 - SIA must override this. 
        /// </summary>
        /// <param name="pNetEnergy"></param>
        /// <param name="pFinalZoneByESrc"></param>
        /// <param name="theP4Results"></param>
        protected internal virtual void AssignResultsP4ToNetAndFinalEnergy(P1NetEnergy pNetEnergy, P1EnergySummary pFinalZoneByESrc, DIN18599DataModel.P4Lighting.P4Results theP4Results, int pMonth)
        {
            // Adds the month's lighting net and final energy; the containers are fresh from the
            // reset, so the result equals the P4 values.
            pNetEnergy.Q_l_b[pMonth] += theP4Results.Q_l_b.fValues[pMonth];
            pFinalZoneByESrc.Lighting[pMonth] += theP4Results.Q_l_f.fValues[pMonth];
        }

        /// <summary>
        /// Wichtig: In AddUpFinalEnergyAndAddToFinalEnergyByEnergySource muss auch das FinalEnergyHs von pBuilding upgedatet werden. 
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pZone"></param>
        /// <param name="FinalZoneByESrc"></param>
        protected internal virtual void AddUpFinalEnergyAndAddToFinalEnergyByEnergySource(DIN18599Building pBuilding, P0Zone pZone, P1EnergySummary FinalZoneByESrc)
        {
            // 1. Bilanzierung der Endenergieträger je Zone und Gebäude

            FinalZoneByESrc.AddUp(); // Aufsummieren der Endenergieeinträge

            // The zone summary is added three times: to the zone total, to the building total's
            // Q_f and to the building bucket of the same source; it is summed first so that annual
            // values go along.
            pZone.FinalEnergyHs.TotalFinalEnergy += FinalZoneByESrc;
            // wichtig: Für Diagramm im Ergebnisfenster gebraucht:
            pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f.AddUpFinalEnergyResultsFromZone(FinalZoneByESrc);


            // Diese Anahme ist zwar in P7-Kältebedarfsfall wahrscheinlich gegeben -> muss später mal noch getestet werden.
            // ACHTUNG: Negative op Energiebedarfe (<0) müssen als Bereedstellung von Energie interpretiert werden!!.
            //   Dann ist der Energiebedarf = 0 Null vorerst einzutragen in pZone.FinalEnergyHs.NonRenewableFinalEnergy
            if (FinalZoneByESrc.enTypeOfEnergySource == TypeOfEnergySource.In)
            {
                // Only imported sources also count as non-renewable final energy of the zone.
                pZone.FinalEnergyHs.NonRenewableFinalEnergy += FinalZoneByESrc;
            }

            // The building bucket is found through the same source ID, so zone and building
            // buckets stay paired per source.
            DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource lvEnergySource = pBuilding.GetEnergySource(FinalZoneByESrc.strEnergySourceID); // Auswahl des Energieträgers
            P1FinalEnergyValues lvFinalEnergyByESrc = pBuilding.FinalEnergyHs.GetFinalEnergyByEnergySource(lvEnergySource); // Auslesen in gewählte Endenergieträger

            //2. Bilanzierung der Endenergieträger je Zone und Gebäude                       
            lvFinalEnergyByESrc.Q_f.AddUpFinalEnergyResultsFromZone(FinalZoneByESrc); // Zuweisung FinalZoneByESrc im Gebäudelevel der anteilig benötigten Energiemenge der Zone
        }

        /// <summary>
        /// Recomputes Q_x of the building's electrical bucket month by month and mirrors each value
        /// into the building total's Q_x.
        /// </summary>
        protected internal virtual void AddUpRenewableEnergies(DIN18599Building pBuilding)
        {
            float lvEnergy = 0.0f;
            DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource lvEnergySource = pBuilding.GetEnergySourceOrDefault(pBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy, pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy);
            // Bucket fetched by ID, type and category of the electrical source, with the
            // building-parameter ID preferred.
            P1FinalEnergyValues lvRE = pBuilding.FinalEnergyHs.GetFinalEnergyByEnergySource(lvEnergySource.strObjectID, lvEnergySource.enTypeOfEnergySource, lvEnergySource.enCategory);

            lvRE.AddUp();

            float lvPrimaryEnergyConversionValue = lvEnergySource.ff_p_notRenewable; // default: fFp_NotRenewable (nicht erneuerbarer Anteil)
            float lvFuelFactorConversionValue = lvEnergySource.ff_HS_HI;
            if (lvFuelFactorConversionValue < 1) { lvFuelFactorConversionValue = 1; }


            for (short i = 0; i < 12; i++)
            {
                // Electrical demand of the month: heating, DHW, lighting, ventilation and cooling.
                lvEnergy = lvRE.Q_f.Heating.fValues[i] + lvRE.Q_f.DHW.fValues[i] + lvRE.Q_f.Lighting.fValues[i] + lvRE.Q_f.W.Ventilation.fValues[i] + lvRE.Q_f.Cooling.fValues[i];

                // If demand plus Q_x is negative, Q_x becomes the negated demand, else it keeps
                // its value: demand -30 with Q_x 10 gives 30, demand 50 with Q_x -10 keeps -10.
                if (lvEnergy + lvRE.Q_f.Q_x[i] < 0)
                {
                    // Additional Source of Electricity //
                    lvEnergy = -lvEnergy;
                }
                else
                {
                    // Exchange/Loss of Electricity //
                    lvEnergy = lvRE.Q_f.Q_x[i];
                }

                lvRE.Q_f.Q_x[i] = lvEnergy;
                // The building total's Q_x is set to the same value, so it reflects only the
                // electrical bucket.
                pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f.Q_x[i] = lvEnergy;
            }

            // Annual totals after the monthly update.
            lvRE.AddUp();
        }

        /// <summary>
        /// Empty in the base calculator.
        /// </summary>
        protected internal virtual void AddUpAdditionalElectricalPowerDemand(DIN18599Building pBuilding, P0Zone pZone)
        {
        }

        /// <summary>
        /// Starts from the non-renewable or total factor; an imported source with a biogenic share
        /// above 0.01 linked to a different source blends both: 1.1 with fa_bio 0.3 and linked 0.5
        /// gives 1.1 × 0.7 + 0.5 × 0.3 = 0.92.
        /// </summary>
        protected internal virtual float GetPrimaryEnergyFactor(DIN18599Building pBuilding, DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pESrc, TypeOfPrimaryEnergyFactor pTypeOfPrimaryEnergyFactor)
        {
            float lvPrimaryEnergyFactor = pESrc.ff_p_notRenewable;
            if (pTypeOfPrimaryEnergyFactor == TypeOfPrimaryEnergyFactor.Total)
            {
                lvPrimaryEnergyFactor = pESrc.ff_p_total;
            }

            // Comparing the IDs stops a source that names itself from recursing.
            if (pESrc.enTypeOfEnergySource == TypeOfEnergySource.In && pESrc.fa_bio > 0.01f
                && pESrc.strIDofEnergySourceforBiogenicComponent != null && pESrc.strIDofEnergySourceforBiogenicComponent != ""
                && pESrc.strObjectID != pESrc.strIDofEnergySourceforBiogenicComponent) // do not calculate recursive !!!
            {
                // There is a biogenic share in the energy source.
                // Get the other energy source for the primary energy calculation. 
                float lvFactor = 1.0f;
                DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource lvESrc = pBuilding.GetEnergySource(pESrc.strIDofEnergySourceforBiogenicComponent);
                lvFactor = pESrc.fa_bio;
                // fa_bio above 1 is capped, making the linked factor the whole result.
                if (lvFactor > 1) { lvFactor = 1; }

                // If the linked ID does not resolve, the source's own factor is returned
                // unchanged.
                if (lvESrc != null)
                {
                    // The linked factor is computed recursively, so its own biogenic link is
                    // blended in as well.
                    lvPrimaryEnergyFactor = (lvPrimaryEnergyFactor * (1 - lvFactor) + GetPrimaryEnergyFactor(pBuilding, lvESrc, pTypeOfPrimaryEnergyFactor) * lvFactor);
                }
            }

            return lvPrimaryEnergyFactor;
        }

        /// <summary>
        /// CO2 factor with the same biogenic blending rule as the primary-energy factor.
        /// </summary>
        protected internal virtual float GetCO2EmissionFactor(DIN18599Building pBuilding, DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pESrc)
        {
            float lvCO2EmissionFactor = pESrc.fCO2;

            if (pESrc.enTypeOfEnergySource == TypeOfEnergySource.In && pESrc.fa_bio > 0.01f
                && pESrc.strIDofEnergySourceforBiogenicComponent != null && pESrc.strIDofEnergySourceforBiogenicComponent != ""
                && pESrc.strObjectID != pESrc.strIDofEnergySourceforBiogenicComponent) // do not calculate recursive !!!
            {
                // There is a biogenic share in the energy source.
                // Get the other energy source for the CO2 calculation. 
                float lvFactor = 1.0f;
                DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource lvESrc = pBuilding.GetEnergySource(pESrc.strIDofEnergySourceforBiogenicComponent);
                lvFactor = pESrc.fa_bio;
                if (lvFactor > 1) { lvFactor = 1; }

                if (lvESrc != null)
                {
                    // e.g. 300 with fa_bio 0.2 and a linked factor of 50 gives 300 × 0.8 + 50 ×
                    // 0.2 = 250.
                    lvCO2EmissionFactor = (pESrc.fCO2 * (1 - lvFactor) + GetCO2EmissionFactor(pBuilding, lvESrc) * lvFactor);
                }
            }

            return lvCO2EmissionFactor;
        }

        /// <summary>
        /// Ermitteln von inneren Lasten und Luftmengen
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        protected internal void DetermineInternalLoadsAndExternalAirFlow(DIN18599Building pBuild, P0Zone pZone)
        {
            // Any exception is caught and the method returns normally; exceptions other than
            // DIN18599InternalException are reported through TriggerError with source, message and
            // stack trace when theEvents exists, internal ones without a report here.
            try
            {
                CheckConsistency.DetermineInternalLoadsAndExternalAirFlow(pBuild, pZone);
            }
            catch (Exception ex)
            {
                if (!(ex is DIN18599InternalException) && theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError((short)FatalCode.ProgramFlowNotOk, "general_error_0001",
                        ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace, false);
                }
            }
        }
        /// <summary>
        /// ermitteln von Nutzenergie fuer die Warmwasserbereitung
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        protected internal void DetermineNetEnergyForDHW(DIN18599Building pBuild, P0Zone pZone)
        {
            // Same exception handling as DetermineInternalLoadsAndExternalAirFlow.
            try
            {
                CheckConsistency.DetermineNetEnergyForDHW(pBuild, pZone);
            }
            catch (Exception ex)
            {
                if (!(ex is DIN18599InternalException) && theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError((short)FatalCode.ProgramFlowNotOk, "general_error_0001",
                        ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace, false);
                }
            }
        }
        /// <summary>
        /// Default-Methode zur Ermittlung der Gebaeudeautomation.
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal virtual void DetermineAutomationClass(DIN18599Building pBuilding)
        {
        }

        /// <summary>
        /// Kumulierter Energieaufwand (KEA) - Berechnung des Aufwandsfaktors zur Berücksichtigung nicht erneurbarer 
        /// Primärenergie
        /// </summary>
        /// <param name="pBuilding">Gebäudedaten</param>
        protected internal virtual void CalculateExpenditureFactor(DIN18599Building pBuilding)
        {
        }

        /// <summary>
        /// ermitteln von Nutzenergie fuer die Warmwasserbereitung
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal void DetermineNetEnergyForDHWForRefBuilding(DIN18599Building pBuilding)
        {
            // Forwarded to the consistency helper.
            CheckConsistency.DetermineNetEnergyForDHWForRefBuilding(pBuilding);
        }
        /// <summary>
        /// Mean U-values first, then H_T'; neither step reads the other's results.
        /// </summary>
        public virtual void CalculateHtrelatedAndMeanUValue(DIN18599Building pBuilding)
        {
            GetMeanU(pBuilding);
            GetHt(pBuilding);
        }

        /// <summary>
        /// Calculates the specific transmission heat loss coefficients (H_T') of the zones and of the building,
        /// once without and once including the temperature correction factor Fx. 
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal virtual void GetHt(DIN18599Building pBuilding)
        {
            // Zone H_T' is the sum of the zone's non-internal element and window coefficients over
            // their area; the building value sums those over all conditioned zones and adds each
            // zone's fH_T_WB to the numerators.
            float lvSumBuildingAHeating = 0.0f;
            float lvSumBuildingHT_RelatedToAHeated = 0.0f;
            float lvSumBuildingHT_RelatedToAHeated_IncFX= 0.0f;
            float lvSumZoneHT_RelatedToAHeated = 0.0f;
            float lvSumHT_IncFX = 0.0f;
            float lvSumHT = 0.0f;
            float lvFX = 1.0f;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement lvP2ParamCE = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar lvP2ResultsTransAndSolarCe = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterFenestrationSystem lvP2ParamFs = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar lvP2ResultsTransAndSolarFs = null;

            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                if (!zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    // fH_T_WB adds to both building numerators but to no zone ratio and to no
                    // area.
                    lvSumBuildingHT_RelatedToAHeated += zone.P2Results.H_T_h.fH_T_WB;
                    lvSumBuildingHT_RelatedToAHeated_IncFX += zone.P2Results.H_T_h.fH_T_WB;
                    // Zone sums restart for each zone.
                    lvSumZoneHT_RelatedToAHeated = 0.0f;
                    lvSumHT = 0.0f;
                    lvSumHT_IncFX = 0.0f;

                    foreach (P0ConstructionElement ce in zone.ConstructionElements.Values)
                    {
                        lvP2ParamCE = ce.ResultsParameter;
                        // The element's Fx also weights its windows' fH_T_iu.
                        lvFX = lvP2ParamCE.fFx;
                        lvP2ResultsTransAndSolarCe = ce.GetResultsForCe(zone.strObjectID);

                        // Elements adjacent to internal spaces, and their windows, are left out.
                        if (lvP2ResultsTransAndSolarCe.enAdjacentToCaseHeating != AdjacentTo.Internal)
                        {
                            // fH_T_D enters both sums unweighted; fH_T_iu is weighted by Fx only
                            // in the IncFX sum.
                            lvSumHT += lvP2ResultsTransAndSolarCe.Heating.fH_T_D;
                            lvSumHT_IncFX += lvP2ResultsTransAndSolarCe.Heating.fH_T_D;

                            lvSumHT += lvP2ResultsTransAndSolarCe.Heating.fH_T_iu;
                            lvSumHT_IncFX += lvFX * lvP2ResultsTransAndSolarCe.Heating.fH_T_iu;

                            // With bUseValueOfDIN13370 set, fH_T_s enters both sums unweighted,
                            // otherwise both weighted by Fx.
                            if (lvP2ResultsTransAndSolarCe.bUseValueOfDIN13370)
                            {
                                lvSumHT += lvP2ResultsTransAndSolarCe.Heating.fH_T_s;
                                lvSumHT_IncFX += lvP2ResultsTransAndSolarCe.Heating.fH_T_s;
                            }
                            else
                            {
                                lvSumHT += lvFX * lvP2ResultsTransAndSolarCe.Heating.fH_T_s;
                                lvSumHT_IncFX += lvFX * lvP2ResultsTransAndSolarCe.Heating.fH_T_s;
                            }

                            lvSumZoneHT_RelatedToAHeated += ce.fA;

                            foreach (P0FenestrationSystem fs in ce.FenestrationSystems)
                            {
                                lvP2ParamFs = fs.ResultsParameter;
                                lvP2ResultsTransAndSolarFs = fs.GetResultsForFs(zone.strObjectID);

                                lvSumHT += lvP2ResultsTransAndSolarFs.Heating.fH_T_D;  // no FX-Reduction for this value!
                                lvSumHT_IncFX += lvP2ResultsTransAndSolarFs.Heating.fH_T_D;  // no FX-Reduction for this value!

                                lvSumHT += lvP2ResultsTransAndSolarFs.Heating.fH_T_iu;
                                lvSumHT_IncFX += lvFX * lvP2ResultsTransAndSolarFs.Heating.fH_T_iu;

                                lvSumZoneHT_RelatedToAHeated += fs.fA;
                            }
                        }
                    }

                    // Zone ratios need more than 0.0001 m² of area; otherwise they keep their
                    // previous values. H_T 150 over 300 m² gives 0.5.
                    if (lvSumZoneHT_RelatedToAHeated > 0.0001f)
                    {
                        zone.ResultsParameterZone.fH_T_rel_18599 = lvSumHT / lvSumZoneHT_RelatedToAHeated;
                        zone.ResultsParameterZone.fH_T_rel_IncludingFX = lvSumHT_IncFX / lvSumZoneHT_RelatedToAHeated;
                    }

                    // Zone area and sums feed the building totals.
                    lvSumBuildingAHeating += lvSumZoneHT_RelatedToAHeated;
                    lvSumBuildingHT_RelatedToAHeated += lvSumHT;
                    lvSumBuildingHT_RelatedToAHeated_IncFX += lvSumHT_IncFX;
                }
            }

            // Building ratios: e.g. zone sums 150 and 90 over 300 and 200 m² plus fH_T_WB 10 give
            // (10 + 240) / 500 = 0.5.
            if (lvSumBuildingAHeating > 0.0001f)
            {
                pBuilding.ResultsParameterBuilding.fH_T_rel_18599 = lvSumBuildingHT_RelatedToAHeated / lvSumBuildingAHeating;
                pBuilding.ResultsParameterBuilding.fH_T_rel_IncludingFX = lvSumBuildingHT_RelatedToAHeated_IncFX / lvSumBuildingAHeating;
            }
        }

        /// <summary>
        /// Default-Methode zur Ermittlung des Mittelwertes des U-Wert von allen Bauelementen 
        /// in Abhängigkeitdes Heiztemperaturschwellwertes (>12 oder <12)
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <returns></returns>
        protected internal virtual void GetMeanU(DIN18599Building pBuilding)
        {
            // Mean U-values are collected in two building groups by heating setpoint: 12 to below
            // 19 into the low-temperature results, 19 and above into the normal ones;
            // unconditioned zones and setpoints below 12 are skipped.
            ResultsEnEV09MeanUandA lvResBuildingH12 = pBuilding.ResultsParameterBuilding.MeanUValueLowTemperature;
            ResultsEnEV09MeanUandA lvResBuildingH19 = pBuilding.ResultsParameterBuilding.MeanUValueNormalTemperature;
            ResultsEnEV09MeanUandA lvResTempH = null;
            ResultsEnEV09MeanUandA lvResZone = null;

            foreach (P0Zone lvZone in pBuilding.Zones.Values)
            {
                if (!lvZone.ResultsParameterZone.IsNeitherHeatedNorCooled &&
                    lvZone.ResultsParameterZone.ftheta_i_h_setpoint >= 12)
                {
                    if (lvZone.ResultsParameterZone.ftheta_i_h_setpoint < 19)
                    {
                        lvResTempH = lvResBuildingH12;
                    }
                    else
                    {
                        lvResTempH = lvResBuildingH19;
                    }

                    lvResZone = lvZone.ResultsParameterZone.MeanUValue;
                    // Considered zone IDs are listed on the building group.
                    lvResTempH.alConsideredZones.Add(lvZone.strObjectID);

                    lvResZone.ftheta_i_h_setpoint = lvZone.ResultsParameterZone.ftheta_i_h_setpoint;

                    float lvBTF_CE = 1.0f;
                    bool lvSubtractAreaFromEnEV09GroundCEs = false;

                    float lvArea = 0;
                    float lvU = 0;
                    float lvSumAUNot = 0;
                    float lvAU = 0;

                    DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement lvP2ParamCE = null;
                    DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar lvP2ResultsTransAndSolarCe = null;

                    foreach (P0ConstructionElement lvCE in lvZone.ConstructionElements.Values)
                    {
                        lvP2ParamCE = lvCE.ResultsParameter;
                        lvP2ResultsTransAndSolarCe = lvCE.GetResultsForCe(lvZone.strObjectID);

                        if (lvP2ResultsTransAndSolarCe.enAdjacentToCaseHeating != AdjacentTo.Internal)
                        {
                            lvSubtractAreaFromEnEV09GroundCEs = false;
                            lvU = lvP2ParamCE.fU;
                            // U-values below 0.0001 count as 0.
                            if (lvU < 0.0001f) { lvU = 0; }

                            // ZoneZone elements are skipped together with their windows; outside
                            // elements weigh 1, ground elements 0.5, and elements to unconditioned
                            // zones 1 for construction element types 2, 3 and 23, 0.5 otherwise.
                            switch (lvP2ResultsTransAndSolarCe.enAdjacentToCaseHeating)
                            {
                                case AdjacentTo.ZoneZone: // 
                                    continue;
                                case AdjacentTo.ZoneOutside:
                                    lvBTF_CE = 1.0f;
                                    break;
                                case AdjacentTo.ZoneUnconditionedZone:
                                    switch (lvCE.Fx.enumConstructionElementType)
                                    {
                                        case 2:
                                        case 3:
                                        case 23:
                                            lvBTF_CE = 1.0f;
                                            break;
                                        default:
                                            lvBTF_CE = 0.5f;
                                            break;
                                    }
                                    break;
                                case AdjacentTo.ZoneGround:
                                    // Ground elements with a subtraction area above 0.0001 m² have
                                    // it removed from their area: 120 minus 20 gives 100 m².
                                    if (lvCE.fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m > 0.0001f)
                                    {
                                        lvSubtractAreaFromEnEV09GroundCEs = true;
                                    }
                                    // A separate ground U-value replaces fU only when
                                    // bUseValueOfDIN13370 is set and that value is positive.
                                    if (lvP2ResultsTransAndSolarCe.bUseValueOfDIN13370 && lvCE.fUValueForUMean_CEsToGround > 0.0001f)
                                    {
                                        lvU = lvCE.fUValueForUMean_CEsToGround;
                                    }

                                    lvBTF_CE = 0.5f;
                                    break;
                                case AdjacentTo.UnconditionedZoneUnconditionedZone: // no further analysis needed!!!
                                    break;
                            }

                            lvArea = lvCE.fA;
                            if (lvSubtractAreaFromEnEV09GroundCEs)
                            {
                                lvArea = lvArea - lvCE.fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m;
                            }

                            // Negative or tiny areas count as 0.
                            if (lvArea < 0.0001f)
                            {
                                lvArea = 0;
                            }

                            // Weighted A·U: 100 m², U 0.3 and factor 0.5 give 15.
                            lvAU = lvArea * lvU * lvBTF_CE;

                            lvU = lvP2ParamCE.fU_Max;
                            if (lvU < 0.0001) { lvU = 0; }
                            lvSumAUNot = lvArea * lvU;

                            // Elements marked NotToBeConsideredForEnEV add neither area nor A·U;
                            // their windows are still processed below.
                            if (lvCE.enumEnEV09ConstructionElementType == (short)EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                            {
                                lvArea = 0;
                                lvAU = 0;
                                lvSumAUNot = 0.0f;
                            }

                            if (lvCE.enumEnEV09ConstructionElementType == (short)EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                            {
                                lvArea = 0;
                                lvAU = 0;
                                lvSumAUNot = 0.0f;
                            }

                            // set for inidividual zone results
                            lvResZone.OpaqueCEsToOutside.fSumA += lvArea;
                            // Each element adds to the zone's results and to the building group.
                            lvResZone.OpaqueCEsToOutside.fSumUmultA += lvAU;

                            // set for building results
                            lvResTempH.OpaqueCEsToOutside.fSumA += lvArea;
                            lvResTempH.OpaqueCEsToOutside.fSumUmultA += lvAU;

                            // Windows take their element's weighting factor and are grouped by
                            // enumEnEV09FenestrationSystemType into curtain walls, rooflights or
                            // transparent systems; types 0, 10 and any other value add nothing.
                            foreach (P0FenestrationSystem lvFs in lvCE.FenestrationSystems)
                            {
                                lvArea = lvFs.fA;
                                if (lvArea < 0.0001f)
                                {
                                    lvArea = 0;
                                }

                                lvU = lvFs.ResultsParameter.fU;
                                if (lvU < 0.0001f) { lvU = 0; }
                                lvAU = lvArea * lvU * lvBTF_CE;

                                lvU = lvFs.ResultsParameter.fU_Max;
                                if (lvU < 0.0001f) { lvU = 0; }
                                lvSumAUNot = lvArea * lvU;

                                switch (lvFs.enumEnEV09FenestrationSystemType)
                                {
                                    case 1: //Fassade
                                    case 2: //Senkrechtverglasung
                                        // set for inidividual zone results
                                        lvResZone.CurtainWalls.fSumA += lvArea;
                                        lvResZone.CurtainWalls.fSumUmultA += lvAU;

                                        // set for building results
                                        lvResTempH.CurtainWalls.fSumA += lvArea;
                                        lvResTempH.CurtainWalls.fSumUmultA += lvAU;
                                        break;
                                    case 3: //Oberlicht (Kuppel)
                                    case 4: //Oberlicht (Satteldach)
                                    case 5: //Zenitalfenster (Systemflächen) - liegt nur in der Hülle eines ST-Auflagers vor
                                        // set for inidividual zone results
                                        lvResZone.Rooflights.fSumA += lvArea;
                                        lvResZone.Rooflights.fSumUmultA += lvAU;

                                        // set for building results
                                        lvResTempH.Rooflights.fSumA += lvArea;
                                        lvResTempH.Rooflights.fSumUmultA += lvAU;
                                        break;
                                    case 6: //Fenster Seiten
                                    case 7: //Türen Fenster Seiten
                                    case 8: //Dachflächenfenster (bis 15Grad) - Hülle liegt vor
                                    case 9: //Sonstige transparente Bauteile (bis 15Grad)
                                        // set for inidividual zone results
                                        lvResZone.TransparentFenestrationSystems.fSumA += lvArea;
                                        lvResZone.TransparentFenestrationSystems.fSumUmultA += lvAU;

                                        // set for building results
                                        lvResTempH.TransparentFenestrationSystems.fSumA += lvArea;
                                        lvResTempH.TransparentFenestrationSystems.fSumUmultA += lvAU;
                                        break;
                                    case 0: // Unknown //
                                        break;
                                    case 10: // No FS //
                                        break;
                                }
                            }
                        }
                    }

                    // Mean U = Σ(A·U) / ΣA, rounded by RoundF2ValueDigits, or 0 without area: 15 +
                    // 9 over 100 + 50 m² gives 0.16.
                    if (lvResZone.OpaqueCEsToOutside.fSumA > 0.0001f)
                    {
                        lvResZone.OpaqueCEsToOutside.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(lvResZone.OpaqueCEsToOutside.fSumUmultA / lvResZone.OpaqueCEsToOutside.fSumA);
                    }
                    else
                    {
                        lvResZone.OpaqueCEsToOutside.MeanUValue = 0;
                    }

                    if (lvResZone.TransparentFenestrationSystems.fSumA > 0.0001f)
                    {
                        lvResZone.TransparentFenestrationSystems.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(lvResZone.TransparentFenestrationSystems.fSumUmultA / lvResZone.TransparentFenestrationSystems.fSumA);
                    }
                    else
                    {
                        lvResZone.TransparentFenestrationSystems.MeanUValue = 0;
                    }

                    if (lvResZone.CurtainWalls.fSumA > 0.0001f)
                    {
                        lvResZone.CurtainWalls.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(lvResZone.CurtainWalls.fSumUmultA / lvResZone.CurtainWalls.fSumA);
                    }
                    else
                    {
                        lvResZone.CurtainWalls.MeanUValue = 0;
                    }

                    if (lvResZone.Rooflights.fSumA > 0.0001f)
                    {
                        lvResZone.Rooflights.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(lvResZone.Rooflights.fSumUmultA / lvResZone.Rooflights.fSumA);
                    }
                    else
                    {
                        lvResZone.Rooflights.MeanUValue = 0;
                    }
                }
            }

            // The building groups use the same rule over all zones that fed them.
            if (lvResBuildingH12.OpaqueCEsToOutside.fSumA > 0.0001f)
            {
                lvResBuildingH12.OpaqueCEsToOutside.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(lvResBuildingH12.OpaqueCEsToOutside.fSumUmultA / lvResBuildingH12.OpaqueCEsToOutside.fSumA);
            }
            else
            {
                lvResBuildingH12.OpaqueCEsToOutside.MeanUValue = 0;
            }

            if (lvResBuildingH19.OpaqueCEsToOutside.fSumA > 0.0001f)
            {
                lvResBuildingH19.OpaqueCEsToOutside.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(lvResBuildingH19.OpaqueCEsToOutside.fSumUmultA / lvResBuildingH19.OpaqueCEsToOutside.fSumA);
            }
            else
            {
                lvResBuildingH19.OpaqueCEsToOutside.MeanUValue = 0;
            }

            if (lvResBuildingH12.TransparentFenestrationSystems.fSumA > 0.0001f)
            {
                lvResBuildingH12.TransparentFenestrationSystems.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(lvResBuildingH12.TransparentFenestrationSystems.fSumUmultA / lvResBuildingH12.TransparentFenestrationSystems.fSumA);
            }
            else
            {
                lvResBuildingH12.TransparentFenestrationSystems.MeanUValue = 0;
            }

            if (lvResBuildingH19.TransparentFenestrationSystems.fSumA > 0.0001f)
            {
                lvResBuildingH19.TransparentFenestrationSystems.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(lvResBuildingH19.TransparentFenestrationSystems.fSumUmultA / lvResBuildingH19.TransparentFenestrationSystems.fSumA);
            }
            else
            {
                lvResBuildingH19.TransparentFenestrationSystems.MeanUValue = 0;
            }

            if (lvResBuildingH12.CurtainWalls.fSumA > 0.0001f)
            {
                lvResBuildingH12.CurtainWalls.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(lvResBuildingH12.CurtainWalls.fSumUmultA / lvResBuildingH12.CurtainWalls.fSumA);
            }
            else
            {
                lvResBuildingH12.CurtainWalls.MeanUValue = 0;
            }

            if (lvResBuildingH19.CurtainWalls.fSumA > 0.0001f)
            {
                lvResBuildingH19.CurtainWalls.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(lvResBuildingH19.CurtainWalls.fSumUmultA / lvResBuildingH19.CurtainWalls.fSumA);
            }
            else
            {
                lvResBuildingH19.CurtainWalls.MeanUValue = 0;
            }

            if (lvResBuildingH12.Rooflights.fSumA > 0.0001f)
            {
                lvResBuildingH12.Rooflights.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(lvResBuildingH12.Rooflights.fSumUmultA / lvResBuildingH12.Rooflights.fSumA);
            }
            else
            {
                lvResBuildingH12.Rooflights.MeanUValue = 0;
            }

            if (lvResBuildingH19.Rooflights.fSumA > 0.0001f)
            {
                lvResBuildingH19.Rooflights.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(lvResBuildingH19.Rooflights.fSumUmultA / lvResBuildingH19.Rooflights.fSumA);
            }
            else
            {
                lvResBuildingH19.Rooflights.MeanUValue = 0;
            }
        }

        /// <summary>
        /// Removes all technical systems in all zones
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pAlsoClearLighting"></param>
        public virtual void RemoveAllTechnicalSystems(DIN18599Building pBuilding, bool pAlsoClearLighting)
        {
            // Also reset the single lighting calculation mode in the zones
            if (pAlsoClearLighting)
            {
                // Lighting domains are cleared only on request.
                foreach(P0Zone lvZone in pBuilding.Zones.Values)
                {
                    lvZone.LightingDomains.Clear();
                }
            }

            // Delete collections of units
            pBuilding.DeleteAllUnitsHeating();
            // Units go first, then the circuit collections, then the pruning calls for unused
            // components, and finally the renewable generators and circuit interrelations.
            pBuilding.DeleteAllUnitsDHW();
            pBuilding.DeleteAllUnitsCooling();
            pBuilding.DeleteAllUnitsAC();
            pBuilding.DeleteAllUnitsRV();

            // Delete collections of unused Circuits
            pBuilding.DeleteAllCircuitsAir();
            pBuilding.DeleteAllCircuitsColdWater();
            pBuilding.DeleteAllCircuitsColdWaterForAC();
            pBuilding.DeleteAllCircuitsCoolingRV();
            pBuilding.DeleteAllCircuitsDHW();
            pBuilding.DeleteAllCircuitsHeatAirRV();
            pBuilding.DeleteAllCircuitsHeatWater();
            pBuilding.DeleteAllCircuitsHeatWaterForAC();
            pBuilding.DeleteAllCircuitsHeatWaterForChiller();
            pBuilding.DeleteAllCircuitsHeatWaterForRV();

            pBuilding.DeleteAllUnusedCircuitPipesP58();
            pBuilding.DeleteAllUnusedCircuitPumpsP58();
            pBuilding.DeleteAllUnusedCircuitPumpsP7();
            pBuilding.DeleteAllUnusedEmissionsP58();
            pBuilding.DeleteAllUnusedEmissionsP7();
            pBuilding.DeleteAllUnusedGeneratorsP58();
            pBuilding.DeleteAllUnusedGeneratorsP7();
            pBuilding.DeleteAllUnusedStoragesP58();

            // These two collections are cleared directly rather than through building methods.
            pBuilding.UnitRenewable.Generators.Clear();
            pBuilding.UnitCircuitInterrelation.Interrelations.Clear();
        }

        /// <summary>
        /// Overridden in DenaNonRes. 
        /// </summary>
        protected internal virtual void CalculateSystemsWithFixedEfficiencies(DIN18599Building pBuilding)
        {
        }
    }
}
