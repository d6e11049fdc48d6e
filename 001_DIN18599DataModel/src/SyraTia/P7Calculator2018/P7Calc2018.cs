/*
 * Works out the cold generation side of the building's cooling calculation. For each generation
 * unit, it first adds up the results of the cold water, cold water for AC and RV cooling circuits
 * linked to the unit, each weighted by its relation's contribution. It then adds storage losses
 * and sets the unit-level generation parameters. After that it splits chiller, recooler and pump
 * energy over the three circuit kinds by their monthly share of outgoing cold. The RV cooling
 * circuits are calculated in a separate pass: emissions first, then the circuit, then the emission
 * fans. The constructor fills the sub-calculator fields that every later call goes through.
 */
using System;
using System.Runtime.Serialization.Formatters.Soap;
using BeldeRen;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel;

namespace SyraTia.P7Calculator2018
{
    /// <summary>
    /// Summary description for P7Calc.
    /// </summary>
    public class P7Calc2018 : DIN18599P7Calculator.P7Calculator
    {
        /// <summary>
        /// Fills the sub-calculator fields with 2018 versions for circuits, generation and
        /// consistency checks. Operating data and the AC system keep the versions from the base
        /// calculator namespace.
        /// </summary>
        public P7Calc2018(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
        {
            m_CalculatorOperatingData = new DIN18599P7Calculator.P7CalculatorOperatingData(pAdditionalInterfaces);
            m_CalculatorCircuits = new P7CalculatorCircuits2018(pAdditionalInterfaces);
            m_CalculatorGeneration = new P7CalculatorGeneration2018(pAdditionalInterfaces);
            m_CalculatorACSystem = new DIN18599P7Calculator.P7CalculatorACSystem(pAdditionalInterfaces);
            m_CheckConsistency = new P7CheckConsistency2018(pAdditionalInterfaces);
        }

        #region Generation

        /// <summary>
        /// Calculation of cooling generation unit
        /// </summary>
        protected internal override void CalcColdGenerationUnit(DIN18599Building pBuilding)
        {
            // The shares are set to zero for each month first. A month with no output therefore
            // hands none of the chiller, storage or pump energy to any circuit kind.
            float fQ_C_outg_tot;
            // Per month, the fraction of the unit's total outgoing cold that falls to cold water,
            // cold water for AC and RV cooling. They are filled only after all three circuit loops
            // and the parameter step have run.
            float[] fCooling_Water_share = new float[12];
            float[] fCooling_Water_share_AC = new float[12];
            float[] fCooling_Water_share_RV = new float[12];

            // Calculation of every cooling generation unit

            foreach (P7ColdGenerationUnit CurrentUnit in pBuilding.UnitCooling.Values)
            {
                // Calculation of cold circuit
                foreach (P0CircuitRelation Rel in CurrentUnit.OperatingData.CircuitRelationColdWater)
                {
                    P7ColdWaterCircuit Circ = pBuilding.GetCircuitColdWater(Rel.strCircuitID);
                    // Called once per relation with that relation's contribution. Operating data
                    // are handled before the circuit's generation parameters are read, and both
                    // come before the circuit's results are copied.
                    m_CalculatorOperatingData.CalcOperatingData(CurrentUnit.OperatingData, Circ.OperatingData, Rel.fContribution, pBuilding);
                    m_CalculatorGeneration.GetGenerationParameterCircuit(Circ, CurrentUnit, Rel.fContribution, pBuilding);

                    for (short i = 0; i < 12; i++)
                    {
                        // Emission (ce), distribution (d), their auxiliary energies and outgoing
                        // cold (outg) are taken from the circuit results, each scaled by the
                        // contribution. For example, 1000 outgoing in July at contribution 0.4
                        // adds 400. Demand (b) comes from the circuit's operating data instead.
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c.ce += Circ.ResultsEnergy.Monthly[i].fQ_c.ce * Rel.fContribution;
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_aux.ce_aux += Circ.ResultsEnergy.Monthly[i].fQ_c_aux.ce_aux * Rel.fContribution;
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c.d += Circ.ResultsEnergy.Monthly[i].fQ_c.d * Rel.fContribution;
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_aux.d_aux += Circ.ResultsEnergy.Monthly[i].fQ_c_aux.d_aux * Rel.fContribution;
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c.b += Circ.OperatingData.Monthly[i].fQ_c_b * Rel.fContribution;
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c.outg += Circ.ResultsEnergy.Monthly[i].fQ_c.outg * Rel.fContribution;
                    }
                    // Totals are recomputed after each circuit, so the annual demand read by the
                    // storage-loss step already includes every circuit summed into the unit.
                    CurrentUnit.ResultsEnergy.AddUp();
                    CurrentUnit.ResultsEnergy.AddUpMonth();
                }

                //Calculation of cold circuit for AC
                foreach (P0CircuitRelation Rel in CurrentUnit.OperatingData.CircuitRelationColdWaterForAC)
                {
                    P7ColdWaterForACCircuit Circ = pBuilding.GetCircuitColdWaterForAC(Rel.strCircuitID);
                    m_CalculatorOperatingData.CalcOperatingData(CurrentUnit.OperatingData, Circ.OperatingData, Rel.fContribution, pBuilding);
                    m_CalculatorGeneration.GetGenerationParameterCircuit(Circ, CurrentUnit, Rel.fContribution, pBuilding);

                    for (short i = 0; i < 12; i++)
                    {
                        // Same weighted copy for circuits of cold water for AC, written into the
                        // _ac result fields.
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_ac.ce += Circ.ResultsEnergy.Monthly[i].fQ_c_ac.ce * Rel.fContribution;
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.ce_aux += Circ.ResultsEnergy.Monthly[i].fQ_c_ac_aux.ce_aux * Rel.fContribution;
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_ac.d += Circ.ResultsEnergy.Monthly[i].fQ_c_ac.d * Rel.fContribution;
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.d_aux += Circ.ResultsEnergy.Monthly[i].fQ_c_ac_aux.d_aux * Rel.fContribution;
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_ac.b += Circ.OperatingData.Monthly[i].fQ_c_ac_b * Rel.fContribution;
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_ac.outg += Circ.ResultsEnergy.Monthly[i].fQ_c_ac.outg * Rel.fContribution;
                    }
                    CurrentUnit.ResultsEnergy.AddUp();
                    CurrentUnit.ResultsEnergy.AddUpMonth();
                }

                // Calculation of cooling circuit for RV
                foreach (P0CircuitRelation Rel in CurrentUnit.OperatingData.CircuitRelationCoolingRV)
                {
                    P6CoolingCircuit Circ = pBuilding.GetCircuitCoolingRV(Rel.strCircuitID);
                    m_CalculatorOperatingData.CalcOperatingData(CurrentUnit.OperatingData, Circ.OperatingData, Rel.fContribution, pBuilding);
                    m_CalculatorGeneration.GetGenerationParameterCircuit(Circ, CurrentUnit, Rel.fContribution, pBuilding);

                    for (short i = 0; i < 12; i++)
                    {
                        // RV circuits go into the _rc fields; their demand is read from fQ_c_b of
                        // the circuit's operating data.
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_rc.ce += Circ.ResultsEnergy.Monthly[i].fQ_c_rc.ce * Rel.fContribution;
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_rc_aux.ce_aux += Circ.ResultsEnergy.Monthly[i].fQ_c_rc_aux.ce_aux * Rel.fContribution;
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_rc.d += Circ.ResultsEnergy.Monthly[i].fQ_c_rc.d * Rel.fContribution;
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_rc_aux.d_aux += Circ.ResultsEnergy.Monthly[i].fQ_c_rc_aux.d_aux * Rel.fContribution;
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_rc.b += Circ.OperatingData.Monthly[i].fQ_c_b * Rel.fContribution;
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_rc.outg += Circ.ResultsEnergy.Monthly[i].fQ_c_rc.outg * Rel.fContribution;
                    }
                    CurrentUnit.ResultsEnergy.AddUp();
                    CurrentUnit.ResultsEnergy.AddUpMonth();
                }

                // Storage losses are computed from the summed annual and monthly demand, so this
                // call must follow all three circuit loops.
                AddUpSinksAndSourcesZonesGeneration(CurrentUnit, pBuilding);

                // Calculation of generation parameters
                m_CalculatorGeneration.GetGenerationParameterUnit(CurrentUnit, 1, pBuilding);

                for (short i = 0; i < 12; i++)
                {
                    // Sum of this month's outgoing cold over the three circuit kinds; it is the
                    // denominator of the shares.
                    fQ_C_outg_tot = CurrentUnit.ResultsEnergy.Monthly[i].fQ_c.outg + CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_ac.outg + CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_rc.outg;

                    fCooling_Water_share[i] = fCooling_Water_share_AC[i] = fCooling_Water_share_RV[i] = 0;
                    // Example: outgoing 600, 300 and 100 give a total of 1000 and shares of 0.6,
                    // 0.3 and 0.1. Whenever the total is positive, the three shares add up to 1.
                    if (fQ_C_outg_tot > 0)
                    {
                        fCooling_Water_share[i] = CurrentUnit.ResultsEnergy.Monthly[i].fQ_c.outg / fQ_C_outg_tot;
                        fCooling_Water_share_AC[i] = CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_ac.outg / fQ_C_outg_tot;
                        fCooling_Water_share_RV[i] = CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_rc.outg / fQ_C_outg_tot;
                    }

                    // The unit's monthly operating time is the longer of the cold-water and AC
                    // operating times. The recooler later copies it as its operating time.
                    CurrentUnit.OperatingData.Monthly[i].ft_C_op = (float)Math.Max(CurrentUnit.OperatingData.Monthly[i].ft_c_op, CurrentUnit.OperatingData.Monthly[i].ft_c_ac_op);
                }

                // Chiller
                //--------
                foreach (P7ColdGeneratorComponent Comp in CurrentUnit.Generators)
                {
                    // The unit's supply temperature is written to the generator before it is
                    // calculated, so lookups that use fWaterOutletTemperature see the unit's
                    // value.
                    Comp.Generator.fWaterOutletTemperature = CurrentUnit.ftheta_VL;
                    m_CalculatorGeneration.CalculateGeneration(Comp, CurrentUnit.OperatingData, CurrentUnit);

                    for (short i = 0; i < 12; i++)
                    {
                        float fQ_dot_C_L = 0;
                        float fQ_aux_dot_C_L_th = 0;
                        // Configuration 0 takes the electric final energy and 1 takes the thermal
                        // final energy plus its electric auxiliary energy. Any other value takes
                        // the electric energy only, so the thermal auxiliary part stays 0 outside
                        // case 1.
                        if (CurrentUnit.OperatingData.Configuration.enumChiller == 0)
                        {
                            fQ_dot_C_L = Comp.fQ_C_f_elektr[i];
                        }
                        else if (CurrentUnit.OperatingData.Configuration.enumChiller == 1)
                        {
                            fQ_dot_C_L = Comp.fQ_C_f_therm[i];
                            fQ_aux_dot_C_L_th = Comp.Q_aux_C_f_therm[i];
                        }
                        else // Both!
                        {
                            fQ_dot_C_L = Comp.fQ_C_f_elektr[i];
                        }

                        // Here we assume that fQ_dot_C_L gets consumed by Cold Water, Cold Water for AC and Cold Water for RV in the same proportions.
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c.f += fQ_dot_C_L * fCooling_Water_share[i];
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_ac.f += fQ_dot_C_L * fCooling_Water_share_AC[i];
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_rc.f += fQ_dot_C_L * fCooling_Water_share_RV[i];

                        // Recooler electric energy, plus the thermal chiller's auxiliary energy in
                        // case 1, is split by the same shares into each circuit kind's generation
                        // auxiliary energy.
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_aux.g_aux += (Comp.fQ_C_f_R_elektr[i] + fQ_aux_dot_C_L_th) * fCooling_Water_share[i];
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.g_aux += (Comp.fQ_C_f_R_elektr[i] + fQ_aux_dot_C_L_th) * fCooling_Water_share_AC[i];
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_rc_aux.g_aux += (Comp.fQ_C_f_R_elektr[i] + fQ_aux_dot_C_L_th) * fCooling_Water_share_RV[i];

                        // Regenerative cold is the outgoing cold not covered by final energy,
                        // floored at 0. For example, outgoing 400 with final 150 gives 250, while
                        // final 500 gives 0. With several generators it is recomputed after each
                        // one against the final energy summed so far.
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c.reg = Math.Max(0, CurrentUnit.ResultsEnergy.Monthly[i].fQ_c.outg - CurrentUnit.ResultsEnergy.Monthly[i].fQ_c.f);
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_ac.reg = Math.Max(0, CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_ac.outg - CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_ac.f);
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_rc.reg = Math.Max(0, CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_rc.outg - CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_rc.f);
                    }
                    // Summed over all generators; the simplified recooling-pump calculation reads
                    // this total as its design flow.
                    CurrentUnit.OperatingData.fQdot_R_outg += Comp.fQdot_R_outg;
                }
                //-------

                // Primary pumps
                CurrentUnit.OperatingData.ftheta_VL = CurrentUnit.ftheta_VL;
                // Primary pumps see the unit's own supply and return temperatures. The recooling
                // block below overwrites both fields on the same operating data, so the pump
                // blocks must stay in this order.
                CurrentUnit.OperatingData.ftheta_RL = CurrentUnit.ftheta_RL;

                foreach (P7CircuitPumpComponent Pump in CurrentUnit.PrimaryCircuitPumps)
                {
                    // The circuit type selects the primary-circuit case in the simplified pump
                    // calculation, which uses relation type 0 and the unit's maximum cold load.
                    Pump.enCircuitType = P0Enums.CircuitType.ColdGenerationPrimaryCircuit;
                    m_CalculatorCircuits.CalculatePump(Pump, CurrentUnit.OperatingData, pBuilding); // calculation of fQ_Z_d_aux!!

                    for (short i = 0; i < 12; i++)
                    {
                        // Each pump's monthly auxiliary energy goes into the unit's primary-pump
                        // totals (monthly and annual) and, split by share, into each circuit
                        // kind's generation auxiliary energy.
                        CurrentUnit.fQ_d_aux_PRI[i] += Pump.fQ_Z_d_aux[i];
                        CurrentUnit.fQ_d_aux_PRI_a += Pump.fQ_Z_d_aux[i];
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_aux.g_aux += Pump.fQ_Z_d_aux[i] * fCooling_Water_share[i];
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.g_aux += Pump.fQ_Z_d_aux[i] * fCooling_Water_share_AC[i];
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_rc_aux.g_aux += Pump.fQ_Z_d_aux[i] * fCooling_Water_share_RV[i];
                    }
                    
                }

                // Recooling circuit pumps
                CurrentUnit.OperatingData.ftheta_VL = CurrentUnit.ftheta_VL_RKK;
                // Recooling pumps run with the recooling circuit temperatures; these values remain
                // on the operating data when the method ends.
                CurrentUnit.OperatingData.ftheta_RL = CurrentUnit.ftheta_RL_RKK;

                foreach (P7CircuitPumpComponent Pump in CurrentUnit.RecoolingCircuitPumps)
                {
                    // The recooling case uses relation type 4, with the flow taken from
                    // fQdot_R_outg summed in the chiller loop above.
                    Pump.enCircuitType = P0Enums.CircuitType.ColdGenerationRecoolingCircuit;
                    m_CalculatorCircuits.CalculatePump(Pump, CurrentUnit.OperatingData, pBuilding); // calculation of fQ_Z_d_aux!!

                    for (short i = 0; i < 12; i++)
                    {
                        CurrentUnit.fQ_d_aux_RKK[i] += Pump.fQ_Z_d_aux[i];
                        CurrentUnit.fQ_d_aux_RKK_a += Pump.fQ_Z_d_aux[i];
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_aux.g_aux += Pump.fQ_Z_d_aux[i] * fCooling_Water_share[i];
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.g_aux += Pump.fQ_Z_d_aux[i] * fCooling_Water_share_AC[i];
                        CurrentUnit.ResultsEnergy.Monthly[i].fQ_c_rc_aux.g_aux += Pump.fQ_Z_d_aux[i] * fCooling_Water_share_RV[i];
                    }

                }

                // Chillers and pumps have added generation and auxiliary energy since the last
                // totals. Without this final pass, the unit's annual and monthly totals would miss
                // those shares.
                CurrentUnit.ResultsEnergy.AddUp(); // Don't erase!
                CurrentUnit.ResultsEnergy.AddUpMonth(); // Don't erase!
                CurrentUnit.AddUp();
            }


        }


        /// <summary>
        /// Storage loss is demand times (1 − eta_C_s), with eta looked up by storage type; it is
        /// applied to cold water and AC demand only. For example, a demand of 10000 with eta 0.95
        /// gives 500. The losses raise the outgoing cold the generators must supply (annual and
        /// monthly) and are collected as the zone result handed on when an ambient storage exists.
        /// </summary>
        protected internal void AddUpSinksAndSourcesZonesGeneration(P7ColdGenerationUnit GenU, DIN18599Building pBuilding)
        {
            GenU.feta_C_s = theAdditionalInterfaces.theP7MethodParameters.Get_eta_C_s(GenU.enumCoolingStorageType);
            // Annual losses come from the annual demand rather than from summing the monthly
            // losses below.
            GenU.ResultsEnergy.Annual.fQ_c.s = GenU.ResultsEnergy.Annual.fQ_c.b * (1 - GenU.feta_C_s);
            GenU.ResultsEnergy.Annual.fQ_c_ac.s = GenU.ResultsEnergy.Annual.fQ_c_ac.b * (1 - GenU.feta_C_s);
            // Added with +=, so the losses stack on whatever outgoing cold the operating data
            // already hold.
            GenU.OperatingData.fQ_x_outg += GenU.ResultsEnergy.Annual.fQ_c.s + GenU.ResultsEnergy.Annual.fQ_c_ac.s;
            P7ResultsComponent ZoneResult = new P7ResultsComponent();
            for (int i = 0; i < 12; i++)
            {
                GenU.ResultsEnergy.Monthly[i].fQ_c.s = GenU.ResultsEnergy.Monthly[i].fQ_c.b * (1 - GenU.feta_C_s);
                GenU.ResultsEnergy.Monthly[i].fQ_c_ac.s = GenU.ResultsEnergy.Monthly[i].fQ_c_ac.b * (1 - GenU.feta_C_s);
                // Accumulated with +=, and the running value is copied into the zone result each
                // month.
                GenU.ResultsEnergy.Monthly[i].fQ_I_cc += GenU.ResultsEnergy.Monthly[i].fQ_c.s + GenU.ResultsEnergy.Monthly[i].fQ_c_ac.s;
                GenU.OperatingData.Monthly[i].fQ_x_outg += GenU.ResultsEnergy.Monthly[i].fQ_c.s + GenU.ResultsEnergy.Monthly[i].fQ_c_ac.s;
                ZoneResult.fQ_I_x[i] = GenU.ResultsEnergy.Monthly[i].fQ_I_cc;
            }
            ZoneResult.fQ_I_x.AddUp();
            // Without an ambient storage, the losses still raise the outgoing cold but are passed
            // to no zone.
            if (GenU.AmbientStorage != null)
            {
                AddUpSinksAndSourcesZone(pBuilding, GenU.AmbientStorage, ZoneResult, P0Enums.CircuitType.ColdWater, "s");
            }
        }
        #endregion

        #region Circuits_Emissions_Distribution
        /// <summary>
        /// Calculation of cooling circuit for RV
        /// </summary>
        protected internal override void CalcCoolingRVCircuit(DIN18599Building pBuilding, bool pFirstIteration)
        {
            // Order per RV circuit: emission operating data, then the circuit calculation, then
            // the emission fans. The fans read the circuit's monthly outgoing cold, so they must
            // come after CalcCircuit.
            foreach (P6CoolingCircuit Circ in pBuilding.CircuitCoolingRV.Values)
            {
                // for all emissions in circuit
                foreach (P7EmissionComponent Emi in Circ.Emissions)
                {
                    // Casting null to P7AirCircuit selects the overload that takes an air circuit
                    // and an RV cooling circuit; no air circuit is passed.
                    m_CalculatorOperatingData.CalcOperatingData(Emi, pBuilding, pFirstIteration, (P7AirCircuit)null, Circ);
                }

                // calculate energy demand in circuit: Fans and pumps
                CalcCircuit(Circ, pBuilding);
                
                foreach (P7EmissionComponent Emi in Circ.Emissions)
                {
                    // Each emission's fan energy lands in its own results and is then added to the
                    // circuit's emission auxiliary energy month by month.
                    m_CalculatorCircuits.CalculateEmissionFanColdWaterRV(Emi, Circ.OperatingData, pBuilding);
                    for (short i = 0; i < 12; i++)
                    {
                        Circ.ResultsEnergy.Monthly[i].fQ_c_rc_aux.ce_aux += Emi.ResultsEnergyCold.fQ_x_aux[i];
                    }
                }


                // Totals are recomputed only after all fan energy has been added to the monthly
                // values.
                Circ.ResultsEnergy.AddUp();
                Circ.ResultsEnergy.AddUpMonth();

                Circ.AddUp();
            }
        }


        /// <summary>
        /// Left empty, so air emissions contribute no sinks or sources in this calculator.
        /// </summary>
        protected override void SinksAndSourcesAirEmission(P7Circuit pCircuit, DIN18599Building pBuilding, P7EmissionComponent emi)
        {
        }

        #endregion

    }
}
