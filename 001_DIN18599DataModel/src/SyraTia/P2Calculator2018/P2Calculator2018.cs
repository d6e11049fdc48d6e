/*
 * Assembles the 2018 heating and cooling calculator and implements its maximum heating power.
 * P2Calc2018 replaces each sub-calculator of the base P2Calculator with a 2018 variant.
 * P2CalculatorMaximumPower2018 first computes the temperature difference between the zone's
 * minimum heating setpoint and the design outdoor temperature. It then fills the transmission part
 * and the ventilation part of the zone's Qdot_h_max result object. The ventilation part covers
 * infiltration, windows, interzone air flows and mechanical supply air. It halves the free
 * ventilation share and sums the parts into both fQdot_h_max and fQdot_h_max_res.
 */
using BeldeRen;
using DIN18599P2Calculator;

using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;

namespace SyraTia.P2Calculator2018
{
    //=========================================================================

    public class P2Calc2018 : P2Calculator
    {
        //---------------------------------------------------------------------

        public P2Calc2018 (AdditionalInterfaces pAdditionalInterfaces, 
                           CalculatorsInterfaces pCalculatorsInterfaces) : 
            base (pAdditionalInterfaces, pCalculatorsInterfaces)
        {
            // The base constructor runs before this body, so theCalculator13370Ground is already
            // available to hand to the consistency checker.
            CheckConsistency     = new P2CheckConsistency2018 (pAdditionalInterfaces, theCalculator13370Ground);

            CalculatorMaximumPower  = new P2CalculatorMaximumPower2018 ();
            
            CalculatorRadiation  = new P2CalculatorRadiation2018 (pAdditionalInterfaces);
            CalculatorVentilation = new P2CalculatorVentilation2018 (pAdditionalInterfaces, pCalculatorsInterfaces);
            // The net energy calculator takes the ventilation calculator as an argument, so
            // CalculatorVentilation must be assigned on the line above first; otherwise it would
            // receive the previous or null instance.
            CalculatorNetEnergy   = new P2CalculatorNetEnergy2018 (CalculatorVentilation);
            CalculatorTemperatures = new P2CalculatorTemperatures2018 ();        
            CalculatorTransmission = new P2CalculatorTransmission2018 (pAdditionalInterfaces);
        }
    }

    //=============================================================================

    internal class P2CalculatorMaximumPower2018 : P2CalculatorMaximumPower
    {
        //---------------------------------------------------------------------

        internal P2CalculatorMaximumPower2018 () { }

        //---------------------------------------------------------------------

        protected internal override void CalculateMaximumHeatingPower (
            DIN18599Building    pBuilding,
            P0Zone              pZone,
            bool                pIsForEnEV,
            bool                pForEnEV07,
            bool                pForEnEV09)
        {
            // Every partial result is written into this result object owned by the zone, so the
            // two helper calls below and the final sum all share it.
            P2NetEnergyMaximumHeatingPower  pQdot_max = pZone.P2Results.Qdot_h_max;

            float ptheta_e;
            float ptheta_i_h_min = pZone.ResultsParameterZone.ftheta_i_h_min;
            float pdeltaT;

            ptheta_e = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Heating.ftheta_e;
            // For example, a minimum setpoint of 20 °C and a design outdoor temperature of -12 °C
            // give pdeltaT = 32. Both helpers use this same difference.
            pdeltaT  = (ptheta_i_h_min - ptheta_e);
            CalculateSinksAndSourcesTransmissionForMaxHeatingPower (
                    pBuilding, pZone, ptheta_e, ptheta_i_h_min, pdeltaT, pQdot_max, 
                    pIsForEnEV, pForEnEV07, pForEnEV09);
            CalculateHeatTransferVentilationForMaxHeatingPower (pBuilding, pZone, ptheta_e, ptheta_i_h_min, 
                    pdeltaT, pQdot_max, pZone.ResultsParameterZone.IsVentilated);
            // Only the free ventilation part is halved, after the interzone terms have been added
            // to it. The mechanical part fQdot_V_mech_min enters the sum unchanged.
            pQdot_max.fQdot_V_max *= 0.5f;
            // A zone that is not ventilated leaves out the mechanical term. The helper has already
            // set that term to 0 in this case, so both branches store the same total into the
            // result and its _res copy.
            if(pZone.ResultsParameterZone.IsVentilated)
                pQdot_max.fQdot_h_max = pQdot_max.fQdot_h_max_res =
                    pQdot_max.fQdot_T_max + pQdot_max.fQdot_V_max + pQdot_max.fQdot_V_mech_min;
            else
                pQdot_max.fQdot_h_max = pQdot_max.fQdot_h_max_res = pQdot_max.fQdot_T_max + pQdot_max.fQdot_V_max;
        }

//==========================================================================================

        protected internal override void CalculateHeatTransferVentilationForMaxHeatingPower 
        (
            DIN18599Building    pBuild,                         // building
            P0Zone              pZone,                          // zone
            float               ptheta_e,                       // theta_e	
            float               ptheta_i_h_min,                 // theta_i_h_min
            float               pdeltaT,                        // delta_T
            P2NetEnergyMaximumHeatingPower pQdot_max,           // struct for temporary results
            bool                bWithMechanicalVentilation      // zone is ventilated 
        )
        {
            // Infiltration plus the window coefficient without seasonal correction, both from
            // entry 1 of Q_h_b_a, times the temperature difference, scaled by 0.001. For example,
            // coefficients summing to 100 with pdeltaT 32 give 3.2. This assignment overwrites any
            // earlier value; the lines below only add to it.
            pQdot_max.fQdot_V_max = ((pZone.P2Results.Q_h_b_a[1].Q_b_nutz.H_V.H_V_inf.fValue + //heat flux due to ventilation
                pZone.P2Results.Q_h_b_a[1].Q_b_nutz.H_V.H_V_win.fH_v_win_withoutSeasonalCorrection) * pdeltaT) * 0.001f;

            // A null array means no interzone ventilation; the method then goes straight to the
            // mechanical part. Elements not flagged for heating, and partner zones that GetZone
            // cannot find, are skipped.
            P2ZoneInterrelationElement[] arrPZIElements = pBuild.ZoneInterrelation.GetAllZoneInterrelationElementsForVentilation(pZone.strObjectID);
            if(arrPZIElements != null)
            {
                foreach(P2ZoneInterrelationElement pElement in arrPZIElements)
                {
                    if(pElement.bConsiderForHeating)
                    {
                        P0Zone pOtherZone = pBuild.GetZone(pElement.GetOtherZoneID(pZone.strObjectID));
                        if(pOtherZone != null)
                        {
                            float pdeltaT_other = 0;
                            // A heated partner zone is compared at its own minimum heating
                            // setpoint, and an unheated one at its temperature for maximum heating
                            // power. A warmer partner gives a negative difference and so lowers
                            // fQdot_V_max.
                            if(pOtherZone.ResultsParameterZone.IsHeated)
                            {
                                pdeltaT_other = ptheta_i_h_min - pOtherZone.ResultsParameterZone.ftheta_i_h_min;
                            }
                            else
                            {
                                pdeltaT_other = ptheta_i_h_min - pOtherZone.P2Results.Theta_u_h.theta_u_h_MaxHeatingPower.fValue;
                            }
                            pQdot_max.fQdot_V_max += (pZone.P2Results.Q_h_b_a[11].Q_b_nutz.H_V.H_V_z.fValue * pdeltaT_other) * 0.001f;
                        }
                    }
                }
            }

            // The flag passed in is the zone's IsVentilated value. When it is false, the
            // mechanical term is zeroed so that no stale value can reach the caller's sum.
            if (bWithMechanicalVentilation)
            {
                float pVol_dot_mech = 0f;
                if(pZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    // Non-residential zones take the month-11 mechanical flow from the P3
                    // air-conditioning results. Other zones take the same month from the tabulated
                    // P2 values.
                    pVol_dot_mech = pZone.P3Results.ResultsAC_nutz[11].fVdot_mech_m;
                }
                else // tabellarisch
                {
                    pVol_dot_mech = pZone.P2Results.H_V_mech_nutz[11].fVdot_mech_b;
                }

                // The supply temperature is read from pQdot_max and is not set by this method. A
                // supply air temperature above the setpoint makes this term negative.
                pQdot_max.fQdot_V_mech_min = pVol_dot_mech * 0.34f *
                        (ptheta_i_h_min - pQdot_max.ftheta_V_mech_MaxHeatingPower) * 0.001f;

                // Negative mechanical loads are clamped to 0, so mechanical supply air never
                // reduces the maximum heating power.
                if(pQdot_max.fQdot_V_mech_min < 0f)
                {
                    pQdot_max.fQdot_V_mech_min = 0f;
                    return;
                }
            }
            else
            {
                pQdot_max.fQdot_V_mech_min = 0f;
            }
        }
    }
}
