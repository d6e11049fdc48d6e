/*
 * Adds 2018 rules to the air-conditioning consistency checks. After the base check, an
 * air-handling unit is flagged for indirect evaporative cooling only under set conditions;
 * otherwise a warning is raised. Update_Vdot_mech_b_m_VVS recomputes each month's mechanical
 * supply and exhaust air flows for variable-volume operation. It adds to the base flow the extra
 * flow needed to remove the zone's cooling demand at the gap between cooling setpoint and supply
 * temperature. It repeats this for the non-operating-time results when ventilation keeps running
 * then. On the first run it also derives a maximum flow from the maximum cooling load.
 */
using BeldeRen;

using DIN18599P3Calculator;

using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.P3AirConditioning;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599MethodParameters.P3AirConditioning;

namespace SyraTia.P3Calculator2018
{
    //===============================================================

    class P3CheckConsistency2018 : P3CheckConsistency
    {
        //===============================================================

        internal P3CheckConsistency2018 (AdditionalInterfaces pAdditionalInterfaces) : base (pAdditionalInterfaces) { }

        //---------------------------------------------------------------

        protected internal override void CheckSystemSettingsAndGetSystemIDAccordingAppendixA (
            DIN18599Building     pBuilding,
            P7ACSystemUnit       pUnit,
            P3ResultsACUnit      pP3ResUnit)
        {
            // The base check runs first, so the decision about indirect evaporative cooling below
            // overrides whatever it left in that flag.
            base.CheckSystemSettingsAndGetSystemIDAccordingAppendixA (pBuilding, pUnit, pP3ResUnit);

            // The flag is reset on every call, so it stays false unless all three conditions below
            // hold.
            pP3ResUnit.bHasIndirectEvaporativeCooling = false;
            if (pP3ResUnit.enAirConditioning == P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction)
            {
                if (pUnit.bHasIndirectEvaporativeCooling)
                {
                    // Heat recovery of type Recovery_NoTransfer is required. Any other type yields
                    // warning 26 instead, and only when an event sink is attached.
                    if (pUnit.enTypeHeatRecovery == P3Enums.HeatRecovery.Recovery_NoTransfer)
                        pP3ResUnit.bHasIndirectEvaporativeCooling = true;
                    else if (theAdditionalInterfaces.theEvents != null)
                        theAdditionalInterfaces.theEvents.TriggerWarning (pBuilding.strObjectID, pUnit.strObjectID, pUnit.strName, 26, "P3_Calculator_Warning_0013");
                }
            }
        }

        //---------------------------------------------------------------

        protected internal override void Update_Vdot_mech_b_m_VVS (DIN18599Building pBuilding, P0Zone pZone, bool pIsFirstRun)
        {
            P0ZoneVentilation          zoneVentilation = pZone.ZoneVentilation;
            P3ResultsZone              resultsZone     = pZone.P3Results;
            P3ACResultDetailsZone      resultsMonth;
            P2ResultsSinksAndSources   Q_c_b;

            float                      denominator;
            float                      height           = pZone.ResultsParameterZone.ft_v_op_d;
            float                      hv_mech;
            // Non-operating-time results are updated only when the zone has such times and
            // mechanical ventilation is not switched off during them.
            bool                       bRH              = (pZone.bHasNonOperatingTimes &&
                                         !pZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes);
            float                      vdot_mech_max_m  = 0f;
            bool                       bNoAbluft_HandovertoDecentralUnit = false;
            if (zoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ABL_Design < 0.0001f)
                bNoAbluft_HandovertoDecentralUnit = true;

            bool                       bNoZuluft_HandovertoDecentralUnit = (zoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ZUL_Design < 0.0001f);
            float                      max_fVdot_mech_max_m = 0f;
            for (short i = 0; i < 12; i++)
            {
                resultsMonth =  resultsZone.ResultsAC_nutz [i];
                Q_c_b        = pZone.P2Results.Q_c_b_a.Q_b_mth [i].Q_b_nutz; 

                // For example, a 26 °C setpoint and 18 °C supply temperature give 0.34 * 8 = 2.72.
                // When the two temperatures are equal, this is 0.
                denominator      = 0.34f * (pZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - Q_c_b.H_V.ftheta_V_mech);

                // Later runs reuse the monthly maximum stored in the previous run, and do not grow
                // max_fVdot_mech_max_m.
                if (pIsFirstRun)
                {
                    // When the setpoint equals the supply temperature, no load-driven maximum
                    // flow is used.
                    vdot_mech_max_m = denominator != 0f ? pZone.P2Results.Qdot_c_max.fQdot_c_max * 1000f/ denominator : 0f;
                    if (max_fVdot_mech_max_m < vdot_mech_max_m)
                        max_fVdot_mech_max_m = vdot_mech_max_m;
                }
                else
                    vdot_mech_max_m = resultsMonth.fVdot_mech_max_m;

                hv_mech          = pZone.ResultsParameterZone.d_nutz [i];

                // The extra cooling flow is the cooling demand times 1000 over height times
                // denominator. For example, demand 34, height 10 and denominator 2.72 add 1250 to
                // the base flow. When the product is 0, only the base flow is kept, which avoids
                // division by zero.
                if (height * denominator != 0f)
                {           
                    resultsMonth.fVdot_mech_m     = resultsMonth.fVdot_mech_b_m + 
                                                     (Q_c_b.fValue) * 1000f / (height * denominator);
                    resultsMonth.fSumVdot_ZUL     = ((resultsMonth.fVdot_mech_b_m * height + Q_c_b.fValue * 1000f / denominator) * hv_mech);
                }
                else
                {
                    resultsMonth.fVdot_mech_m     = resultsMonth.fVdot_mech_b_m;
                    resultsMonth.fSumVdot_ZUL     = (resultsMonth.fVdot_mech_b_m * height * hv_mech);
                }
                // Without a design exhaust flow, the exhaust equals the supply. Otherwise the
                // monthly exhaust total comes from the design value scaled by height and hv_mech.
                if (bNoAbluft_HandovertoDecentralUnit)
                {
                    resultsMonth.fVdot_ABL        = resultsMonth.fVdot_mech_m;
                    resultsMonth.fSumVdot_ABL     = resultsMonth.fSumVdot_ZUL;
                }
                else
                    resultsMonth.fSumVdot_ABL     = zoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ABL_Design * height * hv_mech;
                resultsMonth.fVdot_mech_max_m     = vdot_mech_max_m;

                if (bRH)
                {
                    // The _we results reuse the same height and monthly maximum flow, but take
                    // their own cooling demand, supply temperature and d_we factor.
                    resultsMonth             = resultsZone.ResultsAC_we [i];
                    Q_c_b                    = pZone.P2Results.Q_c_b_a.Q_b_mth [i].Q_b_we;

                    denominator              = 0.34f * (pZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - Q_c_b.H_V.ftheta_V_mech);
                    hv_mech                  = pZone.ResultsParameterZone.d_we [i];

                    if (height * denominator != 0f)
                    {           
                        resultsMonth.fVdot_mech_m     = resultsMonth.fVdot_mech_b_m + 
                                                         (Q_c_b.fValue) * 1000f/ (height * denominator);
                        resultsMonth.fSumVdot_ZUL     = ((resultsMonth.fVdot_mech_b_m * height + Q_c_b.fValue * 1000f/ denominator) * hv_mech);
                    }
                    else
                    {
                        resultsMonth.fVdot_mech_m     = resultsMonth.fVdot_mech_b_m;
                        resultsMonth.fSumVdot_ZUL     = (resultsMonth.fVdot_mech_b_m * height * hv_mech);
                    }
                    if (bNoAbluft_HandovertoDecentralUnit)
                    {
                        resultsMonth.fVdot_ABL        = resultsMonth.fVdot_mech_m;
                        resultsMonth.fSumVdot_ABL     = resultsMonth.fSumVdot_ZUL;
                    }
                    else
                        resultsMonth.fSumVdot_ABL     = resultsMonth.fVdot_ABL * height * hv_mech;
                    resultsMonth.fVdot_mech_max_m     = vdot_mech_max_m;
                } // if (bRH) ...

                // This runs on every month of the first run with the running maximum. After month
                // 11, both design flows therefore hold the largest monthly maximum.
                if (pIsFirstRun & bNoZuluft_HandovertoDecentralUnit)
                    resultsZone.fVdot_ac_ZUL = resultsZone.fVdot_ac_ABL = max_fVdot_mech_max_m;
            } // for ...
        } // Update_Vdot_mech_b_m_VVS () ...
    }
}
