/*
 * Derives supply-air temperatures for residential mechanical ventilation with heat recovery, at
 * the heating and cooling design points and for each month, and writes them into the zone's P2
 * results. Both calculation methods walk every residential ventilation domain of the zone that has
 * a linked unit. For each one they decide whether heat recovery applies and settle the unit's
 * recovery efficiency through Standard_eta_WRG and three loss factors. That efficiency is stored
 * on the unit as a constant monthly profile and then used to move the outside temperature toward a
 * reference temperature. Every domain writes to the same zone fields, so with several domains the
 * last one processed determines the stored temperatures.
 */
using DIN18599DataModel.DIN18599MethodParameters.P3AirConditioning;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P3AirConditioning;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P2HeatingCooling;
using BeldeRen;
using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;

namespace QuavoNix.P3Calculator2011
{
    /// <summary>
    /// Calculation of supply air temperatures for residential ventilation.
    /// </summary>
    internal class P3CalculatorTemperature2011 : DIN18599P3Calculator.P3CalculatorTemperature
    {
        internal P3CalculatorTemperature2011(AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces) { }

        #region protected methods

        /// <summary>
        /// Calculation of supply air temperatures (for heat recovery systems).
        /// Required for maximum power calculation.
        /// </summary>
        /// <param name="pBuilding">Reference to building.</param>
        /// <param name="pZone">Reference to zone.</param>
        /// <param name="pForEnEV">Indication for EnEV calc.</param>
        protected internal override void Calculate_SupplyAirTemperatureResidential_MaxPower(
            DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, 
            DIN18599DataModel.P0GeneralModel.P0Zone pZone, bool pForEnEV)
        {
            float f_e = -1.0f;
            P0MonthlyValue f_e_mth = new P0MonthlyValue();
            float f_e_temp = 0.0f;

            DIN18599DataModel.P0GeneralModel.P0ZoneVentilation theZoneVent;
            theZoneVent = pZone.ZoneVentilation;

            // Heat recovery counts only when the linked unit has a heat exchanger and the domain
            // is neither an exhaust-only nor a supply-only system. Any other system type keeps the
            // unit's flag as it is.
            bool bHasWRGSystem = false;
            foreach (DIN18599DataModel.P6ResidentialVentilation.P6RVDomain domain in theZoneVent.DomainsForMechanicalVentilationForResidentialZones)
            {
                // Domains without results or without a linked unit are skipped and write nothing.
                if (domain.ResultsParameterRVDomain != null &&
                    domain.ResultsParameterRVDomain.LinkedRVUnit != null)
                {
                    bHasWRGSystem = domain.ResultsParameterRVDomain.LinkedRVUnit.bRVHeatExchanger;

                    if (domain.enRVSystem == DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem.ExhaustSystem)
                    {
                        bHasWRGSystem = false;
                    }

                    if (domain.enRVSystem == DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem.SupplySystem)
                    {
                        bHasWRGSystem = false;
                    }

                    if (bHasWRGSystem == true)
                    {
                        // The efficiency is written back onto the unit. With beta_WRG_Standard
                        // set, a standard value derived from the flags replaces it; otherwise the
                        // entered value comes back unchanged. Either way, repeated runs give the
                        // same result.
                        domain.ResultsParameterRVDomain.LinkedRVUnit.feta_WRG
                             = Standard_eta_WRG(
                                 domain.ResultsParameterRVDomain.LinkedRVUnit.beta_WRG_Standard,
                                 domain.ResultsParameterRVDomain.LinkedRVUnit.feta_WRG,
                                 domain.ResultsParameterRVDomain.LinkedRVUnit.bImprovedStandardBoundary,
                                 domain.ResultsParameterRVDomain.LinkedRVUnit.bSystemAgeUpTo1999,
                                 domain.ResultsParameterRVDomain.LinkedRVUnit.enumDefrostingOperation);

                        // A standard efficiency is used directly, with the three loss factors
                        // cleared. An entered efficiency is reduced by the frost, heat-loss and
                        // tightness factors looked up from the P6 method parameters; e.g. 0.8 × (1
                        // − 0.05 − 0.03 − 0.02) = 0.72.
                        if (domain.ResultsParameterRVDomain.LinkedRVUnit.beta_WRG_Standard == true)
                        {
                            domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Frost = 0.0f;
                            domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Waerme = 0.0f;
                            domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Dicht = 0.0f;
                            f_e_temp = domain.ResultsParameterRVDomain.LinkedRVUnit.feta_WRG;
                        }
                        else
                        {
                            domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Frost =
                                theAdditionalInterfaces.theP6MethodParameters.Get_f_v_WUET_Frost(
                                    domain.ResultsParameterRVDomain.LinkedRVUnit.enumDefrostingOperation, domain.ResultsParameterRVDomain.LinkedRVUnit.enumSwitchOffSupplyFan);
                            domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Waerme =
                                theAdditionalInterfaces.theP6MethodParameters.Get_f_v_WUET_Waerme(
                                    domain.ResultsParameterRVDomain.LinkedRVUnit.enumHeatLossVentilationUnit);
                            domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Dicht =
                                theAdditionalInterfaces.theP6MethodParameters.Get_f_v_WUET_Dicht(
                                    domain.ResultsParameterRVDomain.LinkedRVUnit.enumAirTightnessVentilationUnit);

                            f_e_temp = domain.ResultsParameterRVDomain.LinkedRVUnit.feta_WRG *
                                (1.0f - domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Frost - domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Waerme -
                                domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Dicht);
                        }

                        // Every month gets the same efficiency, so the month index read below (11,
                        // 6 or 8) does not change the result.
                        domain.ResultsParameterRVDomain.LinkedRVUnit.feta_WUET_mth.SetConstantValues(f_e_temp);

                        if (pForEnEV)
                        {
                            f_e = theAdditionalInterfaces.theP6MethodParameters.Defaults.ftheta_ex;
                        }
                        else 
                        {
                            if (domain.ResultsParameterRVDomain.LinkedRVUnit.ftheta_ex_design > 0.0001f)
                            {
                                f_e = domain.ResultsParameterRVDomain.LinkedRVUnit.ftheta_ex_design;
                            }
                            else
                            {
                                f_e = theAdditionalInterfaces.theP6MethodParameters.Defaults.ftheta_ex;
                            }
                        }

                        // - heating -
                        // october - march
                        // extended during the whole year -> original values does not match for ductheating and air cooling since psi_R is used
                        if (pZone.ResultsParameterZone.IsHeated)
                        {
                            // Design supply temperature = design outside temperature + efficiency
                            // × (heating setpoint − design outside temperature). Example: −12 °C
                            // outside, a 20 °C setpoint and efficiency 0.6 give −12 + 0.6 × 32 =
                            // 7.2 °C.
                            pZone.P2Results.Qdot_h_max.ftheta_V_mech_MaxHeatingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Heating.ftheta_e +
                                domain.ResultsParameterRVDomain.LinkedRVUnit.feta_WUET_mth[11] *
                                (pZone.ResultsParameterZone.ftheta_i_h_setpoint - pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Heating.ftheta_e);
                        }
                        
                        // - cooling -
                        // july & august
                        if (pZone.ResultsParameterZone.IsCooled)
                        {
                            // The July and September cooling design points use the same formula
                            // with their own design outside temperatures, again taking the zone's
                            // heating setpoint as the inner temperature.
                            pZone.P2Results.Qdot_c_max.Qdot_c_max_july.ftheta_V_mech_MaxCoolingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_July.ftheta_e +
                                domain.ResultsParameterRVDomain.LinkedRVUnit.feta_WUET_mth[6] *
                                (pZone.ResultsParameterZone.ftheta_i_h_setpoint - pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_July.ftheta_e);
                            // september
                            pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.ftheta_V_mech_MaxCoolingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_September.ftheta_e +
                                domain.ResultsParameterRVDomain.LinkedRVUnit.feta_WUET_mth[8] *
                                (pZone.ResultsParameterZone.ftheta_i_h_setpoint - pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_September.ftheta_e);
                        }
                    }
                    else //no heat recovery system
                    {
                        // Without heat recovery, the supply air is taken at the design outside
                        // temperature itself.
                        if (pZone.ResultsParameterZone.IsHeated)
                        {
                            pZone.P2Results.Qdot_h_max.ftheta_V_mech_MaxHeatingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Heating.ftheta_e;
                        }
                        // These cooling values are written whenever Qdot_c_max exists, not only
                        // for cooled zones.
                        if (pZone.P2Results.Qdot_c_max != null)
                        {
                            pZone.P2Results.Qdot_c_max.Qdot_c_max_july.ftheta_V_mech_MaxCoolingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_July.ftheta_e;
                            pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.ftheta_V_mech_MaxCoolingPower = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_September.ftheta_e;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Calculation of monthly mean supply air temperatures (for heat recovery usage).
        /// </summary>
        /// <param name="pBuilding">Reference to building.</param>
        /// <param name="pZone">Reference to zone.</param>
        /// <param name="pForEnEV">Indication for EnEV calc.</param>
        protected internal override void Calculate_SupplyAirTemperatureResidential_Monthly(
            DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding,
            DIN18599DataModel.P0GeneralModel.P0Zone pZone,
            bool pForEnEV)
        {
            DIN18599DataModel.P0GeneralModel.P0ZoneVentilation theZoneVent;
            theZoneVent = pZone.ZoneVentilation;

            DIN18599DataModel.P2HeatingCooling.P2NetEnergyPerMonth tempNetenergy;
            float f_aussen = 0.0f;

            float f_e = -1.0f;
            P0MonthlyValue f_e_mth = new P0MonthlyValue();
            float f_e_temp = 0.0f;


            // The heat-recovery decision and efficiency setup from the maximum-power method are
            // repeated here, so this method does not depend on that one having run first.
            bool bHasWRGSystem = false;
            foreach (DIN18599DataModel.P6ResidentialVentilation.P6RVDomain domain in theZoneVent.DomainsForMechanicalVentilationForResidentialZones)
            {
                if (domain.ResultsParameterRVDomain != null &&
                  domain.ResultsParameterRVDomain.LinkedRVUnit != null)
                {
                    bHasWRGSystem = domain.ResultsParameterRVDomain.LinkedRVUnit.bRVHeatExchanger;

                    if (domain.enRVSystem == DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem.ExhaustSystem)
                    {
                        bHasWRGSystem = false;
                    }

                    if (domain.enRVSystem == DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem.SupplySystem)
                    {
                        bHasWRGSystem = false;
                    }

                    if (bHasWRGSystem == true)
                    {
                        domain.ResultsParameterRVDomain.LinkedRVUnit.feta_WRG
                             = Standard_eta_WRG(
                                 domain.ResultsParameterRVDomain.LinkedRVUnit.beta_WRG_Standard,
                                 domain.ResultsParameterRVDomain.LinkedRVUnit.feta_WRG,
                                 domain.ResultsParameterRVDomain.LinkedRVUnit.bImprovedStandardBoundary,
                                 domain.ResultsParameterRVDomain.LinkedRVUnit.bSystemAgeUpTo1999,
                                 domain.ResultsParameterRVDomain.LinkedRVUnit.enumDefrostingOperation);

                        // As in the maximum-power method, a standard efficiency is used as is,
                        // while an entered one is reduced by the three looked-up loss factors.
                        if (domain.ResultsParameterRVDomain.LinkedRVUnit.beta_WRG_Standard == true)
                        {
                            domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Frost = 0.0f;
                            domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Waerme = 0.0f;
                            domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Dicht = 0.0f;
                            f_e_temp = domain.ResultsParameterRVDomain.LinkedRVUnit.feta_WRG;
                        }
                        else
                        {
                            domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Frost =
                                theAdditionalInterfaces.theP6MethodParameters.Get_f_v_WUET_Frost(
                                    domain.ResultsParameterRVDomain.LinkedRVUnit.enumDefrostingOperation, domain.ResultsParameterRVDomain.LinkedRVUnit.enumSwitchOffSupplyFan);
                            domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Waerme =
                                theAdditionalInterfaces.theP6MethodParameters.Get_f_v_WUET_Waerme(
                                    domain.ResultsParameterRVDomain.LinkedRVUnit.enumHeatLossVentilationUnit);
                            domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Dicht =
                                theAdditionalInterfaces.theP6MethodParameters.Get_f_v_WUET_Dicht(
                                    domain.ResultsParameterRVDomain.LinkedRVUnit.enumAirTightnessVentilationUnit);

                            f_e_temp = domain.ResultsParameterRVDomain.LinkedRVUnit.feta_WRG *
                                (1.0f - domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Frost - domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Waerme -
                                domain.ResultsParameterRVDomain.LinkedRVUnit.ff_v_WUET_Dicht);
                        }

                        domain.ResultsParameterRVDomain.LinkedRVUnit.feta_WUET_mth.SetConstantValues(f_e_temp);

                        // Reference temperature f_e is the P6 default exhaust temperature for EnEV
                        // runs. Otherwise it is the unit's design exhaust temperature when that
                        // exceeds 0.0001, and the same default when it does not.
                        if (pForEnEV)
                        {
                            f_e = theAdditionalInterfaces.theP6MethodParameters.Defaults.ftheta_ex;
                        }
                        else
                        {
                            if (domain.ResultsParameterRVDomain.LinkedRVUnit.ftheta_ex_design > 0.0001f)
                            {
                                f_e = domain.ResultsParameterRVDomain.LinkedRVUnit.ftheta_ex_design;
                            }
                            else
                            {
                                f_e = theAdditionalInterfaces.theP6MethodParameters.Defaults.ftheta_ex;
                            }
                        }

                        if (pZone.ResultsParameterZone.IsHeated)
                        {
                            for (int i = 0; i < 12; i++)
                            {
                                f_aussen = pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i];
                                // Monthly supply temperature = outside temperature + efficiency ×
                                // (f_e − outside temperature). Example: 2 °C outside, f_e = 21 °C
                                // and efficiency 0.72 give 2 + 0.72 × 19 ≈ 15.7 °C.
                                f_e_mth[i] = f_aussen + domain.ResultsParameterRVDomain.LinkedRVUnit.feta_WUET_mth[i] * (f_e - f_aussen);

                                // The temperature is written to the month's Q_b_nutz entry, and
                                // also to Q_b_we only when the zone has non-operating times.
                                tempNetenergy = pZone.P2Results.Q_h_b_a[i];
                                tempNetenergy.Q_b_nutz.H_V.ftheta_V_mech = f_e_mth[i];
                                if (pZone.bHasNonOperatingTimes)
                                {
                                    tempNetenergy.Q_b_we.H_V.ftheta_V_mech = f_e_mth[i];
                                }
                            }
                        }

                        if (pZone.ResultsParameterZone.IsCooled)
                        {
                            // Cooled zones get the same monthly temperatures in their cooling
                            // net-energy entries; f_e_mth is simply computed again.
                            for (int i = 0; i < 12; i++)
                            {
                                f_aussen = pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i];
                                f_e_mth[i] = f_aussen + domain.ResultsParameterRVDomain.LinkedRVUnit.feta_WUET_mth[i] * (f_e - f_aussen);

                                tempNetenergy = pZone.P2Results.Q_c_b_a[i];
                                tempNetenergy.Q_b_nutz.H_V.ftheta_V_mech = f_e_mth[i];
                                if (pZone.bHasNonOperatingTimes)
                                {
                                    tempNetenergy.Q_b_we.H_V.ftheta_V_mech = f_e_mth[i];
                                }
                            }
                        }
                    }
                    else
                    {
                        // Without heat recovery, the supply temperature equals the month's outside
                        // temperature.
                        if (pZone.ResultsParameterZone.IsHeated)
                        {
                            for (int i = 0; i < 12; i++)
                            {
                                f_aussen = pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i];

                                tempNetenergy = pZone.P2Results.Q_h_b_a[i];
                                tempNetenergy.Q_b_nutz.H_V.ftheta_V_mech = f_aussen;
                                if (pZone.bHasNonOperatingTimes)
                                {
                                    tempNetenergy.Q_b_we.H_V.ftheta_V_mech = f_aussen;
                                }
                            }
                        }

                        if (pZone.ResultsParameterZone.IsCooled)
                        {
                            for (int i = 0; i < 12; i++)
                            {
                                f_aussen = pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i];

                                tempNetenergy = pZone.P2Results.Q_c_b_a[i];
                                tempNetenergy.Q_b_nutz.H_V.ftheta_V_mech = f_aussen;
                                if (pZone.bHasNonOperatingTimes)
                                {
                                    tempNetenergy.Q_b_we.H_V.ftheta_V_mech = f_aussen;
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Calculates the heat recovery efficiency according to DIN V 4701-10.
        /// </summary>
        /// <param name="pStandard"></param>
        /// <param name="pInput"></param>
        /// <param name="pImprovedStandardBoundary"></param>
        /// <param name="pSystemAgeUpTo1999"></param>
        /// <param name="pDefrostingOperation"></param>
        /// <returns></returns>
        protected internal override float Standard_eta_WRG(bool pStandard, float pInput, bool pImprovedStandardBoundary, bool pSystemAgeUpTo1999, short pDefrostingOperation)
        {
            float f_temp = 0.0f;
            // Unless pStandard is set, pInput is returned unchanged. A standard efficiency starts
            // at 0.6, or at 0.8 with the improved boundary.
            if (pStandard)
            {
                // eta_WRG_min_DIN:
                if (pImprovedStandardBoundary == false)
                {
                    //normal boundary zur 4701-10 = 0.6;
                    f_temp = 0.6f;
                }
                else
                {
                    //improved boundary = 0.8
                    f_temp = 0.8f;
                }

                // The age and defrosting adjustments multiply: improved 0.8 becomes 0.72 for
                // systems up to 1999, and defrosting code 2 then gives 0.792.
                if (pSystemAgeUpTo1999)
                {
                    f_temp *= 0.9f;
                }

                if (pDefrostingOperation == 2) //recirculating
                {
                    f_temp *= 1.1f;
                }

                return f_temp;

            }
            // else reach default value
            return pInput;
        }
        #endregion
    }
}
