/*
 * Checks a building's heating, hot-water and residential-ventilation inputs and reports
 * unsupported combinations through theEvents. For ventilation it also derives per-domain areas,
 * area shares and air-change shares. CheckConsistency walks heating and hot-water generation units
 * with their storages, then the emitters and distributions of heat water circuits, then hot-water
 * distributions. It dispatches to virtual per-component checks, several of which have empty bodies
 * here. CheckConsistencyP6 runs separately over the zones: it links each ventilation domain to its
 * unit, assigns areas, fills domains without area and normalises supply and exhaust rates into
 * shares. Every report is skipped when theEvents is null, while ventilation results are still
 * written.
 */
using System;
using System.Linq;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using BeldeRen;
using DIN18599DataModel.DIN18599Enumerations;
using P6ResidentialVentilation = DIN18599DataModel.P6ResidentialVentilation;

namespace DIN18599P58Calculator
{
    /// <summary>
    /// Holds no state besides theAdditionalInterfaces; ventilation results are written onto the
    /// objects of the building passed in.
    /// </summary>
    internal class P58CheckConsistency
    {
        /// <summary>
        /// Supplies theEvents for every report; when it is null the checks still run but report
        /// nothing.
        /// </summary>
        internal AdditionalInterfaces theAdditionalInterfaces;

        protected internal P58CheckConsistency(AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }

        #region General Features
        #region Raumlufttechnik
        /// <summary>
        /// Visits heating units and their storages, then hot-water units and their storages, then
        /// all heating emitters, then heating distributions, then hot-water distributions. The loop
        /// variable's type decides which overload is called.
        /// </summary>
        protected internal virtual void CheckConsistency(DIN18599Building pBuilding)
        {
            foreach (P5HeatGenerationUnit lHUnit in pBuilding.UnitHeating.Values)
            {
                CheckConsistencyGenerationUnit(lHUnit, pBuilding);
                // Each storage is checked right after its own unit, with that unit passed along.
                foreach (P58StorageComponent lHStorage in lHUnit.Storage)
                {
                    CheckConsistencyStorage(lHStorage, lHUnit, pBuilding);
                }
            }
            foreach (P8DHWGenerationUnit lDHWUnit in pBuilding.UnitDHW.Values)
            {
                CheckConsistencyGenerationUnit(lDHWUnit, pBuilding);
                foreach (P58StorageComponent lDHWStorage in lDHWUnit.Storage)
                {
                    CheckConsistencyStorage(lDHWStorage, lDHWUnit, pBuilding);
                }
            }
            foreach (P5HeatWaterCircuit lHCircuit in pBuilding.CircuitHeatWater.Values)
            {
                foreach (P5HeatEmissionComponent lHEmission in lHCircuit.Emissions)
                {
                    CheckConsistencyEmission(lHEmission, pBuilding);
                }
            }
            // The circuits are walked a second time, so every emitter of every circuit is checked
            // before any distribution.
            foreach (P5HeatWaterCircuit lHCircuit in pBuilding.CircuitHeatWater.Values)
            {
                foreach (P5HeatDistribution lHDist in lHCircuit.Distributions)
                {
                    CheckConsistencyDistribution(lHDist, pBuilding);
                }
            }
            foreach (P8DHWCircuit lDHWCircuit in pBuilding.CircuitDHW.Values)
            {
                foreach (P8DHWDistribution lDHWDist in lDHWCircuit.Distributions)
                {
                    CheckConsistencyDistribution(lDHWDist, pBuilding);
                }
            }
        }

        protected internal virtual void UpdateGeometries(DIN18599Building pBuilding)
        {
        }

        /// <summary>
        /// Empty virtual hook: in this class storages are not checked, so any storage rule must
        /// come from an override.
        /// </summary>
        protected internal virtual void CheckConsistencyStorage(P58StorageComponent pStorage, P58GenerationUnit pUnit, DIN18599Building pBuilding)
        {
        }

        /// <summary>
        /// Empty virtual hook for heating distributions.
        /// </summary>
        protected internal virtual void CheckConsistencyDistribution(P5HeatDistribution pDist, DIN18599Building pBuilding)
        {
        }

        /// <summary>
        /// Empty virtual hook for hot-water distributions.
        /// </summary>
        protected internal virtual void CheckConsistencyDistribution(P8DHWDistribution pDist, DIN18599Building pBuilding)
        {
        }

        /// <summary>
        /// Heating generators get only the general check, with the hot-water flag false.
        /// </summary>
        protected internal virtual void CheckConsistencyGenerationUnit(P5HeatGenerationUnit pUnit, DIN18599Building pBuilding)
        {
            foreach (P58HeatGeneratorComponent lGen in pUnit.Generators)
            {
                CheckConsistencyGenerator(lGen, pBuilding, false);
            }
        }

        /// <summary>
        /// Each hot-water generator gets the general check with the flag true, then the
        /// hot-water-only check.
        /// </summary>
        protected internal virtual void CheckConsistencyGenerationUnit(P8DHWGenerationUnit pUnit, DIN18599Building pBuilding)
        {
            foreach (P58HeatGeneratorComponent lGen in pUnit.Generators)
            {
                CheckConsistencyGenerator(lGen, pBuilding, true);
                CheckConsistencyGeneratorDHW(lGen, pUnit, pBuilding);
            }
        }

        /// <summary>
        /// Only combined heat and power generators have a rule here; other generator types pass
        /// without a report.
        /// </summary>
        protected internal virtual void CheckConsistencyGenerator(P58HeatGeneratorComponent pGen, DIN18599Building pBuilding, bool pbDHW)
        {
            if (pGen is P9CombinedHeatPowerGeneration)
            {
                CheckConsistencyCHP((pGen as P9CombinedHeatPowerGeneration), pBuilding);
            }
        }

        protected internal virtual void CheckConsistencyCHP(P9CombinedHeatPowerGeneration pGen, DIN18599Building pBuilding)
        {
            // The four micro and fuel-cell types raise error 0026 with an empty detail text; any
            // other CHP type passes.
            P58Enums.HgCHPType lType = (P58Enums.HgCHPType)pGen.enumCHPType;
            switch (lType)
            {
                case P58Enums.HgCHPType.MicroCHP_Engine:
                case P58Enums.HgCHPType.MicroCHP_Stirling:
                case P58Enums.HgCHPType.MicroCHP:
                case P58Enums.HgCHPType.FuelCell:
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGen.strObjectID, pGen.strName, 31, "P58_Calculator_Error_0026", "", true); ;
                    }
                    break;
            }
        }

        protected internal virtual void CheckConsistencyGeneratorDHW(P58HeatGeneratorComponent pGen, P8DHWGenerationUnit pUnit, DIN18599Building pBuilding)
        {
            // The three type tests are separate ifs on one value, so at most one matches; station
            // and gas flow heater types raise error 0040 with the type named in the detail text.
            if (pGen.enumGenerationType == (int)P58Enums.HgHeatGenerationType.DHWStation)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGen.strObjectID, pGen.strName, 31, "P58_Calculator_Error_0040", "DHWGenerationType: P8DHWGeneratorStation", true);
                }
            }
            if (pGen.enumGenerationType == (int)P58Enums.HgHeatGenerationType.DHWGasFlowHeater)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGen.strObjectID, pGen.strName, 31, "P58_Calculator_Error_0040", "DHWGenerationType: P8DHWGeneratorGasFlowHeater", true);
                }
            }
            if (pGen.enumGenerationType == (int)P58Enums.HgHeatGenerationType.DHWHeatedStorage)
            {
                // For a heated-storage generator, the linked storage is looked up in its parent
                // hot-water unit by strLinkedStorageID, and a missing storage raises error 0046.
                P8DHWGeneratorHeatedStorageComponent lGen = pGen as P8DHWGeneratorHeatedStorageComponent;
                P0BaseClass lStor = pBuilding.GetUnitDHW(lGen.strParentUnitID).GetStorage(lGen.strLinkedStorageID);
                if (lStor == null)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGen.strObjectID, pGen.strName, 31, "P58_Calculator_Error_0046", "", true); ;
                    }
                }
            }
        }

        /// <summary>
        /// Only emissions whose data is P5EmissionData are checked; all others return without a
        /// report.
        /// </summary>
        protected internal virtual void CheckConsistencyEmission(P58EmissionComponent lEmission, DIN18599Building pBuilding)
        {
            P58Emission lP58Emission = lEmission.Emission;
            if (lP58Emission is P5EmissionData)
            {
                P5EmissionData lEmissionData = lP58Emission as P5EmissionData;
                // Radiators report P-control before 1988 as 0026 and room temperature control as
                // 0040. TABS always report 0026. Panel heating reports both optimized controls as
                // 0026 and room temperature control as 0040. Other types pass.
                switch (lP58Emission.enumEmissionType)
                {
                    case (int)P58Enums.HceEmissionType.Radiator:
                        if (lEmissionData.enumControlType == (int)P58Enums.HceControlTypeRadiator.PControlPre1988)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                            {
                                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, lEmission.strObjectID, lEmission.strName, 31, "P58_Calculator_Error_0026", "enumControlType: PControlPre1988", true);
                            }
                        }
                        if (lEmissionData.enumControlType == (int)P58Enums.HceControlTypeRadiator.RoomtemperatureControl)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                            {
                                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, lEmission.strObjectID, lEmission.strName, 31, "P58_Calculator_Error_0040", "enumControlType: RoomteperatureControl", true);
                            }
                        }
                        break;
                    case (int)P58Enums.HceEmissionType.TABS:
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, lEmission.strObjectID, lEmission.strName, 31, "P58_Calculator_Error_0026", "enumEmissionType: TABS", true);
                        }
                        break;
                    case (int)P58Enums.HceEmissionType.PanelHeating:
                        if (lEmissionData.enumControlType == (int)P58Enums.HceControlTypePanelWater.PIControlOptimized)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                            {
                                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, lEmission.strObjectID, lEmission.strName, 31, "P58_Calculator_Error_0026", "enumControlType: PIControlOptimized", true);
                            }
                        }
                        if (lEmissionData.enumControlType == (int)P58Enums.HceControlTypePanelWater.PControlOptimized)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                            {
                                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, lEmission.strObjectID, lEmission.strName, 31, "P58_Calculator_Error_0026", "enumControlType: PControlOptimized", true);
                            }
                        }
                        if (lEmissionData.enumControlType == (int)P58Enums.HceControlTypePanelWater.RoomtemperatureControl)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                            {
                                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, lEmission.strObjectID, lEmission.strName, 31, "P58_Calculator_Error_0040", "enumControlType: RoomtemperatureControl", true);
                            }
                        }
                        break;
                    default:
                        break;
                }
                // This check runs after the switch for any emission type, but only when the data
                // object is also a P5HeatEmissionAuxiliary; an ElectroVRFValve actuator raises
                // 0026.
                if (lP58Emission is P5HeatEmissionAuxiliary)
                {
                    P5HeatEmissionAuxiliary lAuxiliary = (P5HeatEmissionAuxiliary) lP58Emission;
                    if (lAuxiliary.enumActuatorType == (int)P5Enums.ActuatorType.ElectroVRFValve)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, lEmission.strObjectID, lEmission.strName, 31, "P58_Calculator_Error_0026", "enumActuatorType: ElectroVRFValve", true);
                        }
                    }
                }
            }
        }
        #endregion
        #region Lüftung

        /// <summary>
        /// Handles each zone that has residential ventilation domains in two steps: first areas and
        /// area shares per domain, then ZUL and ABL rates and their shares. Zones without such
        /// domains keep their results untouched.
        /// </summary>
        public void CheckConsistencyP6(DIN18599Building pBuilding, bool pForEnEV)
        {
            int lInvalid4RVDomains = 0;
            float lvalidTotalAreaInDomains = 0;
            float lf_vo = 0;
            float lfn_mech_ZUL = 0;
            float lfn_mech_ABL = 0;

            foreach (P0Zone lZone in pBuilding.Zones.Values)
            {
                if (lZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones.Count != 0)
                {
                    //Fehlerteilung
                    lInvalid4RVDomains = 0;
                    // The accumulators are reset for each zone, so one zone's sums and counts
                    // never carry into the next.
                    lvalidTotalAreaInDomains = 0;

                    lf_vo = 0;
                    lfn_mech_ZUL = 0;
                    lfn_mech_ABL = 0;


                    // lf_vo is the reciprocal of the zone area fA_B; at fA_B of 0.1 or less it
                    // stays 0, and every area share in the zone becomes 0.
                    if (lZone.ResultsParameterZone.fA_B > 0.1f)
                    {
                        lf_vo = 1 / lZone.ResultsParameterZone.fA_B;
                    }


                    //Schritt 1:Prüfung Flächenanteile Lüftungsdomänen an Nutzungseinheiten
                    foreach (P6ResidentialVentilation.P6RVDomain lDomain in lZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                    {
                        lDomain.ResultsParameterRVDomain.LinkedRVUnit = FindRVUnit(lDomain.strObjectID, lZone);
                        if (lDomain.ResultsParameterRVDomain.LinkedRVUnit != null)
                        {
                            // bOperatedOnlyInHeatingPeriod is false only for a linked unit in
                            // YearRound mode; a domain with no linked unit counts as
                            // heating-period only.
                            lDomain.ResultsParameterRVDomain.bOperatedOnlyInHeatingPeriod = (lDomain.ResultsParameterRVDomain.LinkedRVUnit.enumRVOperatingMode == (int)P6Enums.RVOperatingMode.YearRound) ? false : true;
                        }
                        else
                        {
                            lDomain.ResultsParameterRVDomain.bOperatedOnlyInHeatingPeriod = true;
                        }

                        // Areas above 0.1 count as given, and the share is area × lf_vo, e.g. 40
                        // in a zone of 100 gives 0.4. Smaller areas are counted as invalid and
                        // filled in the next step.
                        if (lDomain.fA > 0.1f)
                        {
                            lDomain.ResultsParameterRVDomain.fA = lDomain.fA;
                            lDomain.ResultsParameterRVDomain.ff_rv_part = lDomain.fA * lf_vo;
                            lvalidTotalAreaInDomains += lDomain.ResultsParameterRVDomain.fA;
                        }
                        else
                        {
                            lInvalid4RVDomains += 1;
                        }
                    }

                    //Schritt 1.1:Disaggregation
                    float ldDcase1122 = 0.0f;
                    // Area left after the given domains is split evenly among the invalid ones.
                    // For example, a zone of 100 with one domain of 40 and two without area gives
                    // each of the two 30 and a share of 0.3. If nothing is left, they are not
                    // assigned here.
                    if (lInvalid4RVDomains > 0)
                    {
                        lvalidTotalAreaInDomains = lZone.ResultsParameterZone.fA_B - lvalidTotalAreaInDomains;
                        if (lvalidTotalAreaInDomains > 0)
                        {
                            lvalidTotalAreaInDomains /= lInvalid4RVDomains;
                            foreach (P6ResidentialVentilation.P6RVDomain lDomain in lZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                            {
                                if (lDomain.fA <= 0.1f)
                                {
                                    lDomain.ResultsParameterRVDomain.fA = lvalidTotalAreaInDomains;
                                    lDomain.ResultsParameterRVDomain.ff_rv_part = lvalidTotalAreaInDomains * lf_vo;
                                    ldDcase1122 += lDomain.ResultsParameterRVDomain.ff_rv_part;
                                }
                            }
                        }
                    }

                    // ldDcase1122 sums only the filled-in shares; a total above 1.0 raises
                    // FactorAreaOver1.
                    if (ldDcase1122 > 1.0f && theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError((short)P6Enums.broCalculatorP6IdentifierReference.IdentSeldomResidentialVentilationError1, "FactorAreaOver1", true);
                    }

                    //Schritt 2: Aggregierung
                    bool bAddZUL = false;
                    bool bAddABL = false;

                    foreach (P6ResidentialVentilation.P6RVDomain lDomain in lZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                    {
                        // The system type decides whether a domain adds to the ZUL sum, the ABL
                        // sum or both: exhaust only, supply only, both for supply-and-exhaust and
                        // air-heating systems, and neither for any other type.
                        switch (lDomain.enRVSystem)
                        {
                            case P6Enums.RVSystem.ExhaustSystem:
                                bAddZUL = false;
                                bAddABL = true;
                                break;
                            case P6Enums.RVSystem.SupplyAndExhaustVentilationSystem:
                                bAddZUL = true;
                                bAddABL = true;
                                break;
                            case P6Enums.RVSystem.AirHeatingSystem:
                                bAddZUL = true;
                                bAddABL = true;
                                break;
                            case P6Enums.RVSystem.SupplySystem:
                                bAddZUL = true;
                                bAddABL = false;
                                break;
                            default:
                                bAddZUL = false;
                                bAddABL = false;
                                break;
                        }

                        if (bAddZUL)
                        {
                            // A design rate above 0.01 is scaled by the domain's area share.
                            // Otherwise a fixed 0.35 is used for demand-dependent systems and 0.4
                            // for others, e.g. share 0.4 without demand dependence gives 0.16.
                            if (lDomain.fn_mech_ZUL_design > 0.01f)
                            {
                                lDomain.ResultsParameterRVDomain.fn_mech_ZUL = lDomain.fn_mech_ZUL_design * lDomain.ResultsParameterRVDomain.ff_rv_part;
                            }
                            else
                            {
                                if (lZone.BoundaryCondition.bIsResidentialVentilationSystemIsDemandDepending == true)
                                {
                                    lDomain.ResultsParameterRVDomain.fn_mech_ZUL = 0.35f * lDomain.ResultsParameterRVDomain.ff_rv_part;
                                }
                                else
                                {
                                    lDomain.ResultsParameterRVDomain.fn_mech_ZUL = 0.4f * lDomain.ResultsParameterRVDomain.ff_rv_part;
                                }
                            }
                            lfn_mech_ZUL += lDomain.ResultsParameterRVDomain.fn_mech_ZUL;
                        }
                        if (bAddABL)
                        {
                            // The ABL branch mirrors the ZUL branch, using the ABL design rate.
                            if (lDomain.fn_mech_ABL_design > 0.01f)
                            {
                                lDomain.ResultsParameterRVDomain.fn_mech_ABL = lDomain.fn_mech_ABL_design * lDomain.ResultsParameterRVDomain.ff_rv_part;
                            }
                            else
                            {
                                if (lZone.BoundaryCondition.bIsResidentialVentilationSystemIsDemandDepending == true)
                                {
                                    lDomain.ResultsParameterRVDomain.fn_mech_ABL = 0.35f * lDomain.ResultsParameterRVDomain.ff_rv_part;
                                }
                                else
                                {
                                    lDomain.ResultsParameterRVDomain.fn_mech_ABL = 0.4f * lDomain.ResultsParameterRVDomain.ff_rv_part;
                                }
                            }
                            lfn_mech_ABL += lDomain.ResultsParameterRVDomain.fn_mech_ABL;
                        }
                    }

                    // A single domain always gets both shares set to 1, whatever its rates.
                    if (lZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones.Count == 1)
                    {
                        ((lZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones[0]) as P6ResidentialVentilation.P6RVDomain).ResultsParameterRVDomain.ff_rv_part_n_mech_ZUL = 1f;
                        ((lZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones[0]) as P6ResidentialVentilation.P6RVDomain).ResultsParameterRVDomain.ff_rv_part_n_mech_ABL = 1f;
                    }
                    else
                    {
                        // The sums become reciprocals, so each share is the domain's rate divided
                        // by the zone total, e.g. rates 0.16 and 0.12 give about 0.57 and 0.43. A
                        // total of 0.01 or less uses 1 divided by the domain count as the
                        // multiplier.
                        if (lfn_mech_ZUL > 0.01f)
                        {
                            lfn_mech_ZUL = 1f / lfn_mech_ZUL;
                        }
                        else
                        {
                            lfn_mech_ZUL = 1f / (lZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones.Count);
                        }

                        if (lfn_mech_ABL > 0.01f)
                        {
                            lfn_mech_ABL = 1 / lfn_mech_ABL;
                        }
                        else
                        {
                            lfn_mech_ABL = 1f / (lZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones.Count);
                        }

                        foreach (P6ResidentialVentilation.P6RVDomain lDomain in lZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                        {
                            // The multiplier is applied to each domain's stored rate, including
                            // domains whose system did not add to that sum in this pass.
                            lDomain.ResultsParameterRVDomain.ff_rv_part_n_mech_ZUL = lDomain.ResultsParameterRVDomain.fn_mech_ZUL * lfn_mech_ZUL;
                            lDomain.ResultsParameterRVDomain.ff_rv_part_n_mech_ABL = lDomain.ResultsParameterRVDomain.fn_mech_ABL * lfn_mech_ABL;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Returns the unit of the first connected ventilation system whose domain ID matches,
        /// skipping entries without a domain. Returns null if none matches, or if the matching
        /// entry's unit is not a P6RVSystemUnit.
        /// </summary>
        private P6ResidentialVentilation.P6RVSystemUnit FindRVUnit(string pRVDomainID, P0Zone pZone)
        {
            foreach (P0ZoneHVAC lHVAC in pZone.ResultsParameterZone.ConnectedSystemsRV)
            {
                if (lHVAC.RVDomain == null)
                {
                    continue;
                }

                if (lHVAC.RVDomain.strObjectID == pRVDomainID)
                {
                    return lHVAC.Unit as P6ResidentialVentilation.P6RVSystemUnit;
                }
            }
            return null;
        }
        #endregion
        #endregion
    }
}
