using System;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P0GeneralModel.Results;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P9Renewable;
using DIN18599DataModel.DIN18599Enumerations;
using BeldeRen;

namespace DIN18599P58Calculator
{
    /// <summary>
    /// Calculator of the heating and DHW systems after DIN V 18599-5 and -8 (edition 2007). It
    /// runs the balance from the emission to the generation: circuits (emission and
    /// distribution), then storage, storage distribution and the generators of the units. The
    /// steps are done by the part calculators held here; the later editions (2011, 2018, 2025)
    /// put their own part calculators in place and override the unit steps.
    /// </summary>
    [ComVisible(true)]
    public class P58Calculator
    {
        internal P58CalculatorEmission m_CalculatorEmission;
        internal P58CalculatorDistribution m_CalculatorDistribution;
        internal P58CheckConsistency m_CheckConsistency;
        internal P58CalculatorStorage m_CalculatorStorage;
        internal P58CalculatorGeneration m_CalculatorGeneration;
        internal P58CalculatorOperatingData m_CalculatorOperatingData;
        internal DIN18599P9Calculator.P9Calculator m_CalculatorP9;
        internal AdditionalInterfaces theAdditionalInterfaces;

        /// <summary>
        /// All part calculators share the same AdditionalInterfaces instance (events, method
        /// parameters). The editions replace single part calculators in their constructors.
        /// </summary>
        public P58Calculator(AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
            m_CalculatorEmission = new P58CalculatorEmission(pAdditionalInterfaces);
            m_CalculatorDistribution = new P58CalculatorDistribution(pAdditionalInterfaces);
            m_CheckConsistency = new P58CheckConsistency(pAdditionalInterfaces);
            m_CalculatorStorage = new CalculatorStorage_DIN_V_18599_5_2007_12(pAdditionalInterfaces);
            m_CalculatorGeneration = new P58CalculatorGenerationAmendment1(pAdditionalInterfaces);
            m_CalculatorOperatingData = new CalculatorOperating_DIN_V_18599_5_2007_12(pAdditionalInterfaces);
            m_CalculatorP9 = new DIN18599P9Calculator.P9Calculator(pAdditionalInterfaces);
        }

        internal P58CheckConsistency CheckConsistencyP58
        {
            get
            {
                return m_CheckConsistency;
            }
        }

        #region Workflow

        /// <summary>
        /// DIN V 18599-5 and -8, 5.5.3 Rechenverfahren. The order of the steps matters: the
        /// circuits are balanced first, because the units take their demand from them; DHW units
        /// come before heating units, because a heating unit also covers the DHW demand of the DHW
        /// units linked to it; the generators come last.
        /// </summary>
        public virtual void CalculateHeatingDHWSystem(DIN18599Building pBuilding, bool pFirstIteration, bool pLastIteration)
        {
            m_CalculatorGeneration.bFirstIteration = pFirstIteration;
            m_CalculatorGeneration.bLastIteration = pLastIteration;

            // A pre-calculation for ventilation heat pumps runs the whole balance once; the
            // results are cleared again afterwards, only the heat left to the static emissions
            // and the shares of the zones are kept.
            CheckForRVHeatPumps(pBuilding);
            ResetData(pBuilding);
            m_CalculatorOperatingData.CollectSystemConfiguration(pBuilding);

            CalcCircuitHeatAirRV(pBuilding, pFirstIteration);
            CalcResidentialVentilationUnit(pBuilding);
            CalcDHWCircuit(pBuilding, pFirstIteration);
            CalcHeatingCircuit(pBuilding, pFirstIteration);
            CalcHeatingCircuitAC(pBuilding, pFirstIteration);
            CalcHeatingCircuitChiller(pBuilding, pFirstIteration);
            CalcHeatingCircuitRV(pBuilding, pFirstIteration);

            CalcDHWGenerationUnit_StorageAndEnvironmental(pBuilding);
            CalcHeatGenerationUnit_StorageAndEnvironmental(pBuilding);
            CalcDHWGenerationUnit_Generation(pBuilding);
            CalcHeatGenerationUnit_Generation(pBuilding, pLastIteration);
        }

        /// <summary>
        /// Clears the results of the zones, circuits and units; every later step adds onto them.
        /// The heat left to static emissions by ventilation heat pumps is not cleared here (see
        /// CheckForRVHeatPumps).
        /// </summary>
        protected internal virtual void ResetData(DIN18599Building pBuilding)
        {
            foreach (P0Zone oZone in pBuilding.Zones.Values)
            {
                oZone.P5ResultsHeating.Reset();
                oZone.P8ResultsDHW.Reset();
            }
            foreach (P5Circuit oCircuit in pBuilding.CircuitHeatWater.Values)
                oCircuit.Reset();
            foreach (P5Circuit oCircuit in pBuilding.CircuitHeatWaterAC.Values)
                oCircuit.Reset();
            foreach (P5Circuit oCircuit in pBuilding.CircuitHeatWaterChiller.Values)
                oCircuit.Reset();
            foreach (P5Circuit oCircuit in pBuilding.CircuitHeatWaterRV.Values)
                oCircuit.Reset();
            foreach (P5Circuit oCircuit in pBuilding.CircuitHeatAirRV.Values)
                oCircuit.Reset();
            foreach (P8DHWCircuit oCircuit in pBuilding.CircuitDHW.Values)
                oCircuit.Reset();
            foreach (P5HeatGenerationUnit oUnit in pBuilding.UnitHeating.Values)
                oUnit.Reset();
            foreach (P8DHWGenerationUnit oUnit in pBuilding.UnitDHW.Values)
                oUnit.Reset();
            // Not the ventilation unit's Reset: its effective heat recovery comes from the zone balance.
            foreach (P6RVSystemUnit oUnit in pBuilding.UnitRV.Values)
            {
                oUnit.OperatingData.Reset();
                oUnit.ResultsEnergy.Reset();
            }
        }

        #endregion

        #region Circuits

        /// <summary>
        /// Heating of the residential ventilation by air (heat air circuits of the ventilation units).
        /// </summary>
        protected internal virtual void CalcCircuitHeatAirRV(DIN18599Building pBuilding, bool pFirstIteration)
        {
            foreach (P5Circuit oCircuit in pBuilding.CircuitHeatAirRV.Values)
                CalcCircuit(oCircuit, pBuilding);
        }

        /// <summary>
        /// Operating data and auxiliary energy of the residential ventilation units. The energy of
        /// fans, control and preheating is the unit's generation auxiliary energy, which P1 hands
        /// to the zones the unit ventilates.
        /// </summary>
        protected internal virtual void CalcResidentialVentilationUnit(DIN18599Building pBuilding)
        {
            foreach (P6RVSystemUnit oUnit in pBuilding.UnitRV.Values)
            {
                m_CalculatorOperatingData.CalcOperatingData(oUnit, pBuilding);
                m_CalculatorGeneration.CalculateRVSystem(oUnit, pBuilding);
                for (short i = 0; i < 12; i++)
                    oUnit.ResultsEnergy.Monthly[i].fQ_rv_aux.g_aux = oUnit.fQ_Vent_aux[i] + oUnit.fQ_Reg_aux[i] + oUnit.fQ_Vorw_aux[i];
                oUnit.ResultsEnergy.AddUp();
                oUnit.ResultsEnergy.AddUpMonth();
                oUnit.AddUp();
            }
        }

        protected internal virtual void CalcHeatingCircuit(DIN18599Building pBuilding, bool pFirstIteration)
        {
            foreach (P5HeatWaterCircuit oCircuit in pBuilding.CircuitHeatWater.Values)
                CalcCircuit(oCircuit, pBuilding);
        }

        protected internal virtual void CalcHeatingCircuitAC(DIN18599Building pBuilding, bool pFirstIteration)
        {
            foreach (P5HeatWaterForACCircuit oCircuit in pBuilding.CircuitHeatWaterAC.Values)
                CalcCircuit(oCircuit, pBuilding);
        }

        protected internal virtual void CalcHeatingCircuitChiller(DIN18599Building pBuilding, bool pFirstIteration)
        {
            foreach (P5HeatWaterForChillerCircuit oCircuit in pBuilding.CircuitHeatWaterChiller.Values)
                CalcCircuit(oCircuit, pBuilding);
        }

        protected internal virtual void CalcHeatingCircuitRV(DIN18599Building pBuilding, bool pFirstIteration)
        {
            foreach (P5HeatWaterForRVCircuit oCircuit in pBuilding.CircuitHeatWaterRV.Values)
                CalcCircuit(oCircuit, pBuilding);
        }

        protected internal virtual void CalcDHWCircuit(DIN18599Building pBuilding, bool pFirstIteration)
        {
            foreach (P8DHWCircuit oCircuit in pBuilding.CircuitDHW.Values)
                CalcCircuitDHW(oCircuit, pBuilding);
        }

        /// <summary>
        /// Balance of one heating circuit, month by month: the emissions get their operating data
        /// and losses, the circuit sums them, then the distributions add their pipe losses and
        /// pump energy. The heat the generation has to deliver (outg) is demand plus emission and
        /// distribution losses; it is handed to the units supplying the circuit.
        /// </summary>
        protected internal void CalcCircuit(P5Circuit pCircuit, DIN18599Building pBuilding)
        {
            foreach (P5HeatEmissionComponent oEmission in pCircuit.Emissions)
            {
                m_CalculatorOperatingData.CalcOperatingData(oEmission, pCircuit, pBuilding);
                m_CalculatorEmission.CalculateEmission(oEmission, pBuilding);
                for (short i = 0; i < 12; i++)
                {
                    P58ResultsEnergy oEnergy = GetEnergy(pCircuit.ResultsEnergy.Monthly[i], pCircuit.enCircuitType);
                    P58ResultsAuxiliary oAux = GetAuxiliary(pCircuit.ResultsEnergy.Monthly[i], pCircuit.enCircuitType);
                    oEnergy.b += oEmission.OperatingData.Monthly[i].fQ_x_b;
                    oEnergy.ce += oEmission.ResultsEnergy.fQ_x[i];
                    oAux.ce_aux += oEmission.ResultsEnergy.fQ_x_aux[i];
                }
                m_CalculatorOperatingData.CalcOperatingData(pCircuit.OperatingData, oEmission.OperatingData, 1.0f);
            }

            // The monthly heat at the emission is what the distribution has to carry; it gives the
            // circuit's load degree (the emission's rule), which the temperature level follows with the
            // design temperatures of the circuit. The pumps take the pump management of the units.
            pCircuit.OperatingData.Configuration.ftheta_VA = pCircuit.ftheta_VA;
            pCircuit.OperatingData.Configuration.ftheta_RA = pCircuit.ftheta_RA;
            foreach (P5HeatGenerationUnit oUnit in pBuilding.UnitCircuitInterrelation.GetAllRelatedHeatingUnits(pCircuit.strObjectID))
                pCircuit.OperatingData.Configuration.ff_d_PM = Math.Max(pCircuit.OperatingData.Configuration.ff_d_PM, oUnit.OperatingData.Configuration.ff_d_PM);
            for (short i = 0; i < 12; i++)
            {
                P58ResultsEnergy oEnergy = GetEnergy(pCircuit.ResultsEnergy.Monthly[i], pCircuit.enCircuitType);
                pCircuit.OperatingData.Monthly[i].fQ_x_outg = oEnergy.b + oEnergy.ce;
                pCircuit.OperatingData.Monthly[i].fbeta_h = m_CalculatorOperatingData.CalcLoadDegree(pCircuit.OperatingData, i, pCircuit.OperatingData.Monthly[i].fQ_x_outg);
            }
            m_CalculatorOperatingData.CalcMediumTemperature(pCircuit.OperatingData, null);

            foreach (P58Distribution oDistribution in pCircuit.Distributions)
            {
                CalcDistribution(oDistribution, pCircuit.OperatingData, pBuilding, pCircuit.Geometry.fA_NGF);
                for (short i = 0; i < 12; i++)
                {
                    GetEnergy(pCircuit.ResultsEnergy.Monthly[i], pCircuit.enCircuitType).d += oDistribution.ResultsEnergy.fQ_x[i];
                    GetAuxiliary(pCircuit.ResultsEnergy.Monthly[i], pCircuit.enCircuitType).d_aux += oDistribution.ResultsEnergy.fQ_x_aux[i];
                }
            }

            for (short i = 0; i < 12; i++)
            {
                P58ResultsEnergy oEnergy = GetEnergy(pCircuit.ResultsEnergy.Monthly[i], pCircuit.enCircuitType);
                oEnergy.outg = oEnergy.b + oEnergy.ce + oEnergy.d;
                pCircuit.OperatingData.Monthly[i].fQ_x_outg = oEnergy.outg;
            }
            pCircuit.ResultsEnergy.AddUp();
            pCircuit.ResultsEnergy.AddUpMonth();
            pCircuit.OperatingData.AddUpMonth();
            pCircuit.AddUp();

            TransferCircuitToUnits(pCircuit, pBuilding);
        }

        /// <summary>
        /// Balance of one DHW circuit after DIN V 18599-8: demand of the zones, emission losses,
        /// then distribution (with circulation) and pumps; outg goes to the DHW units.
        /// </summary>
        protected internal void CalcCircuitDHW(P8DHWCircuit pCircuit, DIN18599Building pBuilding)
        {
            foreach (P8DHWEmissionComponent oEmission in pCircuit.Emissions)
            {
                m_CalculatorOperatingData.CalcOperatingData(oEmission, pBuilding);
                for (short i = 0; i < 12; i++)
                {
                    pCircuit.ResultsEnergy.Monthly[i].fQ_w.b += oEmission.OperatingData.Monthly[i].fQ_w_b;
                    pCircuit.ResultsEnergy.Monthly[i].fQ_w.ce += oEmission.ResultsEnergy.fQ_x[i];
                }
                m_CalculatorOperatingData.CalcOperatingData(pCircuit.OperatingData, oEmission.OperatingData, 1.0f);
            }

            foreach (P58Distribution oDistribution in pCircuit.Distributions)
            {
                // The hours of use and circulation times the pipes and pumps read.
                m_CalculatorDistribution.CalculateDistribution(oDistribution, pCircuit.OperatingData, pCircuit.Geometry);
                CalcDistribution(oDistribution, pCircuit.OperatingData, pBuilding, pCircuit.Geometry.fA_NGF);
                for (short i = 0; i < 12; i++)
                {
                    pCircuit.ResultsEnergy.Monthly[i].fQ_w.d += oDistribution.ResultsEnergy.fQ_x[i];
                    pCircuit.ResultsEnergy.Monthly[i].fQ_w_aux.d_aux += oDistribution.ResultsEnergy.fQ_x_aux[i];
                }
            }

            for (short i = 0; i < 12; i++)
            {
                P58ResultsEnergy oEnergy = pCircuit.ResultsEnergy.Monthly[i].fQ_w;
                oEnergy.outg = oEnergy.b + oEnergy.ce + oEnergy.d;
                pCircuit.OperatingData.Monthly[i].fQ_w_outg = oEnergy.outg;
            }
            pCircuit.ResultsEnergy.AddUp();
            pCircuit.ResultsEnergy.AddUpMonth();
            pCircuit.OperatingData.AddUpMonth();
            pCircuit.AddUp();

            foreach (P8DHWGenerationUnit oUnit in pBuilding.UnitCircuitInterrelation.GetAllRelatedDHWUnits(pCircuit.strObjectID))
            {
                float fShare = GetContribution(pBuilding, oUnit.strObjectID, pCircuit.strObjectID);
                m_CalculatorOperatingData.CalcOperatingData(oUnit.OperatingData, pCircuit.OperatingData, fShare);
                for (short i = 0; i < 12; i++)
                {
                    AddEnergy(oUnit.ResultsEnergy.Monthly[i].fQ_w, pCircuit.ResultsEnergy.Monthly[i].fQ_w, fShare);
                    oUnit.ResultsEnergy.Monthly[i].fQ_w_aux.ce_aux += pCircuit.ResultsEnergy.Monthly[i].fQ_w_aux.ce_aux * fShare;
                    oUnit.ResultsEnergy.Monthly[i].fQ_w_aux.d_aux += pCircuit.ResultsEnergy.Monthly[i].fQ_w_aux.d_aux * fShare;
                }
            }
        }

        /// <summary>
        /// Pipe losses and pump energy of one distribution. The pipes take the temperature of the
        /// space they run through; their losses are booked as gains of the zones there.
        /// </summary>
        protected internal void CalcDistribution(P58Distribution pDistribution, P58OperatingData pOperatingData, DIN18599Building pBuilding, float pA_NGF)
        {
            foreach (P58CircuitPipeComponent oPipe in pDistribution.Pipes)
            {
                CalcAmbientTemperature(pBuilding, oPipe.AmbientTemperature, pDistribution.enTypeOfDistribution == P58Enums.HeatingDHW.DHW);
                m_CalculatorDistribution.CalculatePipe(oPipe, pDistribution, pOperatingData, pBuilding, pA_NGF);
                for (short i = 0; i < 12; i++)
                    pDistribution.ResultsEnergy.fQ_x[i] += oPipe.ResultsEnergy.fQ_x[i];
                AddUpSinksAndSourcesZone(pBuilding, oPipe.AmbientTemperature, oPipe.ResultsEnergy, pDistribution.enTypeOfDistribution);
            }
            foreach (P58CircuitPumpComponent oPump in pDistribution.Pumps)
            {
                m_CalculatorDistribution.CalculatePump(oPump, pDistribution, pOperatingData);
                for (short i = 0; i < 12; i++)
                    pDistribution.ResultsEnergy.fQ_x_aux[i] += oPump.ResultsEnergy.fQ_x_aux[i];
            }
            pDistribution.ResultsEnergy.AddUp();
        }

        /// <summary>
        /// Hands the balance of a heating circuit to the heating units supplying it, each with the
        /// contribution of its relation: the units' operating data get the circuit's demand and
        /// times, their results the circuit's energies. The auxiliary energy of a heat air circuit
        /// (controls, fans) goes to its ventilation units, which P1 books like their own fans; it
        /// runs before the units are calculated, which set only their generation auxiliary energy.
        /// The duct losses stay in the circuit.
        /// </summary>
        protected internal void TransferCircuitToUnits(P5Circuit pCircuit, DIN18599Building pBuilding)
        {
            foreach (P5HeatGenerationUnit oUnit in pBuilding.UnitCircuitInterrelation.GetAllRelatedHeatingUnits(pCircuit.strObjectID))
            {
                float fShare = GetContribution(pBuilding, oUnit.strObjectID, pCircuit.strObjectID);
                m_CalculatorOperatingData.CalcOperatingData(oUnit.OperatingData, pCircuit.OperatingData, fShare);
                for (short i = 0; i < 12; i++)
                {
                    AddEnergy(GetEnergy(oUnit.ResultsEnergy.Monthly[i], pCircuit.enCircuitType), GetEnergy(pCircuit.ResultsEnergy.Monthly[i], pCircuit.enCircuitType), fShare);
                    P58ResultsAuxiliary oUnitAux = GetAuxiliary(oUnit.ResultsEnergy.Monthly[i], pCircuit.enCircuitType);
                    P58ResultsAuxiliary oCircuitAux = GetAuxiliary(pCircuit.ResultsEnergy.Monthly[i], pCircuit.enCircuitType);
                    oUnitAux.ce_aux += oCircuitAux.ce_aux * fShare;
                    oUnitAux.d_aux += oCircuitAux.d_aux * fShare;
                }
            }
            foreach (P6RVSystemUnit oUnit in pBuilding.UnitCircuitInterrelation.GetAllRelatedRVUnits(pCircuit.strObjectID))
            {
                float fShare = GetContribution(pBuilding, oUnit.strObjectID, pCircuit.strObjectID);
                for (short i = 0; i < 12; i++)
                {
                    oUnit.ResultsEnergy.Monthly[i].fQ_rv_aux.ce_aux += pCircuit.ResultsEnergy.Monthly[i].fQ_rv_aux.ce_aux * fShare;
                    oUnit.ResultsEnergy.Monthly[i].fQ_rv_aux.d_aux += pCircuit.ResultsEnergy.Monthly[i].fQ_rv_aux.d_aux * fShare;
                }
            }
        }

        #endregion

        #region Generation units

        /// <summary>
        /// For every heating unit: nominal capacity and load degree, then the storages and the
        /// storage distributions, whose losses raise the heat the generators have to deliver;
        /// then solar, heat pumps and CHP reduce that heat in this order.
        /// </summary>
        protected internal virtual void CalcHeatGenerationUnit_StorageAndEnvironmental(DIN18599Building pBuilding)
        {
            foreach (P5HeatGenerationUnit oUnit in pBuilding.UnitHeating.Values)
            {
                m_CalculatorGeneration.CalculateNominalCapacity(oUnit, pBuilding);
                m_CalculatorOperatingData.CalcLoadDegreeStorage(oUnit.OperatingData, oUnit.ResultsEnergy);
                for (short i = 0; i < 12; i++)
                    oUnit.OperatingData.Monthly[i].fQ_x_outg_total = oUnit.OperatingData.Monthly[i].fQ_x_outg;

                foreach (P58StorageComponent oStorage in oUnit.Storage)
                {
                    m_CalculatorOperatingData.CalcMediumTemperature(oUnit.OperatingData, null);
                    for (short i = 0; i < 12; i++)
                        oStorage.AmbientTemperature.ft_h[i] = oUnit.OperatingData.Monthly[i].ft_x;
                    CalcAmbientTemperature(pBuilding, oStorage.AmbientTemperature, false);
                    m_CalculatorStorage.CalculateStorage(oStorage, oUnit.OperatingData, oUnit.enUnitType);
                    for (short i = 0; i < 12; i++)
                    {
                        oUnit.OperatingData.Monthly[i].fQ_x_outg += oStorage.ResultsEnergy.fQ_x[i];
                        oUnit.ResultsEnergy.Monthly[i].fQ_h.s += oStorage.ResultsEnergy.fQ_x[i];
                        oUnit.ResultsEnergy.Monthly[i].fQ_h_aux.s_aux += oStorage.ResultsEnergy.fQ_x_aux[i];
                    }
                    AddUpSinksAndSourcesZone(pBuilding, oStorage.AmbientTemperature, oStorage.ResultsEnergy, oUnit.enUnitType);
                }

                foreach (P58Distribution oDistribution in oUnit.StorageDistribution)
                {
                    CalcDistribution(oDistribution, oUnit.OperatingData, pBuilding, oUnit.Geometry.fL * oUnit.Geometry.fB);
                    for (short i = 0; i < 12; i++)
                    {
                        oUnit.OperatingData.Monthly[i].fQ_x_outg += oDistribution.ResultsEnergy.fQ_x[i];
                        oUnit.ResultsEnergy.Monthly[i].fQ_h.d += oDistribution.ResultsEnergy.fQ_x[i];
                        oUnit.ResultsEnergy.Monthly[i].fQ_h_aux.d_aux += oDistribution.ResultsEnergy.fQ_x_aux[i];
                    }
                }
                oUnit.OperatingData.AddUpMonth();

                bool bPTimesRho = oUnit.OperatingData.Configuration.bHeatPump || oUnit.OperatingData.Configuration.bCHP
                    || oUnit.OperatingData.Configuration.bSolarGeneration;
                foreach (P58HeatGeneratorComponent oGenerator in oUnit.Generators)
                {
                    m_CalculatorOperatingData.CalcLoadDegreeGeneration(oUnit.OperatingData, oUnit.ResultsEnergy, bPTimesRho);
                    m_CalculatorOperatingData.CalcMediumTemperature(oUnit.OperatingData, oGenerator);
                    for (short i = 0; i < 12; i++)
                        oGenerator.AmbientTemperature.ft_h[i] = oUnit.OperatingData.Monthly[i].ft_x;
                    CalcAmbientTemperature(pBuilding, oGenerator.AmbientTemperature, false);

                    if (oGenerator.enGenerationType == P58Enums.HgHeatGenerationType.Solar)
                    {
                        P58HeatGeneratorSolarComponent oSolar = (P58HeatGeneratorSolarComponent)oGenerator;
                        m_CalculatorGeneration.CalculateGeneratorSolar(oGenerator, oUnit.OperatingData, oUnit.enUnitType, pBuilding);
                        for (short i = 0; i < 12; i++)
                        {
                            // Solar heat covers part of the heat to be delivered; the rest is left
                            // to the next generators, never below zero.
                            float fSolar = Math.Min(oSolar.fQ_h_sol[i], oUnit.OperatingData.Monthly[i].fQ_x_outg);
                            oUnit.OperatingData.Monthly[i].fQ_x_outg -= fSolar;
                            oUnit.ResultsEnergy.Monthly[i].fQ_h.f_prod += fSolar;
                        }
                    }
                    else if (oGenerator.enGenerationType == P58Enums.HgHeatGenerationType.HeatPump)
                    {
                        P58HeatGeneratorHeatPumpComponent oHeatPump = (P58HeatGeneratorHeatPumpComponent)oGenerator;
                        m_CalculatorGeneration.CalculateGeneratorHeatPump(oHeatPump, oUnit.OperatingData, oUnit.enUnitType, pBuilding);
                        for (short i = 0; i < 12; i++)
                        {
                            // What the heat pump cannot deliver is left to a backup generator.
                            oUnit.OperatingData.Monthly[i].fQ_h_outg_bu = oHeatPump.fQ_h_outg_bu[i];
                            oUnit.OperatingData.Monthly[i].fQ_x_outg = oHeatPump.bIntegratedBackupSystemHeating ? 0.0f : Math.Max(oHeatPump.fQ_h_outg_bu[i], 0.0f);
                        }
                    }
                    else if (oGenerator.enGenerationType == P58Enums.HgHeatGenerationType.CombinedHeatPowerGeneration)
                    {
                        P9CombinedHeatPowerGeneration oCHP = (P9CombinedHeatPowerGeneration)oGenerator;
                        m_CalculatorP9.CalculateCombinedHeatPowerGeneration(oCHP, oUnit.OperatingData, pBuilding, oUnit.enUnitType, oUnit);
                        for (short i = 0; i < 12; i++)
                            oUnit.OperatingData.Monthly[i].fQ_x_outg = Math.Max(oCHP.fQ_h_outg_HP[i], 0.0f);
                    }
                    oUnit.OperatingData.AddUpMonth();
                }
                oUnit.ResultsEnergy.AddUp();
            }
        }

        /// <summary>
        /// For every DHW unit: the heat from its circuits, storage and storage distribution
        /// losses, then solar, heat pumps and CHP reduce the heat the other generators deliver.
        /// </summary>
        protected internal virtual void CalcDHWGenerationUnit_StorageAndEnvironmental(DIN18599Building pBuilding)
        {
            foreach (P8DHWGenerationUnit oUnit in pBuilding.UnitDHW.Values)
            {
                m_CalculatorGeneration.CalculateNominalCapacity(oUnit, pBuilding);
                oUnit.ResultsEnergy.AddUp();
                for (short i = 0; i < 12; i++)
                {
                    oUnit.ResultsEnergy.Monthly[i].fQ_w.outg = oUnit.ResultsEnergy.Monthly[i].fValue;
                    oUnit.OperatingData.Monthly[i].fQ_w_outg = oUnit.ResultsEnergy.Monthly[i].fQ_w.outg;
                }

                foreach (P58StorageComponent oStorage in oUnit.Storage)
                {
                    for (short i = 0; i < 12; i++)
                        oStorage.AmbientTemperature.ft_h[i] = oUnit.OperatingData.Monthly[i].ft_x;
                    CalcAmbientTemperature(pBuilding, oStorage.AmbientTemperature, false);
                    m_CalculatorStorage.CalculateStorage(oStorage, oUnit.OperatingData, oUnit.enUnitType);
                    for (short i = 0; i < 12; i++)
                    {
                        oUnit.OperatingData.Monthly[i].fQ_w_outg += oStorage.ResultsEnergy.fQ_x[i];
                        oUnit.ResultsEnergy.Monthly[i].fQ_w.s += oStorage.ResultsEnergy.fQ_x[i];
                        oUnit.ResultsEnergy.Monthly[i].fQ_w_aux.s_aux += oStorage.ResultsEnergy.fQ_x_aux[i];
                    }
                    AddUpSinksAndSourcesZone(pBuilding, oStorage.AmbientTemperature, oStorage.ResultsEnergy, oStorage.enUnitType);
                }

                foreach (P58Distribution oDistribution in oUnit.StorageDistribution)
                {
                    m_CalculatorDistribution.CalculateDistribution(oDistribution, oUnit.OperatingData, oUnit.Geometry);
                    CalcDistribution(oDistribution, oUnit.OperatingData, pBuilding, oUnit.Geometry.fL * oUnit.Geometry.fB);
                    for (short i = 0; i < 12; i++)
                    {
                        oUnit.OperatingData.Monthly[i].fQ_w_outg += oDistribution.ResultsEnergy.fQ_x[i];
                        oUnit.ResultsEnergy.Monthly[i].fQ_w.d += oDistribution.ResultsEnergy.fQ_x[i];
                        oUnit.ResultsEnergy.Monthly[i].fQ_w_aux.d_aux += oDistribution.ResultsEnergy.fQ_x_aux[i];
                    }
                }
                oUnit.OperatingData.AddUpMonth();

                foreach (P58HeatGeneratorComponent oGenerator in oUnit.Generators)
                {
                    for (short i = 0; i < 12; i++)
                        oGenerator.AmbientTemperature.ft_h[i] = oUnit.OperatingData.Monthly[i].ft_x;
                    CalcAmbientTemperature(pBuilding, oGenerator.AmbientTemperature, false);

                    if (oGenerator.enGenerationType == P58Enums.HgHeatGenerationType.Solar)
                    {
                        P58HeatGeneratorSolarComponent oSolar = (P58HeatGeneratorSolarComponent)oGenerator;
                        m_CalculatorGeneration.CalculateGeneratorSolar(oGenerator, oUnit.OperatingData, oUnit.enUnitType, pBuilding);
                        for (short i = 0; i < 12; i++)
                        {
                            float fSolar = Math.Min(oSolar.fQ_w_sol[i], oUnit.OperatingData.Monthly[i].fQ_w_outg);
                            oUnit.OperatingData.Monthly[i].fQ_w_reg += fSolar;
                            oUnit.OperatingData.Monthly[i].fQ_w_outg -= fSolar;
                            oUnit.ResultsEnergy.Monthly[i].fQ_w.f_prod += fSolar;
                        }
                    }
                    else if (oGenerator.enGenerationType == P58Enums.HgHeatGenerationType.HeatPump)
                    {
                        P58HeatGeneratorHeatPumpComponent oHeatPump = (P58HeatGeneratorHeatPumpComponent)oGenerator;
                        m_CalculatorGeneration.CalculateGeneratorHeatPump(oHeatPump, oUnit.OperatingData, oUnit.enUnitType, pBuilding);
                        for (short i = 0; i < 12; i++)
                        {
                            oUnit.OperatingData.Monthly[i].fQ_w_outg_bu = oHeatPump.fQ_w_outg_bu[i];
                            oUnit.OperatingData.Monthly[i].fQ_w_outg = oHeatPump.bIntegratedBackupSystemDHW ? 0.0f : Math.Max(oHeatPump.fQ_w_outg_bu[i], 0.0f);
                        }
                    }
                    else if (oGenerator.enGenerationType == P58Enums.HgHeatGenerationType.CombinedHeatPowerGeneration)
                    {
                        P9CombinedHeatPowerGeneration oCHP = (P9CombinedHeatPowerGeneration)oGenerator;
                        m_CalculatorP9.CalculateCombinedHeatPowerGeneration(oCHP, oUnit.OperatingData, pBuilding, oUnit.enUnitType, oUnit);
                        for (short i = 0; i < 12; i++)
                            oUnit.OperatingData.Monthly[i].fQ_w_outg = Math.Max(oCHP.fQ_w_outg_HP[i], 0.0f);
                    }
                    oUnit.OperatingData.AddUpMonth();
                }
                oUnit.ResultsEnergy.AddUp();
            }
        }

        /// <summary>
        /// The remaining generators of the DHW units (boilers, district heating, electric, heated
        /// storages, stations, gas flow heaters) cover what is left; their losses and auxiliary
        /// energy and the final energy are booked on the unit.
        /// </summary>
        protected internal virtual void CalcDHWGenerationUnit_Generation(DIN18599Building pBuilding)
        {
            foreach (P8DHWGenerationUnit oUnit in pBuilding.UnitDHW.Values)
            {
                foreach (P58HeatGeneratorComponent oGenerator in oUnit.Generators)
                {
                    if (oGenerator is P8DHWGeneratorStationComponent)
                        m_CalculatorGeneration.CalculateGeneratorDHWStation((P8DHWGeneratorStationComponent)oGenerator, oUnit.OperatingData, oUnit, pBuilding);
                    else
                        m_CalculatorGeneration.CalculateGenerator(oGenerator, oUnit.OperatingData, oUnit.enUnitType, pBuilding, oUnit);
                    for (short i = 0; i < 12; i++)
                    {
                        oUnit.ResultsEnergy.Monthly[i].fQ_w.g += oGenerator.ResultsEnergy.fQ_x[i];
                        oUnit.ResultsEnergy.Monthly[i].fQ_w_aux.g_aux += oGenerator.ResultsEnergy.fQ_x_aux[i];
                    }
                }
                for (short i = 0; i < 12; i++)
                {
                    P58ResultsEnergy oEnergy = oUnit.ResultsEnergy.Monthly[i].fQ_w;
                    // Final energy: the heat the generators deliver plus their losses.
                    oEnergy.f_in = oUnit.OperatingData.Monthly[i].fQ_w_outg + oEnergy.g;
                }
                oUnit.ResultsEnergy.AddUp();
                oUnit.ResultsEnergy.AddUpMonth();
                oUnit.OperatingData.AddUpMonth();
                oUnit.AddUp();
            }
        }

        /// <summary>
        /// The remaining generators of the heating units (boilers by priority or in parallel,
        /// district heating, biomass, electric, decentral and hall heaters, sorption heat pumps)
        /// cover what is left; their losses, auxiliary energy and the final energy are booked on
        /// the unit.
        /// </summary>
        protected internal virtual void CalcHeatGenerationUnit_Generation(DIN18599Building pBuilding, bool pLastIteration)
        {
            m_CalculatorGeneration.CalculateHeatGenerationUnit(pBuilding, pLastIteration);
            foreach (P5HeatGenerationUnit oUnit in pBuilding.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent oGenerator in oUnit.Generators)
                {
                    m_CalculatorGeneration.CalculateGenerator(oGenerator, oUnit.OperatingData, oUnit.enUnitType, pBuilding, oUnit);
                    for (short i = 0; i < 12; i++)
                    {
                        oUnit.ResultsEnergy.Monthly[i].fQ_h.g += oGenerator.ResultsEnergy.fQ_x[i];
                        oUnit.ResultsEnergy.Monthly[i].fQ_h_aux.g_aux += oGenerator.ResultsEnergy.fQ_x_aux[i];
                    }
                }
                for (short i = 0; i < 12; i++)
                {
                    P58ResultsEnergy oEnergy = oUnit.ResultsEnergy.Monthly[i].fQ_h;
                    oEnergy.f_in = oUnit.OperatingData.Monthly[i].fQ_x_outg + oEnergy.g;
                }
                oUnit.ResultsEnergy.AddUp();
                oUnit.ResultsEnergy.AddUpMonth();
                oUnit.OperatingData.AddUpMonth();
                oUnit.AddUp();
            }
        }

        #endregion

        #region Environmental calculations

        /// <summary>
        /// Monthly ambient temperature ftheta_i of a component from its placement: in zones the
        /// area-weighted set-point of the zones; outside the heated envelope 13 °C for DHW pipes
        /// and otherwise 22 °C in the warm months (outside temperature from about 15 °C) and 13 °C
        /// in the others; inside the heated envelope 20 °C; user-defined values are kept.
        /// </summary>
        protected internal virtual void CalcAmbientTemperature(DIN18599Building pBuilding, P0AmbientTemperature pAmbient, bool bPipesDHW)
        {
            switch (pAmbient.enumAmbientType)
            {
                case (short)P58Enums.HAmbientType.WithinZoneOrZones:
                    pAmbient.Reset_theta_i();
                    float fSumArea = 0F;
                    foreach (string strZoneID in pAmbient.AmbientZone.Values)
                    {
                        P0Zone oZone = pBuilding.GetZone(strZoneID);
                        if (oZone == null)
                            continue;
                        fSumArea += oZone.ResultsParameterZone.fA_NGF;
                        for (short i = 0; i < 12; i++)
                            pAmbient.ftheta_i[i] += oZone.ResultsParameterZone.fA_NGF * oZone.ResultsParameterZone.ftheta_i_h_setpoint;
                    }
                    if (fSumArea > 0)
                    {
                        for (short i = 0; i < 12; i++)
                            pAmbient.ftheta_i[i] = pAmbient.ftheta_i[i] / fSumArea;
                    }
                    break;
                case (short)P58Enums.HAmbientType.StandardBoundaryUnheated:
                    for (short i = 0; i < 12; i++)
                    {
                        if (bPipesDHW)
                            pAmbient.ftheta_i[i] = 13.0F;
                        else if (pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures[i] >= 14.9999F)
                            pAmbient.ftheta_i[i] = 22.0F;
                        else
                            pAmbient.ftheta_i[i] = 13.0F;
                    }
                    break;
                case (short)P58Enums.HAmbientType.UserDefinedAnnual:
                case (short)P58Enums.HAmbientType.UserDefinedMonthly:
                    // The temperatures the user entered are kept.
                    break;
                default:
                    for (short i = 0; i < 12; i++)
                        pAmbient.ftheta_i[i] = 20.0F;
                    break;
            }
        }

        /// <summary>
        /// Spreads the monthly heat released by a component (fQ_I_x) over the zones it stands in,
        /// in proportion to their net floor area, as gains of the heating (DHW: of the DHW) results
        /// of the zones. Example: zones of 300 and 100 m² receive 75 % and 25 %.
        /// </summary>
        protected internal virtual void AddUpSinksAndSourcesZone(DIN18599Building pBuilding, P0AmbientTemperature pAmbient, P58ResultsComponent pResults, P58Enums.HeatingDHW pType)
        {
            float fSumArea = 0;
            foreach (string strZoneID in pAmbient.AmbientZone.Values)
            {
                P0Zone oZone = pBuilding.GetZone(strZoneID);
                if (oZone != null)
                    fSumArea += oZone.ResultsParameterZone.fA_NGF;
            }
            if (fSumArea <= 0)
                return;
            foreach (string strZoneID in pAmbient.AmbientZone.Values)
            {
                P0Zone oZone = pBuilding.GetZone(strZoneID);
                if (oZone == null)
                    continue;
                float fShare = oZone.ResultsParameterZone.fA_NGF / fSumArea;
                for (short i = 0; i < 12; i++)
                {
                    if (pType == P58Enums.HeatingDHW.DHW)
                        oZone.P8ResultsDHW.Monthly[i].fQ_I_w += pResults.fQ_I_x[i] * fShare;
                    else
                        oZone.P5ResultsHeating.Monthly[i].fQ_I_h += pResults.fQ_I_x[i] * fShare;
                }
            }
        }

        #endregion

        #region Ventilation heat pumps

        /// <summary>
        /// Clears the heat left to the static emissions by an earlier pass and takes over the
        /// fixed ventilation shares of the zones. A zone whose design share is negative asks for
        /// the share to be derived; then the pre-calculation runs.
        /// </summary>
        protected internal virtual void CheckForRVHeatPumps(DIN18599Building pBuilding)
        {
            bool bShareToBeDerived = false;
            foreach (P5HeatWaterCircuit oCircuit in pBuilding.CircuitHeatWater.Values)
            {
                foreach (P5HeatEmissionComponent oEmission in oCircuit.Emissions)
                    oEmission.fQ_h_outg_remaining.Reset();
            }
            foreach (P0Zone oZone in pBuilding.Zones.Values)
            {
                if (oZone.ZoneVentilation.fShareHeatingByRV_design < -0.0001f)
                    bShareToBeDerived = true;
                else
                    oZone.ZoneVentilation.fShareHeatingByRV = oZone.ZoneVentilation.fShareHeatingByRV_design;
            }
            if (bShareToBeDerived)
                PreCalculateRVHeatPumps(pBuilding);
        }

        /// <summary>
        /// Runs the whole balance once with every zone whose share is to be derived heated fully
        /// by its ventilation, so that the following regular pass can use the results.
        /// </summary>
        protected internal virtual void PreCalculateRVHeatPumps(DIN18599Building pBuilding)
        {
            ResetData(pBuilding);
            foreach (P0Zone oZone in pBuilding.Zones.Values)
            {
                if (oZone.ZoneVentilation.fShareHeatingByRV_design < -0.0001f)
                    oZone.ZoneVentilation.fShareHeatingByRV = 1f;
            }
            m_CalculatorOperatingData.CollectSystemConfiguration(pBuilding);
            CalcCircuitHeatAirRV(pBuilding, true);
            CalcResidentialVentilationUnit(pBuilding);
            CalcDHWCircuit(pBuilding, true);
            CalcHeatingCircuit(pBuilding, true);
            CalcHeatingCircuitAC(pBuilding, true);
            CalcHeatingCircuitChiller(pBuilding, true);
            CalcHeatingCircuitRV(pBuilding, true);
            CalcDHWGenerationUnit_StorageAndEnvironmental(pBuilding);
            CalcHeatGenerationUnit_StorageAndEnvironmental(pBuilding);
            CalcDHWGenerationUnit_Generation(pBuilding);
            CalcHeatGenerationUnit_Generation(pBuilding, false);
        }

        #endregion

        #region Expenditure factors

        /// <summary>
        /// Expenditure factors of the heating and DHW units and circuits from the annual sums, as
        /// input over output for each balance stage. For example, demand 100 with emission losses
        /// 10 gives e_ce = 110/100 = 1.1, and distribution losses 5 then give e_d = 115/110. The
        /// building totals for heating and DHW are rebuilt from zero each time.
        /// </summary>
        public void CalculateExpenditureFactor(DIN18599Building pBuilding)
        {
            pBuilding.ResultsParameterBuilding.e_f_h.Reset();
            pBuilding.ResultsParameterBuilding.e_f_w.Reset();
            foreach (P5HeatGenerationUnit oUnit in pBuilding.UnitHeating.Values)
            {
                P5Results oAnnual = oUnit.ResultsEnergy.Annual;
                SetExpenditureNumbers(oUnit.ExpenditureNumbers, SumEnergy(oAnnual.fQ_h, oAnnual.fQ_h_ac, oAnnual.fQ_h_r, oAnnual.fQ_rv), true);
                pBuilding.ResultsParameterBuilding.e_f_h.AddAnotherNumber(oUnit.ExpenditureNumbers);
            }
            foreach (P8DHWGenerationUnit oUnit in pBuilding.UnitDHW.Values)
            {
                SetExpenditureNumbers(oUnit.ExpenditureNumbers, SumEnergy(oUnit.ResultsEnergy.Annual.fQ_w), true);
                pBuilding.ResultsParameterBuilding.e_f_w.AddAnotherNumber(oUnit.ExpenditureNumbers);
            }
            // Circuits only get the emission and distribution stages; storage and generation are
            // balanced at the units.
            foreach (P5Circuit oCircuit in pBuilding.CircuitHeatWater.Values)
            {
                P5Results oAnnual = oCircuit.ResultsEnergy.Annual;
                SetExpenditureNumbers(oCircuit.ExpenditureNumbers, SumEnergy(oAnnual.fQ_h, oAnnual.fQ_h_ac, oAnnual.fQ_h_r, oAnnual.fQ_rv), false);
            }
            foreach (P8DHWCircuit oCircuit in pBuilding.CircuitDHW.Values)
                SetExpenditureNumbers(oCircuit.ExpenditureNumbers, SumEnergy(oCircuit.ResultsEnergy.Annual.fQ_w), false);
        }

        private void SetExpenditureNumbers(P0ResultsExpenditureNumbersHVAC pNumbers, P58ResultsEnergy pSum, bool pWithStorageAndGeneration)
        {
            pNumbers.e_ce.SetAndCalc(pSum.b + pSum.ce, pSum.b);
            pNumbers.e_d.SetAndCalc(pSum.b + pSum.ce + pSum.d, pSum.b + pSum.ce);
            if (!pWithStorageAndGeneration)
                return;
            pNumbers.e_s.SetAndCalc(pSum.b + pSum.ce + pSum.d + pSum.s, pSum.b + pSum.ce + pSum.d);
            pNumbers.e_g.SetAndCalc(pSum.f_in + pSum.f_prod, pSum.outg);
            pNumbers.e_g_in.SetAndCalc(pSum.f_in, pSum.outg);
            pNumbers.e_g_prod.SetAndCalc(pSum.f_prod, pSum.outg);
        }

        #endregion

        #region Helpers

        /// <summary>
        /// The energy row of a P5Results that belongs to the kind of circuit: heating, heating of
        /// AC units, heating of chillers (absorption) or heating of ventilation units.
        /// </summary>
        private static P58ResultsEnergy GetEnergy(P5Results pResults, P0Enums.CircuitType pType)
        {
            switch (pType)
            {
                case P0Enums.CircuitType.HeatWaterForAC:
                    return pResults.fQ_h_ac;
                case P0Enums.CircuitType.HeatWaterForChiller:
                    return pResults.fQ_h_r;
                case P0Enums.CircuitType.HeatWaterForRV:
                case P0Enums.CircuitType.HeatAirRV:
                    return pResults.fQ_rv;
                default:
                    return pResults.fQ_h;
            }
        }

        private static P58ResultsAuxiliary GetAuxiliary(P5Results pResults, P0Enums.CircuitType pType)
        {
            switch (pType)
            {
                case P0Enums.CircuitType.HeatWaterForAC:
                    return pResults.fQ_h_ac_aux;
                case P0Enums.CircuitType.HeatWaterForChiller:
                    return pResults.fQ_h_r_aux;
                case P0Enums.CircuitType.HeatWaterForRV:
                case P0Enums.CircuitType.HeatAirRV:
                    return pResults.fQ_rv_aux;
                default:
                    return pResults.fQ_h_aux;
            }
        }

        private static void AddEnergy(P58ResultsEnergy pTotal, P58ResultsEnergy pPart, float pWeight)
        {
            pTotal.b += pPart.b * pWeight;
            pTotal.ce += pPart.ce * pWeight;
            pTotal.d += pPart.d * pWeight;
            pTotal.s += pPart.s * pWeight;
            pTotal.outg += pPart.outg * pWeight;
        }

        private static P58ResultsEnergy SumEnergy(params P58ResultsEnergy[] pParts)
        {
            P58ResultsEnergy oSum = new P58ResultsEnergy();
            foreach (P58ResultsEnergy oPart in pParts)
            {
                AddEnergy(oSum, oPart, 1.0f);
                oSum.g += oPart.g;
                oSum.f_in += oPart.f_in;
                oSum.f_prod += oPart.f_prod;
            }
            return oSum;
        }

        /// <summary>
        /// Contribution of a unit to a circuit from their relation; 1 if the relation gives none.
        /// </summary>
        internal static float GetContribution(DIN18599Building pBuilding, string pUnitID, string pCircuitID)
        {
            P0UnitCircuitInterrelationElement oRelation = pBuilding.UnitCircuitInterrelation.GetRelation(pUnitID, pCircuitID);
            if (oRelation == null || oRelation.fContribution <= 0)
                return 1.0f;
            return oRelation.fContribution;
        }

        #endregion
    }
}
