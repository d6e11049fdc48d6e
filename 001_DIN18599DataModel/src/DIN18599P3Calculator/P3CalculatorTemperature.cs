/*
 * Computes mechanical supply-air temperatures (theta_V_mech) for AC units and zones. It writes
 * them into the unit results, the zone's P3 results, and the ventilation part of the zone's P2
 * heating and cooling balances and dimensioning results.
 * Calculate_SupplyAirTemperatureInUnit_Monthly fills each AC unit's monthly series. The
 * non-residential zone methods either sum these weighted by ContributionTotal or, for simple
 * heat-exchanger systems, use table 4 or the formula outside temperature plus recovery rate times
 * the temperature gap. The residential methods derive an effective recovery per linked ventilation
 * unit through Standard_eta_WRG, and the unit method must run before the zone methods that read
 * unit values.
 */
using System;
using System.Xml.Serialization;
using BeldeRen;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P0GeneralModel.Results;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.P3AirConditioning;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P7Cooling;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;
using static DIN18599DataModel.DIN18599Enumerations.P6Enums;
using static DIN18599DataModel.DIN18599Enumerations.P7Enums;
using static DIN18599DataModel.DIN18599Enumerations.P8Enums;
using static System.Math;
using static DIN18599DataModel.DIN18599Globals;

namespace DIN18599P3Calculator
{
    // all actors for temperature things

    internal class P3CalculatorTemperature
    {

        /// <summary>
        /// Holds the parameter providers: theP3MethodParameters answers the table lookups for
        /// supply-air temperature, and theP6MethodParameters supplies residential defaults and the
        /// heat-exchanger reduction factors. It is the only state the class keeps; every result
        /// goes onto the building, zone and unit objects passed to each method.
        /// </summary>
        internal AdditionalInterfaces theAdditionalInterfaces;
        internal P3CalculatorTemperature(AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }

        //////////////////////////////////////////////////////////////////////------------------------
        //// supply air temperature for maxPower
        ///
        protected internal virtual void Calculate_SupplyAirTemperature_MaxPowerAndGetParameters(DIN18599Building pBuilding, P0Zone pZone)
        {
            // For a non-residential zone, this sets the heat recovery rate, the dimensioning
            // supply-air temperatures for maximum heating and cooling power, and the twelve
            // monthly supply-air temperatures, writing most values to both P3 and P2 results. The
            // weighted branches read the units' monthly theta_V_mech, so
            // Calculate_SupplyAirTemperatureInUnit_Monthly has to run first for those values to be
            // current.
            P0ZoneResultsParameter ZoneParameter = pZone.ResultsParameterZone;

            // Simplified P2 path: the rate comes straight from the zone input, and the design
            // temperature is outside design temperature plus rate times the gap to the heating
            // setpoint. Example: theta_e -12, setpoint 20, rate 0.6 gives -12 + 0.6 * 32 = 7.2.
            // The method returns before any monthly value is written;
            // Calculate_SupplyAirTemperature_MonthlyJustForSimplfiedHeatRecovery supplies those.
            if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == AirConditioning.SimpleACWithHeatExchangersWithoutControls
                && pZone.ZoneVentilation.bCalculateSupplyAirTemperturesWithSimplifiedApporachFromP2)
            {
                pZone.ResultsParameterZone.fHeatRecoveryRate = pZone.ZoneVentilation.fHeatRecoveryRateForSimplifiedApporachFromP2;
                if (ZoneParameter.IsHeated)
                {
                    // The chained assignment stores one computed value in both the P3 result and
                    // the P2 heating design result, so the two always agree.
                    pZone.P3Results.ftheta_V_mech_MaxHeatingPower = pZone.P2Results.Qdot_h_max.ftheta_V_mech_MaxHeatingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Heating.ftheta_e + pZone.ResultsParameterZone.fHeatRecoveryRate * (pZone.ResultsParameterZone.ftheta_i_h_setpoint - pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Heating.ftheta_e);
                }
                if (ZoneParameter.IsCooled)
                {
                    // In this branch only the P2 July and September fields are written; the P3
                    // cooling design fields are left as they were, unlike the matching case in the
                    // switch below.
                    pZone.P2Results.Qdot_c_max.Qdot_c_max_july.ftheta_V_mech_MaxCoolingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_July.ftheta_e + pZone.ResultsParameterZone.fHeatRecoveryRate * (pZone.ResultsParameterZone.ftheta_i_h_setpoint - pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_July.ftheta_e);
                    pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.ftheta_V_mech_MaxCoolingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_September.ftheta_e + pZone.ResultsParameterZone.fHeatRecoveryRate * (pZone.ResultsParameterZone.ftheta_i_h_setpoint - pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_September.ftheta_e);
                }
                return;
            };

            P3ResultsZone ZoneResults = pZone.P3Results;

            // Starting value for the operating hours passed to table 4. The loop below raises it
            // to the largest ft_v_op_d of any constant-volume unit, so it never falls below the
            // zone's own value.
            float ftv_op_d_return = pZone.ResultsParameterZone.ft_v_op_d;

            P0MonthlyValue ZoneMonthlyValue_nutz = pZone.ResultsParameterZone.d_nutz;
            P0MonthlyValue ZoneMonthlyValue_WE = pZone.ResultsParameterZone.d_we;

            // The zone's heat recovery rate is built as the sum of each recovering unit's feta_WRG
            // times its ContributionTotal. A unit without recovery adds nothing, but its share
            // still counts against the total. Example: two units at 0.5 each, one at 0.8 and one
            // without recovery, give 0.4.
            float fetaWRG = 0f;

            short i;
            float[] fValuesForDimensioning = null;
            foreach (P0ZoneHVAC ActHVACSystem in pZone.ResultsParameterZone.ConnectedSystemsAC)
            {
                // The as-cast yields null for a unit that is not a P7ACSystemUnit, and the member
                // access then throws, so every connected AC unit has to be of that type.
                if (((ActHVACSystem.Unit as P7ACSystemUnit)).P3ResultsForUnit.bWithHeatRecovery)
                {
                    fetaWRG += ((ActHVACSystem.Unit as P7ACSystemUnit)).P3ResultsForUnit.feta_WRG * ActHVACSystem.ContributionTotal;
                }
                // Only units flagged with constant volume flow can raise the operating hours;
                // variable-flow units never affect the value passed to table 4.
                if (((ActHVACSystem.Unit as P7ACSystemUnit)).bHasConstantVolumeFlow == true && ftv_op_d_return < ((ActHVACSystem.Unit as P7ACSystemUnit)).P3ResultsForUnit.ft_v_op_d)
                {
                    ftv_op_d_return = ((ActHVACSystem.Unit as P7ACSystemUnit)).P3ResultsForUnit.ft_v_op_d;
                }
            };

            // Caps the rate at 1 when the weighted contributions add up to more. There is no lower
            // bound, so with no connected systems the rate stays 0.
            if (fetaWRG > 1) { fetaWRG = 1; }
            fValuesForDimensioning = null;
            pZone.ResultsParameterZone.fHeatRecoveryRate = fetaWRG;

            // Each case fills fValuesForDimensioning with twelve monthly supply-air temperatures.
            // An air-conditioning type matching no case leaves the array null, and the method then
            // ends having stored only the heat recovery rate.
            switch (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning)
            {
                case AirConditioning.SimpleACWithHeatExchangersWithoutControls:

                    if (ZoneParameter.IsHeated)
                    {
                        pZone.P3Results.ftheta_V_mech_MaxHeatingPower = pZone.P2Results.Qdot_h_max.ftheta_V_mech_MaxHeatingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Heating.ftheta_e + pZone.ResultsParameterZone.fHeatRecoveryRate * (pZone.ResultsParameterZone.ftheta_i_h_setpoint - pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Heating.ftheta_e);
                    }
                    if (pZone.ResultsParameterZone.IsCooled)
                    {
                        pZone.P3Results.ftheta_V_mech_MaxCoolingPowerJuly = pZone.P2Results.Qdot_c_max.Qdot_c_max_july.ftheta_V_mech_MaxCoolingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_July.ftheta_e + pZone.ResultsParameterZone.fHeatRecoveryRate * (pZone.ResultsParameterZone.ftheta_i_h_setpoint - pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_July.ftheta_e);
                        pZone.P3Results.ftheta_V_mech_MaxCoolingPowerSeptember = pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.ftheta_V_mech_MaxCoolingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_September.ftheta_e + pZone.ResultsParameterZone.fHeatRecoveryRate * (pZone.ResultsParameterZone.ftheta_i_h_setpoint - pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_September.ftheta_e);
                    }
                    // For this type the monthly series comes from table 4, keyed by the combined
                    // rate and the raised operating hours, not from the units' own theta_V_mech.
                    fValuesForDimensioning = theAdditionalInterfaces.theP3MethodParameters.GetTheta_V_mechFromTable4(pZone.ResultsParameterZone.fHeatRecoveryRate, ftv_op_d_return);
                    break;
                case AirConditioning.ACTemperaturControlledWithHeatingFunction:
                    // Builds a contribution-weighted sum of the units' monthly temperatures in a
                    // new array, which starts at zero for the +=. With contributions summing to 1
                    // this is a weighted mean, e.g. 18 at 0.25 and 22 at 0.75 gives 21.
                    fValuesForDimensioning = new float[Constants.cnTwelve];
                    foreach (P0ZoneHVAC iAC in pZone.ResultsParameterZone.ConnectedSystemsAC)
                    {
                        for (i = Constants.cnZero; i < Constants.cnTwelve; i++)
                        {
                            fValuesForDimensioning[i] += ((iAC.Unit as P7ACSystemUnit)).P3ResultsForUnit.theta_V_mech[i] * iAC.ContributionTotal;
                            ;
                        }
                    };
                    // The heating design value is the entry at index cnEleven of the weighted
                    // series; a heating-only system gets no cooling design values here.
                    pZone.P3Results.ftheta_V_mech_MaxHeatingPower = pZone.P2Results.Qdot_h_max.ftheta_V_mech_MaxHeatingPower =
                        fValuesForDimensioning[Constants.cnEleven];
                    break;
                case AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction:
                    fValuesForDimensioning = new float[Constants.cnTwelve];
                    foreach (P0ZoneHVAC iAC in pZone.ResultsParameterZone.ConnectedSystemsAC)
                    {
                        for (i = Constants.cnZero; i < Constants.cnTwelve; i++)
                        {
                            fValuesForDimensioning[i] += ((iAC.Unit as P7ACSystemUnit)).P3ResultsForUnit.theta_V_mech[i] * iAC.ContributionTotal;
                            ;
                        }
                    };
                    pZone.P3Results.ftheta_V_mech_MaxHeatingPower = pZone.P2Results.Qdot_h_max.ftheta_V_mech_MaxHeatingPower =
                        fValuesForDimensioning[Constants.cnEleven];
                    // The cooling design values take index cnSix for July and cnEight for
                    // September. GetAveraged_SupplyAirTemperatureFromUnitIntoZone_Monthly uses the
                    // same indices.
                    pZone.P3Results.ftheta_V_mech_MaxCoolingPowerJuly = pZone.P2Results.Qdot_c_max.Qdot_c_max_july.ftheta_V_mech_MaxCoolingPower =
                        fValuesForDimensioning[Constants.cnSix];
                    pZone.P3Results.ftheta_V_mech_MaxCoolingPowerSeptember = pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.ftheta_V_mech_MaxCoolingPower =
                        fValuesForDimensioning[Constants.cnEight];
                    break;
            };

            // Only the unmatched-type case reaches this with null; every case in the switch
            // assigns the array.
            if (fValuesForDimensioning == null) { return; }
            P2NetEnergyPerMonth NetEnergyPerMonth;
            // Copies each month into the zone's P3 series and into the ventilation part of the P2
            // heating and cooling balances. A heated and cooled zone gets the same value in both.
            for (i = Constants.cnZero; i < Constants.cnTwelve; i++)
            {

                pZone.P3Results.theta_V_mech[i] = fValuesForDimensioning[i];

                if (ZoneParameter.IsHeated)
                {
                    NetEnergyPerMonth = pZone.P2Results.Q_h_b_a[i];
                    NetEnergyPerMonth.Q_b_nutz.H_V.ftheta_V_mech = fValuesForDimensioning[i];
                    // The we balance is written only for zones with non-operating times; otherwise
                    // it keeps its earlier value.
                    if (pZone.bHasNonOperatingTimes)
                    {
                        NetEnergyPerMonth.Q_b_we.H_V.ftheta_V_mech = fValuesForDimensioning[i];
                    }
                }
                if (ZoneParameter.IsCooled)
                {
                    NetEnergyPerMonth = pZone.P2Results.Q_c_b_a[i];
                    NetEnergyPerMonth.Q_b_nutz.H_V.ftheta_V_mech = fValuesForDimensioning[i];
                    if (pZone.bHasNonOperatingTimes == true)
                    {
                        NetEnergyPerMonth.Q_b_we.H_V.ftheta_V_mech = fValuesForDimensioning[i];
                    }
                }
            }

            pZone.P3Results.theta_V_mech.AddUpAverage();
        }

        //////////////////////////////////////////////////////////////////////------------------------
        //// supply air temperature monthly
        ///
        protected internal virtual void Calculate_SupplyAirTemperature_MonthlyJustForSimplfiedHeatRecovery(DIN18599Building pBuilding, P0Zone pZone)
        {
            // Monthly counterpart of the simplified P2 path. It acts only when the zone is a
            // simple AC with heat exchanger and the simplified flag is set; otherwise it changes
            // nothing, not even the heat recovery rate.
            P0ZoneResultsParameter ZoneParameter = pZone.ResultsParameterZone;
            short Month;
            float fOutsideTemp = 0f;
            if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == AirConditioning.SimpleACWithHeatExchangersWithoutControls
                && pZone.ZoneVentilation.bCalculateSupplyAirTemperturesWithSimplifiedApporachFromP2)
            {
                // Sets the same rate as the max-power method, so either method can run first
                // without the two disagreeing.
                pZone.ResultsParameterZone.fHeatRecoveryRate = pZone.ZoneVentilation.fHeatRecoveryRateForSimplifiedApporachFromP2;
                if (ZoneParameter.IsHeated)
                {
                    P2NetEnergyPerMonth NetEnergyPerMonth;
                    for (Month = Constants.cnZero; Month < Constants.cnTwelve; Month++)
                    {
                        NetEnergyPerMonth = pZone.P2Results.Q_h_b_a[Month];
                        fOutsideTemp = pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[Month];
                        // Each month uses that month's outside temperature and the balance's own
                        // ftheta_i rather than a fixed setpoint. Example: outside 2, ftheta_i 21,
                        // rate 0.6 gives 2 + 0.6 * 19 = 13.4. The nutz and we balances can differ
                        // because each has its own ftheta_i.
                        NetEnergyPerMonth.Q_b_nutz.H_V.ftheta_V_mech = fOutsideTemp + pZone.ResultsParameterZone.fHeatRecoveryRate * (NetEnergyPerMonth.Q_b_nutz.ftheta_i - fOutsideTemp);
                        if (pZone.bHasNonOperatingTimes)
                        {
                            NetEnergyPerMonth.Q_b_we.H_V.ftheta_V_mech = fOutsideTemp + pZone.ResultsParameterZone.fHeatRecoveryRate * (NetEnergyPerMonth.Q_b_we.ftheta_i - fOutsideTemp);
                        }
                    }
                }
                if (ZoneParameter.IsCooled)
                {
                    P2NetEnergyPerMonth NetEnergyPerMonth;
                    for (Month = Constants.cnZero; Month < Constants.cnTwelve; Month++)
                    {
                        NetEnergyPerMonth = pZone.P2Results.Q_c_b_a[Month];
                        fOutsideTemp = pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[Month];
                        NetEnergyPerMonth.Q_b_nutz.H_V.ftheta_V_mech = fOutsideTemp + pZone.ResultsParameterZone.fHeatRecoveryRate * (NetEnergyPerMonth.Q_b_nutz.ftheta_i - fOutsideTemp);
                        if (pZone.bHasNonOperatingTimes)
                        {
                            NetEnergyPerMonth.Q_b_we.H_V.ftheta_V_mech = fOutsideTemp + pZone.ResultsParameterZone.fHeatRecoveryRate * (NetEnergyPerMonth.Q_b_we.ftheta_i - fOutsideTemp);
                        }
                    }
                }
                return;
            };
        }

        /// <summary>
        /// Fills theta_V_mech for every AC unit in the building, one value per month, chosen by the
        /// unit's air-conditioning type. A unit of any other type keeps the values it already had.
        /// </summary>
        protected internal virtual void Calculate_SupplyAirTemperatureInUnit_Monthly(DIN18599Building pBuilding)
        {
            short Month;
            foreach (P7ACSystemUnit ACUnit in pBuilding.UnitAC.Values)
            {
                if (ACUnit.P3ResultsForUnit.enAirConditioning == AirConditioning.SimpleACWithHeatExchangersWithoutControls)
                {
                    // A simple unit gets its whole twelve-value series at once from table 4, keyed
                    // by its own feta_WRG and ft_v_op_d.
                    ACUnit.P3ResultsForUnit.theta_V_mech.ImportFloatArray(theAdditionalInterfaces.theP3MethodParameters.GetTheta_V_mechFromTable4(ACUnit.P3ResultsForUnit.feta_WRG, ACUnit.P3ResultsForUnit.ft_v_op_d));
                }
                else
                {
                    float fActValue;
                    if (ACUnit.P3ResultsForUnit.enAirConditioning == AirConditioning.ACTemperaturControlledWithHeatingFunction)
                    {
                        for (Month = Constants.cnZero; Month < Constants.cnTwelve; Month++)
                        {
                            // With heating only, table 3 gives each month's temperature from that
                            // month's supply-air setpoint, the unit's operating hours and the
                            // month index itself.
                            fActValue = theAdditionalInterfaces.theP3MethodParameters.GetTheta_V_mechFromTable3(ACUnit.theta_ZUL_setpoint[Month], ACUnit.P3ResultsForUnit.ft_v_op_d, Month);
                            ACUnit.P3ResultsForUnit.theta_V_mech[Month] = fActValue;
                        }
                    }
                    if (ACUnit.P3ResultsForUnit.enAirConditioning == AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction)
                    {
                        for (Month = Constants.cnZero; Month < Constants.cnTwelve; Month++)
                        {
                            // With heating and cooling, the setpoint is copied unchanged as the
                            // supply-air temperature for every month.
                            ACUnit.P3ResultsForUnit.theta_V_mech[Month] = ACUnit.theta_ZUL_setpoint[Month];
                        }
                    }
                }
            };
        }


        /// <summary>
        /// Adds each connected unit's monthly theta_V_mech, weighted by ContributionTotal, to the
        /// zone's P3 results, plus the design values taken from indices cnEleven, cnSix and
        /// cnEight. Nothing is reset first, so the zone values must start at zero, and a second
        /// call for the same zone adds the sums again. Zones that are not ventilated are skipped.
        /// </summary>
        protected internal virtual void GetAveraged_SupplyAirTemperatureFromUnitIntoZone_Monthly(DIN18599Building pBuilding, P0Zone pZone)
        {
            if (pZone.ResultsParameterZone.IsVentilated == false) { return; };

            float AirTemp = 0f;

            P3ResultsZone ZoneResults = pZone.P3Results;
            float ftv_op_d_return = pZone.ResultsParameterZone.ft_v_op_d;

            foreach (P0ZoneHVAC ActHVACSystem in pZone.ResultsParameterZone.ConnectedSystemsAC)
            {
                for (int i = Constants.cnZero; i < Constants.cnTwelve; i++)
                {
                    ZoneResults.theta_V_mech[i] += ((ActHVACSystem.Unit as P7ACSystemUnit)).P3ResultsForUnit.theta_V_mech[i] * ActHVACSystem.ContributionTotal;
                };
                // Heating-only units add to the heating design value alone. Simple heat-exchanger
                // units add to the monthly series but to none of the design values.
                if (((ActHVACSystem.Unit as P7ACSystemUnit)).P3ResultsForUnit.enAirConditioning == AirConditioning.ACTemperaturControlledWithHeatingFunction && ZoneResults != null)
                {
                    ZoneResults.ftheta_V_mech_MaxHeatingPower += ((ActHVACSystem.Unit as P7ACSystemUnit)).P3ResultsForUnit.theta_V_mech[Constants.cnEleven] * ActHVACSystem.ContributionTotal;
                };
                if (((ActHVACSystem.Unit as P7ACSystemUnit)).P3ResultsForUnit.enAirConditioning == AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction && ZoneResults != null)
                {
                    ZoneResults.ftheta_V_mech_MaxHeatingPower += ((ActHVACSystem.Unit as P7ACSystemUnit)).P3ResultsForUnit.theta_V_mech[Constants.cnEleven] * ActHVACSystem.ContributionTotal;
                    ZoneResults.ftheta_V_mech_MaxCoolingPowerJuly += ((ActHVACSystem.Unit as P7ACSystemUnit)).P3ResultsForUnit.theta_V_mech[Constants.cnSix] * ActHVACSystem.ContributionTotal;
                    ZoneResults.ftheta_V_mech_MaxCoolingPowerSeptember += ((ActHVACSystem.Unit as P7ACSystemUnit)).P3ResultsForUnit.theta_V_mech[Constants.cnEight] * ActHVACSystem.ContributionTotal;
                }
            };
        }

        //////////////////////////////////////////////////////////////////////------------------------
        //// supply air temperature residential for maxPower
        ///
        protected internal virtual void Calculate_SupplyAirTemperatureResidential_MaxPower(DIN18599Building pBuilding, P0Zone pZone, bool pForEnEV)
        {
            // For a residential zone, this derives each linked ventilation unit's effective heat
            // recovery. It writes only the P2 design supply-air temperatures for heating and for
            // July and September cooling. With several domains, each overwrites the same zone
            // fields, so the last domain with a linked unit decides the result.
            float fOutsideTemp = -1f;
            P0MonthlyValue ActOutsideTemperatures = new P0MonthlyValue();

            float fActTempFromWUET = 0f;

            P0ZoneVentilation ZoneVentilation = pZone.ZoneVentilation;
            bool bWithHeatRecovery = false;
            // Domains without results parameters or without a linked unit are passed over; if
            // every domain is skipped, the zone's design temperatures stay untouched.
            foreach (P6RVDomain ActResiDomain in pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
            {
                if (ActResiDomain.ResultsParameterRVDomain == null) { continue; };
                if (ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit == null) { continue; };
                bWithHeatRecovery = ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.bRVHeatExchanger;
                // Exhaust-only and supply-only systems count as having no heat recovery even when
                // the unit reports a heat exchanger.
                if (ActResiDomain.enRVSystem == RVSystem.ExhaustSystem) { bWithHeatRecovery = false; };
                if (ActResiDomain.enRVSystem == RVSystem.SupplySystem) { bWithHeatRecovery = false; };

                if (bWithHeatRecovery == true)
                {
                    // Overwrites the unit's feta_WRG in place. With beta_WRG_Standard set, the
                    // stored input is replaced by the standard value; otherwise it is returned
                    // unchanged. Repeated calls therefore give the same figure.
                    ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.feta_WRG = Standard_eta_WRG(ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.beta_WRG_Standard, ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.feta_WRG, ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.bImprovedStandardBoundary, ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.bSystemAgeUpTo1999, ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.enumDefrostingOperation);

                    // With a standard value, the three reduction factors are zeroed and the
                    // effective value equals feta_WRG. Otherwise the factors come from the P6
                    // tables and are subtracted from one. Example: feta_WRG 0.8 with factors 0.1,
                    // 0.05 and 0.05 gives 0.8 * 0.8 = 0.64.
                    if (ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.beta_WRG_Standard == true)
                    {
                        ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Frost = 0f;
                        ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Waerme = 0f;
                        ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Dicht = 0f;
                        fActTempFromWUET = ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.feta_WRG;
                    }
                    else
                    {
                        ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Frost = theAdditionalInterfaces.theP6MethodParameters.Get_f_v_WUET_Frost(ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.enumDefrostingOperation, ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.enumSwitchOffSupplyFan);
                        ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Waerme = theAdditionalInterfaces.theP6MethodParameters.Get_f_v_WUET_Waerme(ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.enumHeatLossVentilationUnit);
                        ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Dicht = theAdditionalInterfaces.theP6MethodParameters.Get_f_v_WUET_Dicht(ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.enumAirTightnessVentilationUnit);
                        fActTempFromWUET = ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.feta_WRG * (1 - ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Frost - ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Waerme - ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Dicht);
                    }

                    // The same effective value is stored for all twelve months, so the month
                    // indices read below all return it.
                    ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.feta_WUET_mth.SetConstantValues(fActTempFromWUET);

                    if (pForEnEV == true)
                    {
                        fOutsideTemp = theAdditionalInterfaces.theP6MethodParameters.Defaults.ftheta_ex;
                    }
                    else
                    {
                        if (ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ftheta_ex_design > 0.0001f)
                        {
                            fOutsideTemp = ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ftheta_ex_design;
                        }
                        else
                        {
                            fOutsideTemp = theAdditionalInterfaces.theP6MethodParameters.Defaults.ftheta_ex;
                        }
                    }
                    if (pZone.ResultsParameterZone.IsHeated == true)
                    {
                        // Heating design temperature is the outside design temperature plus the
                        // effective recovery times the gap to the heating setpoint. Example: -12 +
                        // 0.64 * 32 = 8.48.
                        pZone.P2Results.Qdot_h_max.ftheta_V_mech_MaxHeatingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Heating.ftheta_e + ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.feta_WUET_mth[Constants.cnEleven] * (pZone.ResultsParameterZone.ftheta_i_h_setpoint - pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Heating.ftheta_e);
                    }
                    if (pZone.ResultsParameterZone.IsCooled == true)
                    {
                        pZone.P2Results.Qdot_c_max.Qdot_c_max_july.ftheta_V_mech_MaxCoolingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_July.ftheta_e + ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.feta_WUET_mth[Constants.cnSix] * (pZone.ResultsParameterZone.ftheta_i_h_setpoint - pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_July.ftheta_e);
                        pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.ftheta_V_mech_MaxCoolingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_September.ftheta_e + ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.feta_WUET_mth[Constants.cnEight] * (pZone.ResultsParameterZone.ftheta_i_h_setpoint - pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_September.ftheta_e);
                    }
                }
                else
                {
                    // Without recovery, the supply air is the outside design temperature itself.
                    // The cooling values here are guarded by a null check on Qdot_c_max rather
                    // than by IsCooled.
                    if (pZone.ResultsParameterZone.IsHeated == true)
                    {
                        pZone.P2Results.Qdot_h_max.ftheta_V_mech_MaxHeatingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Heating.ftheta_e;
                    }
                    if (pZone.P2Results.Qdot_c_max != null)
                    {
                        pZone.P2Results.Qdot_c_max.Qdot_c_max_july.ftheta_V_mech_MaxCoolingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_July.ftheta_e;
                        pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.ftheta_V_mech_MaxCoolingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_September.ftheta_e;
                    }
                }
            };

        }
        /// <summary>
        /// Monthly counterpart for residential zones. It computes the effective recovery per domain
        /// as the max-power method does, then writes each month's supply-air temperature into the
        /// P2 heating and cooling balances. Each domain again overwrites the same months, so the
        /// last linked domain wins.
        /// </summary>
        protected internal virtual void Calculate_SupplyAirTemperatureResidential_Monthly(DIN18599Building pBuilding, P0Zone pZone, bool pForEnEV)
        {
            P0ZoneVentilation ZoneVentilation = pZone.ZoneVentilation;
            P2NetEnergyPerMonth NetEnergyPerMonth;
            float fOutsideTemp = 0f;
            float fOutsideTempFor3D = -1f;

            P0MonthlyValue ActOutsideTemperatures = new P0MonthlyValue();

            float fActTempFromWUET = 0f;
            bool bWithHeatRecovery = false;

            foreach (P6RVDomain ActResiDomain in pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
            {
                // A domain without results parameters or a linked unit writes nothing, so earlier
                // monthly values stay in place.
                if (ActResiDomain.ResultsParameterRVDomain == null) { continue; };
                if (ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit == null) { continue; };

                bWithHeatRecovery = ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.bRVHeatExchanger;
                if (ActResiDomain.enRVSystem == RVSystem.ExhaustSystem) { bWithHeatRecovery = false; };
                if (ActResiDomain.enRVSystem == RVSystem.SupplySystem) { bWithHeatRecovery = false; };

                if (bWithHeatRecovery == true)
                {
                    ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.feta_WRG = Standard_eta_WRG(ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.beta_WRG_Standard, ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.feta_WRG, ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.bImprovedStandardBoundary, ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.bSystemAgeUpTo1999, ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.enumDefrostingOperation);

                    if (ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.beta_WRG_Standard == true)
                    {
                        ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Frost = 0f;
                        ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Waerme = 0f;
                        ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Dicht = 0f;
                        fActTempFromWUET = ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.feta_WRG;
                    }
                    else
                    {
                        ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Frost = theAdditionalInterfaces.theP6MethodParameters.Get_f_v_WUET_Frost(ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.enumDefrostingOperation, ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.enumSwitchOffSupplyFan);
                        ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Waerme = theAdditionalInterfaces.theP6MethodParameters.Get_f_v_WUET_Waerme(ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.enumHeatLossVentilationUnit);
                        ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Dicht = theAdditionalInterfaces.theP6MethodParameters.Get_f_v_WUET_Dicht(ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.enumAirTightnessVentilationUnit);
                        fActTempFromWUET = ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.feta_WRG * (1 - ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Frost - ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Waerme - ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Dicht);
                    }

                    ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.feta_WUET_mth.SetConstantValues(fActTempFromWUET);
                    if (pForEnEV == true)
                    {
                        // Picks the temperature the supply air is moved toward by heat recovery.
                        // It is the P6 default when pForEnEV is set; otherwise it is the unit's
                        // design value if above 0.0001. A design value of zero or below falls back
                        // to the default.
                        fOutsideTempFor3D = theAdditionalInterfaces.theP6MethodParameters.Defaults.ftheta_ex;
                    }
                    else
                    {
                        if (ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ftheta_ex_design > 0.0001f)
                        {
                            fOutsideTempFor3D = ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.ftheta_ex_design;
                        }
                        else
                        {
                            fOutsideTempFor3D = theAdditionalInterfaces.theP6MethodParameters.Defaults.ftheta_ex;
                        }
                    }
                    if (pZone.ResultsParameterZone.IsHeated == true)
                    {
                        for (int i = 0; i < 12; i++)
                        {
                            fOutsideTemp = pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i];
                            // Example: outside 0, reference 20, effective recovery 0.64 gives 0 +
                            // 0.64 * 20 = 12.8. With recovery 0 the result is the monthly outside
                            // temperature.
                            ActOutsideTemperatures[i] = fOutsideTemp +
                                ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.feta_WUET_mth[i] * (fOutsideTempFor3D - fOutsideTemp);

                            NetEnergyPerMonth = pZone.P2Results.Q_h_b_a[i];
                            NetEnergyPerMonth.Q_b_nutz.H_V.ftheta_V_mech = ActOutsideTemperatures[i];
                            if (pZone.bHasNonOperatingTimes)
                            {
                                NetEnergyPerMonth.Q_b_we.H_V.ftheta_V_mech = ActOutsideTemperatures[i];
                            }
                        }
                    }
                    // The cooling balances get the same monthly values as the heating balances,
                    // recomputed from the same inputs.
                    if (pZone.ResultsParameterZone.IsCooled == true)
                    {
                        for (int i = 0; i < 12; i++)
                        {
                            fOutsideTemp = pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i];
                            ActOutsideTemperatures[i] = fOutsideTemp +
                                ActResiDomain.ResultsParameterRVDomain.LinkedRVUnit.feta_WUET_mth[i] * (fOutsideTempFor3D - fOutsideTemp);

                            NetEnergyPerMonth = pZone.P2Results.Q_c_b_a[i];
                            NetEnergyPerMonth.Q_b_nutz.H_V.ftheta_V_mech = ActOutsideTemperatures[i];
                            if (pZone.bHasNonOperatingTimes == true)
                            {
                                NetEnergyPerMonth.Q_b_we.H_V.ftheta_V_mech = ActOutsideTemperatures[i];
                            }
                        }
                    }
                }
                else
                {
                    // Without recovery, each month's supply air is the plain monthly outside
                    // temperature, in both the heating and the cooling balances.
                    if (pZone.ResultsParameterZone.IsHeated == true)
                    {
                        for (int i = 0; i < 12; i++)
                        {
                            fOutsideTemp = pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i];

                            NetEnergyPerMonth = pZone.P2Results.Q_h_b_a[i];
                            NetEnergyPerMonth.Q_b_nutz.H_V.ftheta_V_mech = fOutsideTemp;
                            if (pZone.bHasNonOperatingTimes)
                            {
                                NetEnergyPerMonth.Q_b_we.H_V.ftheta_V_mech = fOutsideTemp;
                            }
                        }
                    }
                    if (pZone.ResultsParameterZone.IsCooled == true)
                    {
                        for (int i = 0; i < 12; i++)
                        {
                            fOutsideTemp = pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i];

                            NetEnergyPerMonth = pZone.P2Results.Q_c_b_a[i];
                            NetEnergyPerMonth.Q_b_nutz.H_V.ftheta_V_mech = fOutsideTemp;
                            if (pZone.bHasNonOperatingTimes == true)
                            {
                                NetEnergyPerMonth.Q_b_we.H_V.ftheta_V_mech = fOutsideTemp;
                            }
                        }
                    }
                }
            };
        }

        /// <summary>
        /// Returns the heat recovery rate to use: pInput when pStandard is false, else a standard
        /// value built from the flags. The base is 0.6, or 0.8 with pImprovedStandardBoundary,
        /// times 0.9 for pSystemAgeUpTo1999, times 1.1 for energetic defrosting. Examples: 0.6 *
        /// 0.9 * 1.1 = 0.594, and 0.8 * 1.1 = 0.88.
        /// </summary>
        protected internal virtual float Standard_eta_WRG(bool pStandard, float pInput, bool pImprovedStandardBoundary, bool pSystemAgeUpTo1999, short pDefrostingOperation)
        {
            float fActValue = 0f;
            if (pStandard == true)
            {
                if (pImprovedStandardBoundary == false)
                {
                    fActValue = 0.6f;
                }
                else
                {
                    fActValue = 0.8f;
                }
                if (pSystemAgeUpTo1999 == true)
                {
                    fActValue = fActValue * 0.9f;
                };
                // pDefrostingOperation arrives as a short and is compared against the enum value
                // cast to short; any other value leaves the rate unscaled.
                if (pDefrostingOperation == (short)DefrostingOperation.energetic)
                {
                    fActValue = fActValue * 1.1f;
                }
                return fActValue;
            }
            else
            {
                return pInput;
            }
        }
    }

}
