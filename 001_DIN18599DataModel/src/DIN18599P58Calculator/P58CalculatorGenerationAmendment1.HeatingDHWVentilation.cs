/*
 * Computes monthly generator losses, auxiliary energy and delivered heat for decentral and
 * district heating, hot-water generators and residential ventilation, overriding methods of the
 * base generation calculator. Most methods read monthly demand from heating (P5) or hot-water (P8)
 * operating data and write twelve monthly values into the component's loss arrays (fQ_x, fQ_I_x,
 * fQ_x_aux) and its delivered-heat arrays (fQ_outg_*). Some then call AddUp or AddUpAverage to
 * form the summary. Several methods also write back into shared objects: the fuel decentral
 * hot-water method lowers the operating data's remaining demand, the stove branch stores
 * StoveDirectQoutg, and the hot-water station fills in the linked heating unit's circuit
 * temperature when it is zero. Errors go through theAdditionalInterfaces.theEvents, and only when
 * that is not null.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.DIN18599Utilities;
using System;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using static DIN18599DataModel.DIN18599Enumerations.P6Enums;

namespace DIN18599P58Calculator
{
    // Amendment 1
    internal partial class P58CalculatorGenerationAmendment1 : P58CalculatorGeneration
    {
        #region Heating Systems

        /// <summary>
        /// Sets a monthly generation efficiency for a decentral hall heater and derives the monthly
        /// losses from it. The component must be a P58HeatGeneratorHallHeatingComponent; for any
        /// other component, error 0029 is raised and no results are written.
        /// </summary>
        protected internal override void Calculate_HallDecentral_heating(P58HeatGeneratorComponent pGenerator, P5OperatingData pOP)
        {
            // A direct cast, so a Generator of another type throws InvalidCastException before any
            // check below runs.
            P5HeatGeneratorHallHeatingDecentral gen = (P5HeatGeneratorHallHeatingDecentral)pGenerator.Generator;

            if (pGenerator is P58HeatGeneratorHallHeatingComponent)
            {
                P58HeatGeneratorHallHeatingComponent hallgen = (P58HeatGeneratorHallHeatingComponent)pGenerator;

                // Any design efficiency above -0.5, including 0, replaces the table and formula
                // values; negative inputs mean "not given". For example, a design value of 0.92
                // becomes the efficiency in all twelve months.
                if (gen.feta_h_gen_design > -0.5f)
                {
                    hallgen.Eta_h_gen.SetConstantValues(gen.feta_h_gen_design);
                    hallgen.Eta_h_gen.AddUpAverage();
                }
                else
                {
                    // Only warm-air heaters of the two light-radiation indirect-exhaust kinds get
                    // an efficiency that changes with the outdoor temperature; all other allowed
                    // kinds use one table value for the whole year.
                    if (gen.enumHallDecentralType == (short)HgHallDecentralType.WarmAir &&
                        (gen.enumHallDecentralTypeDetailed == (short)HgHallDecentralTypeDetailed.LightRadiationIndirectExhaust_WithoutAdjustment ||
                         gen.enumHallDecentralTypeDetailed == (short)HgHallDecentralTypeDetailed.LightRadiationIndirectExhaust_WithAdjustment))
                    {
                        // These assignments overwrite the generator's own fields, so any values
                        // entered for them are replaced before the formula reads them.
                        gen.fV_Abluft_spez = 10.0f;
                        gen.fc_p_Abluft = 0.00034f;

                        // The base factor is 0.985 without adjustment and 1.015 with it; it is the
                        // starting value that the temperature term is subtracted from.
                        switch (gen.enumHallDecentralTypeDetailed)
                        {
                            case (short)HgHallDecentralTypeDetailed.LightRadiationIndirectExhaust_WithoutAdjustment:
                                gen.ff_LR = 0.985f; break;
                            case (short)HgHallDecentralTypeDetailed.LightRadiationIndirectExhaust_WithAdjustment:
                                gen.ff_LR = 1.015f; break;
                        }

                        // A room height of zero or less falls back to the operating data's fh_R.
                        float hmean = gen.fRoomHeight;
                        if (hmean <= 0)
                            hmean = pOP.fh_R;

                        for (short i = 0; i < DIN18599DataModel.DIN18599Globals.Constants.cnTwelve; i++)
                        {
                            // Worked example: f_LR 0.985, height 6, setpoint 20, outdoor 0 gives
                            // 10·0.00034 = 0.0034 and a bracket of 1.5 + 20 − 2 − 0 = 19.5, so
                            // 0.985 − 0.0663 = 0.9187. The cap matters only for the 1.015 variant
                            // in warm months: at 20 outdoor it gives 1.0099, which is cut to 1.
                            hallgen.Eta_h_gen[i] = Math.Min(gen.ff_LR - gen.fV_Abluft_spez * gen.fc_p_Abluft * (0.25f * hmean + pOP.ftheta_i_h_soll - 2 - pOP.Monthly[i].ftheta_e), 1);
                        }

                        hallgen.Eta_h_gen.AddUpAverage();
                    }
                    else if (gen.enumHallDecentralTypeDetailed < (short)HgHallDecentralTypeDetailed.LightRadiationIndirectExhaust_WithoutAdjustment)
                    {
                        // Reached only for detailed types whose enum value lies below the first
                        // light-radiation kind. The factor comes from the method-parameter table
                        // for the combination of type and detailed type.
                        float factor = theAdditionalInterfaces.theP58MethodParameters.Get_eta_h_gen(gen.enumHallDecentralType, gen.enumHallDecentralTypeDetailed);

                        // This check reads the factor just looked up, before the size correction.
                        if (factor < 0 && theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(gen.strObjectID, gen.strName, 31, "P58_Calculator_Error_0030", "Kombination nicht erlaubt nach Tabelle 50", true);
                        }

                        // The ±0.01 correction applies only when the nominal power is entered
                        // rather than the standard value, and never to warm-air heaters. Below 25
                        // the factor drops, above 50 it rises, and from 25 to 50 it is unchanged;
                        // for example, 0.90 at 20 becomes 0.89.
                        if (!pGenerator.bQdot_N_Standard)
                        {
                            if (gen.enumHallDecentralType != (short) HgHallDecentralType.WarmAir)
                            {
                                if (pGenerator.fQdot_N < 25)
                                    factor -= 0.01f;
                                if (pGenerator.fQdot_N > 50)
                                    factor += 0.01f;
                            }

                        }

                        hallgen.Eta_h_gen.SetConstantValues(factor);
                        hallgen.Eta_h_gen.AddUpAverage();
                    }
                    else if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(gen.strObjectID, gen.strName, 31, "P58_Calculator_Error_0030", "enumHallDecentralTypeDetailed must not be LightRadiationIndirectExhaust for WarmAir or DarkRadiation", true);
                    }
                }

                // Losses are (f_HsHi / eta − 1) times the monthly heat output. For example, f_HsHi
                // 1.11, eta 0.92 and output 1000 give 0.2065 · 1000 = 206.5; f_HsHi and eta of 1
                // give no loss.
                for (short i = 0; i < DIN18599DataModel.DIN18599Globals.Constants.cnTwelve; i++)
                {
                    pGenerator.ResultsEnergy.fQ_x[i] = (pGenerator.ff_HsHi / hallgen.Eta_h_gen[i] - 1) * pOP.Monthly[i].fQ_x_outg;
                    pGenerator.ResultsEnergy.fQ_I_x[i] = 0f;
                    pGenerator.ResultsEnergy.fQ_x_aux[i] = 0f;

                    // The total and heating-only outputs both equal the full monthly demand, so
                    // this generator is treated as covering the whole heating load.
                    pGenerator.fQ_outg_g[i] = pOP.Monthly[i].fQ_x_outg;
                    pGenerator.fQ_outg_h_g[i] = pOP.Monthly[i].fQ_x_outg;
                }
            }
            else if (theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerError(pGenerator.strObjectID, pGenerator.strName, 31, "P58_Calculator_Error_0029", "", true);


        }

        /// <summary>
        /// Calculates the fuel decentral heating system Amendment.
        /// </summary>
        protected internal override void Calculate_FuelDecentral_heating(P58HeatGeneratorComponent pGenerator, P8OperatingData pOP)
        {
            P5HeatGeneratorFuelDecentral gen = (P5HeatGeneratorFuelDecentral)pGenerator.Generator;

            // Takes the share fStove_alpha_w_gen_indirekt of each month's hot-water demand and
            // books it as this generator's hot-water output. For example, a demand of 300 and a
            // share of 0.4 give an output of 120, leave 180, and add a loss of 0.55 · 120 = 66.
            for (short i = 0; i < DIN18599DataModel.DIN18599Globals.Constants.cnTwelve; i++)
            {
                float hgstovehelp_w = pOP.Monthly[i].fQ_w_outg * pOP.fStove_alpha_w_gen_indirekt;

                pGenerator.fQ_outg_w_g[i] = hgstovehelp_w;
                // Lowers the demand stored in the shared operating data, so generators calculated
                // afterwards see only the remainder. Running this method a second time would take
                // the share again from what is left.
                pOP.Monthly[i].fQ_w_outg -= hgstovehelp_w;

                pGenerator.ResultsEnergyDHW.fQ_x[i] = hgstovehelp_w * 0.55f;
            }

            // Totals the monthly arrays filled above.
            pGenerator.AddUp();
        }

        /// <summary>
        /// Calculates the fuel decentral heating system.
        /// </summary>
        protected override void Calculate_FuelDecentral_heating(P58HeatGeneratorComponent pGenerator, P5OperatingData pOP)
        {
            // Declared outside the month loop, so once the stove branch sets it, it stays true for
            // every later month.
            bool stove = false;
            P5HeatGeneratorFuelDecentral gen = (P5HeatGeneratorFuelDecentral)pGenerator.Generator;
            for (short i = 0; i < DIN18599DataModel.DIN18599Globals.Constants.cnTwelve; i++)
            {
                // A positive design efficiency gives a loss of (1/eta − 1) · fQ_x_b and skips the
                // type table. For example, eta 0.8 and fQ_x_b 400 give 0.25 · 400 = 100. A value
                // of zero or less uses the fixed factors below.
                if (gen.feta_gen_design > 0)
                {
                    float heatExpenditureFactor = 1.0f / gen.feta_gen_design - 1;
                    pGenerator.ResultsEnergy.fQ_x[i] = heatExpenditureFactor * pOP.Monthly[i].fQ_x_b;
                    pGenerator.ResultsEnergy.fQ_I_x[i] = 0f; //hguForDHW
                    pGenerator.ResultsEnergy.fQ_x_aux[i] = 0f;
                }
                else
                {
                    // The FuelType labels and the stove labels share this one switch, so their
                    // numeric values must not overlap.
                    switch (gen.enumFuelDecentralType)
                    {
                        case P5HeatGeneratorFuelDecentral.FuelType.HeatingBoilerGasCondensing:
                        case P5HeatGeneratorFuelDecentral.FuelType.HeatingBoilerOilCondensing:
                            // sGeneratorAge is compared as a year: units newer than 1985 get the
                            // lower factor, 0.34 instead of 0.4 of fQ_x_b.
                            if (gen.sGeneratorAge > 1985)
                                pGenerator.ResultsEnergy.fQ_x[i] = 0.34f * pOP.Monthly[i].fQ_x_b;
                            else
                                pGenerator.ResultsEnergy.fQ_x[i] = 0.4f * pOP.Monthly[i].fQ_x_b;
                            break;
                        // Base-load boilers use the same year split with higher factors: 0.4 when
                        // newer than 1985 and 0.47 otherwise.
                        case P5HeatGeneratorFuelDecentral.FuelType.HeatingBoilerBaseLoadOption:
                            if (gen.sGeneratorAge > 1985)
                                pGenerator.ResultsEnergy.fQ_x[i] = 0.4f * pOP.Monthly[i].fQ_x_b;
                            else
                                pGenerator.ResultsEnergy.fQ_x[i] = 0.47f * pOP.Monthly[i].fQ_x_b;
                            break;
                        // Antifreeze operation and instant water heaters use one fixed factor
                        // each, whatever the age.
                        case P5HeatGeneratorFuelDecentral.FuelType.HeatingBoilerAntifreezeOperation:
                            pGenerator.ResultsEnergy.fQ_x[i] = 0.55f * pOP.Monthly[i].fQ_x_b;
                            break;
                        case P5HeatGeneratorFuelDecentral.FuelType.InstantWaterHeater:
                            pGenerator.ResultsEnergy.fQ_x[i] = 0.6f * pOP.Monthly[i].fQ_x_b;
                            break;

                        // the stoves of the model: HgFuelDecentralType 0 to 7
                        case (short)HgFuelDecentralType.GasHeaterChimney:
                        case (short)HgFuelDecentralType.GasHeaterOuterWall:
                        case (short)HgFuelDecentralType.OilStove:
                        case (short)HgFuelDecentralType.TiledStove:
                        case (short)HgFuelDecentralType.CoalStove:
                        case (short)HgFuelDecentralType.WoodStove:
                        case (short)HgFuelDecentralType.PelletStove:
                        case (short)HgFuelDecentralType.BiomassStove:
                            // EZ_Stove keeps a given design value or supplies a default. The
                            // result is written back into the generator on every month's pass.
                            gen.fq_h_ce_direct = EZ_Stove(pGenerator.Building, gen.fq_h_ce_direct_design);
                            // Spreads the annual value over the month by its day count. For
                            // example, 8.5 over a 31-day month gives 8.5 / 365 · 31 ≈ 0.722.
                            float fInpDayMonth = gen.fq_h_ce_direct / 365.0f * Utilities.GetDaysPerMonth(i);
                            // Worked example: a direct net energy of 500, the 0.722 from above and
                            // an area of 100 give 0.55 · 500 + 1.55 · 0.722 · 100 ≈ 275 + 111.9 =
                            // 386.9.
                            pGenerator.ResultsEnergy.fQ_x[i] = 0.55f * pOP.Monthly[i].StoveDirectNetEnergy + 1.55f * fInpDayMonth * pOP.fA_NGF;
                            // For stoves the delivered heat is the stove's direct net energy, not
                            // fQ_x_outg as for the other types.
                            pGenerator.fQ_outg_h_g[i] = pOP.Monthly[i].StoveDirectNetEnergy;
                            pGenerator.fQ_outg_g[i] = pGenerator.fQ_outg_h_g[i];
                            pGenerator.ResultsEnergy.fQ_I_x[i] = 0f; //hguForDHW
                            pGenerator.ResultsEnergy.fQ_x_aux[i] = 0f;

                            // Stored in the shared operating data so that other parts of the
                            // calculation can read the stove's delivered heat.
                            pOP.Monthly[i].StoveDirectQoutg = pGenerator.fQ_outg_h_g[i];

                            stove = true;

                            break;

                        // Stoves with an indirect (water-bearing) share, Stove_FA / Stove_KA, have no code in
                        // the model (enumFuelDecentralType knows the stoves 0 to 7 and FuelType 8 to 12) and
                        // nothing fills StoveIndirectQoutg, so this branch stays out:
                        //case (short)HgFuelDecentralType.Stove_FA:
                        //case (short)HgFuelDecentralType.Stove_KA:

                        //    gen.fq_h_ce_direct = EZ_Stove(pGenerator.Building, gen.fq_h_ce_direct_design);
                        //    float fInpDayMonth2 = gen.fq_h_ce_direct / 365.0f * Utilities.GetDaysPerMonth(i);
                        //    pGenerator.ResultsEnergy.fQ_x[i] = 0.55f * pOP.Monthly[i].StoveIndirectQoutg + 0.55f * pOP.Monthly[i].StoveDirectNetEnergy + 1.55f * fInpDayMonth2 * pOP.fA_NGF;
                        //    pGenerator.fQ_outg_h_g[i] = pOP.Monthly[i].StoveIndirectQoutg + pOP.Monthly[i].StoveDirectNetEnergy;
                        //    pGenerator.fQ_outg_g[i] = pGenerator.fQ_outg_h_g[i];
                        //    pGenerator.ResultsEnergy.fQ_I_x[i] = 0f; //hguForDHW
                        //    pGenerator.ResultsEnergy.fQ_x_aux[i] = 0f;

                        //    pOP.Monthly[i].StoveDirectQoutg = pOP.Monthly[i].StoveDirectNetEnergy;

                        //    stove = true;

                        //    break;
                        default:
                            // Types not listed leave fQ_x unchanged for that month, while the
                            // block below still sets the outputs.
                            break;
                    }
                }
                // For non-stove types this fills the fields that the stove branch sets itself, and
                // takes the delivered heat from fQ_x_outg.
                if (!stove)
                {
                    pGenerator.ResultsEnergy.fQ_I_x[i] = 0f; //hguForDHW
                    pGenerator.ResultsEnergy.fQ_x_aux[i] = 0f;
                    pGenerator.fQ_outg_g[i] = pOP.Monthly[i].fQ_x_outg;
                    pGenerator.fQ_outg_h_g[i] = pOP.Monthly[i].fQ_x_outg;
                }

            }
        }

        /// <summary>
        /// Attachment paragraph E.4.2.1.8 of the DIN 18599-5 standard for determining the value fq_h_ce_direct if necessary
        /// </summary>
        /// <param name="fq_h_ce_direct_design">Design value of fq_h_ce_direct</param>
        private float EZ_Stove(DIN18599Building pBuilding, float fq_h_ce_direct_design)
        {
            // Any design value above -0.01, including 0, is returned as it is. Otherwise the
            // default depends on the building: 8.5 for up to two residential units and 10.1 for
            // more.
            if (fq_h_ce_direct_design > -0.01f) return fq_h_ce_direct_design;

            // Condition on the number of residential units (<= 2)
            if(pBuilding.BuildingGeometry.sn_we <= 2)
                return 8.5f;
            else 
                return 10.1f;
        }

        #endregion

        #region Hot water systems

        /// <summary>
        /// An electric hot-water heater has no loss under intermittent control and otherwise loses
        /// 1% of the monthly demand; for example, a demand of 200 gives a loss of 2. Its output
        /// always equals the full monthly demand.
        /// </summary>
        protected internal override void Calculate_Electric_DHW(P58HeatGeneratorComponent pGenerator, P8OperatingData pOP)
        {
            for(short m = 0; m < DIN18599DataModel.DIN18599Globals.Constants.cnTwelve; m++)
            {
                // The as-cast yields null for a Generator of another type, and the property access
                // then throws; the generator must be a P8DHWGeneratorElectric.
                if((pGenerator.Generator as P8DHWGeneratorElectric).enumControlType == 1/*Intermittent*/)
                {
                    pGenerator.ResultsEnergy.fQ_x[m] = 0f;
                }
                else
                    pGenerator.ResultsEnergy.fQ_x[m] = 0.01f * pOP.Monthly[m].fQ_w_outg;

                pGenerator.ResultsEnergy.fQ_I_x[m] = 0f; //hguForDHW
                pGenerator.ResultsEnergy.fQ_x_aux[m] = 0f;

                pGenerator.fQ_outg_g[m] = pOP.Monthly[m].fQ_w_outg;
                pGenerator.fQ_outg_w_g[m] = pOP.Monthly[m].fQ_w_outg;
            }
        }

        /// <summary>
        /// Calculates the station DHW and the source heating.
        /// </summary>
        protected internal override void Calculate_DHWStation(P8DHWGeneratorStationComponent pGenerator, P8OperatingData pOP, P8DHWGenerationUnit pUnit, DIN18599Building pBuilding)
        {
            P8DHWGeneratorStation STAT = (P8DHWGeneratorStation)pGenerator.Generator;

            // A design temperature difference of 0 or more is used; otherwise it defaults to 5.
            STAT.fDeltaThetaDiff = STAT.fDeltaThetaDiff_design > -0.0001f ? STAT.fDeltaThetaDiff_design : 5f;

            float min = 10f;
            float max = 45f;

            // A circuit temperature of exactly 0 is replaced by the mean of the configuration's
            // ftheta_RA and ftheta_VA. This value is stored on the linked heating unit, so later
            // readers of that unit see it too.
            if (pGenerator.LinkedHeatingUnit.OperatingData.ftheta_HK_A == 0f)
                pGenerator.LinkedHeatingUnit.OperatingData.ftheta_HK_A = (pGenerator.LinkedHeatingUnit.OperatingData.Configuration.ftheta_RA + pGenerator.LinkedHeatingUnit.OperatingData.Configuration.ftheta_VA) / 2;

            float ftheta_HK_A = pGenerator.LinkedHeatingUnit.OperatingData.ftheta_HK_A;

            // Maps (circuit temperature − difference) linearly from the range 10..45 onto 0..1.
            // For example, 40 with a difference of 5 gives 25/35 ≈ 0.714, while 55 gives 40/35,
            // which the clamp below cuts to 1.
            pGenerator.Kappa.fValue = (ftheta_HK_A - STAT.fDeltaThetaDiff - min) / (max - min);

            pGenerator.Kappa.fValue = Math.Min(1, pGenerator.Kappa.fValue);
            pGenerator.Kappa.fValue = Math.Max(0, pGenerator.Kappa.fValue);

            // Partial coverage without an electric backup raises error 0042. Unlike the other
            // error calls in this file, its last argument is false.
            if (pGenerator.Kappa.fValue < 0.9999f && !STAT.bBackupHeatingElectric && theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerError(pGenerator.strObjectID, pGenerator.strName, 31, "P58_Calculator_Error_0042", "", false);

            for (short m = 0; m < DIN18599DataModel.DIN18599Globals.Constants.cnTwelve; m++)
            {
                pGenerator.Kappa[m] = pGenerator.Kappa.fValue;

                pGenerator.fQ_outg_g[m] = pGenerator.fQ_outg_w_g[m] = pOP.Monthly[m].fQ_w_outg;

                // Splits each month's demand between the station and the backup. For example,
                // kappa 0.714 and a demand of 300 give 214.3 and 85.7; the two parts always add up
                // to the demand.
                pGenerator.Q_w_outg_WST[m] = pOP.Monthly[m].fQ_w_outg * pGenerator.Kappa[m];
                pGenerator.Q_w_outg_bu[m] = pOP.Monthly[m].fQ_w_outg * (1 - pGenerator.Kappa[m]);
            }

            pGenerator.AddUp();
        }

        /// <summary>
        /// Calculates the gas flow-type water heater.
        /// </summary>
        protected internal override void Calculate_GasFlowHeater(P8DHWGeneratorGasFlowHeaterComponent pGenerator, P8OperatingData pOP, P8DHWGenerationUnit pUnit, DIN18599Building pBuilding)
        {
            P8DHWGeneratorGasFlowHeater STAT = pGenerator.Generator as P8DHWGeneratorGasFlowHeater;

            for (short m = 0; m < DIN18599DataModel.DIN18599Globals.Constants.cnTwelve; m++)
            {
                // Each unit adds 40 per month; for example, two units give 80 per month.
                pGenerator.Q_w_zuend[m] = 40f * STAT.sNumberOfUnits;
                // The += adds onto whatever the arrays already hold, so this method depends on
                // earlier results and must run only once per calculation.
                pGenerator.ResultsEnergy.fQ_x[m] += pGenerator.Q_w_zuend[m];
                pGenerator.ResultsEnergy.fQ_I_x[m] += pGenerator.Q_w_zuend[m];
            }
            pGenerator.AddUp();
        }

        /// <summary>
        /// Calculates the district heating system.
        /// </summary>
        protected internal override void Calculate_District_heating_DHW(P58HeatGeneratorDistrictComponent pDistrict, P58OperatingData pOP, HeatingDHW pType)
        {
            int[] days_per_mon = new int[DIN18599DataModel.DIN18599Globals.Constants.cnTwelve];
            days_per_mon = Utilities.GetDaysPerMonth();

            P5OperatingData pOpH;
            P8OperatingData pOpDHW;
            float[] fQ_WVH_m = new float[DIN18599DataModel.DIN18599Globals.Constants.cnTwelve]; // heat source for DHW preparation

            // A district station for hot water with a linked generator is sized at the larger of
            // the two nominal powers; in every other case it uses its own.
            if (pType == HeatingDHW.DHW && pDistrict.LinkedGenerator != null)
                pDistrict.fphi_DS = Math.Max(pDistrict.fQdot_N, pDistrict.LinkedGenerator.fQdot_N);
            else
                pDistrict.fphi_DS = pDistrict.fQdot_N;

            switch (pType)
            {
                case HeatingDHW.Heating:
                    pOpH = (P5OperatingData)pOP;
                    for (short m = 0; m < DIN18599DataModel.DIN18599Globals.Constants.cnTwelve; m++)
                    {
                        // Heating uses the month's ftheta_HK_UESV when it is positive and
                        // otherwise the indoor setpoint.
                        if (pOpH.Monthly[m].ftheta_HK_UESV > 0.0001f)
                            pDistrict.Theta_sek_DS[m] = pOpH.Monthly[m].ftheta_HK_UESV;
                        else
                            pDistrict.Theta_sek_DS[m] = pOpH.ftheta_i_h_soll;
                    }

                    break;
                #region DHW
                case HeatingDHW.DHW:

                    // Hot water uses one storage temperature from the method parameters for all
                    // months.
                    pDistrict.Theta_sek_DS.SetConstantValues(theAdditionalInterfaces.theP58MethodParameters.Get_theta_w_m_storage());

                    break;
                #endregion
                default:
                    break;
            }

            // Receives the secondary temperatures set in the switch above, so it has to run after
            // them and before the loop that reads fH_DS and Theta_DS.
            Parameter_DistrictHeatingDHW(pDistrict, pDistrict.Theta_sek_DS);

            for (short m = 0; m < DIN18599DataModel.DIN18599Globals.Constants.cnTwelve; m++) // district specific calculations
            {
                switch (pType)
                {
                    case HeatingDHW.Heating:
                        pOpH = (P5OperatingData)pOP;

                        // The loss is fH_DS times the temperature difference to the surroundings,
                        // weighted by the month's share of the year. For example, 100 · (70 − 20)
                        // · 30 / 365 ≈ 411.
                        pDistrict.ResultsEnergy.fQ_x[m] = pDistrict.fH_DS * (pDistrict.Theta_DS[m] - pDistrict.AmbientTemperature.ftheta_i[m]) * days_per_mon[m] / 365.0f;
                        pDistrict.ResultsEnergy.fQ_I_x[m] = pDistrict.ResultsEnergy.fQ_x[m];

                        pDistrict.fQ_outg_g[m] = pOpH.Monthly[m].fQ_x_outg;
                        pDistrict.fQ_outg_h_g[m] = pOpH.Monthly[m].fQ_x_outg;
                        break;

                    #region DHW
                    case HeatingDHW.DHW:

                        pOpDHW = (P8OperatingData)pOP;

                        // A hot-water station without a linked generator gets the same loss
                        // formula as heating. With a linked generator, the station books no losses
                        // itself.
                        if (pDistrict.LinkedGenerator == null)
                        {
                            pDistrict.ResultsEnergy.fQ_x[m] = pDistrict.fH_DS * (pDistrict.Theta_DS[m] - pDistrict.AmbientTemperature.ftheta_i[m]) * days_per_mon[m] / 365.0f;
                            pDistrict.ResultsEnergy.fQ_I_x[m] = pDistrict.ResultsEnergy.fQ_x[m];
                        }
                        else
                        {
                            pDistrict.ResultsEnergy.fQ_x[m] = 0f;
                            pDistrict.ResultsEnergy.fQ_x_aux[m] = 0f;
                            pDistrict.ResultsEnergy.fQ_I_x[m] = 0f;
                        }

                        pDistrict.fQ_outg_g[m] = pOpDHW.Monthly[m].fQ_w_outg;
                        pDistrict.fQ_outg_w_g[m] = pOpDHW.Monthly[m].fQ_w_outg;

                        break;
                    #endregion
                    default:
                        break;
                }

                // This block runs after the switch, so it decides fQ_x_aux in every case. Control
                // inside the station gives 10 per month, except for hot water with a linked
                // generator, which gets 0 just like control outside the station.
                if (pDistrict.bControlInsideStation) // stationary power demand
                {
                    if (pType == HeatingDHW.DHW && pDistrict.LinkedGenerator != null)
                        pDistrict.ResultsEnergy.fQ_x_aux[m] = 0f; //hguForDHW
                    else
                        pDistrict.ResultsEnergy.fQ_x_aux[m] = 10f;
                }
                else
                {
                    pDistrict.ResultsEnergy.fQ_x_aux[m] = 0f; //hguForDHW
                }
            }

        }

        #endregion

        #region Residential ventilation

        protected internal override void CalculateRVSystem(P6RVSystemUnit pUnit, DIN18599Building pBuilding)
        {
            bool groundheat = false;

            // Sets groundheat if any related heat-air circuit has no distributions. A null array
            // leaves it false.
            P6HeatAirCircuit[] relatedHeatAirCircuits = pBuilding.UnitCircuitInterrelation.GetAllRelatedCircuitsHeatAirRV(pUnit.strObjectID);

            if (relatedHeatAirCircuits != null)
                foreach (P6HeatAirCircuit item in relatedHeatAirCircuits)
                {
                    groundheat = groundheat || item.Distributions.Count == 0;
                }

            P5OperatingData pOP = pUnit.OperatingData;

            if (pUnit.bCalculateAuxiliaryEnergyFans)
            {
                // Energetic defrosting sets ff_EWUET to 0.2; every other mode sets it to 0.
                if (pUnit.enumDefrostingOperation == (short)DIN18599DataModel.DIN18599Globals.DefrostingOperation.energetic)
                {
                    pUnit.ff_EWUET = 0.2f;
                }
                else
                {
                    pUnit.ff_EWUET = 0f;
                }

                // The returned specific fan power is stored on the unit and drives the fan energy
                // formula in the loop below.
                pUnit.fp_el_Vent = Standard_p_el_Vent(pUnit.bp_el_Vent_Standard, pUnit.fp_el_Vent, pOP.enRVSystem, groundheat, pOP.RVConfiguration.bHeatPumpSinkAir, pUnit.bRVHeatExchanger,
                    pUnit.enumFanType, pOP.RVConfiguration.sSystemAge);


                // Amendment 1
                for (short m = 0; m < DIN18599DataModel.DIN18599Globals.Constants.cnTwelve; m++)
                {
                    pUnit.ff_gr_exch[m] = FF_GR_EXCH_Amendment(pUnit, m);
                    pUnit.ff_sol_pan[m] = FF_SOL_PAN_Amendment(pUnit, m);
                    pUnit.ff_sup_decr[m] = Standard_f_F_Sup_dcr_Amendment(pUnit, m);

                    float Vdot = 0f;
                    // Uses the larger of the supply and exhaust flows, so a system that only
                    // extracts air still counts its flow.
                    Vdot = Math.Max(pOP.Monthly[m].fVdot_mech_mth, pOP.Monthly[m].fVdot_mech_ABL_mth);

                    // Worked example: ground exchanger 0.2, solar 0 and switch-off 0.152 give a
                    // factor of 1.048. With p_el 0.3, Vdot 120, a monthly time of 31 and a daily
                    // time of 24, the result is 1.048 · 0.3 · 120 · 31 · 24 / 1000 ≈ 28.07.
                    pUnit.fQ_Vent_aux[m] = (1f + pUnit.ff_gr_exch[m] + pUnit.ff_sol_pan[m] - pUnit.ff_sup_decr[m]) * pUnit.fp_el_Vent
                        * Vdot * pOP.Monthly[m].ft_rv_mech_mth
                        * pOP.ft_rv_mech_day / 1000.0f;
                }
            }
            else
                pUnit.fQ_Vent_aux.SetConstantValues(0f);

            // Control energy scales only with fP_el_Reg and the running times, not with the air
            // flow.
            if (pUnit.bCalculateAuxiliaryEnergyControl)
            {
                for (short m = 0; m < DIN18599DataModel.DIN18599Globals.Constants.cnTwelve; m++)
                {
                    pUnit.fQ_Reg_aux[m] = pUnit.fP_el_Reg * pOP.Monthly[m].ft_rv_mech_mth * pOP.ft_rv_mech_day / 1000f;
                }
            }
            else
                pUnit.fQ_Reg_aux.SetConstantValues(0f);

            // Electrical frost-protection preheating uses monthly factors looked up by the
            // activation temperature. For example, a flow of 120 and a factor of 500 give 120 ·
            // 0.34 · 500 / 1000 = 20.4.
            if (pUnit.bElectricalPreheating)
            {
                float[] fF_Gt_Vorw = new float[DIN18599DataModel.DIN18599Globals.Constants.cnTwelve];
                fF_Gt_Vorw = theAdditionalInterfaces.theP6MethodParameters.Get_F_Gt_Vorw(pUnit.ftheta_ActivationFrostPrevention);

                for (short m = 0; m < DIN18599DataModel.DIN18599Globals.Constants.cnTwelve; m++)
                {
                    // Copies the looked-up factors onto the unit so they remain available after
                    // the method returns.
                    pUnit.fF_Gt_Vorw[m] = fF_Gt_Vorw[m];
                    pUnit.fQ_Vorw_aux[m] = pOP.Monthly[m].fVdot_mech_mth * 0.34f * pUnit.fF_Gt_Vorw[m] / 1000.0f;
                }
            }
            else
                pUnit.fQ_Vorw_aux.SetConstantValues(0f);
        }

        #region Amendment functions

        /// <summary>
        /// Amendment
        /// </summary>
        private float Standard_f_F_Sup_dcr_Amendment(P6RVSystemUnit pUnit, short month)
        {
            // Months are zero-based, so this test selects indices 0–2 and 10–11. In the other
            // seven months there is no switch-off reduction.
            if (month < 3 || month > 9)
            {
                switch ((RVSwitchOffSupplyFan)pUnit.enumSwitchOffSupplyFan)
                {
                    case RVSwitchOffSupplyFan.NoCorrection: return 0;
                    // StandardBoundary and the above −6 case share 0.152. The reduced variants
                    // give half the value: 0.076 and 0.005.
                    case RVSwitchOffSupplyFan.StandardBoundary:
                    case RVSwitchOffSupplyFan.OutdoorTemperatureAboveMinus6: return 0.152f;
                    case RVSwitchOffSupplyFan.OutdoorTemperatureBelowMinus6: return 0.01f;
                    case RVSwitchOffSupplyFan.OutdoorTemperatureBelowMinus9: return 0f;
                    case RVSwitchOffSupplyFan.OutdoorTemperatureBelowMinus12: return 0f;

                    case RVSwitchOffSupplyFan.OutdoorTemperatureAboveMinus6Reduced: return 0.076f;
                    case RVSwitchOffSupplyFan.OutdoorTemperatureBelowMinus6Reduced: return 0.005f;
                    case RVSwitchOffSupplyFan.OutdoorTemperatureBelowMinus9Reduced: return 0f;
                    default: return 0;
                }
            }
            return 0;
        }

        /// <summary>
        /// Amendment
        /// </summary>
        private float FF_SOL_PAN_Amendment(P6RVSystemUnit pUnit, short month)
        {
            // A solar air panel adds 0.2 in every month. With a bypass it adds 0.2 only in months
            // 0–2 and 10–11.
            switch (pUnit.enPreheatingType)
            {
                case RVPreheatingType.SolarAirHeat:
                    return 0.2f;
                case RVPreheatingType.SolarAirHeatWithBypass:
                    if (month < 3 || month > 9)
                    {
                        return 0.2f;
                    }
                    return 0f;


                case RVPreheatingType.None:
                case RVPreheatingType.GroundBrineHeatExchanger:
                default:
                    return 0f;
            };
        }

        /// <summary>
        /// Amendment
        /// </summary>
        private float FF_GR_EXCH_Amendment(P6RVSystemUnit pUnit, short month)
        {
            // A ground-coupled exchanger adds 0.2 all year, or only in months 0–2 and 10–11 with a
            // bypass. Every other preheating type, including brine, adds nothing here.
            switch (pUnit.enPreheatingType)
            {
                case RVPreheatingType.None:
                    return 0f;
                case RVPreheatingType.GroundCoupledHeatExchanger:
                    return 0.2f;
                case RVPreheatingType.GroundCoupledHeatExchangerWithBypass:
                    if (month < 3 || month > 9)
                    {
                        return 0.2f;
                    }
                    return 0f;
                default:
                    return 0f;
            };
        }

        #endregion

        #endregion

        /// <summary>
        /// Standards the p_aux_100.
        /// </summary>
        /// <param name="pStandard">If true, then use standard values.</param>
        /// <param name="pP_aux_100">The p_aux_100.</param>
        /// <param name="pType">Type of the p.</param>
        /// <param name="pTypeAdditional">The p type additional.</param>
        /// <param name="pGeneratorAge">Age of the p generator.</param>
        /// <param name="pQdot_N">The qdot n.</param>
        /// <param name="pCondensingBurnerType">The condensing burner.</param>
        /// <param name="pBiomassBurnerType">The biomass burner.</param>
        /// <param name="pBiomassBoilerAutomaticNoBufferStorage">if set to <c>true</c> [biomass boiler automatic no buffer storage].</param>
        /// <returns>Help value of the method.</returns>
        protected internal override float Standard_P_aux_100(bool pStandard, float pP_aux_100, short pType, short pTypeAdditional, short pGeneratorAge, float pQdot_N, short pCondensingBurnerType, short pBiomassBurnerType, bool pBiomassBoilerAutomaticNoBufferStorage)
        {
            // help values
            float result = 0f;

            // These defaults, 0 + 45 · Q^0.48, stay in force for any type or subtype that the
            // switches below do not match.
            float P100_constant = 0;
            float P100_slope = 45;
            float P100_root = (float)0.48;

            // When pStandard is false, the entered pP_aux_100 is returned unchanged and none of
            // the tables apply.
            if (pStandard)
            {
                switch (pType)
                {
                    case (short)HgBoilerType.StandardBoiler:
                        switch (pTypeAdditional)
                        {
                            case (short)HgStandardLowTemperatureBoilerType.GasBoiler:
                            case (short)HgStandardLowTemperatureBoilerType.BellowBoiler:
                            case (short)HgStandardLowTemperatureBoilerType.BellowBoilerNewBurner:
                                // A burner type other than atmospheric or blower keeps the
                                // defaults set above.
                                switch (pCondensingBurnerType)
                                {
                                    case (short)HceBurnerType.Atmospheric:
                                        // Atmospheric burners use a linear rule: 40 + 0.35 · Q
                                        // below a nominal power of 250, and 80 + 0.7 · Q from 250
                                        // up.
                                        if (pQdot_N < 250f)
                                        {
                                            P100_constant = 40f;
                                            P100_slope = 0.35f;
                                            P100_root = 1f;
                                        }
                                        else
                                        {
                                            P100_constant = 80f;
                                            P100_slope = 0.7f;
                                            P100_root = 1f;
                                        }
                                        break;
                                    case (short)HceBurnerType.Blower:
                                        P100_constant = 0f;
                                        P100_slope = 45f;
                                        P100_root = 0.48f;
                                        break;

                                }

                                break;
                        }


                        break;
                    case (short)HgBoilerType.BiomassBoiler:
                        // Biomass burner types not listed keep the default power law. Condensing
                        // pellet boilers get the same values as plain pellet burners.
                        switch (pBiomassBurnerType)
                        {
                            case (short)HgBiomassBlowerType.Pellet:
                            case (short)HgBiomassBlowerType.PelletFanFiring:
                                P100_constant = 40f;
                                P100_slope = 2f;
                                P100_root = 1f;
                                break;
                            case (short)HgBiomassBlowerType.WoodChips:
                            case (short)HgBiomassBlowerType.WoodChipsFanFiring:
                                P100_constant = 40f;
                                P100_slope = 3f;
                                P100_root = 1f;
                                break;
                            case (short)HgBiomassBlowerType.PelletCondensingBoiler:
                                P100_constant = 40f;
                                P100_slope = 2f;
                                P100_root = 1f;
                                break;

                        }

                        break;
                    case (short)HgBoilerType.VariableBoiler:
                        P100_constant = 0f;
                        P100_slope = 45f;
                        P100_root = 0.48f;
                        break;
                    case (short)HgBoilerType.SolidFuelBoiler:
                        // With slope 0 the power term drops out, so solid-fuel boilers get a fixed
                        // 15 whatever their size.
                        P100_constant = 15f;
                        P100_slope = 0f;
                        P100_root = 0f;
                        break;
                    case (short)HgBoilerType.CondensingBoiler:
                    case (short)HgBoilerType.CondensingCirculatoryCombinationBoiler:
                        P100_constant = 0f;
                        P100_slope = 45f;
                        P100_root = 0.48f;
                        break;
                    case (short)HgBoilerType.LowTemperatureBoiler:
                        switch (pTypeAdditional)
                        {
                            case (short)HgStandardLowTemperatureBoilerType.GasBoiler:
                                if (pQdot_N < 250f)
                                {
                                    P100_constant = 40f;
                                    P100_slope = 0.35f;
                                    P100_root = 1f;
                                }
                                else
                                {
                                    P100_constant = 80f;
                                    P100_slope = 0.7f;
                                    P100_root = 1f;
                                }
                                break;
                            case (short)HgStandardLowTemperatureBoilerType.BellowBoiler:
                            case (short)HgStandardLowTemperatureBoilerType.BellowBoilerNewBurner:
                                P100_constant = 0f;
                                P100_slope = 45f;
                                P100_root = 0.48f;
                                break;
                        }

                        break;
                    case (short)HgBoilerType.LowTemperatureCirculatoryCombinationBoiler:
                        P100_constant = 0f;
                        P100_slope = 45f;
                        P100_root = 0.48f;
                        break;
                    default:
                        P100_constant = 0f;
                        P100_slope = 45f;
                        P100_root = 0.48f;
                        break;
                }
                // Converts to the result unit by dividing by 1000. For example, a condensing
                // boiler at Q 20 gives 45 · 20^0.48 ≈ 189.5, so the result is about 0.19. An
                // atmospheric boiler at Q 100 gives 40 + 35 = 75, so the result is 0.075.
                result = (P100_constant + P100_slope * (float)Math.Pow(pQdot_N, P100_root)) / 1000;

                return result;
            }
            else
                return pP_aux_100;
        }
    }
}
