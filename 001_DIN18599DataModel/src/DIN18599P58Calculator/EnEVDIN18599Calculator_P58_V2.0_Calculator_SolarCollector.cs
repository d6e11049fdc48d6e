/*
 * Computes solar thermal collector yields and boiler losses, heat gains and auxiliary energy,
 * month by month, and writes every result into the component objects it is given.
 * Calculate_Solar_heating either takes simulation values capped at demand, or calls
 * CalculateCollectorYield. CalculateCollectorYield first applies standard parameters and runs
 * CalculateMonthlySolarYield with zero temperature corrections to get the best daily yield per
 * unit area. It uses that to size the required area and optimal storage, derives area and storage
 * corrections, runs the yield a second time, and scales it by collector area. The boiler heating
 * path interpolates losses and auxiliary power over load ratio beta_h; the DHW path derives its
 * efficiency in ParameterBoilerDHW before its monthly loop.
 */
using System;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.DIN18599Utilities;

namespace DIN18599P58Calculator
{
    internal partial class P58CalculatorGenerationAmendment1 : P58CalculatorGeneration
    {
        /// <summary>
        /// Fills Theta_K_diff, qquer_sol_mth and fmaxqquer_sol_d on the component. It is called
        /// twice per yield calculation, and the second run sees the corrections stored in
        /// fDeltaTheta_KorrK and fDeltaTheta_KorrS. Example with eta_0*IAM_50 = 0.75, k_1 = 3.5,
        /// k_2 = 0.015, Theta_K_diff = 30 and collector irradiance 500: efficiency is 0.75 - 0.21 -
        /// 0.027 = 0.513, so that hour adds 256.5.
        /// </summary>
        protected internal void CalculateMonthlySolarYield(P58HeatGeneratorSolarComponent solarComponent, P58HeatGeneratorSolar solarGenerator)
        {
            short orientationClass;
            float reductionFactor;
            float irradiance;
            float efficiency;
            float hourlyYield;
            float collectorIrradiance;
            float dailyYield;
            // The orientation class and slope class together select the irradiance reduction
            // factor from the method parameter tables.
            orientationClass = Utilities.GetOrientation(solarComponent.fOrientation);
            short slopeClass = GetSlopeClass(solarComponent.fSlope);
            // Slopes below 15 degrees give class 0, and the orientation class is then forced to 0,
            // so a near-flat collector uses one table entry whatever its azimuth.
            if (slopeClass == 0)
            {
                orientationClass = 0;
            }
            // Reset because the method runs more than once on the same component; Math.Max below
            // would otherwise keep the maximum from the earlier run.
            solarComponent.fmaxqquer_sol_d = 0f;
            reductionFactor = 0f;
            dailyYield = 0f;
            irradiance = 0f;
            collectorIrradiance = 0f;
            efficiency = 0f;
            hourlyYield = 0f;
            // Months are zero-based, 0 to 11, as in every monthly array in this class.
            for (short month = 0; month < 12; month = (short)(month + 1))
            {
                reductionFactor = theAdditionalInterfaces.theP58MethodParameters.Get_f_HN_solar(slopeClass, orientationClass, month);
                solarComponent.Theta_K_diff[(int)month] = theAdditionalInterfaces.theP58MethodParameters.Get_thetaDiff_solar(orientationClass, month);
                // The area and storage corrections shift the collector temperature difference. A
                // positive shift lowers efficiency through the k_1 and k_2 terms.
                solarComponent.Theta_K_diff[(int)month] += solarComponent.fDeltaTheta_KorrK + solarComponent.fDeltaTheta_KorrS;
                dailyYield = 0f;
                // Only hours 4 to 21 inclusive are summed, which is 18 hourly values per
                // representative day.
                for (short hour = 4; hour <= 21; hour = (short)(hour + 1))
                {
                    irradiance = theAdditionalInterfaces.theP58MethodParameters.Get_q_sol_s45(hour, month);
                    collectorIrradiance = reductionFactor * irradiance;
                    efficiency = 0f;
                    // Irradiance at or below 0.01 leaves efficiency at 0, which also keeps the
                    // division by collectorIrradiance away from zero.
                    if (collectorIrradiance > 0.01f)
                    {
                        efficiency = solarGenerator.feta_0 * solarGenerator.fIAM_50 - solarGenerator.fk_1 * solarComponent.Theta_K_diff[(int)month] / collectorIrradiance - solarGenerator.fk_2 * solarComponent.Theta_K_diff[(int)month] * solarComponent.Theta_K_diff[(int)month] / collectorIrradiance;
                    }
                    // Written as !(efficiency > 0f) so that negative values and NaN both become 0.
                    // Heat losses can then never make an hour's yield negative.
                    if (!(efficiency > 0f))
                    {
                        efficiency = 0f;
                    }
                    hourlyYield = efficiency * collectorIrradiance;
                    dailyYield = dailyYield + hourlyYield;
                }
                // The hourly sum is divided by 1000 before it is compared and multiplied by the
                // days in the month.
                dailyYield = dailyYield * 0.001f;
                // The highest daily yield over the twelve months is kept, and
                // CalculateCollectorYield divides by it to size the required collector area.
                solarComponent.fmaxqquer_sol_d = Math.Max(solarComponent.fmaxqquer_sol_d, dailyYield);
                solarComponent.qquer_sol_mth[(int)month] = dailyYield * Utilities.GetDaysPerMonth(month);
            }
        }

        /// <summary>
        /// Maps the ratio of actual to required collector area onto a temperature correction that
        /// is at most 0. Example: area 3 and required 4 give ratio 0.75 and a correction of -20 +
        /// 15 = -5. With checkBoundaries set, a ratio below 0.5 or of 4 and above raises error 0044
        /// and returns -1, which CalculateCollectorYield tests for. Float division does not throw:
        /// a required area of 0 with a positive area gives infinity and reaches the last branch.
        /// </summary>
        private float GetCollectorAreaCorrection(float area, float requiredArea, P58HeatGeneratorSolarComponent solarComponent, bool checkBoundaries)
        {
            float ratio = area / requiredArea;
            if (ratio < 0.5f)
            {
                if (checkBoundaries)
                {
                    this.theAdditionalInterfaces.theEvents.TriggerError(solarComponent.strObjectID, solarComponent.strName, (short)31, "P58_Calculator_Error_0044", String.Format("{0:F1}m² < Ac < {1:F1}m², Ac={2:F1}m²", 0.5f * requiredArea, 4f * requiredArea, area), true);
                    return -1f;
                }
                // Below half the required area and with checking off, the correction is a flat
                // -10.
                return Math.Min(-10f, 0f);
            }
            else if (ratio < 1f)
            {
                // Between half and full required area, the correction rises linearly from -10 at
                // ratio 0.5 to 0 at ratio 1.
                return Math.Min(-20f + 20f * ratio, 0f);
            }
            else if (ratio < 4f)
            {
                return Math.Min(-14f + 14f * ratio, 0f);
            }
            else if (checkBoundaries)
            {
                this.theAdditionalInterfaces.theEvents.TriggerError(solarComponent.strObjectID, solarComponent.strName, (short)31, "P58_Calculator_Error_0044", String.Format("{0:F1}m² < Ac < {1:F1}m², Ac={2:F1}m²", 0.5f * requiredArea, 4f * requiredArea, area), true);
                return -1f;
            }
            return Math.Min(42f, 0f);
        }

        /// <summary>
        /// Maps the ratio of installed to optimal storage volume onto a temperature correction
        /// clamped to at least -9. Example: ratio 0.75 gives 8 - 6 = 2, ratio 2 gives 2 - 4 = -2,
        /// and ratio 3 gives -4. With checkBoundaries set, a ratio outside [0.5, 4) raises error
        /// 0045 and returns 1. The caller stores that 1 as the correction and does not test it.
        /// </summary>
        private float GetStorageVolumeCorrection(float storageVolume, float optimalVolume, P58HeatGeneratorSolarComponent solarComponent, bool checkBoundaries)
        {
            float ratio = storageVolume / optimalVolume;
            if (ratio < 0.5f)
            {
                if (checkBoundaries)
                {
                    this.theAdditionalInterfaces.theEvents.TriggerError(solarComponent.strObjectID, solarComponent.strName, (short)31, "P58_Calculator_Error_0045", String.Format("{0:F1} l < Vs,sol + Vs,aux_c ({1:F2} l) < {2:F1} l", 0.5f * optimalVolume, storageVolume, 4f * optimalVolume), true);
                    return 1f;
                }
                // Below half the optimal volume and with checking off, the correction is a flat
                // +4.
                return Math.Max(4f, -9f);
            }
            else if (ratio < 1f)
            {
                return Math.Max(8f - 8f * ratio, -9f);
            }
            else if (ratio < 4f)
            {
                return Math.Max(2f - 2f * ratio, -9f);
            }
            else if (checkBoundaries)
            {
                this.theAdditionalInterfaces.theEvents.TriggerError(solarComponent.strObjectID, solarComponent.strName, (short)31, "P58_Calculator_Error_0045", String.Format("{0:F1} l < Vs,sol + Vs,aux_c ({1:F2} l) < {2:F1} l", 0.5f * optimalVolume, storageVolume, 4f * optimalVolume), true);
                return 1f;
            }
            // At four or more times the optimal volume with checking off, the clamp yields -9.
            return Math.Max(-24f, -9f);
        }

        /// <summary>
        /// Produces the monthly solar contributions fQ_h_sol and fQ_w_sol, the solar fractions, the
        /// output quantities and the auxiliary energy. It reads the DHW operating data through the
        /// linked DHW unit, so LinkedDHWUnit and its OperatingData must be set before this is
        /// called.
        /// </summary>
        protected internal override void Calculate_Solar_heating(P58HeatGeneratorSolarComponent pSolar, P5OperatingData pOP, DIN18599Building pBuilding)
        {
            P8DHWGenerationUnit dhwUnit;
            P8OperatingData dhwOperatingData;
            P58HeatGeneratorSolar solarGenerator;
            short month;
            float usableYield;
            short dhwMonth;
            dhwUnit = pSolar.LinkedDHWUnit;
            dhwOperatingData = dhwUnit.OperatingData;
            solarGenerator = (P58HeatGeneratorSolar)pSolar.Generator;
            if (pSolar.ExternalDataFromSimulation_Heating != null)
            {
                // AddUp runs before the fValue test below, which decides whether simulation data
                // replaces the calculation.
                pSolar.ExternalDataFromSimulation_Heating.AddUp();
            }
            // When simulation data for heating is present and positive, it replaces the
            // calculation. Each month is capped at the demand. The DHW simulation array is used
            // only when it is set.
            if (pSolar.ExternalDataFromSimulation_Heating != null && pSolar.ExternalDataFromSimulation_Heating.fValue > 0f)
            {
                for (month = 0; month < 12; month = (short)(month + 1))
                {
                    pSolar.fQ_h_sol[(int)month] = Math.Min(pSolar.ExternalDataFromSimulation_Heating[(int)month], pOP.Monthly[(int)month].fQ_x_outg);
                }
                if (pSolar.ExternalDataFromSimulation_DHW != null)
                {
                    for (dhwMonth = 0; dhwMonth < 12; dhwMonth = (short)(dhwMonth + 1))
                    {
                        pSolar.fQ_w_sol[(int)dhwMonth] = Math.Min(pSolar.ExternalDataFromSimulation_DHW[(int)dhwMonth], dhwOperatingData.Monthly[(int)dhwMonth].fQ_w_outg);
                    }
                }
                // The simulation branch returns here, so fractions, output quantities and
                // auxiliary energy are not written on this path.
                return;
            }
            // Sets fQ_K_sol, the monthly collector yield, which the loop below splits between
            // heating and DHW.
            CalculateCollectorYield(pSolar, pOP, dhwOperatingData, pBuilding);
            for (month = 0; month < 12; month = (short)(month + 1))
            {
                // Usable solar heat is capped at the combined heating and DHW demand of the month.
                usableYield = Math.Min(pSolar.fQ_K_sol[(int)month], pOP.Monthly[(int)month].fQ_x_outg + dhwOperatingData.Monthly[(int)month].fQ_w_outg);
                // Usable heat is split in proportion to demand. Example: yield 150, heating 200
                // and DHW 100 give 100 to heating here and 50 to DHW on the next line.
                pSolar.fQ_h_sol[(int)month] = usableYield * pOP.Monthly[(int)month].fQ_x_outg / (pOP.Monthly[(int)month].fQ_x_outg + dhwOperatingData.Monthly[(int)month].fQ_w_outg);
                pSolar.fQ_w_sol[(int)month] = usableYield * dhwOperatingData.Monthly[(int)month].fQ_w_outg / (pOP.Monthly[(int)month].fQ_x_outg + dhwOperatingData.Monthly[(int)month].fQ_w_outg);
                // Both fractions guard against zero demand and fall back to 0.
                pSolar.fGeneratorFractionHeating[(int)month] = pOP.Monthly[(int)month].fQ_x_outg > 0f ? pSolar.fQ_h_sol[(int)month] / pOP.Monthly[(int)month].fQ_x_outg : 0f;
                pSolar.fGeneratorFractionDHW[(int)month] = dhwOperatingData.Monthly[(int)month].fQ_w_outg > 0f ? pSolar.fQ_w_sol[(int)month] / dhwOperatingData.Monthly[(int)month].fQ_w_outg : 0f;
                pSolar.ResultsEnergy.fQ_x[(int)month] = pSolar.fQ_h_sol[(int)month];
                pSolar.fQ_outg_g[(int)month] = pOP.Monthly[(int)month].fQ_x_outg;
                pSolar.fQ_outg_h_g[(int)month] = pOP.Monthly[(int)month].fQ_x_outg;
                pSolar.fQ_outg_w_g[(int)month] = pOP.Monthly[(int)month].fQ_w_outg;
                // Auxiliary energy comes from simulation data when present. Otherwise it is 2.5 %
                // of the solar heat when the standard flag is set, or else pump power times
                // monthly running time, scaled by 1/1000.
                if (pSolar.ExternalDataFromSimulation_Aux_Heating != null)
                {
                    pSolar.ResultsEnergy.fQ_x_aux[(int)month] = pSolar.ExternalDataFromSimulation_Aux_Heating[(int)month];
                    pSolar.fQ_w_g_aux[(int)month] = pSolar.ExternalDataFromSimulation_Aux_DHW[(int)month];
                }
                else if (solarGenerator.bQ_w_g_aux_Standard)
                {
                    pSolar.ResultsEnergy.fQ_x_aux[(int)month] = 0.025f * pSolar.fQ_h_sol[(int)month];
                    pSolar.fQ_w_g_aux[(int)month] = 0.025f * pSolar.fQ_w_sol[(int)month];
                }
                else
                {
                    pSolar.ResultsEnergy.fQ_x_aux[(int)month] = 0.001f * pSolar.fP_P_sol * pSolar.ft_P_sol[(int)month];
                }
            }
        }

        /// <summary>
        /// Sizes the system and computes the collector yield fQ_K_sol in two passes of
        /// CalculateMonthlySolarYield. The first pass, with both corrections at 0, finds
        /// fmaxqquer_sol_d for sizing. The second pass uses the area and storage corrections. If
        /// the area check fails, fQ_K_sol is set to 0 for every month and the method returns early.
        /// </summary>
        private void CalculateCollectorYield(P58HeatGeneratorSolarComponent solarComponent, P5OperatingData heatingOperatingData, P8OperatingData dhwOperatingData, DIN18599Building building)
        {
            P58HeatGeneratorSolar solarGenerator = (P58HeatGeneratorSolar)solarComponent.Generator;
            P8DHWGenerationUnit dhwUnit = solarComponent.LinkedDHWUnit;
            P0MonthlyValue heatingDemand = new P0MonthlyValue();
            if (heatingOperatingData != null)
            {
                for (int month = 0; month < 12; month++)
                {
                    heatingDemand[month] = heatingOperatingData.Monthly[month].fQ_x_outg;
                }
            }
            heatingDemand.AddUp();

            // Standard collector values must be in place before the first yield pass, because that
            // pass reads eta_0, k_1, k_2, IAM_50, slope and orientation.
            this.ApplyStandardSolarParameters(solarComponent);
            // Both corrections are zeroed so the first pass measures the uncorrected collector.
            solarComponent.fDeltaTheta_KorrK = 0f;
            solarComponent.fDeltaTheta_KorrS = 0f;
            this.CalculateMonthlySolarYield(solarComponent, solarGenerator);

            float dhwDailyDemand = dhwOperatingData.Q_w_outg_d;
            // heatingShare is nonzero only when the daily heating demand exceeds 0.0001.
            float heatingShare = dhwOperatingData.Q_h_outg_d > 0.0001f ? dhwOperatingData.Q_w_outg_d : 0f;
            float correctionFactor1 = 1.03f;
            float correctionFactor2 = 1.03f;
            // Example: daily demand 10, heatingShare 0 and best daily yield 3 give a required area
            // of 10 * 1.0609 / 3 ≈ 3.54. The two 1.03 factors are divided out again when fQ_K_sol
            // is formed.
            solarComponent.fA_c_Erforderlich = (dhwDailyDemand + heatingShare) * correctionFactor1 * correctionFactor2 / solarComponent.fmaxqquer_sol_d;
            // Example: daily demand 10 gives 10 * 0.6 / 1.163 / 25 * 1000 ≈ 206.4 for the solar
            // part. With ff_N = 1, the next line gives ≈ 114.6 for the auxiliary part.
            solarComponent.fV_S_sol_optimal = (heatingShare + dhwDailyDemand) * 0.6f / 1.163f / 25f * 1000f;
            solarComponent.fV_S_aux_optimal = (heatingShare + dhwDailyDemand) * 0.4f * solarComponent.LinkedStorageDHW.ff_N / 1.163f / 30f * 1000f;
            // With the standard area, the installed area equals the required area, so there is no
            // area correction.
            if (solarComponent.bA_c_Standard)
            {
                solarComponent.fA_c = solarComponent.fA_c_Erforderlich;
                solarComponent.fDeltaTheta_KorrK = 0f;
            }
            else
            {
                // The building flag turns off the boundary errors for both area and storage.
                // Without checking, out-of-range ratios get the fixed edge corrections instead.
                solarComponent.fDeltaTheta_KorrK = GetCollectorAreaCorrection(solarComponent.fA_c, solarComponent.fA_c_Erforderlich, solarComponent,
                    !building.BuildingParameters.bDoNotCheckSolarthermalAreaAgainstBoundaries);

                // -1 is the value GetCollectorAreaCorrection returns after raising its error. The
                // yield is then zero for every month and the storage correction and second pass
                // are skipped.
                if (solarComponent.fDeltaTheta_KorrK == -1f)
                {
                    solarComponent.fQ_K_sol.SetConstantValues(0f);
                    return;
                }
            }
            // Installed volume is the sum of the solar and auxiliary parts of the linked DHW
            // storage, compared against the sum of the two optimal volumes.
            float storageVolume = solarComponent.LinkedStorageDHW.fV_s_sol + solarComponent.LinkedStorageDHW.fV_s_aux;
            float optimalStorageVolume = solarComponent.fV_S_aux_optimal + solarComponent.fV_S_sol_optimal;
            solarComponent.fDeltaTheta_KorrS = GetStorageVolumeCorrection(storageVolume, optimalStorageVolume, solarComponent,
                !building.BuildingParameters.bDoNotCheckSolarthermalAreaAgainstBoundaries);

            // The second pass recomputes the daily and monthly yields with both corrections
            // applied, and it resets and refills fmaxqquer_sol_d.
            this.CalculateMonthlySolarYield(solarComponent, solarGenerator);
            solarComponent.qquer_sol_mth.AddUp();
            // Monthly yield per unit area times collector area, with the two 1.03 sizing factors
            // removed.
            solarComponent.fQ_K_sol = solarComponent.qquer_sol_mth * solarComponent.fA_c / correctionFactor1 / correctionFactor2;
            solarComponent.fQ_K_sol.AddUp();
        }

        /// <summary>
        /// Replaces the collector's eta_0, k_1, k_2, IAM_50 and c, and the component's slope and
        /// orientation, in place. Each helper gets the matching standard flag and the current
        /// value, and its result overwrites the field, so later calls see the updated values.
        /// </summary>
        protected void ApplyStandardSolarParameters(P58HeatGeneratorSolarComponent solarComponent)
        {
            P58HeatGeneratorSolar solarGenerator = (P58HeatGeneratorSolar)solarComponent.Generator;
            solarGenerator.feta_0 = this.Standard_eta_0(solarGenerator.beta_0_Standard, solarGenerator.feta_0, solarGenerator.enumCollectorType, solarGenerator.sGeneratorAge);
            solarGenerator.fk_1 = this.Standard_k_1(solarGenerator.bk_1_Standard, solarGenerator.fk_1, solarGenerator.enumCollectorType, solarGenerator.sGeneratorAge);
            solarGenerator.fk_2 = this.Standard_k_2(solarGenerator.bk_2_Standard, solarGenerator.fk_2, solarGenerator.enumCollectorType, solarGenerator.sGeneratorAge);
            solarGenerator.fIAM_50 = this.Standard_IAM_50(solarGenerator.bIAM_50_Standard, solarGenerator.fIAM_50, solarGenerator.enumCollectorType);
            solarGenerator.fc = this.Standard_c(solarGenerator.bc_Standard, solarGenerator.fc, solarGenerator.enumCollectorType);
            solarComponent.fSlope = this.GetSlopeOrDefault(solarComponent.bSlope_Standard, solarComponent.fSlope);
            solarComponent.fOrientation = this.GetOrientationOrDefault(solarComponent.bOrientation_Standard, solarComponent.fOrientation);
        }

        /// <summary>
        /// Bins the collector slope in degrees into classes 0 to 4 at the edges 15, 37.5, 52.5 and
        /// 75. Each edge belongs to the higher class: 15 gives 1 and 45 gives 2.
        /// </summary>
        protected short GetSlopeClass(float slope)
        {
            if (slope < 15f)
            {
                return 0;
            }
            else if (slope < 37.5f)
            {
                return 1;
            }
            else if (slope < 52.5f)
            {
                return 2;
            }
            else if (slope < 75f)
            {
                return 3;
            }
            return 4;
        }

        /// <summary>
        /// With the standard flag set, the slope is fixed at 30 degrees whatever value was entered.
        /// </summary>
        protected internal float GetSlopeOrDefault(bool useStandard, float slope)
        {
            if (useStandard)
            {
                return 30f;
            }
            return slope;
        }

        /// <summary>
        /// With the standard flag set, the orientation is fixed at -45 degrees.
        /// </summary>
        protected internal float GetOrientationOrDefault(bool useStandard, float orientation)
        {
            if (useStandard)
            {
                return -45f;
            }
            return orientation;
        }

        /// <summary>
        /// Computes heating-mode generation losses fQ_x, heat gains fQ_I_x and auxiliary energy
        /// fQ_x_aux for each month from the load ratio fbeta_h. It also reads the per-month DHW
        /// full-load hours pBoiler.ft_w_100, which Calculate_Boiler_DHW writes. fQ_outg_g is summed
        /// for every month, including months skipped by the guard.
        /// </summary>
        protected internal override void Calculate_Boiler_heating(P58HeatGeneratorBoilerComponent pBoiler, P5OperatingData pOP, P58GenerationUnit pUnit)
        {
            int[] daysPerMonth = new int[12];
            daysPerMonth = Utilities.GetDaysPerMonth();
            short boilerTypeAdditional = ((P58HeatGeneratorBoiler)pBoiler.Generator).enumBoilerTypeAdditional;
            // For boiler type 5, the biomass burner type stands in for the additional boiler type
            // during the base parameter call only. The saved value is restored right after, so the
            // generator object is unchanged afterwards.
            if (((P58HeatGeneratorBoiler)pBoiler.Generator).enumBoilerType == 5)
            {
                ((P58HeatGeneratorBoiler)pBoiler.Generator).enumBoilerTypeAdditional =
                    ((P58HeatGeneratorBoiler)pBoiler.Generator).enumBiomassBurnerType;
            }
            base.Parameter_BoilerHeatingDHW(pBoiler);
            ((P58HeatGeneratorBoiler)pBoiler.Generator).enumBoilerTypeAdditional = boilerTypeAdditional;
            // The pump management factor comes from the method parameter table. It is forced to 1
            // when the plant's ff_d_PM exceeds 0.99.
            pBoiler.ff_g_PM = this.theAdditionalInterfaces.theP58MethodParameters.Get_f_g_PM(
                pBoiler.enumPumpmanagement);
            if (pOP.Configuration.ff_d_PM > 0.99)
            {
                pBoiler.ff_g_PM = 1f;
            }
            
            // Warnung EnEV: Standardkessel hat Belastungsgrat > 1 'Die Heizkesselleistung ist so
            // festzulegen, dass sich immer Belastungsgrade beta_h kleiner gleich 1 ergeben.';

            bool loadRatioExceeded = false;
            // Looks for any month with fbeta_h above 1 and stops at the first one found.
            short checkMonth = 0;
            while (checkMonth < 12)
            {
                if (pBoiler.fbeta_h[(int)checkMonth] > 1f)
                {
                    loadRatioExceeded = true;
                    break;
                }
                checkMonth += 1;
            }
            // The warning is raised only when the nominal power was entered rather than taken as
            // standard. The object ID selects between warning codes 0001 and 0002, and no warning
            // is sent when theEvents is null.
            if (loadRatioExceeded && !pBoiler.bQdot_N_Standard)
            {
                if (pBoiler.strObjectID != "EnEV_HeatUnit_Generator")
                {
                    if (this.theAdditionalInterfaces.theEvents != null)
                    {
                        this.theAdditionalInterfaces.theEvents.TriggerWarning(pBoiler.strObjectID, pBoiler.strName,
                            30, "P58_Calculator_Warning_0002",
                            "Standardkessel: Belastungsgrad > 1. 'Die Heizkesselleistung ist so festzulegen, dass sich immer Belastungsgrade beta_h kleiner gleich 1 ergeben.'");
                    }
                }
                else if (this.theAdditionalInterfaces.theEvents != null)
                {
                    this.theAdditionalInterfaces.theEvents.TriggerWarning(pBoiler.strObjectID, pBoiler.strName, 30,
                        "P58_Calculator_Warning_0001",
                        "Standardkessel: Belastungsgrad > 1. 'Die Heizkesselleistung ist so festzulegen, dass sich immer Belastungsgrade beta_h kleiner gleich 1 ergeben.'");
                }
            }
            for (short month = 0; month < 12; month += 1)
            {
                // Months where the product of nominal efficiency, nominal power and part-load
                // ratio is not positive are skipped, which keeps the divisions below off a zero
                // denominator.
                if (pBoiler.feta_k_Pn * pBoiler.fQdot_N * pBoiler.fbeta_k_pl > 0f)
                {
                    float ftheta_HK = pOP.Monthly[(int)month].ftheta_HK;
                    float ftheta_HK_UESV = pOP.Monthly[(int)month].ftheta_HK_UESV;
                    // Automatic biomass boilers use a fixed 70 for both flow temperatures instead
                    // of the monthly values.
                    if (pBoiler.bBiomassBoilerAutomatic)
                    {
                        float biomassTemperature = 70f;
                        ftheta_HK_UESV = biomassTemperature;
                        ftheta_HK = biomassTemperature;
                    }
                    pBoiler.feta_k_100_Betrieb[(int)month] = pBoiler.feta_k_Pn +
                                                            pBoiler.fFaktor_G *
                                                            (pBoiler.ftheta_g_test_100 - ftheta_HK_UESV);
                    // Condensing boilers correct part-load efficiency against the return
                    // temperature ftheta_RL_UESV, and other boilers against the flow temperature
                    // ftheta_HK.
                    if (pBoiler.bCondensingBoilerLiquid || pBoiler.bCondensingBoilerGas)
                    {
                        pBoiler.feta_k_pl_Betrieb[(int)month] = pBoiler.feta_k_Pint +
                                                               pBoiler.fFaktor_H * (pBoiler.ftheta_g_test_pl -
                                                                                    pOP.Monthly[(int)month]
                                                                                        .ftheta_RL_UESV);
                    }
                    else
                    {
                        pBoiler.feta_k_pl_Betrieb[(int)month] = pBoiler.feta_k_Pint +
                                                               pBoiler.fFaktor_H *
                                                               (pBoiler.ftheta_g_test_pl - ftheta_HK);
                    }
                    // Loss power at a given efficiency is (ff_HsHi - eta) / eta times the load.
                    // Example: eta 0.95, ff_HsHi 1.0, part-load ratio 0.3 and nominal power 20
                    // give 0.05 / 0.95 * 6 ≈ 0.316.
                    pBoiler.fQdot_V_g_pl[(int)month] = (pBoiler.ff_HsHi - pBoiler.feta_k_pl_Betrieb[(int)month]) /
                                                      pBoiler.feta_k_pl_Betrieb[(int)month] * pBoiler.fbeta_k_pl *
                                                      pBoiler.fQdot_N;
                    pBoiler.fQdot_V_g_100[(int)month] = (pBoiler.ff_HsHi - pBoiler.feta_k_100_Betrieb[(int)month]) /
                                                       pBoiler.feta_k_100_Betrieb[(int)month] * pBoiler.fQdot_N;
                    // Standby loss scales linearly with the temperature difference over 50.
                    // Example: q_B70 0.01, flow 55 and room 20 give 0.01 * 35 / 50 = 0.007.
                    pBoiler.fq_B_theta_h[(int)month] = pBoiler.fq_B70 *
                                                      (ftheta_HK_UESV - pBoiler.AmbientTemperature.ftheta_i[month]) /
                                                      50f;
                    pBoiler.fQdot_B_h[(int)month] = pBoiler.fq_B_theta_h[(int)month] * pBoiler.fQdot_N /
                                                   pBoiler.feta_k_Pn * pBoiler.ff_HsHi;
                    // For a load ratio up to the part-load point, the loss rate is interpolated
                    // from standby loss at 0 to part-load loss at fbeta_k_pl. Example: beta_h 0.15
                    // with part-load point 0.3 lies halfway. It is multiplied by the daily running
                    // hours minus the DHW full-load hours.
                    if (pBoiler.fbeta_h[(int)month] > 1E-4f && pBoiler.fbeta_h[(int)month] <= pBoiler.fbeta_k_pl)
                    {
                        pBoiler.fQ_h_g_v[(int)month] = (pBoiler.fbeta_h[(int)month] / pBoiler.fbeta_k_pl *
                                                       (pBoiler.fQdot_V_g_pl[(int)month] -
                                                        pBoiler.fQdot_B_h[(int)month]) +
                                                       pBoiler.fQdot_B_h[(int)month]) *
                                                      (pOP.Monthly[(int)month].ft_h_rL_d - pOP.Monthly[(int)month].ft_w_100);
                    }
                    else if (pBoiler.fbeta_h[(int)month] <= 1f && pBoiler.fbeta_h[(int)month] > pBoiler.fbeta_k_pl)
                    {
                        pBoiler.fQ_h_g_v[(int)month] = ((pBoiler.fbeta_h[(int)month] - pBoiler.fbeta_k_pl) /
                                                       (1f - pBoiler.fbeta_k_pl) * (pBoiler.fQdot_V_g_100[(int)month] -
                                                                                    pBoiler.fQdot_V_g_pl[(int)month]) +
                                                       pBoiler.fQdot_V_g_pl[(int)month]) *
                                                      (pOP.Monthly[(int)month].ft_h_rL_d - pOP.Monthly[(int)month].ft_w_100);
                    }
                    else if (pBoiler.fbeta_h[(int)month] < 0f || pBoiler.fbeta_h[(int)month] > 1f)
                    {
                        pBoiler.fQ_h_g_v[(int)month] = ((pBoiler.fbeta_h[(int)month] - pBoiler.fbeta_k_pl) /
                                                       (1f - pBoiler.fbeta_k_pl) * (pBoiler.fQdot_V_g_100[(int)month] -
                                                                                    pBoiler.fQdot_V_g_pl[(int)month]) +
                                                       pBoiler.fQdot_V_g_pl[(int)month]) *
                                                      (pOP.Monthly[(int)month].ft_h_rL_d - pOP.Monthly[(int)month].ft_w_100);
                    }
                    else
                    {
                        pBoiler.fQ_h_g_v[(int)month] = 0f;
                    }
                    // In multi-generator plants with principle 1, a sequence position and
                    // separated water flow, the loss is also weighted by fbeta_h.
                    if (pOP.Configuration.bMultiGeneratorPlant &&
                        pUnit.enumMultiGeneratorPrinciple == 1 &&
                        pBoiler.sMultiGeneratorSequence > 0 && pBoiler.bWaterFlowSeparation)
                    {
                        pBoiler.ResultsEnergy.fQ_x[(int)month] =
                            (pBoiler.fQ_h_g_v[(int)month] * pOP.Monthly[(int)month].fd_h_rB) * pBoiler.fbeta_h[(int)month];
                    }
                    else
                    {
                        pBoiler.ResultsEnergy.fQ_x[(int)month] =
                            pBoiler.fQ_h_g_v[(int)month] * pOP.Monthly[(int)month].fd_h_rB;
                    }
                    // Applies the pump management factor. A factor below 1 also subtracts a share
                    // of the heating output, and the clamp below stops the result from going
                    // negative.
                    pBoiler.ResultsEnergy.fQ_x[(int)month] = pBoiler.ResultsEnergy.fQ_x[(int)month] * pBoiler.ff_g_PM +
                                                            pBoiler.fQ_outg_h_g[(int)month] * (pBoiler.ff_g_PM - 1f);
                    if (pBoiler.ResultsEnergy.fQ_x[(int)month] < 0f)
                    {
                        pBoiler.ResultsEnergy.fQ_x[(int)month] = 0f;
                    }
                    // Atmospheric gas boilers pass half the standby loss to the room as gains, and
                    // all other boilers pass three quarters.
                    if (pBoiler.bAtmosphericGasBoiler)
                    {
                        pBoiler.fq_s_theta_h[(int)month] = 0.5f * pBoiler.fq_B_theta_h[(int)month];
                    }
                    else
                    {
                        pBoiler.fq_s_theta_h[(int)month] = 0.75f * pBoiler.fq_B_theta_h[(int)month];
                    }
                    // With practically no heating output the loss is zeroed, and this check runs
                    // after the pump management step.
                    if (pBoiler.fQ_outg_h_g[(int)month] <= 1E-4f)
                    {
                        pBoiler.ResultsEnergy.fQ_x[(int)month] = 0f;
                    }
                    if (pOP.Monthly[(int)month].ft_h_rL_d > 1E-4f)
                    {
                        if (pOP.Configuration.bMultiGeneratorPlant &&
                            pUnit.enumMultiGeneratorPrinciple == 1 &&
                            pBoiler.sMultiGeneratorSequence > 0 && pBoiler.bWaterFlowSeparation)
                        {
                            pBoiler.ResultsEnergy.fQ_I_x[(int)month] = pBoiler.fq_s_theta_h[(int)month] *
                                                                      pBoiler.fQdot_N / pBoiler.feta_k_Pn *
                                                                      (pOP.Monthly[(int)month].ft_h_rL_d -
                                                                       pBoiler.ft_w_100[(int)month]) *
                                                                      pOP.Monthly[(int)month].fd_h_rB *
                                                                      pBoiler.fbeta_h[(int)month];
                        }
                        else
                        {
                            pBoiler.ResultsEnergy.fQ_I_x[(int)month] = pBoiler.fq_s_theta_h[(int)month] *
                                                                      pBoiler.fQdot_N / pBoiler.feta_k_Pn *
                                                                      (pOP.Monthly[(int)month].ft_h_rL_d -
                                                                       pBoiler.ft_w_100[(int)month]) *
                                                                      pOP.Monthly[(int)month].fd_h_rB;
                        }
                    }
                    else
                    {
                        pBoiler.ResultsEnergy.fQ_I_x[(int)month] = 0f;
                    }
                    if (pBoiler.bBiomassBoilerAutomatic &&
                        pBoiler.bBiomassBoilerAutomaticNoBufferStorage)
                    {
                        // For automatic biomass boilers without buffer storage, part-load
                        // auxiliary power is raised by fbeta_k_pl / fbeta_h, capped at 3. Example:
                        // 0.3 / 0.05 = 6 is capped to 3. A ratio up to 1E-4 gives factor 0.
                        if (pBoiler.fbeta_h[(int)month] > 1E-4f)
                        {
                            pBoiler.ff_beta_Bio[(int)month] = pBoiler.fbeta_k_pl / pBoiler.fbeta_h[(int)month];
                        }
                        else
                        {
                            pBoiler.ff_beta_Bio[(int)month] = 0f;
                        }
                        pBoiler.fP_aux_pl_Bio_korr[(int)month] = pBoiler.fP_aux_Pint *
                                                                Math.Min(pBoiler.ff_beta_Bio[(int)month], 3f);
                    }
                    else
                    {
                        pBoiler.fP_aux_pl_Bio_korr[(int)month] = pBoiler.fP_aux_Pint;
                    }
                    // Auxiliary power uses the same two-segment interpolation as the losses: from
                    // standby power at 0 to the corrected part-load power, then on to full-load
                    // power.
                    if (pBoiler.fbeta_h[(int)month] > 0f && pBoiler.fbeta_h[(int)month] <= pBoiler.fbeta_k_pl)
                    {
                        pBoiler.fP_h_g_aux[(int)month] = pBoiler.fbeta_h[(int)month] / pBoiler.fbeta_k_pl *
                                                        (pBoiler.fP_aux_pl_Bio_korr[(int)month] - pBoiler.fP_aux_P0) +
                                                        pBoiler.fP_aux_P0;
                    }
                    else if (pBoiler.fbeta_h[(int)month] < 1f && pBoiler.fbeta_h[(int)month] > pBoiler.fbeta_k_pl)
                    {
                        pBoiler.fP_h_g_aux[(int)month] =
                            (pBoiler.fbeta_h[(int)month] - pBoiler.fbeta_k_pl) / (1f - pBoiler.fbeta_k_pl) *
                            (pBoiler.fP_aux_Pn - pBoiler.fP_aux_pl_Bio_korr[(int)month]) +
                            pBoiler.fP_aux_pl_Bio_korr[(int)month];
                    }
                    else if (pBoiler.fbeta_h[(int)month] < 0f || pBoiler.fbeta_h[(int)month] > 1f)
                    {
                        pBoiler.fP_h_g_aux[(int)month] =
                            (pBoiler.fbeta_h[(int)month] - pBoiler.fbeta_k_pl) / (1f - pBoiler.fbeta_k_pl) *
                            (pBoiler.fP_aux_Pn - pBoiler.fP_aux_pl_Bio_korr[(int)month]) +
                            pBoiler.fP_aux_pl_Bio_korr[(int)month];
                    }
                    else
                    {
                        pBoiler.fP_h_g_aux[(int)month] = 0f;
                    }
                    // For non-biomass boilers, the per-month corrected part-load power is cleared
                    // once it has been used, leaving 0 in the stored results.
                    if (!pBoiler.bBiomassBoilerAutomatic)
                    {
                        pBoiler.fP_aux_pl_Bio_korr[(int)month] = 0f;
                    }
                    // Interpolated power runs over the heating hours less the share of DHW hours
                    // scaled by days times fd_nutz_a / 365. Standby power runs over the rest of
                    // the month's 24 * days hours, and negative totals are clamped to 0.
                    pBoiler.ResultsEnergy.fQ_x_aux[(int)month] = pBoiler.fP_h_g_aux[(int)month] *
                                                                (pOP.Monthly[(int)month].ft_h_rL - pBoiler.ft_w_100[(int)month] * daysPerMonth[(int)month] *
                                                                 pOP.fd_nutz_a / 365f) + pBoiler.fP_aux_P0 *
                                                                (24f * daysPerMonth[(int)month] - pOP.Monthly[(int)month].ft_h_rL);
                    if (pBoiler.ResultsEnergy.fQ_x_aux[(int)month] < 0f)
                    {
                        pBoiler.ResultsEnergy.fQ_x_aux[(int)month] = 0f;
                    }
                }
                pBoiler.fQ_outg_g[(int)month] = pBoiler.fQ_outg_h_g[(int)month] + pBoiler.fQ_outg_w_g[(int)month];
            }
        }

        /// <summary>
        /// Computes DHW-mode losses, gains and auxiliary energy per month. ParameterBoilerDHW must
        /// run first because feta_k_Pn_w is used in the loop. Months with no positive efficiency,
        /// use days and nominal power are left unchanged.
        /// </summary>
        protected internal override void Calculate_Boiler_DHW(P58HeatGeneratorBoilerComponent pBoiler,
            P8OperatingData pOP)
        {
            this.ParameterBoilerDHW(pBoiler, pOP);
            // The mean boiler temperature is 40 for combined boilers or when fz is not positive.
            // Otherwise fz hours at 50 are blended with the rest of the day at 40. Example: fz 6
            // gives (300 + 720) / 24 = 42.5.
            if (pBoiler.bCombinedBoiler || pOP.fz <= 0f)
            {
                pBoiler.ftheta_g_m = 40f;
            }
            else
            {
                pBoiler.ftheta_g_m = (50f * pOP.fz + 40f * (24f - pOP.fz)) / 24f;
            }
            for (short month = 0; month < 12; month += 1)
            {
                if (pBoiler.feta_k_Pn * pOP.Monthly[(int)month].fd_nutz * pBoiler.fQdot_N > 0f)
                {
                    // Daily full-load hours for DHW. Example: demand 300, nominal power 20 and 30
                    // use days give 0.5.
                    pBoiler.ft_w_100[(int)month] =
                        pOP.Monthly[(int)month].fQ_w_outg / (pBoiler.fQdot_N * pOP.Monthly[(int)month].fd_nutz);
                    pBoiler.fq_B_theta_w[(int)month] = pBoiler.fq_B70 *
                                                     (float)Math.Max(0.0,
                                                         pBoiler.ftheta_g_m - pBoiler.AmbientTemperature.ftheta_i[month]) /
                                                     50f;
                    // Standby loss applies for the usage hours not spent at full load, on use days
                    // that are not heating days. The clamp keeps that day count at 0 or above.
                    pBoiler.fQ_B_w[(int)month] = pBoiler.fq_B_theta_w[(int)month] * pBoiler.fQdot_N /
                                               pBoiler.feta_k_Pn_w * (pOP.ft_nutz_d - pBoiler.ft_w_100[(int)month]) *
                                               pBoiler.ff_HsHi;
                    pBoiler.fQ_w_g_100[(int)month] =
                        (pBoiler.ff_HsHi - pBoiler.feta_k_Pn_w) / pBoiler.feta_k_Pn_w *
                        pBoiler.fQdot_N;
                    pBoiler.ResultsEnergy.fQ_x[(int)month] = pBoiler.fQ_w_g_100[(int)month] *
                                                           pBoiler.ft_w_100[(int)month] *
                                                           pOP.Monthly[(int)month].fd_nutz + pBoiler.fQ_B_w[(int)month] *
                                                           (float)Math.Max(0.0, pOP.Monthly[(int)month].fd_nutz -
                                                                                pOP.Monthly[(int)month].fd_h_rB);
                    pBoiler.fQ_outg_g[(int)month] = pOP.Monthly[(int)month].fQ_w_outg;
                    pBoiler.fQ_outg_w_g[(int)month] = pOP.Monthly[(int)month].fQ_w_outg;
                    if (pBoiler.bAtmosphericGasBoiler)
                    {
                        pBoiler.fq_s_theta_w[(int)month] = 0.5f * pBoiler.fq_B_theta_w[(int)month];
                    }
                    else
                    {
                        pBoiler.fq_s_theta_w[(int)month] = 0.75f * pBoiler.fq_B_theta_w[(int)month];
                    }
                    pBoiler.ResultsEnergy.fQ_I_x[(int)month] = pBoiler.fq_s_theta_w[(int)month] * pBoiler.fQdot_N /
                                                             pBoiler.feta_k_Pn * ((pOP.ft_nutz_d -
                                                                                  pBoiler.ft_w_100[(int)month]) *
                                                                                 (float)Math.Max(0.0,
                                                                                     pOP.Monthly[(int)month].fd_nutz -
                                                                                     pOP.Monthly[(int)month].fd_h_rB) +
                                                                                 pBoiler.ft_w_100[(int)month] *
                                                                                 pOP.Monthly[(int)month].fd_nutz);
                    pBoiler.ResultsEnergy.fQ_x_aux[(int)month] = pBoiler.fP_aux_Pn * pBoiler.ft_w_100[(int)month] *
                                                               pOP.Monthly[(int)month].fd_nutz + pBoiler.fP_aux_P0 *
                                                               (24f - pBoiler.ft_w_100[(int)month]) *
                                                               (float)Math.Max(0.0, pOP.Monthly[(int)month].fd_nutz -
                                                                                    pOP.Monthly[(int)month].fd_h_rB);
                    // Without DHW demand, losses and gains are zeroed, but the auxiliary energy
                    // computed above is kept.
                    if (pOP.Monthly[(int)month].fQ_w_outg < 1E-4f)
                    {
                        pBoiler.ResultsEnergy.fQ_I_x[(int)month] = 0f;
                        pBoiler.ResultsEnergy.fQ_x[(int)month] = 0f;
                    }
                }
            }
        }

        /// <summary>
        /// Sets DHW nominal efficiency feta_k_Pn_w from the base parameters and the storage
        /// temperature ftheta_w_m. Example: eta 0.9, factor 0.001 and temperature 60 give 0.9 -
        /// 0.01 = 0.89.
        /// </summary>
        protected internal void ParameterBoilerDHW(P58HeatGeneratorBoilerComponent pBoiler, P8OperatingData pOP)
        {
            base.Parameter_BoilerHeatingDHW(pBoiler);
            float boilerFactorK =
                theAdditionalInterfaces.theP58MethodParameters.getBoilerFactorKForDHW(pBoiler);
            pBoiler.feta_k_Pn_w = pBoiler.feta_k_Pn + boilerFactorK * (50f - pOP.ftheta_w_m);
        }
    }
}
