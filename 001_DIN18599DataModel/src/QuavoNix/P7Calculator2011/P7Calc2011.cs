/*
 * Runs the 2011 variant of the Part 7 cooling calculation for a building. P7Calc2011 takes each
 * cold generation unit in turn. It adds up, weighted by each relation's contribution, the monthly
 * results of the cold-water, AC cold-water and residential-ventilation cooling circuits the unit
 * serves. It then adds storage losses, runs every generator and books the generator and pump
 * energy into the three channels by each month's share of output. P7CalculatorCircuits2011
 * overrides the base circuit module: simplified speed-controlled pump energy, extra efficiency and
 * unsatisfied-energy steps for residential ventilation emissions and distributions, and emission
 * fan energy. Shared state lives on the building, unit and circuit objects, so the order of steps
 * within a unit matters.
 */
using System;
#region P 18599 References

using BeldeRen;
using DIN18599P7Calculator;
using DIN18599DataModel;
using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P6ResidentialVentilation;

#endregion

namespace QuavoNix.P7Calculator2011
{
    /// <summary>
    /// The version 2011 of the Part 7 calculation method.
    /// </summary>
    public class P7Calc2011 : P7Calculator
    {
        #region Constructors

        /// <summary>
        /// Default constructor (necessary for reflection)
        /// </summary>
        public P7Calc2011()
        { }

        /// <summary>
        /// Constructor with parameter
        /// </summary>
        public P7Calc2011(AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        {
            // Wires up the calculation modules used by the overrides below; the circuits and
            // generation modules are the 2011 variants, the others are the shared ones.
            m_CalculatorOperatingData = new P7CalculatorOperatingData(pAdditionalInterfaces);
            m_CalculatorCircuits = new P7CalculatorCircuits2011(pAdditionalInterfaces);
            m_CalculatorGeneration = new P7CalculatorGeneration2011(pAdditionalInterfaces);
            m_CalculatorACSystem = new P7CalculatorACSystem(pAdditionalInterfaces);
            m_CheckConsistency = new P7CheckConsistency(pAdditionalInterfaces);
        }
        #endregion

        #region Public methods (overwrites)

        /// <summary>
        /// calculates the primary and resulting energies - cold generation. <para/>
        /// The results are saved to the class properties. <para/>
        /// Used constants: <para/>
        /// NumberMonths
        /// </summary>
        /// <param name="pBuilding">building to be calculated</param>
        protected internal override void CalcColdGenerationUnit(DIN18599Building pBuilding)
        {
            // Sum of the three channel outputs for the current month; reused for each month inside
            // the unit loop.
            float totalOutput;
            // These arrays are created once per call and reused for every generation unit; each
            // month's fractions are reset to zero before they are worked out.
            float[] fraction_op = new float[12];
            float[] fraction_op_ac = new float[12];
            float[] fraction_rc = new float[12];

            // Per unit the order is fixed: circuit sums, storage, unit generation parameters,
            // channel fractions, generators, primary pumps, then recooling pumps, because later
            // steps read values written by earlier ones.
            foreach (P7ColdGenerationUnit coldGenerationUnit in pBuilding.UnitCooling.Values) // B.2a
            {
                // ================ Circuit distribution (2) =================
                foreach (P0CircuitRelation circuitRelation in coldGenerationUnit.OperatingData.CircuitRelationColdWater) // analog 2c.i
                {
                    // Looks up the circuit by the ID stored in the relation; the relation's
                    // fContribution is the share of that circuit served by this unit.
                    P7ColdWaterCircuit circuit = pBuilding.GetCircuitColdWater(circuitRelation.strCircuitID);

                    // operating data: (+ with contribution)
                    m_CalculatorOperatingData.CalcOperatingData(coldGenerationUnit.OperatingData, circuit.OperatingData,
                        circuitRelation.fContribution, pBuilding);
                    // Passes the contribution so the generation module can weight this circuit's
                    // parameters into the unit's values.
                    m_CalculatorGeneration.GetGenerationParameterCircuit(circuit, coldGenerationUnit, circuitRelation.fContribution, pBuilding);

                    // sum with contribution
                    for (short i = 0; i < 12; i++)
                    {
                        // Each circuit value is scaled by the contribution before it is added, for
                        // example a circuit ce of 200 with contribution 0.5 adds 100 to the unit.
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c.ce += circuit.ResultsEnergy.Monthly[i].fQ_c.ce * circuitRelation.fContribution;
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_aux.ce_aux += circuit.ResultsEnergy.Monthly[i].fQ_c_aux.ce_aux * circuitRelation.fContribution;
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c.d += circuit.ResultsEnergy.Monthly[i].fQ_c.d * circuitRelation.fContribution;
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_aux.d_aux += circuit.ResultsEnergy.Monthly[i].fQ_c_aux.d_aux * circuitRelation.fContribution;
                        // The demand b is taken from the circuit's operating data, not from its
                        // energy results, unlike the other terms.
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c.b += circuit.OperatingData.Monthly[i].fQ_c_b * circuitRelation.fContribution;
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c.outg += circuit.ResultsEnergy.Monthly[i].fQ_c.outg * circuitRelation.fContribution;
                    }
                    // sums
                    coldGenerationUnit.ResultsEnergy.AddUp();
                    // Re-summing after every circuit keeps the unit's annual totals current;
                    // CalcColdGenerationUnitStorage later reads the annual b values.
                    coldGenerationUnit.ResultsEnergy.AddUpMonth();
                }
                                
                // Same weighted aggregation as above, but for circuits that supply
                // air-conditioning coils; these feed the fQ_c_ac channel.
                foreach (P0CircuitRelation circuitRelation in coldGenerationUnit.OperatingData.CircuitRelationColdWaterForAC) // analog 2c.i
                {
                    P7ColdWaterForACCircuit circuit = pBuilding.GetCircuitColdWaterForAC(circuitRelation.strCircuitID);
                    m_CalculatorOperatingData.CalcOperatingData(coldGenerationUnit.OperatingData, circuit.OperatingData,
                        circuitRelation.fContribution, pBuilding);
                    m_CalculatorGeneration.GetGenerationParameterCircuit(circuit, coldGenerationUnit, circuitRelation.fContribution, pBuilding);

                    // sum with contribution
                    for (short i = 0; i < 12; i++)
                    {
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac.ce += circuit.ResultsEnergy.Monthly[i].fQ_c_ac.ce * circuitRelation.fContribution;
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.ce_aux += circuit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.ce_aux * circuitRelation.fContribution;
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac.d += circuit.ResultsEnergy.Monthly[i].fQ_c_ac.d * circuitRelation.fContribution;
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.d_aux += circuit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.d_aux * circuitRelation.fContribution;
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac.b += circuit.OperatingData.Monthly[i].fQ_c_ac_b * circuitRelation.fContribution;
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac.outg += circuit.ResultsEnergy.Monthly[i].fQ_c_ac.outg * circuitRelation.fContribution;
                    }
                    coldGenerationUnit.ResultsEnergy.AddUp();
                    coldGenerationUnit.ResultsEnergy.AddUpMonth();
                }

                // Residential ventilation cooling circuits feed the fQ_c_rc channel; their b term
                // is read from the circuit's fQ_c_b.
                foreach (P0CircuitRelation circuitRelation in coldGenerationUnit.OperatingData.CircuitRelationCoolingRV) // analog 2c.i
                {
                    P6CoolingCircuit circuit = pBuilding.GetCircuitCoolingRV(circuitRelation.strCircuitID);
                    m_CalculatorOperatingData.CalcOperatingData(coldGenerationUnit.OperatingData, circuit.OperatingData,
                        circuitRelation.fContribution, pBuilding);
                    m_CalculatorGeneration.GetGenerationParameterCircuit(circuit, coldGenerationUnit, circuitRelation.fContribution, pBuilding);

                    // sum with contribution
                    for (short i = 0; i < 12; i++)
                    {
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_rc.ce += circuit.ResultsEnergy.Monthly[i].fQ_c_rc.ce * circuitRelation.fContribution;
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_rc_aux.ce_aux += circuit.ResultsEnergy.Monthly[i].fQ_c_rc_aux.ce_aux * circuitRelation.fContribution;
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_rc.d += circuit.ResultsEnergy.Monthly[i].fQ_c_rc.d * circuitRelation.fContribution;
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_rc_aux.d_aux += circuit.ResultsEnergy.Monthly[i].fQ_c_rc_aux.d_aux * circuitRelation.fContribution;
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_rc.b += circuit.OperatingData.Monthly[i].fQ_c_b * circuitRelation.fContribution;
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_rc.outg += circuit.ResultsEnergy.Monthly[i].fQ_c_rc.outg * circuitRelation.fContribution;
                    }
                    // sums
                    coldGenerationUnit.ResultsEnergy.AddUp();
                    coldGenerationUnit.ResultsEnergy.AddUpMonth();
                }
            
                // ================ Cold storage auxiliary energy (6) =================
                CalcColdGenerationUnitStorage(coldGenerationUnit, pBuilding);

                // ================ calculate generation parameters of the whole system (7.1) =================
                m_CalculatorGeneration.GetGenerationParameterUnit(coldGenerationUnit, 1, pBuilding);

                // ================ generation =================
                // determining proportions of cooling, cooling with AC and cooling with RV
                for (short i = 0; i < 12; i++)
                {
                    // Example: outg of 60 for cooling, 30 for AC and 10 for RV gives a total of
                    // 100 and fractions of 0.6, 0.3 and 0.1.
                    totalOutput = coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c.outg + coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac.outg +
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_rc.outg;
                    // With no output in a month the fractions stay at zero.
                    fraction_op[i] = fraction_op_ac[i] = fraction_rc[i] = 0;
                    // In a month with zero total output the fractions stay zero, so no generator
                    // or pump energy of that month is booked to any channel.
                    if (totalOutput > 0) // calculate relations
                    {
                        fraction_op[i] = coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c.outg / totalOutput;
                        fraction_op_ac[i] = coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac.outg / totalOutput;
                        fraction_rc[i] = coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_rc.outg / totalOutput;
                    }

                    // consider if only one of the ac systems is calculated (used for detailed generator calculation)
                    coldGenerationUnit.OperatingData.Monthly[i].ft_C_op = (float)Math.Max(coldGenerationUnit.OperatingData.Monthly[i].ft_c_op,
                        coldGenerationUnit.OperatingData.Monthly[i].ft_c_ac_op);
                }
                // Generators run after the fractions are known, because their energy is split
                // across the three channels with those fractions.
                foreach (P7ColdGeneratorComponent coldGenerator in coldGenerationUnit.Generators)// G.3 analog 3b
                {
                    // The generator is given the unit's supply temperature before it is
                    // calculated.
                    coldGenerator.Generator.fWaterOutletTemperature = coldGenerationUnit.ftheta_VL;

                    // Fills the generator's monthly arrays read below, such as fQ_C_f_elektr,
                    // fQ_C_f_therm and fQ_C_f_R_elektr, and its fQdot_R_outg.
                    m_CalculatorGeneration.CalculateGeneration(coldGenerator, coldGenerationUnit.OperatingData, coldGenerationUnit);
                    // distribute to operating, ac operating and rc operating
                    for (short i = 0; i < 12; i++)
                    {
                        float QGeneratorElectricity = 0f;
                        float QGeneratorElectricityForCooling = 0f;
                        // The chiller type of the unit decides which generator array counts as the
                        // delivered energy; any type other than absorption uses the electric
                        // array.
                        if (coldGenerationUnit.OperatingData.Configuration.enumChiller == (short)DIN18599Enumerations.P7Enums.Chiller.CompressionChiller)
                        {
                            QGeneratorElectricity = coldGenerator.fQ_C_f_elektr[i];
                        }
                        else if (coldGenerationUnit.OperatingData.Configuration.enumChiller == (short)DIN18599Enumerations.P7Enums.Chiller.AbsorptionChiller)
                        {
                            // For absorption chillers the thermal input is the delivered energy,
                            // and the thermal auxiliary energy is added to the auxiliary terms
                            // below.
                            QGeneratorElectricity = coldGenerator.fQ_C_f_therm[i];
                            QGeneratorElectricityForCooling = coldGenerator.Q_aux_C_f_therm[i];
                        }
                        else
                        {
                            QGeneratorElectricity = coldGenerator.fQ_C_f_elektr[i];
                        }

                        // Energies are added, not assigned, so a unit with several generators sums
                        // them per channel.
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c.f += QGeneratorElectricity * fraction_op[i];
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac.f += QGeneratorElectricity * fraction_op_ac[i];
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_rc.f += QGeneratorElectricity * fraction_rc[i];

                        // Auxiliary energy is the generator's electric term plus, for absorption
                        // chillers, the thermal auxiliary term, split by the same fractions.
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_aux.g_aux += (coldGenerator.fQ_C_f_R_elektr[i] +
                            QGeneratorElectricityForCooling) * fraction_op[i];
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.g_aux += (coldGenerator.fQ_C_f_R_elektr[i] +
                            QGeneratorElectricityForCooling) * fraction_op_ac[i];
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_rc_aux.g_aux += (coldGenerator.fQ_C_f_R_elektr[i] +
                            QGeneratorElectricityForCooling) * fraction_rc[i];

                        // reg is output minus delivered energy, clamped at zero; for example outg
                        // 100 and f 30 give 70, while f 120 gives 0. It is recomputed after each
                        // generator, so the last pass uses the sum over all generators.
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c.reg = Math.Max(0, coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c.outg
                            - coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c.f);
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac.reg = Math.Max(0, coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac.outg
                            - coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac.f);
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_rc.reg = Math.Max(0, coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_rc.outg
                            - coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_rc.f);
                    }
                    // The summed output of all generators is what CalculatePump uses as the load
                    // for recooling circuit pumps.
                    coldGenerationUnit.OperatingData.fQdot_R_outg += coldGenerator.fQdot_R_outg;
                }
                // Primary pumps are calculated with the unit's primary supply and return
                // temperatures.
                coldGenerationUnit.OperatingData.ftheta_VL = coldGenerationUnit.ftheta_VL;
                coldGenerationUnit.OperatingData.ftheta_RL = coldGenerationUnit.ftheta_RL;
                
                // ================ pumps and fans (7.3) (primary and recooling) ==========
                foreach (P7CircuitPumpComponent pump in coldGenerationUnit.PrimaryCircuitPumps) // analog (7.3) primary
                {
                    // Setting the circuit type selects the primary-circuit branch in
                    // CalculatePump.
                    pump.enCircuitType = DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationPrimaryCircuit;
                    m_CalculatorCircuits.CalculatePump(pump, coldGenerationUnit.OperatingData, pBuilding);
                    // collect the energy results
                    for (short i = 0; i < 12; i++)
                    {
                        // Pump energy is kept separately per month and for the year, and is also
                        // split into the three channels' g_aux by the output fractions.
                        coldGenerationUnit.fQ_d_aux_PRI[i] += pump.fQ_Z_d_aux[i];
                        coldGenerationUnit.fQ_d_aux_PRI_a += pump.fQ_Z_d_aux[i];

                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_aux.g_aux += pump.fQ_Z_d_aux[i] * fraction_op[i];
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.g_aux += pump.fQ_Z_d_aux[i] * fraction_op_ac[i];
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_rc_aux.g_aux += pump.fQ_Z_d_aux[i] * fraction_rc[i];
                    }
                }
                // use different operating data for recooling circuits
                coldGenerationUnit.OperatingData.ftheta_VL = coldGenerationUnit.ftheta_VL_RKK;
                // The shared operating data is switched to the recooling temperatures, so the
                // recooling pumps must run after the primary pumps.
                coldGenerationUnit.OperatingData.ftheta_RL = coldGenerationUnit.ftheta_RL_RKK;

                // Recooling pumps are marked with the recooling circuit type, so the simplified
                // method uses fQdot_R_outg summed above as their load.
                foreach (P7CircuitPumpComponent pump in coldGenerationUnit.RecoolingCircuitPumps) // analog (7.3) recooling
                {
                    pump.enCircuitType = DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationRecoolingCircuit;
                    m_CalculatorCircuits.CalculatePump(pump, coldGenerationUnit.OperatingData, pBuilding);
                    // collect the energy results
                    for (short i = 0; i < 12; i++)
                    {
                        coldGenerationUnit.fQ_d_aux_RKK[i] += pump.fQ_Z_d_aux[i];
                        coldGenerationUnit.fQ_d_aux_RKK_a += pump.fQ_Z_d_aux[i];

                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_aux.g_aux += pump.fQ_Z_d_aux[i] * fraction_op[i];
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac_aux.g_aux += pump.fQ_Z_d_aux[i] * fraction_op_ac[i];
                        coldGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_rc_aux.g_aux += pump.fQ_Z_d_aux[i] * fraction_rc[i];
                    }
                }
                
                // sum
                coldGenerationUnit.ResultsEnergy.AddUp();
                // Final monthly and annual sums of the unit, followed by the unit's own totals.
                coldGenerationUnit.ResultsEnergy.AddUpMonth();

                // generation AddUp
                coldGenerationUnit.AddUp();
            }  // complete generation loop
        }

        /// <summary>
        /// Calculates the cold storage for a given cold generator
        /// </summary>
        /// <param name="pColdGenerationUnit"></param>
        /// <param name="pBuilding"></param>
        private void CalcColdGenerationUnitStorage(P7ColdGenerationUnit pColdGenerationUnit, DIN18599Building pBuilding)
        {
            // cold storage auxiliary energy (6)
            pColdGenerationUnit.feta_C_s = theAdditionalInterfaces.theP7MethodParameters.Get_eta_C_s(pColdGenerationUnit.enumCoolingStorageType);

            // annual
            pColdGenerationUnit.ResultsEnergy.Annual.fQ_c.s = pColdGenerationUnit.ResultsEnergy.Annual.fQ_c.b * (1 - pColdGenerationUnit.feta_C_s);
            // Storage loss is demand times (1 - eta); for example b 1000 and eta 0.95 give 50.
            // Only the cooling and AC channels get a storage term.
            pColdGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.s = pColdGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.b * (1 - pColdGenerationUnit.feta_C_s);
            // The annual storage losses are added to the unit's extra output to be produced.
            pColdGenerationUnit.OperatingData.fQ_x_outg += pColdGenerationUnit.ResultsEnergy.Annual.fQ_c.s + pColdGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.s;

            // monthly
            P7ResultsComponent ResultsSum = new P7ResultsComponent();
            // The monthly pass repeats the same formula for each month.
            for (int i = 0; i < 12; i++)
            {
                pColdGenerationUnit.ResultsEnergy.Monthly[i].fQ_c.s = pColdGenerationUnit.ResultsEnergy.Monthly[i].fQ_c.b * (1 - pColdGenerationUnit.feta_C_s);
                pColdGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac.s = pColdGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac.b * (1 - pColdGenerationUnit.feta_C_s);
                // fQ_I_cc is accumulated, so the storage losses add to whatever internal gain the
                // unit already holds.
                pColdGenerationUnit.ResultsEnergy.Monthly[i].fQ_I_cc += pColdGenerationUnit.ResultsEnergy.Monthly[i].fQ_c.s +
                    pColdGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac.s;
                pColdGenerationUnit.OperatingData.Monthly[i].fQ_x_outg += pColdGenerationUnit.ResultsEnergy.Monthly[i].fQ_c.s + pColdGenerationUnit.ResultsEnergy.Monthly[i].fQ_c_ac.s;
                // Copies the monthly heat gains into a temporary result so they can be summed and
                // passed on to the zone.
                ResultsSum.fQ_I_x[i] = pColdGenerationUnit.ResultsEnergy.Monthly[i].fQ_I_cc;
            }
            // Sums the monthly gains into the annual value before they are handed to the zone.
            ResultsSum.fQ_I_x.AddUp();
            // add to heat sinks/sources of the storage ambient zone
            if (pColdGenerationUnit.AmbientStorage != null)
                AddUpSinksAndSourcesZone(pBuilding, pColdGenerationUnit.AmbientStorage, ResultsSum, DIN18599Enumerations.P0Enums.CircuitType.ColdWater, "s");
        }
        
        /// <summary>
        /// Calculates a cooling circuit. <para/>
        /// The results are saved to the class properties. <para/>
        /// Used constants: <para/>
        /// NumberMonths
        /// </summary>
        /// <param name="pBuilding">building to be calculated</param>
        protected internal override void CalcCoolingRVCircuit(DIN18599Building pBuilding, bool pFirstIteration)
        {
            // For each residential ventilation cooling circuit, emission operating data comes
            // first, then the circuit calculation, then emission fan energy.
            foreach (P6CoolingCircuit cC in pBuilding.CircuitCoolingRV.Values) // circuit with multiple emissions (H.5)
            {
                // =========== (H.4) operating and emission data ===========
                foreach (P7EmissionComponent cE in cC.Emissions) // analog 4b
                {
                    // The null argument and the circuit passed last tell the operating-data module
                    // that this emission belongs to a residential ventilation circuit.
                    m_CalculatorOperatingData.CalcOperatingData(cE, pBuilding, pFirstIteration, null, cC);
                }
                // Runs the circuit calculation, which comes between operating data and fan energy;
                // CalculateEmissionFanColdWaterRV needs values set by CalculateEmission.
                CalcCircuit(cC, pBuilding);
                // Fan energy runs after CalcCircuit and uses the circuit's operating data.
                foreach (P7EmissionComponent cE in cC.Emissions) // analog 4d
                {
                    m_CalculatorCircuits.CalculateEmissionFanColdWaterRV(cE, cC.OperatingData, pBuilding);
                    // collect the energy results
                    for (short i = 0; i < 12; i++)
                    {
                        // Emission fan energy is counted as emission auxiliary energy of the RV
                        // channel.
                        cC.ResultsEnergy.Monthly[i].fQ_c_rc_aux.ce_aux += cE.ResultsEnergyCold.fQ_x_aux[i];
                    }
                }
                // =========== add up monthly and annual sums ===========
                cC.ResultsEnergy.AddUp();
                // Monthly and annual sums of the circuit's results, then the circuit's own totals.
                cC.ResultsEnergy.AddUpMonth();
                cC.AddUp();
            } // complete emission system loop, nEGS
        }
        #endregion
    }
    #region 2011 calculation module classes

    /// <summary>
    /// Represents the version 2011 for calculation of circuits and sources of heat/cold of the 2011 calculation method.
    /// </summary>
    internal class P7CalculatorCircuits2011 : P7CalculatorCircuits
    {
        #region Constructor

        /// <summary>
        /// default constructor
        /// </summary>
        /// <param name="pAdditionalInterfaces"></param>
        internal P7CalculatorCircuits2011(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces) { }
        #endregion

        #region methods (overwrites simplified calculation)

        /// <summary>
        /// Special method for the case that the method for a pump was set to speed-controlled simplified calculation
        /// </summary>
        /// <param name="pPump"></param>
        /// <param name="pBuilding"></param>
        protected internal override void CalculatePump(P7CircuitPumpComponent pPump, P7OperatingData pOP, DIN18599Building pBuilding)
        {
            // Detailed calculation is handled entirely by the base class; only the simplified
            // speed-controlled case goes on below.
            if (pPump.enumCalculationModePump == (short)DIN18599Enumerations.P7Enums.CalculationModePump.DetailedCalculation)
            {
                base.CalculatePump(pPump, pOP, pBuilding);
                return;
            }

            // here we come in the case of simplified calculation with speed control
            float fConsiderFactor, fConsiderPart, fFlowFactor;
            P7CircuitPump pump = pPump.Pump;
            // distributionIndex picks the factor in the method parameter table; it stays -1 for
            // circuit types not handled by the switch.
            short distributionIndex = -1; // index in factor list
            // different calculations depending on circuit type
            switch (pPump.enCircuitType)
            {
                // Cold-water, AC cold-water and primary generation pumps all take the maximum
                // cooling load of the operating data as their load.
                case DIN18599Enumerations.P0Enums.CircuitType.ColdWater: // B.2b
                    // For a cold-water circuit with direct evaporation the method returns at once,
                    // leaving fQ_Z_d_aux as it was.
                    pPump.fQdot_Z = pOP.fQdot_c_x_max;
                    // do nothing if this circuit does not have a pump
                    if (pPump.enCircuitType == DIN18599Enumerations.P0Enums.CircuitType.ColdWater &&
                        pOP.Configuration.enumCoolingSystem == (short)DIN18599Enumerations.P7Enums.CoolingSystem.DirectEvaporation)
                        return;

                    // Each circuit type maps to its own index in the distribution factor list: 0
                    // primary, 2 AC cold water, 3 cold water, 4 recooling.
                    distributionIndex = 3;
                    break;
                case DIN18599Enumerations.P0Enums.CircuitType.ColdWaterForAC: // A I.1.1
                    pPump.fQdot_Z = pOP.fQdot_c_x_max;
                    distributionIndex = 2;
                    break;
                case DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationPrimaryCircuit: // G.3
                    pPump.fQdot_Z = pOP.fQdot_c_x_max;
                    distributionIndex = 0;
                    break;
                case DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationRecoolingCircuit: // G.3
                    // Recooling pumps take the summed generator output fQdot_R_outg as their load,
                    // not the cooling load.
                    pPump.fQdot_Z = pOP.fQdot_R_outg;
                    distributionIndex = 4;
                    break;
            }
            // An unhandled circuit type raises error 35 through the event interface when one is
            // present.
            if (distributionIndex == -1 && theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerError(pPump.strObjectID, pPump.strName, 35, "P7_Calculator_Error_0001", "Vereinfachtes Verfahren ist für diesen Verteiltyp nicht definiert (" + pPump.enCircuitType.ToString()
                    +"). Bitte normale Berechnung verwenden.", true);
            // Looks up the distribution factor for the pump's calculation mode and the chosen
            // index.
            fConsiderPart = theAdditionalInterfaces.theP7MethodParameters.Get_fZ_SimplifiedCalculationDistribution(pPump.enumCalculationModePump, distributionIndex);
            fFlowFactor = pOP.ff_Nutz;

            for (short i = 0; i < 12; i++)
            {
                // With no annual demand every month is set to zero.
                if (pOP.fQ_c_b + pOP.fQ_c_ac_b > 0)
                {
                    // Monthly share of the annual demand of both cooling channels; for example 200
                    // of 1000 gives 0.2.
                    fConsiderFactor = (pOP.Monthly[i].fQ_c_b + pOP.Monthly[i].fQ_c_ac_b) / (pOP.fQ_c_b + pOP.fQ_c_ac_b);
                    // Example: fQdot_Z 145, factor 10 and ff_Nutz 1 give 145 * 10 * 1 / 1450 = 1.0
                    // for the year, and a month with share 0.2 gets 0.2.
                    pPump.fQ_Z_d_aux[i] = pPump.fQdot_Z * fConsiderPart * fFlowFactor / 1450 * fConsiderFactor;
                }
                else
                    pPump.fQ_Z_d_aux[i] = 0;
            }
        }

        /// <summary>
        /// calculates an emission. For residential ventilation cooling the efficiencies and the unsatisfied energy are determined additionally. <para/>
        /// The results are saved to the class properties. <para/>
        /// Used constants: <para/>
        /// NumberMonths
        /// </summary>
        /// <param name="pEmission">system to be calculated</param>
        /// <param name="pSystemType">System type (S14.4): 0:heating; 1: cooling</param>
        protected internal override void CalculateEmission(P7EmissionComponent pEmission, short pSystemType, DIN18599Building pBuilding)
        {
            // The base emission calculation always runs first; only residential ventilation
            // emissions get the extra steps below.
            base.CalculateEmission(pEmission, pSystemType, pBuilding);

            // additional calculation for residential ventilation cooling
            P6CoolingEmission eCOL;
            switch (pEmission.Emission.enCircuitType)
            {
                case DIN18599Enumerations.P0Enums.CircuitType.CoolingRV: // (H.4) residential ventilation
                    // Efficiencies are looked up by emission type and supply temperature; the last
                    // argument selects the sensible efficiency (true) or the overall efficiency
                    // (false).
                    eCOL = pEmission.Emission as P6CoolingEmission;
                    eCOL.feta_rc_ce = theAdditionalInterfaces.theP6MethodParameters.Get_eta_rc_ce(eCOL.enumCoolingEmissionType,
                        pEmission.OperatingData.ftheta_VL, false);
                    eCOL.feta_rc_ce_sens = theAdditionalInterfaces.theP6MethodParameters.Get_eta_rc_ce(eCOL.enumCoolingEmissionType,
                        pEmission.OperatingData.ftheta_VL, true);
                    // Copies the efficiencies onto the component so the values written by the base
                    // calculation are replaced by these.
                    pEmission.feta_z_ce = eCOL.feta_rc_ce; // set the efficiency so it is not overwritten
                    pEmission.feta_z_ce_sens = eCOL.feta_rc_ce_sens; // set the efficiency so it is not overwritten
                    // The system type parameter is re-set here: water-cooled emissions become 0,
                    // all others 1, and this value selects the auxiliary factor lookup.
                    pSystemType = eCOL.enumCoolingEmissionType == (short)DIN18599Enumerations.P6Enums.CoolingEmissionType.WaterCooled ? (short)0 : (short)1;
                    // H.4c)
                    eCOL.ff_c_ce_w = theAdditionalInterfaces.theP7MethodParameters.Get_f_c_ce_aux(pSystemType, eCOL.enumCoolingEmissionSystem,
                        pEmission.OperatingData.ftheta_VL);
                    
                    // Unsatisfied energy adds the total and sensible shortfalls; for example eta
                    // 0.9 and eta_sens 0.95 give 0.1 + 0.05 = 0.15 times the monthly demand,
                    // scaled by ff_c_part and ff_c_limit.
                    for (short i = 0; i < 12; i++)
                    {
                        // calculate unsatisfied energy
                        pEmission.ResultsEnergyCold.fQ_x[i] = (1 - eCOL.feta_rc_ce + (1 - eCOL.feta_rc_ce_sens)) * pEmission.OperatingData.Monthly[i].fQ_c_b *
                            pEmission.OperatingData.ff_c_part * pEmission.OperatingData.ff_c_limit;
                        // and heat source to the zone
                        pEmission.ResultsEnergyCold.fQ_I_x[i] = 0; // isnt added in this case
                    }
                    // Annual sums of the emission's cold results.
                    pEmission.ResultsEnergyCold.AddUp();
                    break;
            }
        }
        #endregion

        #region Methods (overwrite simplified cooling)

        /// <summary>
        /// Runs the base distribution calculation and, for residential ventilation cooling, sets
        /// the distribution efficiency, unsatisfied energy and auxiliary energy.
        /// </summary>
        protected internal override void CalculateDistribution(P7Distribution pDistribution, P7OperatingData pOP)
        {
            base.CalculateDistribution(pDistribution, pOP);

            // additional calculation for residential ventilation cooling
            P6CoolingDistribution eVHC;
            switch (pDistribution.enCircuitType)
            {
                case DIN18599Enumerations.P0Enums.CircuitType.CoolingRV: // H.2 residential ventilation
                    // A design efficiency below -0.0001 means none was given and a table value is
                    // used; 0 or any positive design value is used as given.
                    eVHC = (P6CoolingDistribution)pDistribution;
                    if (eVHC.feta_rc_d_design < -0.0001f)
                    {
                        // only use simple estimation if no design value is given
                        eVHC.feta_rc_d = theAdditionalInterfaces.theP6MethodParameters.Get_eta_rc_d(pOP.Configuration.enumSystemType, pOP.ftheta_VL);
                    }
                    else
                    {
                        // use design value
                        eVHC.feta_rc_d = eVHC.feta_rc_d_design;
                    }
                    // Auxiliary energy is 0.001 times fan plus pump power times the limited run
                    // time; for example 50 + 30 and 200 give 16.
                    for (short i = 0; i < 12; i++)
                    {
                        // calculate unsatisfied energy
                        pDistribution.ResultsEnergyCold.fQ_x[i] = (1 - eVHC.feta_rc_d) * pOP.Monthly[i].fQ_c_b * pOP.ff_c_part * pOP.ff_c_limit;
                        // and heat source to the zone
                        pDistribution.ResultsEnergyCold.fQ_I_x[i] = 0;
                        // aux energy (H.9c)
                        pDistribution.ResultsEnergyCold.fQ_x_aux[i] = 0.001f * (eVHC.fP_fan + eVHC.fP_pu) * pOP.Monthly[i].ft_rc_limit;
                    }
                    // Annual sums of the distribution's cold results; other circuit types keep
                    // only the base results.
                    pDistribution.ResultsEnergyCold.AddUp();
                    break;
            }
        }

        /// <summary>
        /// In the standard case the emission efficiency is fixed at 0.9; otherwise the passed value
        /// is returned unchanged.
        /// </summary>
        protected internal override float Standard_eta_vh_ce(bool pStandard, float peta_vh_ce)
        {
            if (pStandard)
                return 0.9f;

            return peta_vh_ce;
        }


        /// <summary>
        /// Fan energy of an RV emission: (demand + unsatisfied energy) times ff_c_ce_w times
        /// limited run time / 1000. It reads ff_c_ce_w and fQ_x, which CalculateEmission sets. The
        /// direct cast throws InvalidCastException for any emission that is not a
        /// P6CoolingEmission.
        /// </summary>
        protected internal override void CalculateEmissionFanColdWaterRV(P7EmissionComponent pEmission, P7OperatingData pOP, DIN18599Building pBuilding)
        {
            // aux energy H.4 d)
            P6CoolingEmission COLEmi = (P6CoolingEmission)pEmission.Emission;
            for (short i = 0; i < 12; i++)
            {
                // Example: demand 900, unsatisfied 100, factor 2 and run time 300 give 1000 * 2 *
                // 300 / 1000 = 600; the same amount is booked as heat gain to the zone.
                pEmission.ResultsEnergyCold.fQ_x_aux[i] = (pEmission.OperatingData.Monthly[i].fQ_c_b + pEmission.ResultsEnergyCold.fQ_x[i]) * COLEmi.ff_c_ce_w *
                    pEmission.OperatingData.Monthly[i].ft_rc_limit / 1000;
                // heat source to the zone
                pEmission.ResultsEnergyCold.fQ_I_x[i] = pEmission.ResultsEnergyCold.fQ_x_aux[i];
            }
        }
        #endregion
    }
    #endregion
}
