/*
 * Calculates pumps, emission, distribution and RV emission fans for cold circuits, overriding the
 * base circuit calculator. Pumps in detailed mode go to the base method. Otherwise, a simplified
 * annual auxiliary energy f_Nutz · f_z · Qdot is spread over the months in proportion to cold
 * water plus AC demand. Emission and distribution first run the base calculation, then overwrite
 * results for RV cooling circuits with their own loss and auxiliary formulas. The RV fan energy
 * depends on the factor that CalculateEmission sets, so emission must run before the fans.
 */
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.DIN18599Enumerations;
using BeldeRen;
using DIN18599P7Calculator;

namespace SyraTia.P7Calculator2018
{
    /// <summary>
    /// Summary description for P7CalculatorCircuits2018.
    /// </summary>
    internal class P7CalculatorCircuits2018 : P7CalculatorCircuits
    {
        /// <summary>
        /// constructor
        /// </summary>
        /// <param name="pAdditionalIF">namespace/navigator user, specific distr. calc methods used to calculate auxiliary energy</param>
        //--------------------------------------------------------------
        public P7CalculatorCircuits2018(AdditionalInterfaces pAdditionalIF) : base(pAdditionalIF)
        {
        }

        /// <summary>
        /// Pump calculation
        /// </summary>
        protected internal override void CalculatePump(P7CircuitPumpComponent pPump, P7OperatingData pOP, DIN18599Building pBuilding)
        {
            // Only the detailed mode uses the base pump method; every other mode takes the
            // simplified path below.
            if (pPump.enumCalculationModePump == (short)P7Enums.CalculationModePump.DetailedCalculation)
            {
                base.CalculatePump(pPump, pOP, pBuilding);
                return;
            }

            // other calculation modes: simplified
            P7CircuitPump Pump = pPump.Pump;
            // −1 marks a circuit type with no simplified relation. Such a pump raises an error
            // event, and the method then carries on with −1 as the relation type.
            short iRelationType = -1;
            float fQ_Z_dot, fQ_Z_d_aux_tot;

            switch (pPump.enCircuitType)
            {
                case P0Enums.CircuitType.ColdWater:
                    pPump.fQdot_Z = pOP.fQdot_c_x_max;
                    // A cold water pump in a direct-evaporation system gets its design flow but
                    // returns before any monthly auxiliary energy is written.
                    if (pPump.enCircuitType == P0Enums.CircuitType.ColdWater && pOP.Configuration.enumCoolingSystem == (short)P7Enums.CoolingSystem.DirectEvaporation)
                    {
                        return;
                    }
                    iRelationType = 3;
                    break;
                case P0Enums.CircuitType.ColdWaterForAC:
                    pPump.fQdot_Z = pOP.fQdot_c_x_max;
                    iRelationType = 2;
                    break;
                case P0Enums.CircuitType.ColdGenerationPrimaryCircuit:
                    pPump.fQdot_Z = pOP.fQdot_c_x_max;
                    iRelationType = 0;
                    break;
                case P0Enums.CircuitType.ColdGenerationRecoolingCircuit:
                    // Recooling pumps size on the recooler heat flow, which the unit calculation
                    // sums over all chillers.
                    pPump.fQdot_Z = pOP.fQdot_R_outg;
                    iRelationType = 4;
                    break;
            }

            if (iRelationType == -1 && theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(pPump.strObjectID, pPump.strName, (short)35, "P7_Calculator_Error_0001", "Vereinfachtes Verfahren ist für diesen Verteiltyp nicht definiert (" + pPump.enCircuitType.ToString() + "). Bitte normale Berechnung verwenden.", true);                
            }

            // verwende konstantes f_Nutz
            if (pPump.enumCalculationModePump == (short)P7Enums.CalculationModePump.SimplifiedCalculationCase1)
            {
                // Case 1 uses a fixed 5100, case 2 a fixed 2200, and any other simplified mode
                // takes f_Nutz from the operating data.
                pPump.ff_Nutz = 5100f;
            }
                // verwende kleines f_Nutz für elektronisch geregelte Pumpen
            else if (pPump.enumCalculationModePump == (short)P7Enums.CalculationModePump.SimplifiedCalculationCase2)
            {
                pPump.ff_Nutz = 2200f;
            }
            // verwende f_Nutz aus Iterationsschleife
            else
            {
                pPump.ff_Nutz = pOP.ff_Nutz;
            }

            // f_z comes from the method parameters, looked up by pump mode and relation type.
            pPump.ff_z = theAdditionalInterfaces.theP7MethodParameters.Get_fZ_SimplifiedCalculationDistribution(pPump.enumCalculationModePump, iRelationType);

            // Annual auxiliary energy is the product of three factors. For example, 5100 · 0.002 ·
            // 50 gives 510.
            fQ_Z_d_aux_tot = pPump.ff_Nutz * pPump.ff_z * pPump.fQdot_Z;

            for (short i = 0; i < 12; i++)
            {
                // Each month gets the share of combined cold water and AC demand. For example,
                // 3000 of an annual 12000 gives 0.25 of 510, or 127.5. Zero annual demand sets
                // every month to 0 and avoids dividing by zero.
                if ((pOP.fQ_c_b + pOP.fQ_c_ac_b) > 0)
                {
                    fQ_Z_dot = (pOP.Monthly[i].fQ_c_b + pOP.Monthly[i].fQ_c_ac_b) / (pOP.fQ_c_b + pOP.fQ_c_ac_b);
                    pPump.fQ_Z_d_aux[i] = fQ_Z_dot * fQ_Z_d_aux_tot;
                }
                else
                {
                    pPump.fQ_Z_d_aux[i] = 0;
                }
            }
        }

        #region Emissions and distribution

        /// <summary>
        /// Emission
        /// </summary>
        protected internal override void CalculateEmission(P7EmissionComponent pEmission, short pSystemType, DIN18599Building pBuilding)
        {
            // The base calculation runs first; only RV cooling emissions are then overwritten, and
            // other circuit types keep the base results.
            base.CalculateEmission(pEmission, pSystemType, pBuilding);

            P6CoolingEmission Emi;
            switch (pEmission.Emission.enCircuitType)
            {
                case P0Enums.CircuitType.CoolingRV:
                    Emi = pEmission.Emission as P6CoolingEmission;
                    // Two lookups with the same emission type and supply temperature: the last
                    // argument false returns the total efficiency, true the sensible one.
                    Emi.feta_rc_ce = theAdditionalInterfaces.theP6MethodParameters.Get_eta_rc_ce(Emi.enumCoolingEmissionType, pEmission.OperatingData.ftheta_VL, false);
                    Emi.feta_rc_ce_sens = theAdditionalInterfaces.theP6MethodParameters.Get_eta_rc_ce(Emi.enumCoolingEmissionType, pEmission.OperatingData.ftheta_VL, true);

                    pEmission.feta_z_ce = Emi.feta_rc_ce;
                    pEmission.feta_z_ce_sens = Emi.feta_rc_ce_sens;
                    pSystemType = (Emi.enumCoolingEmissionType == (short)P6Enums.CoolingEmissionType.WaterCooled) ? (short)0 : (short)1;
                    // A negative design value means none was given, so the 2018 default auxiliary
                    // factor is used instead.
                    if (Emi.ff_c_ce_w_design < 0)
                    {
                        Emi.ff_c_ce_w = theAdditionalInterfaces.theP7MethodParameters.Get_f_c_ce_aux_2018();
                    }
                    else
                    {
                        Emi.ff_c_ce_w = Emi.ff_c_ce_w_design;
                    }
                    for (short i = 0; i < 12; i++)
                    {
                        // Loss is ((1 − eta) + (1 − eta_sens)) · demand · f_c_part · f_c_limit.
                        // For example, eta 0.9 and eta_sens 0.95 give 0.15, which times 1000 · 1 ·
                        // 0.8 gives 120. Internal gains are set to 0.
                        pEmission.ResultsEnergyCold.fQ_x[i] = (1 - Emi.feta_rc_ce + (1 - Emi.feta_rc_ce_sens)) * pEmission.OperatingData.Monthly[i].fQ_c_b * pEmission.OperatingData.ff_c_part * pEmission.OperatingData.ff_c_limit;
                        pEmission.ResultsEnergyCold.fQ_I_x[i] = 0;
                    }
                    pEmission.ResultsEnergyCold.AddUp();
                    break;
            }
        }

        /// <summary>
        /// Distribution
        /// </summary>
        /// <param name="pDistribution">any circuit distribution model</param>
        /// <param name="pOP">operating data, contains additional cold circuit data as ftheta_VL</param>
        protected internal override void CalculateDistribution(P7Distribution pDistribution, P7OperatingData pOP)
        {
            base.CalculateDistribution(pDistribution, pOP);

            P6CoolingDistribution Dist;
            switch (pDistribution.enCircuitType)
            {
                case P0Enums.CircuitType.CoolingRV:
                    Dist = (P6CoolingDistribution)pDistribution;
                    // Any design value of about 0 or more counts as given, including 0 itself;
                    // only clearly negative values trigger the table lookup.
                    if (Dist.feta_rc_d_design < -0.0001f)
                    {
                        Dist.feta_rc_d = theAdditionalInterfaces.theP6MethodParameters.Get_eta_rc_d(pOP.Configuration.enumSystemType, pOP.ftheta_VL);
                    }
                    else
                    {
                        Dist.feta_rc_d = Dist.feta_rc_d_design;
                    }
                    for (short i = 0; i < 12; i++)
                    {
                        // Loss is (1 − eta_rc_d) · demand · f_c_part · f_c_limit. Auxiliary energy
                        // is 0.001 · (P_fan + P_pu) · t_rc_limit; for example, 200 and 50 over 300
                        // h give 75.
                        pDistribution.ResultsEnergyCold.fQ_x[i] = (1 - Dist.feta_rc_d) * pOP.Monthly[i].fQ_c_b * pOP.ff_c_part * pOP.ff_c_limit;
                        pDistribution.ResultsEnergyCold.fQ_I_x[i] = 0;
                        pDistribution.ResultsEnergyCold.fQ_x_aux[i] = 0.001f * (Dist.fP_fan + Dist.fP_pu) * pOP.Monthly[i].ft_rc_limit;
                    }
                    pDistribution.ResultsEnergyCold.AddUp();
                    break;
            }
        }

        protected internal override float Standard_eta_vh_ce(bool pStandard, float peta_vh_ce)
        {
            // Standard case returns 0.9; otherwise the given value is passed through.
            if (pStandard) return 0.9f; else return peta_vh_ce;
        }

        /// <summary>
        /// Fan energy per month is outgoing cold · f_c_ce_w · t_rc_limit / 1000, and the same
        /// amount is recorded as an internal gain. It reads ff_c_ce_w, which CalculateEmission sets
        /// for RV emissions.
        /// </summary>
        protected internal override void CalculateEmissionFanColdWaterRV(P7EmissionComponent pEmission, P7OperatingData pOP, DIN18599Building pBuilding)
        {
            P6CoolingEmission Emi = (P6CoolingEmission)pEmission.Emission;
            for (short i = 0; i < 12; i++)
            {
                pEmission.ResultsEnergyCold.fQ_x_aux[i] = pOP.Monthly[i].fQ_x_outg * Emi.ff_c_ce_w * pEmission.OperatingData.Monthly[i].ft_rc_limit / 1000;
                pEmission.ResultsEnergyCold.fQ_I_x[i] = pEmission.ResultsEnergyCold.fQ_x_aux[i];
            }
            // Only the auxiliary series is summed to annual; the internal gain series is not
            // summed here.
            pEmission.ResultsEnergyCold.fQ_x_aux.AddUp();
        }
        #endregion
    }
}
