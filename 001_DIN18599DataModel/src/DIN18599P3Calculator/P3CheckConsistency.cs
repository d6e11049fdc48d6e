/*
 * Prepares and checks the unit data of air-conditioning system units, and moves results between
 * zones and units. Zone information is merged into each connected P7ACSystemUnit's
 * P3ResultsForUnit: flags and the flow classification from the zone domain, the widest operating
 * times, and volume flows weighted by each connection's ContributionTotal and an operating-time
 * ratio. Once unit energies exist, DistributeEnergiesBackToZones splits them back to the zones in
 * proportion to each zone's share of the unit's flows.
 * CheckSystemSettingsAndGetSystemIDAccordingAppendixA validates fan inputs and builds lower and
 * upper system ID strings plus an interpolation factor from the heat recovery rate and the
 * humidification type. The collectors set most unit flags only to true and keep running maxima and
 * minima, so CheckLinksToACSystemUnit has to replace the unit results before a new pass.
 */
using BeldeRen;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.P3AirConditioning;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599P3Calculator;
using DIN18599DataModel.DIN18599Enumerations;
using AirConditioning = DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning;
using MechanicalVentilationInZone = DIN18599DataModel.DIN18599Enumerations.P2Enums.MechanicalVentilationInZone;
using VolumeFlow = DIN18599DataModel.DIN18599Enumerations.P2Enums.VolumeFlow;
using HumidificationRequirement = DIN18599DataModel.DIN18599Enumerations.P3Enums.HumidificationRequirement;
using HeatRecovery = DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery;
using HumidificationSystem = DIN18599DataModel.DIN18599Enumerations.P3Enums.HumidificationSystem;

namespace DIN18599P3Calculator
{
    /// <summary>
    /// Class managing checks for consistency. Some consitency checks are already done in the evaluation methods
    /// </summary>
    public class P3CheckConsistency
    {
        /// <summary>
        /// Holds the event sink. The two fan-input consistency checks report through its theEvents
        /// member and skip reporting when that member is null.
        /// </summary>
        internal BeldeRen.AdditionalInterfaces theAdditionalInterfaces;

        /// <summary>
        /// Initializes a new instance of the <see cref="P3CheckConsistency"/> class.
        /// </summary>
        /// <param name="pAdditionalInterfaces">The p additional interfaces.</param>
        public P3CheckConsistency(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
        {
            // Set the property internal variables
            this.theAdditionalInterfaces = pAdditionalInterfaces;
        }

        /// <summary>
        /// Sets up new results for all AC system units and resets the results of their additional configurations
        /// </summary>
        /// <param name="pBuilding">The building.</param>
        public void CheckLinksToACSystemUnit(DIN18599Building pBuilding)
        {
            // Loop through all AC system units in the model
            foreach (P7ACSystemUnit xUnit in pBuilding.UnitAC.Values)
            {
                // A fresh result object is needed for each unit.
                // CollectACInformationForUnitFromZones only sets most unit flags to true, and
                // CollectOperatingTimesForUnitFromZones keeps running maxima and minima, so
                // without this replacement, values from an earlier pass would survive.
                xUnit.P3ResultsForUnit = new P3ResultsACUnit();
                // Units without an additional configuration are skipped. For the others, only the
                // configuration's results are reset; the configuration object itself is kept.
                if (xUnit.theACAdditionalConfiguration != null)
                {
                    xUnit.theACAdditionalConfiguration.ResetResults();
                }
            }
        }

        /// <summary>
        /// Checks the consistency of results between zone and parameter sets of a ac unit system. The results are collected in the ac unit results
        /// </summary>
        /// <param name="pBuilding">the building.</param>
        /// <param name="pUnit">The unit.</param>
        /// <param name="pP3ResUnit">The p3 resources for a unit.</param>
        private void CheckConsistencyKVS(DIN18599Building pBuilding, P7ACSystemUnit pUnit, P3ResultsACUnit pP3ResUnit)
        {
            // Check, if the conditions are identical, and everything is correctly defined
            string xMessage = "";
            bool xErrorEncountered = false;

            // The supply side is checked only when some zone marked the unit as having supply air,
            // so an extract-only unit never raises supply messages.
            if (pP3ResUnit.bHasSupplyAir)
            {
                // A specific fan power at or near zero counts as not given. Only then must the
                // pressure loss and the total efficiency be present. Example: fP_sfp_ZUL 0 with
                // feta_ZUL 0.6 and fdelta_p_ac_ZUL 0 adds only the pressure-loss line to the
                // message.
                if (pUnit.fP_sfp_ZUL < 0.0001f)
                {
                    if (pUnit.fdelta_p_ac_ZUL < 0.0001f)
                    {
                        xErrorEncountered = true;
                        xMessage += "Gesamtdruckverlust des Zuluftkanalnetzes  bei Auslegungsvolumenstrom. delta_p_ac_ZUL;\r\n";
                    }
                    if (pUnit.feta_ZUL < 0.0001f)
                    {
                        xErrorEncountered = true;
                        xMessage += "Gesamtwirkungsgrad vom Ventilator, Übertragungssystem, Motor und Drehzahlregelung. eta_ZUL;\r\n";
                    }
                }
            }
            // The exhaust side follows the same rule, using the ABL fields of the unit.
            if (pP3ResUnit.bHasExhaustAir)
            {
                if (pUnit.fP_sfp_ABL < 0.0001f)
                {
                    if (pUnit.fdelta_p_ac_ABL < 0.0001f)
                    {
                        xErrorEncountered = true;
                        xMessage += "Gesamtdruckverlust des Abluftkanalnetzes bei Auslegungsvolumenstrom. delta_p_ac_ABL;\r\n";
                    }
                    if (pUnit.feta_ABL < 0.0001f)
                    {
                        xErrorEncountered = true;
                        xMessage += "Gesamtwirkungsgrad vom Ventilator, Übertragungssystem, Motor und Drehzahlregelung. eta_ABL;\r\n";
                    }
                }
            }
            // All missing inputs are gathered into one message, so they are reported together as a
            // single error under P3_Calculator_Error_0003 instead of one event per field.
            if ((xErrorEncountered) && (theAdditionalInterfaces.theEvents != null))
            {
                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pUnit.strObjectID, pUnit.strName, (byte)CalcType.PrimaryEnergy, "P3_Calculator_Error_0003", xMessage, false);
            }
        }

        /// <summary>
        /// Checks the consistency of results between zone and parameter sets of a ac unit system. The results are collected in the ac unit results
        /// </summary>
        /// <param name="pBuilding">the building.</param>
        /// <param name="pUnit">The unit.</param>
        /// <param name="pP3ResUnit">The p3 resources for a unit.</param>
        private void CheckConsistencyVVS(DIN18599Building pBuilding, P7ACSystemUnit pUnit, P3ResultsACUnit pP3ResUnit)
        {
            // Check, if the conditions are identical, and everything is correctly defined
            string xMessage = "";
            bool xErrorEncountered = false;

            // Unlike the KVS check, a given specific fan power does not exempt this case. Pressure
            // loss, efficiency and the constant pressure loss of the variable part are all
            // required whenever the unit has supply air.
            if (pP3ResUnit.bHasSupplyAir)
            {
                if (pUnit.fdelta_p_ac_ZUL < 0.0001f)
                {
                    xErrorEncountered = true;
                    xMessage += "Gesamtdruckverlust des Zuluftkanalnetzes  bei Auslegungsvolumenstrom. delta_p_ac_ZUL;\r\n";
                }
                if (pUnit.feta_ZUL < 0.0001f)
                {
                    xErrorEncountered = true;
                    xMessage += "Gesamtwirkungsgrad vom Ventilator, Übertragungssystem, Motor und Drehzahlregelung. eta_ZUL;\r\n";
                }
                if (pUnit.fdelta_p_const_ZUL < 0.0001f)
                {
                    xErrorEncountered = true;
                    xMessage += "konstanter Druckverlustes des Teil-Kanalnetzes mit variablem Wiederstand. delta_p_const_ZUL;\r\n";
                }
            }
            // The exhaust side needs the same three values from its ABL fields.
            if (pP3ResUnit.bHasExhaustAir)
            {
                if (pUnit.fdelta_p_ac_ABL < 0.0001f)
                {
                    xErrorEncountered = true;
                    xMessage += "Gesamtdruckverlust des Abluftkanalnetzes bei Auslegungsvolumenstrom. delta_p_ac_ABL;\r\n";
                }
                if (pUnit.feta_ABL < 0.0001f)
                {
                    xErrorEncountered = true;
                    xMessage += "Gesamtwirkungsgrad vom Ventilator, Übertragungssystem, Motor und Drehzahlregelung. eta_ABL;\r\n";
                }
                if (pUnit.fdelta_p_const_ABL < 0.0001f)
                {
                    xErrorEncountered = true;
                    xMessage += "konstanter Druckverlustes des Teil-Kanalnetzes mit variablem Wiederstand. delta_p_const_ABL;\r\n";
                }
            }
            // This is reported under the same error code as the KVS check. The last argument is
            // true here, where the KVS check passes false.
            if ((xErrorEncountered) && (theAdditionalInterfaces.theEvents != null))
            {
                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pUnit.strObjectID, pUnit.strName, (byte)CalcType.PrimaryEnergy, "P3_Calculator_Error_0003", xMessage, true);
            }
        }

        /// <summary>
        /// Check design volume flows for VVS based methods
        /// </summary>
        /// <param name="pBuilding">The building.</param>
        /// <param name="pZone">The p zone.</param>
        protected internal void CheckDesignAirVolumeFlowsForVVS(DIN18599Building pBuilding, P0Zone pZone, P3ResultsZone pP3Res)
        {
            // The zone's non-residential ventilation results are read before the guard clauses.
            // ZoneVentilation and MechanicalVentilationForNonResZone must therefore be set even
            // for zones that are not ventilated.
            P3ResultsParameterMechanicalVentilationNonResidential xAirFlows = pZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation;

            // Zones that are not ventilated, or that are not classed as VVS for the entire cooling
            // load, are left without any scan.
            if (!pZone.ResultsParameterZone.IsVentilated)
            {
                return;
            }

            if (!xAirFlows.bIsVVS_VVS_ForEntireCooling)
            {
                return;
            }

            float xVdot_mech_m = 0f;
            float xVdot_ABL = 0f;
            // Scans all twelve months of both ResultsAC_nutz and ResultsAC_we and keeps the
            // largest fVdot_mech_m and fVdot_ABL. Because both start at 0, negative monthly values
            // never become the maximum.
            for (short i = 0; i < 12; i++)
            {
                if (xVdot_mech_m < pP3Res.ResultsAC_nutz[i].fVdot_mech_m)
                {
                    xVdot_mech_m = pP3Res.ResultsAC_nutz[i].fVdot_mech_m;
                }
                if (xVdot_mech_m < pP3Res.ResultsAC_we[i].fVdot_mech_m)
                {
                    xVdot_mech_m = pP3Res.ResultsAC_we[i].fVdot_mech_m;
                }
                if (xVdot_ABL < pP3Res.ResultsAC_nutz[i].fVdot_ABL)
                {
                    xVdot_ABL = pP3Res.ResultsAC_nutz[i].fVdot_ABL;
                }
                if (xVdot_ABL < pP3Res.ResultsAC_we[i].fVdot_ABL)
                {
                    xVdot_ABL = pP3Res.ResultsAC_we[i].fVdot_ABL;
                }
            }
        }

        /// <summary>
        /// Collect all informations from zones to set up air condition units
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal void CollectACInformationForUnitFromZones(DIN18599Building pBuilding, P0Zone pZone, P3ACDomain pDomain, P3ResultsParameterMechanicalVentilationNonResidential pP3Res)
        {
            // Without a domain nothing is collected, and the unit results keep whatever earlier
            // zones set.
            if (pDomain == null)
            {
                return;
            }
            // The air-conditioning type sets the zone's heating, cooling and humidification flags.
            // Enum values not listed here leave those flags as they were.
            switch (pDomain.enAirConditioning)
            {
                // A zone that is not air-conditioned returns before any connected unit is touched,
                // so it adds no flags or classification to its units.
                case AirConditioning.NotAirConditionioned:
                    return;
                case AirConditioning.SimpleACWithHeatExchangersWithoutControls:
                    pP3Res.bWithHeating = false;
                    pP3Res.bWithCooling = false;
                    pP3Res.bWithHumidification = false;
                    break;
                case AirConditioning.ACTemperaturControlledWithHeatingFunction:
                    pP3Res.bWithHeating = true;
                    pP3Res.bWithCooling = false;
                    pP3Res.bWithHumidification = false;
                    break;
                case AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction:
                    pP3Res.bWithHeating = true;
                    pP3Res.bWithCooling = true;
                    // Humidification is possible only with the heating-and-cooling type, and then
                    // follows the domain's own bHasHumidification setting.
                    pP3Res.bWithHumidification = pDomain.bHasHumidification;
                    // This is true only when the user profile asks for humidification without
                    // tolerance. CheckSystemSettingsAndGetSystemIDAccordingAppendixA later maps it
                    // to in-flow index 2.
                    pP3Res.bHumidificationWithoutTolerance = (pZone.BoundaryCondition.UserProfile.enumHumidificationRequirement == (byte)HumidificationRequirement.NoTolerance);
                    break;
            }
            // The ventilation type decides whether supply and exhaust air exist. Other values
            // leave both flags unchanged.
            switch (pDomain.enMechanicalVentilationInZone)
            {
                case MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir:
                    pP3Res.bHasSupplyAir = true;
                    pP3Res.bHasExhaustAir = true;
                    break;
                case MechanicalVentilationInZone.ExtractionOnly:
                    pP3Res.bHasSupplyAir = false;
                    pP3Res.bHasExhaustAir = true;
                    break;
                case MechanicalVentilationInZone.ProvidingOnlySupplyAir:
                    pP3Res.bHasSupplyAir = true;
                    pP3Res.bHasExhaustAir = false;
                    break;
            }
            // The four classification flags are cleared here and then set by each connected unit
            // in the loop below. With several units, more than one of them can end up true.
            pP3Res.bIsKVS = false;
            pP3Res.bIsKVSWithIncreasedVolumeFlowToMeetCoolingDemand = false;
            pP3Res.bIsVVS_TimeOrUsageControlled = false;
            pP3Res.bIsVVS_VVS_ForEntireCooling = false;
            bool xCDCMetByIncreaseAirVF = false;
            if (pP3Res.bHasSupplyAir)
            {
                // Cooling met by extra air flow is considered only when the zone has supply air.
                // An extract-only zone never counts as met this way.
                xCDCMetByIncreaseAirVF = pDomain.bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow;
            }
            foreach (P0ZoneHVAC xConnectedUnit in pZone.ResultsParameterZone.ConnectedSystemsAC)
            {
                // Connections that contribute almost nothing (below 0.001) pass no flags to their
                // unit.
                if (xConnectedUnit.ContributionTotal < 0.001f) { continue; }
                // Unit flags are only switched on, never off. A unit gets heating, cooling,
                // humidification, supply or exhaust as soon as any zone it serves needs it.
                if (pP3Res.bWithHeating)
                {
                    ((xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.bWithHeating) = true;
                }
                if (pP3Res.bWithCooling)
                {
                    ((xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.bWithCooling) = true;
                }
                if (pP3Res.bWithHumidification)
                {
                    ((xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.bWithHumidification) = true;
                    // The unit keeps the highest humidification requirement of its zones, compared
                    // by byte value. Example: a unit at 0 serving a zone with 2 is raised to 2; a
                    // later zone with 1 leaves it at 2.
                    if (((byte)(xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.enHumidificationRequirement) < pZone.BoundaryCondition.UserProfile.enumHumidificationRequirement)
                    {
                        ((xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.enHumidificationRequirement) = (HumidificationRequirement)pZone.BoundaryCondition.UserProfile.enumHumidificationRequirement;
                    }
                    if (pP3Res.bHumidificationWithoutTolerance)
                    {
                        (xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.bHumidificationWithoutTolerance = true;
                    }
                }
                if (pP3Res.bHasSupplyAir)
                {
                    (xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.bHasSupplyAir = true;
                }
                if (pP3Res.bHasExhaustAir)
                {
                    (xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.bHasExhaustAir = true;
                }
                // Overwrite existing parameter based on more details for the zone
                if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.a != VolumeFlow.NotNeededAnymore)
                {
                    // The zone's VolumeFlow setting decides whether the unit has constant volume
                    // flow, and whether the zone's cooling demand is marked as met by raising the
                    // air flow.
                    switch (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.a)
                    {
                        case VolumeFlow.ConstantVolumeFlow:
                            (xConnectedUnit.Unit as P7ACSystemUnit).bHasConstantVolumeFlow = true;
                            pZone.ZoneVentilation.MechanicalVentilationForNonResZone.bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow = false;
                            break;
                        case VolumeFlow.ConstantVolumeFlowForEntireCooling:
                            (xConnectedUnit.Unit as P7ACSystemUnit).bHasConstantVolumeFlow = false;
                            pZone.ZoneVentilation.MechanicalVentilationForNonResZone.bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow = true;
                            break;
                        case VolumeFlow.DemandDependentVariableVolumeFlow:
                            (xConnectedUnit.Unit as P7ACSystemUnit).bHasConstantVolumeFlow = false;
                            pZone.ZoneVentilation.MechanicalVentilationForNonResZone.bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow = true;
                            break;
                    }
                    // Setting the field to NotNeededAnymore makes this a one-time step. Later
                    // connections and later calls skip the switch and keep the unit's
                    // bHasConstantVolumeFlow as it stands.
                    pZone.ZoneVentilation.MechanicalVentilationForNonResZone.a = VolumeFlow.NotNeededAnymore;
                }
                (xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.bIsKVS = (xConnectedUnit.Unit as P7ACSystemUnit).bHasConstantVolumeFlow;
                // Combines constant or variable flow with the domain's cooling-by-flow setting,
                // read before the loop, into one of four zone classes. Example: constant flow with
                // xCDCMetByIncreaseAirVF true gives
                // bIsKVSWithIncreasedVolumeFlowToMeetCoolingDemand; variable flow with it false
                // gives bIsVVS_TimeOrUsageControlled.
                if ((xConnectedUnit.Unit as P7ACSystemUnit).bHasConstantVolumeFlow)
                {
                    if (xCDCMetByIncreaseAirVF)
                    {
                        pP3Res.bIsKVSWithIncreasedVolumeFlowToMeetCoolingDemand = true;
                    }
                    else
                    {
                        pP3Res.bIsKVS = true;
                    }
                }
                else
                {
                    if (xCDCMetByIncreaseAirVF)
                    {
                        pP3Res.bIsVVS_VVS_ForEntireCooling = true;
                    }
                    else
                    {
                        pP3Res.bIsVVS_TimeOrUsageControlled = true;
                    }
                }
                // The unit keeps the air-conditioning type with the highest byte value among the
                // zones it serves.
                if (((byte)(xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.enAirConditioning) < (byte)pDomain.enAirConditioning)
                {
                    (xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.enAirConditioning = pDomain.enAirConditioning;
                }
            }
        }

        /// <summary>
        /// Collect all volume flows from zones in ac units
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal void CollectVolumeFlowsForUnitFromZones(DIN18599Building pBuilding, bool pIsFirstRun)
        {
            P3ResultsZone xP3ResZone;
            P3ResultsACUnit xUnitP3Res;
            float xFacConnectedZoneSystem;
            float xFacCorrOperatingTime;
            float xFacCorrOperatingTimeWe;

            foreach (P7ACSystemUnit xAC in pBuilding.UnitAC.Values)
            {
                // All unit sums in ResultsAC_nutz and ResultsAC_we are zeroed, energy and time
                // fields included, because the loop below adds with += and the method can run more
                // than once. This method refills only the volume-flow fields.
                for (int month = 0; month < 12; month++)
                {
                    xAC.P3ResultsForUnit.ResultsAC_nutz[month].fQ_V_h_b = 0;
                    xAC.P3ResultsForUnit.ResultsAC_nutz[month].fQ_V_c_b = 0;
                    xAC.P3ResultsForUnit.ResultsAC_nutz[month].fQ_V_St_b = 0;
                    xAC.P3ResultsForUnit.ResultsAC_nutz[month].fQ_v_E_ABL_m = 0;
                    xAC.P3ResultsForUnit.ResultsAC_nutz[month].fQ_v_E_ZUL_m = 0;
                    xAC.P3ResultsForUnit.ResultsAC_nutz[month].fQ_V_E_m = 0;
                    xAC.P3ResultsForUnit.ResultsAC_nutz[month].ft_H = 0;
                    xAC.P3ResultsForUnit.ResultsAC_nutz[month].ft_C = 0;
                    xAC.P3ResultsForUnit.ResultsAC_nutz[month].ft_St = 0;
                    xAC.P3ResultsForUnit.ResultsAC_nutz[month].ft_WRG = 0;
                    xAC.P3ResultsForUnit.ResultsAC_nutz[month].ft_VB = 0;
                    xAC.P3ResultsForUnit.ResultsAC_nutz[month].fVdot_mech_b_m = 0;
                    xAC.P3ResultsForUnit.ResultsAC_nutz[month].fVdot_mech_m = 0;
                    xAC.P3ResultsForUnit.ResultsAC_nutz[month].fVdot_ABL = 0;
                    xAC.P3ResultsForUnit.ResultsAC_nutz[month].fSumVdot_ZUL = 0;
                    xAC.P3ResultsForUnit.ResultsAC_nutz[month].fSumVdot_ABL = 0;
                    xAC.P3ResultsForUnit.ResultsAC_nutz[month].fVdot_mech_max_m = 0;

                    xAC.P3ResultsForUnit.ResultsAC_we[month].fQ_V_h_b = 0;
                    xAC.P3ResultsForUnit.ResultsAC_we[month].fQ_V_c_b = 0;
                    xAC.P3ResultsForUnit.ResultsAC_we[month].fQ_V_St_b = 0;
                    xAC.P3ResultsForUnit.ResultsAC_we[month].fQ_v_E_ABL_m = 0;
                    xAC.P3ResultsForUnit.ResultsAC_we[month].fQ_v_E_ZUL_m = 0;
                    xAC.P3ResultsForUnit.ResultsAC_we[month].fQ_V_E_m = 0;
                    xAC.P3ResultsForUnit.ResultsAC_we[month].ft_H = 0;
                    xAC.P3ResultsForUnit.ResultsAC_we[month].ft_C = 0;
                    xAC.P3ResultsForUnit.ResultsAC_we[month].ft_St = 0;
                    xAC.P3ResultsForUnit.ResultsAC_we[month].ft_WRG = 0;
                    xAC.P3ResultsForUnit.ResultsAC_we[month].ft_VB = 0;
                    xAC.P3ResultsForUnit.ResultsAC_we[month].fVdot_mech_b_m = 0;
                    xAC.P3ResultsForUnit.ResultsAC_we[month].fVdot_mech_m = 0;
                    xAC.P3ResultsForUnit.ResultsAC_we[month].fVdot_ABL = 0;
                    xAC.P3ResultsForUnit.ResultsAC_we[month].fSumVdot_ZUL = 0;
                    xAC.P3ResultsForUnit.ResultsAC_we[month].fSumVdot_ABL = 0;
                    xAC.P3ResultsForUnit.ResultsAC_we[month].fVdot_mech_max_m = 0;
                }
                // The design volume flows are also summed from zero.
                xAC.P3ResultsForUnit.fVdot_ac_ZUL = 0;
                xAC.P3ResultsForUnit.fVdot_ac_ABL = 0;
            }

            xP3ResZone = null;
            xUnitP3Res = null;
            xFacConnectedZoneSystem = 0f;
            xFacCorrOperatingTime = 0;
            xFacCorrOperatingTimeWe = 0;
            foreach (P0Zone xZone in pBuilding.Zones.Values)
            {
                // Only non-residential, ventilated zones feed the units.
                if ((xZone.ResultsParameterZone.bIsNonResidentialZone) && (xZone.ResultsParameterZone.IsVentilated))
                {
                    if (xZone.ResultsParameterZone.IsCooledByACSystem)
                    {
                        // For VVS zones whose cooling is met entirely by extra air flow, the
                        // zone's monthly flows are recomputed first. The sums below then use the
                        // updated fVdot_mech_m, fSumVdot_ZUL and fVdot_mech_max_m.
                        if ((xZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation.bIsVVS_VVS_ForEntireCooling)
                            && (xZone.ZoneVentilation.MechanicalVentilationForNonResZone.bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow))
                        {
                            Update_Vdot_mech_b_m_VVS(pBuilding, xZone, pIsFirstRun);
                        }
                    }

                    xP3ResZone = xZone.P3Results;
                    foreach (P0ZoneHVAC xConnectedUnit in xZone.ResultsParameterZone.ConnectedSystemsAC)
                    {
                        // Unlike the other collectors, this loop does not skip connections with a
                        // tiny ContributionTotal. Their flows are simply scaled by that small
                        // factor.
                        xUnitP3Res = (xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit;
                        xFacConnectedZoneSystem = xConnectedUnit.ContributionTotal;
                        // The time factor is the zone's ft_v_op_d over the unit's, times the
                        // zone's fd_op_a over the unit's. Example: a zone with 10 and 200 and a
                        // unit with 12 and 250 give 10/12 × 200/250 ≈ 0.667.
                        if (xUnitP3Res.ft_v_op_d > 0)
                        {
                            xFacCorrOperatingTime = xZone.ResultsParameterZone.ft_v_op_d / xUnitP3Res.ft_v_op_d;
                            // The second factor always receives the same value, so ResultsAC_nutz
                            // and ResultsAC_we are weighted by one ratio.
                            xFacCorrOperatingTimeWe = xFacCorrOperatingTime;
                        }
                        if (xUnitP3Res.fd_op_a > 0)
                        {
                            xFacCorrOperatingTime = (xFacCorrOperatingTime * xZone.ResultsParameterZone.fd_op_a) / xUnitP3Res.fd_op_a;
                            xFacCorrOperatingTimeWe = xFacCorrOperatingTime;
                        }
                        // Each monthly zone flow is added to the unit, weighted by the
                        // connection's contribution and the time factor. Example: zone
                        // fVdot_mech_m 1000, contribution 0.5 and factor 0.667 add about 333.
                        for (int month = 0; month < 12; month++)
                        {
                            xUnitP3Res.ResultsAC_nutz[month].fVdot_mech_b_m += xP3ResZone.ResultsAC_nutz[month].fVdot_mech_b_m * xFacConnectedZoneSystem * xFacCorrOperatingTime;
                            xUnitP3Res.ResultsAC_nutz[month].fVdot_mech_m += xP3ResZone.ResultsAC_nutz[month].fVdot_mech_m * xFacConnectedZoneSystem * xFacCorrOperatingTime;
                            xUnitP3Res.ResultsAC_nutz[month].fVdot_ABL += xP3ResZone.ResultsAC_nutz[month].fVdot_ABL * xFacConnectedZoneSystem * xFacCorrOperatingTime;

                            xUnitP3Res.ResultsAC_nutz[month].fSumVdot_ZUL += xP3ResZone.ResultsAC_nutz[month].fSumVdot_ZUL * xFacConnectedZoneSystem * xFacCorrOperatingTime;
                            xUnitP3Res.ResultsAC_nutz[month].fSumVdot_ABL += xP3ResZone.ResultsAC_nutz[month].fSumVdot_ABL * xFacConnectedZoneSystem * xFacCorrOperatingTime;
                            xUnitP3Res.ResultsAC_nutz[month].fVdot_mech_max_m += xP3ResZone.ResultsAC_nutz[month].fVdot_mech_max_m * xFacConnectedZoneSystem * xFacCorrOperatingTime;

                            xUnitP3Res.ResultsAC_we[month].fVdot_mech_b_m += xP3ResZone.ResultsAC_we[month].fVdot_mech_b_m * xFacConnectedZoneSystem * xFacCorrOperatingTimeWe;
                            xUnitP3Res.ResultsAC_we[month].fVdot_mech_m += xP3ResZone.ResultsAC_we[month].fVdot_mech_m * xFacConnectedZoneSystem * xFacCorrOperatingTimeWe;
                            xUnitP3Res.ResultsAC_we[month].fVdot_ABL += xP3ResZone.ResultsAC_we[month].fVdot_ABL * xFacConnectedZoneSystem * xFacCorrOperatingTimeWe;

                            xUnitP3Res.ResultsAC_we[month].fSumVdot_ZUL += xP3ResZone.ResultsAC_we[month].fSumVdot_ZUL * xFacConnectedZoneSystem * xFacCorrOperatingTimeWe;
                            xUnitP3Res.ResultsAC_we[month].fSumVdot_ABL += xP3ResZone.ResultsAC_we[month].fSumVdot_ABL * xFacConnectedZoneSystem * xFacCorrOperatingTimeWe;
                            xUnitP3Res.ResultsAC_we[month].fVdot_mech_max_m += xP3ResZone.ResultsAC_we[month].fVdot_mech_max_m * xFacConnectedZoneSystem * xFacCorrOperatingTimeWe;
                        }

                        // The design flows use the same weighting as the monthly values.
                        xUnitP3Res.fVdot_ac_ZUL += xP3ResZone.fVdot_ac_ZUL * xFacConnectedZoneSystem * xFacCorrOperatingTime;
                        xUnitP3Res.fVdot_ac_ABL += xP3ResZone.fVdot_ac_ABL * xFacConnectedZoneSystem * xFacCorrOperatingTime;
                    }
                }
            }
        }

        /// <summary>
        /// Collect all operating times from the zones to set up AC units
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal void CollectOperatingTimesForUnitFromZones(DIN18599Building pBuilding)
        {
            float xBegin, xEnd;
            float xFacConnectedZoneSystem;
            float xFacCorrOperatingTime;
            float xFacCorrOperatingTimeAtZone;
            float xFacCorrOperatingFactorAtZone;

            foreach (P0Zone xZone in pBuilding.Zones.Values)
            {
                // set initial values
                xBegin = 20f;
                xEnd = 0f;
                xFacConnectedZoneSystem = 0f;
                // Start values for each zone. xFacCorrOperatingTime starts at 20 and is passed by
                // ref to EvaluateOperatingTimes, which can overwrite it together with the two zone
                // values.
                xFacCorrOperatingTime = 20f;
                xFacCorrOperatingTimeAtZone = 0f;
                xFacCorrOperatingFactorAtZone = 0f;

                if ((xZone.ResultsParameterZone.bIsNonResidentialZone) && (xZone.ResultsParameterZone.IsVentilated))
                {
                    // The begin and end of daily operation come from the user profile. Without a
                    // profile, both are 0.
                    if (xZone.BoundaryCondition.UserProfile != null)
                    {
                        xBegin = xZone.BoundaryCondition.UserProfile.fBegin_v_op_d;
                        xEnd = xZone.BoundaryCondition.UserProfile.fEnd_v_op_d;
                    }
                    else
                    {
                        xBegin = 0f;
                        xEnd = 0f;
                    }
                    foreach (P0ZoneHVAC xConnectedUnit in xZone.ResultsParameterZone.ConnectedSystemsAC)
                    {
                        // Near-zero connections do not widen the unit's operating window.
                        if (xConnectedUnit.ContributionTotal < 0.001f) { continue; }
                        // Derives, from begin, end and the zone's ft_v_op_d, the three values
                        // merged into the unit below. The inputs are the same for every connection
                        // of this zone.
                        UtilitiesOperatingTime.EvaluateOperatingTimes(xBegin, xEnd, xZone.ResultsParameterZone.ft_v_op_d, ref xFacCorrOperatingTime, ref xFacCorrOperatingTimeAtZone, ref xFacCorrOperatingFactorAtZone);

                        // The unit's window becomes the union over its zones: the start only moves
                        // to a smaller value, and the end and ft_v_op_d only grow. Example: zones
                        // giving starts 7 and 8 leave 7; ends 18 and 20 leave 20.
                        if ((xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.ft_v_op_d_Start > xFacCorrOperatingTime)
                        { (xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.ft_v_op_d_Start = xFacCorrOperatingTime; }
                        if ((xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.ft_v_op_d_End < xFacCorrOperatingTimeAtZone)
                        { (xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.ft_v_op_d_End = xFacCorrOperatingTimeAtZone; }
                        if ((xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.ft_v_op_d < xFacCorrOperatingFactorAtZone)
                        { (xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.ft_v_op_d = xFacCorrOperatingFactorAtZone; }

                        // Annual days and each month's d_nutz and d_we become the largest value
                        // among the unit's zones. For every zone that took part here, the fd_op_a
                        // ratio used later is therefore at most 1.
                        if ((xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.fd_op_a < xZone.ResultsParameterZone.fd_op_a)
                        { (xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.fd_op_a = xZone.ResultsParameterZone.fd_op_a; }

                        for (int month = 0; month < 12; month++)
                        {
                            if ((xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.d_nutz[month] < xZone.ResultsParameterZone.d_nutz[month])
                            {
                                (xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.d_nutz[month] = xZone.ResultsParameterZone.d_nutz[month];
                            }
                            if ((xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.d_we[month] < xZone.ResultsParameterZone.d_we[month])
                            {
                                (xConnectedUnit.Unit as P7ACSystemUnit).P3ResultsForUnit.d_we[month] = xZone.ResultsParameterZone.d_we[month];
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Distribute total ac unit results back to the zones
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pFirstRun"></param>
        protected internal virtual void DistributeEnergiesBackToZones(DIN18599Building pBuilding, bool pFirstRun)
        {
            P3ResultsACUnit xUnitP3Res = null;
            P3ResultsZone xP3ResZone = null;
            P3ResultsParameterMechanicalVentilationNonResidential xCurrentResZoneMechVent = null;

            float xFacConnectedZoneSystem;
            float xFacConnectedZoneSystemSupplyAir;
            float xFacConnectedZoneSystemExhaustAir;
            float xFacConnectedZoneSystemSupplyAir_we;
            float xFacConnectedZoneSystemExhaustAir_we;
            float xFacCorrOperatingTime;

            foreach (P0Zone xZone in pBuilding.Zones.Values)
            {
                if ((xZone.ResultsParameterZone.bIsNonResidentialZone) && (xZone.ResultsParameterZone.IsVentilated))
                {
                    // Zone energy sums are cleared first, because the loop below adds into them
                    // with += from every connected unit.
                    xZone.P3Results.ResetEnergyResults();
                }
            }

            xFacConnectedZoneSystem = 0;
            xFacConnectedZoneSystemSupplyAir = 0;
            xFacConnectedZoneSystemExhaustAir = 0;
            xFacConnectedZoneSystemSupplyAir_we = 0;
            xFacConnectedZoneSystemExhaustAir_we = 0;
            xFacCorrOperatingTime = 0f;

            foreach (P0Zone xZone in pBuilding.Zones.Values)
            {
                if ((xZone.ResultsParameterZone.bIsNonResidentialZone) && (xZone.ResultsParameterZone.IsVentilated))
                {
                    xP3ResZone = xZone.P3Results;
                    xCurrentResZoneMechVent = xZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation;

                    foreach (P0ZoneHVAC xZoneConnection in xZone.ResultsParameterZone.ConnectedSystemsAC)
                    {
                        xFacConnectedZoneSystem = xZoneConnection.ContributionTotal;
                        // Connections below 0.01 receive no energy. This threshold is larger than
                        // the 0.001 used when collecting.
                        if (xFacConnectedZoneSystem < 0.01f) { continue; }

                        xUnitP3Res = (xZoneConnection.Unit as P7ACSystemUnit).P3ResultsForUnit;
                        // This is the same time ratio as in CollectVolumeFlowsForUnitFromZones, so
                        // a flow taken in is given back in the same proportion.
                        if (xUnitP3Res.ft_v_op_d > 0)
                        {
                            xFacCorrOperatingTime = xZone.ResultsParameterZone.ft_v_op_d / xUnitP3Res.ft_v_op_d;
                        }
                        if (xUnitP3Res.fd_op_a > 0)
                        {
                            xFacCorrOperatingTime = xFacCorrOperatingTime * xZone.ResultsParameterZone.fd_op_a / xUnitP3Res.fd_op_a;
                        }
                        // For a constant-volume unit, the time ratio is 1, and only the flow
                        // shares and the contribution scale the energies.
                        if ((xZoneConnection.Unit as P7ACSystemUnit).bHasConstantVolumeFlow)
                        {
                            xFacCorrOperatingTime = 1f;
                        }
                        for (int month = 0; month < 12; month++)
                        {
                            xFacConnectedZoneSystemSupplyAir = 0;
                            xFacConnectedZoneSystemExhaustAir = 0;
                            xFacConnectedZoneSystemSupplyAir_we = 0;
                            xFacConnectedZoneSystemExhaustAir_we = 0;
                            // These are the zone's monthly shares of the unit's flows. A unit flow
                            // of 0 leaves the share at 0, so no energy goes to the zone and no
                            // division by zero occurs. Example: zone fVdot_mech_b_m 400 against a
                            // unit sum of 1000 gives 0.4.
                            if (xUnitP3Res.ResultsAC_nutz[month].fVdot_mech_b_m > 0)
                            {
                                xFacConnectedZoneSystemSupplyAir = xP3ResZone.ResultsAC_nutz[month].fVdot_mech_b_m / xUnitP3Res.ResultsAC_nutz[month].fVdot_mech_b_m;
                            }
                            if (xUnitP3Res.ResultsAC_nutz[month].fVdot_ABL > 0)
                            {
                                xFacConnectedZoneSystemExhaustAir = xP3ResZone.ResultsAC_nutz[month].fVdot_ABL / xUnitP3Res.ResultsAC_nutz[month].fVdot_ABL;
                            }
                            if (xUnitP3Res.ResultsAC_we[month].fVdot_mech_b_m > 0)
                            {
                                xFacConnectedZoneSystemSupplyAir_we = xP3ResZone.ResultsAC_we[month].fVdot_mech_b_m / xUnitP3Res.ResultsAC_we[month].fVdot_mech_b_m;
                            }
                            if (xUnitP3Res.ResultsAC_we[month].fVdot_ABL > 0)
                            {
                                xFacConnectedZoneSystemExhaustAir_we = xP3ResZone.ResultsAC_we[month].fVdot_ABL / xUnitP3Res.ResultsAC_we[month].fVdot_ABL;
                            }

                            // The ZUL part is split by the supply share and the ABL part by the
                            // exhaust share. Example: unit fQ_v_E_ZUL_m 1000 with share 0.4, time
                            // 0.8 and contribution 0.5 adds 160 to the zone.
                            xP3ResZone.fQ_V_E_m[month] += xUnitP3Res.ResultsAC_nutz[month].fQ_v_E_ZUL_m * xFacConnectedZoneSystemSupplyAir * xFacCorrOperatingTime * xFacConnectedZoneSystem;
                            xP3ResZone.fQ_V_E_m[month] += xUnitP3Res.ResultsAC_nutz[month].fQ_v_E_ABL_m * xFacConnectedZoneSystemExhaustAir * xFacCorrOperatingTime * xFacConnectedZoneSystem;

                            xP3ResZone.fQ_V_E_m[month] += xUnitP3Res.ResultsAC_we[month].fQ_v_E_ZUL_m * xFacConnectedZoneSystemSupplyAir_we * xFacCorrOperatingTime * xFacConnectedZoneSystem;
                            xP3ResZone.fQ_V_E_m[month] += xUnitP3Res.ResultsAC_we[month].fQ_v_E_ABL_m * xFacConnectedZoneSystemExhaustAir_we * xFacCorrOperatingTime * xFacConnectedZoneSystem;

                            // Heating, cooling and humidification energies are taken over only
                            // when the zone itself has that function, and are always split by the
                            // supply-air share.
                            if (xCurrentResZoneMechVent.bWithHeating)
                            {
                                xP3ResZone.fQ_V_h_b[month] += xUnitP3Res.ResultsAC_nutz[month].fQ_V_h_b * xFacConnectedZoneSystemSupplyAir * xFacCorrOperatingTime * xFacConnectedZoneSystem;
                                xP3ResZone.fQ_V_h_b[month] += xUnitP3Res.ResultsAC_we[month].fQ_V_h_b * xFacConnectedZoneSystemSupplyAir_we * xFacCorrOperatingTime * xFacConnectedZoneSystem;

                                // The times ft_H, ft_C and ft_St are added in full, without share
                                // or contribution. A zone served by two units gets the sum of both
                                // units' times.
                                xP3ResZone.ft_H[month] += xUnitP3Res.ResultsAC_nutz[month].ft_H;
                                xP3ResZone.ft_H[month] += xUnitP3Res.ResultsAC_we[month].ft_H;
                            }

                            if (xCurrentResZoneMechVent.bWithCooling)
                            {
                                xP3ResZone.fQ_V_c_b[month] += xUnitP3Res.ResultsAC_nutz[month].fQ_V_c_b * xFacConnectedZoneSystemSupplyAir * xFacCorrOperatingTime * xFacConnectedZoneSystem;
                                xP3ResZone.fQ_V_c_b[month] += xUnitP3Res.ResultsAC_we[month].fQ_V_c_b * xFacConnectedZoneSystemSupplyAir_we * xFacCorrOperatingTime * xFacConnectedZoneSystem;

                                xP3ResZone.ft_C[month] += xUnitP3Res.ResultsAC_nutz[month].ft_C;
                                xP3ResZone.ft_C[month] += xUnitP3Res.ResultsAC_we[month].ft_C;
                            }

                            if (xCurrentResZoneMechVent.bWithHumidification)
                            {
                                xP3ResZone.fQ_V_St_b[month] += xUnitP3Res.ResultsAC_nutz[month].fQ_V_St_b * xFacConnectedZoneSystemSupplyAir * xFacCorrOperatingTime * xFacConnectedZoneSystem;
                                xP3ResZone.fQ_V_St_b[month] += xUnitP3Res.ResultsAC_we[month].fQ_V_St_b * xFacConnectedZoneSystemSupplyAir_we * xFacCorrOperatingTime * xFacConnectedZoneSystem;

                                xP3ResZone.ft_St[month] += xUnitP3Res.ResultsAC_nutz[month].ft_St;
                                xP3ResZone.ft_St[month] += xUnitP3Res.ResultsAC_we[month].ft_St;
                            }
                        }

                        xP3ResZone.fQ_V_E_m.AddUp();
                        xP3ResZone.fQ_V_h_b.AddUp();
                        xP3ResZone.ft_H.AddUp();
                        xP3ResZone.fQ_V_St_b.AddUp();
                        xP3ResZone.ft_St.AddUp();
                        xP3ResZone.fQ_V_c_b.AddUp();
                        xP3ResZone.ft_C.AddUp();
                    }
                }
            }
        }


        /// <summary>
        /// Checks the system settings for the AC system and selects the parameters for 7.9 based on Appendix A tables A.3 to A.5
        /// </summary>
        /// <param name="pBuilding">The building.</param>
        /// <param name="pUnit">The unit.</param>
        /// <param name="pP3ResUnit">The p3 result values for a unit.</param>
        protected internal virtual void CheckSystemSettingsAndGetSystemIDAccordingAppendixA(DIN18599Building pBuilding, P7ACSystemUnit pUnit, P3ResultsACUnit pP3ResUnit)
        {
            // The four IDs form the key
            // v_InFlow_CoolingRecooling_RecoolingRecovery_HeatingRecovery. xIDRecoveryUpperValue
            // is the heating-recovery index of the upper entry used for interpolation.
            short xIDInFlow = 0;
            short xIDCoolingRecooling = 0;
            short xIDRecoolingRecovery = 0;
            short xIDHeatingRecovery = 0;
            short xIDRecoveryUpperValue = -1;

            // Distinguish between KVS and VVS for AC units
            if (pUnit.P3ResultsForUnit.bIsKVS)
            {
                // The fan-input checks depend on the unit's constant or variable flow class. They
                // only report errors and do not stop the ID selection below.
                CheckConsistencyKVS(pBuilding, pUnit, pP3ResUnit);
            }
            if (pUnit.P3ResultsForUnit.bIsVVS)
            {
                CheckConsistencyVVS(pBuilding, pUnit, pP3ResUnit);
            }

            // Determine default by interpolation
            if (pP3ResUnit.bHasSupplyAir && pP3ResUnit.bHasExhaustAir)
            {
                // Heat recovery is considered only for units with both supply and exhaust air. A
                // rate below 0.01 counts as no recovery and gives index 0 with factor 0.
                if ((pUnit.enTypeHeatRecovery == HeatRecovery.NoHeatExchange) || (pUnit.fHeatRecoveryRate < 0.01f))
                {
                    pP3ResUnit.bWithHeatRecovery = false;
                    pP3ResUnit.feta_WRG = 0f;
                    xIDRecoolingRecovery = 0;
                    xIDHeatingRecovery = 0;
                    xIDRecoveryUpperValue = 0;
                    pP3ResUnit.fFacInterpolation = 0f;
                }
                else
                {
                    pP3ResUnit.bWithHeatRecovery = true;
                    pP3ResUnit.feta_WRG = pUnit.fHeatRecoveryRate;
                    // The unit's rate is capped at 1 after feta_WRG has been assigned, so the
                    // thresholds below read a rate of at most 1.
                    if ((pP3ResUnit.feta_WRG > 1) && (pUnit.fHeatRecoveryRate > 1))
                    {
                        pUnit.fHeatRecoveryRate = 1;
                    }
                    // The recovery type gives the recooling slot of the key: 1 without transfer
                    // and 2 with transfer. Without humidification, 2 is lowered to 1 further down.
                    switch (pUnit.enTypeHeatRecovery)
                    {
                        case HeatRecovery.NoHeatExchange:
                            { xIDRecoolingRecovery = 0; break; }
                        case HeatRecovery.Recovery_NoTransfer:
                            { xIDRecoolingRecovery = 1; break; }
                        case HeatRecovery.Recovery_WithTransfer:
                            { xIDRecoolingRecovery = 2; break; }
                    }
                    xIDHeatingRecovery = 0;
                    xIDRecoveryUpperValue = 0;
                    // The thresholds run in rising order, and each later match overrides the
                    // earlier ones, so the last band passed wins. Up to 0.449 interpolates between
                    // 0 and 1; near 0.45 uses 1; 0.451 to 0.599 interpolates 1 to 2; near 0.6 uses
                    // 2; 0.601 to 0.75 interpolates 2 to 3; above 0.75 uses 3.
                    if (pUnit.fHeatRecoveryRate > 0.0001f)
                    {
                        xIDHeatingRecovery = 0;
                        xIDRecoveryUpperValue = 1;
                        // Example: rate 0.3 gives 0.3 / 0.45 ≈ 0.667 between index 0 and 1.
                        pP3ResUnit.fFacInterpolation = pUnit.fHeatRecoveryRate / 0.45f;
                        if (pP3ResUnit.fFacInterpolation < 0.001f)
                        {
                            pP3ResUnit.fFacInterpolation = 0f;
                        }
                        if (pP3ResUnit.fFacInterpolation > 1f)
                        {
                            pP3ResUnit.fFacInterpolation = 1f;
                        }
                        pP3ResUnit.bInterpolate = true;
                    }
                    // The ±0.001 bands around 0.45 and 0.6 pick a table entry exactly, without
                    // interpolation.
                    if (pUnit.fHeatRecoveryRate > 0.449f)
                    {
                        xIDHeatingRecovery = 1;
                        xIDRecoveryUpperValue = 1;
                        pP3ResUnit.fFacInterpolation = 0f;
                        pP3ResUnit.bInterpolate = false;
                    }
                    if (pUnit.fHeatRecoveryRate > 0.451f)
                    {
                        xIDHeatingRecovery = 1;
                        xIDRecoveryUpperValue = 2;
                        // Example: rate 0.5 gives (0.5 - 0.45) / 0.15 ≈ 0.333 between index 1 and
                        // 2.
                        pP3ResUnit.fFacInterpolation = (pUnit.fHeatRecoveryRate - 0.45f) / 0.15f;
                        if (pP3ResUnit.fFacInterpolation < 0.001f)
                        {
                            pP3ResUnit.fFacInterpolation = 0f;
                        }
                        if (pP3ResUnit.fFacInterpolation > 1f)
                        {
                            pP3ResUnit.fFacInterpolation = 1f;
                        }
                        pP3ResUnit.bInterpolate = true;
                    }
                    if (pUnit.fHeatRecoveryRate > 0.599f)
                    {
                        xIDHeatingRecovery = 2;
                        xIDRecoveryUpperValue = 2;
                        pP3ResUnit.fFacInterpolation = 0f;
                        pP3ResUnit.bInterpolate = false;
                    }
                    if (pUnit.fHeatRecoveryRate > 0.601f)
                    {
                        xIDHeatingRecovery = 2;
                        xIDRecoveryUpperValue = 3;
                        // Example: rate 0.7 gives (0.7 - 0.6) / 0.15 ≈ 0.667 between index 2 and
                        // 3.
                        pP3ResUnit.fFacInterpolation = (pUnit.fHeatRecoveryRate - 0.6f) / 0.15f;
                        if (pP3ResUnit.fFacInterpolation < 0.001f)
                        {
                            pP3ResUnit.fFacInterpolation = 0f;
                        }
                        if (pP3ResUnit.fFacInterpolation > 1f)
                        {
                            pP3ResUnit.fFacInterpolation = 1f;
                        }
                        pP3ResUnit.bInterpolate = true;
                    }
                    // Above 0.75 the top entry 3 is used without interpolation, for any rate up to
                    // the cap of 1.
                    if (pUnit.fHeatRecoveryRate > 0.75f)
                    {
                        xIDHeatingRecovery = 3;
                        xIDRecoveryUpperValue = 3;
                        pP3ResUnit.fFacInterpolation = 0f;
                        pP3ResUnit.bInterpolate = false;
                    }
                }
            }

            // Evaluate humidification system
            if (pUnit.enTypeHumidification == HumidificationSystem.NoHumidification)
            {
                // A unit without a humidification system drops humidification, even when its zones
                // asked for it.
                pP3ResUnit.bWithHumidification = false;
            }
            if (pP3ResUnit.bWithHumidification)
            {
                // The in-flow index is 0 without humidification, 1 with tolerance and 2 without
                // tolerance.
                if (pP3ResUnit.bHumidificationWithoutTolerance)
                {
                    xIDInFlow = 2;
                }
                else
                {
                    xIDInFlow = 1;
                }
                // The humidification type fills the cooling/recooling slot (non-controllable
                // evaporative 0, controllable evaporative 1, steam 2) and decides which of the
                // steam or evaporation flags is true.
                switch (pUnit.enTypeHumidification)
                {
                    case HumidificationSystem.Steam:
                        { xIDCoolingRecooling = 2; pP3ResUnit.bWithHumidificationBySteam = true; pP3ResUnit.bWithHumidificationByEvaporation = false; break; }
                    case HumidificationSystem.Evaporative_NotControlable:
                        { xIDCoolingRecooling = 0; pP3ResUnit.bWithHumidificationBySteam = false; pP3ResUnit.bWithHumidificationByEvaporation = true; break; }
                    case HumidificationSystem.Evaporative_Controlable:
                        { xIDCoolingRecooling = 1; pP3ResUnit.bWithHumidificationBySteam = false; pP3ResUnit.bWithHumidificationByEvaporation = true; break; }
                    case HumidificationSystem.NoHumidification:
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(
                                pBuilding.strObjectID,
                                pUnit.strObjectID,
                                pUnit.strName, (byte)PCalcError.HeatingCoolingCalculation, "P3_Calculator_Error_0018", true);
                            break;
                        }
                }
            }
            else
            {
                // Without humidification, a recovery with transfer uses the same key slot as one
                // without transfer.
                if (xIDRecoolingRecovery == 2)
                {
                    xIDRecoolingRecovery = 1;
                }
            }
            // When the lower heating-recovery index is 0, the recooling slot is written as 0.
            // Example: rate 0.3 with transfer and no humidification gives the lower key v_0_0_0_0.
            if (xIDHeatingRecovery == 0)
            {
                pP3ResUnit.strSystemIDLowerBound = "v_" + xIDInFlow + "_" + xIDCoolingRecooling + "_" + 0 + "_" + xIDHeatingRecovery;
            }
            else
            {
                pP3ResUnit.strSystemIDLowerBound = "v_" + xIDInFlow + "_" + xIDCoolingRecooling + "_" + xIDRecoolingRecovery + "_" + xIDHeatingRecovery;
            }
            if (pP3ResUnit.bInterpolate)
            {
                if (xIDHeatingRecovery == 0)
                {
                    pP3ResUnit.strSystemIDLowerBound = "v_" + xIDInFlow + "_" + xIDCoolingRecooling + "_" + 0 + "_" + xIDHeatingRecovery;
                }
                else
                {
                    pP3ResUnit.strSystemIDLowerBound = "v_" + xIDInFlow + "_" + xIDCoolingRecooling + "_" + xIDRecoolingRecovery + "_" + xIDHeatingRecovery;
                }
                // The upper key always carries the actual recooling slot. The same example gives
                // the upper key v_0_0_1_1. Steam humidification with tolerance, transfer and rate
                // 0.5 give v_1_2_2_1 and v_1_2_2_2.
                pP3ResUnit.strSystemIDUpperBound = "v_" + xIDInFlow + "_" + xIDCoolingRecooling + "_" + xIDRecoolingRecovery + "_" + xIDRecoveryUpperValue;
            }
            else
            {
                // Without interpolation, the upper key is set to an empty string and only the
                // lower key holds a system ID.
                pP3ResUnit.strSystemIDUpperBound = "";
            }
        }

        /// <summary>
        /// Fictitious method to determine the initial design air volume flow that might be somewhat much higher than needed to fullfill the cooling demand
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pZone"></param>
        /// <param name="pIsFirstRun"></param>
        protected internal virtual void Update_Vdot_mech_b_m_VVS(DIN18599Building pBuilding, P0Zone pZone, bool pIsFirstRun)
        {
            P2ResultsSinksAndSources xQ_j_Aj;
            P3ACResultDetailsZone xUsedP3Result;
            P0ZoneVentilation xZoneVent = pZone.ZoneVentilation;
            P3ResultsZone xP3Result = pZone.P3Results;
            float xRho_c_e;
            // The time factor here is the user profile's ft_v_op_d, not the zone result's value,
            // so the zone must have a user profile.
            float xFacCorrOperatingTime = pZone.BoundaryCondition.UserProfile.ft_v_op_d;
            float xD;
            // The ResultsAC_we months are recomputed only when the zone has non-operating times
            // and its mechanical ventilation is not switched off during them.
            bool xIsOpenMonthSummer = pZone.bHasNonOperatingTimes && !pZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes;
            float xVRefCooling = 0f;
            bool xNoACSystem_VentExhaust = false;

            // A design exhaust flow near 0 makes the exhaust values below copies of the supply
            // values. xNoACSystem_VentSupply is derived the same way from the design supply flow.
            if (xZoneVent.MechanicalVentilationForNonResZone.fVdot_ac_ABL_Design < 0.0001f)
            {
                xNoACSystem_VentExhaust = true;
            }

            bool xNoACSystem_VentSupply = ((xZoneVent.MechanicalVentilationForNonResZone.fVdot_ac_ZUL_Design < 0.0001f));
            float xMaxVal = 0f;
            for (short month = 0; month < 12; month++)
            {
                xUsedP3Result = xP3Result.ResultsAC_nutz[month];
                // Each month pairs the zone's ResultsAC_nutz entry with the Q_b_nutz entry of
                // Q_c_b_a from the zone's P2 results.
                xQ_j_Aj = pZone.P2Results.Q_c_b_a.Q_b_mth[month].Q_b_nutz;
                if (pIsFirstRun)
                {
                    // First run sizes the cooling reference flow from the zone's peak cooling
                    // load: Qdot_c_max in kW times 1000 over 0.34 times the gap between cooling
                    // setpoint and mechanical supply temperature. Example: 3 kW, setpoint 26 and
                    // supply 18 give 3000 / (0.34 * 8) ≈ 1103. A setpoint equal to the supply
                    // temperature gives no load-driven reference flow.
                    float xDeltaCooling = pZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - xQ_j_Aj.H_V.ftheta_V_mech;
                    xVRefCooling = xDeltaCooling != 0f ? (pZone.P2Results.Qdot_c_max.fQdot_c_max * 1000f) / (0.34f * xDeltaCooling) : 0f;
                    if (xMaxVal < xVRefCooling)
                    {
                        xMaxVal = xVRefCooling;
                    }
                }
                else
                {
                    // Later runs reuse the reference flow stored by the previous run instead of
                    // recomputing it from the peak load.
                    xVRefCooling = xUsedP3Result.fVdot_mech_max_m;
                }
                // This is 0.34 times the difference between ftheta_i and ftheta_V_mech; with 26
                // and 18 it gives 2.72.
                xRho_c_e = (0.34f * (xQ_j_Aj.ftheta_i - xQ_j_Aj.H_V.ftheta_V_mech));
                xD = pZone.ResultsParameterZone.d_nutz[month];

                if (xFacCorrOperatingTime * xRho_c_e != 0)
                {
                    // The month's flow is the base flow plus fValue × 1000 over (time × xRho_c_e).
                    // Example: base 500, fValue 12, time 12 and 2.72 give 500 + 12000 / 32.64 ≈
                    // 868. A zero time or a zero temperature gap keeps only the base flow.
                    xUsedP3Result.fVdot_mech_m = xUsedP3Result.fVdot_mech_b_m + (xQ_j_Aj.fValue * 1000) / (xFacCorrOperatingTime * xRho_c_e);
                    // The monthly supply total scales the daily amount by xD. With the numbers
                    // above and xD 20, this gives (500 × 12 + 12000 / 2.72) × 20 ≈ 208235.
                    xUsedP3Result.fSumVdot_ZUL = (xUsedP3Result.fVdot_mech_b_m * xFacCorrOperatingTime + (xQ_j_Aj.fValue * 1000) / (xRho_c_e)) * xD;
                }
                else
                {
                    xUsedP3Result.fVdot_mech_m = xUsedP3Result.fVdot_mech_b_m;
                    xUsedP3Result.fSumVdot_ZUL = xUsedP3Result.fVdot_mech_b_m * xFacCorrOperatingTime * xD;
                }

                // Set corresponding VAR for ABL or ZUL if missing
                if (xNoACSystem_VentExhaust)
                {
                    // Without a design exhaust flow, the exhaust values equal the supply values
                    // just computed.
                    xUsedP3Result.fVdot_ABL = xUsedP3Result.fVdot_mech_m;
                    xUsedP3Result.fSumVdot_ABL = xUsedP3Result.fSumVdot_ZUL;
                }
                else
                {
                    // Otherwise, the monthly exhaust total uses the design exhaust flow instead of
                    // a monthly value.
                    xUsedP3Result.fSumVdot_ABL = (xZoneVent.MechanicalVentilationForNonResZone.fVdot_ac_ABL_Design) * xFacCorrOperatingTime * xD;
                }
                // The reference flow is stored for each month. On the first run it is this month's
                // load-driven value; on later runs it is the value stored before.
                xUsedP3Result.fVdot_mech_max_m = xVRefCooling;

                // The ResultsAC_we entry repeats the same steps, using Q_b_we and d_we.
                if (xIsOpenMonthSummer)
                {
                    xUsedP3Result = xP3Result.ResultsAC_we[month];
                    xQ_j_Aj = pZone.P2Results.Q_c_b_a.Q_b_mth[month].Q_b_we;
                    xRho_c_e = (0.34f * (xQ_j_Aj.ftheta_i - xQ_j_Aj.H_V.ftheta_V_mech));
                    xD = pZone.ResultsParameterZone.d_we[month];

                    if (xFacCorrOperatingTime * xRho_c_e != 0)
                    {
                        xUsedP3Result.fVdot_mech_m = xUsedP3Result.fVdot_mech_b_m + (xQ_j_Aj.fValue * 1000) / (xFacCorrOperatingTime * xRho_c_e);
                        xUsedP3Result.fSumVdot_ZUL = (xUsedP3Result.fVdot_mech_b_m * xFacCorrOperatingTime + (xQ_j_Aj.fValue * 1000) / (xRho_c_e)) * xD;
                    }
                    else
                    {
                        xUsedP3Result.fVdot_mech_m = xUsedP3Result.fVdot_mech_b_m;
                        xUsedP3Result.fSumVdot_ZUL = xUsedP3Result.fVdot_mech_b_m * xFacCorrOperatingTime * xD;
                    }

                    // Set corresponding VAR for ABL or ZUL if missing
                    if (xNoACSystem_VentExhaust)
                    {
                        xUsedP3Result.fVdot_ABL = xUsedP3Result.fVdot_mech_m;
                        xUsedP3Result.fSumVdot_ABL = xUsedP3Result.fSumVdot_ZUL;
                    }
                    else
                    {
                        // Here the exhaust total uses the entry's existing fVdot_ABL, not the
                        // design exhaust flow used for ResultsAC_nutz.
                        xUsedP3Result.fSumVdot_ABL = xUsedP3Result.fVdot_ABL * xFacCorrOperatingTime * xD;
                    }
                    xUsedP3Result.fVdot_mech_max_m = xVRefCooling;
                }
                if (pIsFirstRun)
                {
                    // On the first run, both design flows take the running maximum of the
                    // reference flow. Because this sits inside the month loop, after the twelfth
                    // month they hold the largest value of all twelve months.
                    xP3Result.fVdot_ac_ZUL = xP3Result.fVdot_ac_ABL = xMaxVal;
                }
            }
        }
    }
}
