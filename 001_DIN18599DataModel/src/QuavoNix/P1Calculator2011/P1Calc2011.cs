/*
 * Books the final-energy results of a building calculated under DIN 18599 rules, on top of the
 * P1Calculator base, with its own consistency checker. AddUpRenewableEnergies sets on-site
 * production against the electrical final energy already booked per zone. It splits production
 * into a self-used part and an exported part and writes both into the building's totals.
 * FinalEnergyZoneByEnergySourceDHW books domestic hot water final energy per energy source,
 * resolving sources through GetEnergySourceForGenerator, which may create a per-CHP source.
 * DetermineAutomationClass and CalculateExpenditureFactor write building-level results from zone
 * values, so they read zone results that must already be filled in.
 */
using DIN18599DataModel;

using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P58HeatingDHWSystems;

using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using static DIN18599DataModel.DIN18599Enumerations.P5Enums;
using static DIN18599DataModel.DIN18599Enumerations.P8Enums;
using static DIN18599DataModel.DIN18599Enumerations.P9Enums;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using static DIN18599DataModel.DIN18599Enumerations.P4Enums;
using static DIN18599DataModel.DIN18599Enumerations.P6Enums;


using DIN18599P1Calculator;


using BeldeRen;
using QuavoNix.P1Calculator2011;


namespace QuavoNix.P1Calculator2011
{
    public class P1Calc2011:P1Calculator
    {
        #region Konstruktoren

        public P1Calc2011(AdditionalInterfaces pAdditionalInterfaces,
            CalculatorsInterfaces pCalculatorsInterfaces)
            : base(pAdditionalInterfaces, pCalculatorsInterfaces)
        {
            // Installs the consistency checker for this calculator in CheckConsistency once the
            // base constructor has run with the same two interface objects.
            CheckConsistency = new P1CheckConsistency2011(pAdditionalInterfaces, pCalculatorsInterfaces);
        }

        #endregion

        #region Methoden

        /// <summary>
        /// Reference buildings book no renewable energy, and nothing is booked when annual
        /// production is below 0.1. Otherwise production is split month by month: the self-used
        /// part is the smaller of production and electrical final energy, and any surplus is
        /// exported.
        /// </summary>
        protected internal override void AddUpRenewableEnergies(DIN18599Building pBuilding)
        {
            if (pBuilding.IsReferenceBuilding)
            {
                return;
            }
            
            // AddUp totals the monthly production into fValue, which the threshold test just below
            // reads, so it has to run first.
            pBuilding.UnitRenewable.ResultsEnergy.AddUp();
            if (pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod.fValue < 0.1f) 
            {
                return;
            }

            P0MonthlyValue RenewableEnergy_x = new P0MonthlyValue();

            // The final energy of the electrical sources is the demand that on-site
            // production can cover.
            foreach (P0Zone zn in pBuilding.Zones.Values)
            {
                // Sums every zone's final energy from sources in the Electrical category. Source
                // IDs that the building does not resolve are skipped.
                foreach (P1EnergySummary fs in zn.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                {
                    P1EnergySource es = pBuilding.GetEnergySource(fs.strEnergySourceID);
                    if (es != null && es.enumCategory == (short)CategoryEnergySource.Electrical)
                    {
                        for (short i = 0; i < 12; i++)
                        {
                            RenewableEnergy_x.fValues[i] += fs.fValues[i];
                        }
                    }
                }
            }
            RenewableEnergy_x.AddUp();

            P0MonthlyValue Q_f_from_StB = new P0MonthlyValue();

            for (short i = 0; i < 12; i++)
            {
                // Copies production into a local series, so the caps below leave the unit's own
                // results unchanged.
                Q_f_from_StB.fValues[i] = pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod[i];
            }
            Q_f_from_StB.AddUp();

            P0MonthlyValue Q_f_prod_x_PV_part = new P0MonthlyValue();
            P0MonthlyValue Q_f_out_PV = new P0MonthlyValue();

            for (short i = 0; i < 12; i++)
            {
                // Example: production 50 and electrical demand 30 give a self-used part of 30 and
                // an export of 20. Production 20 against demand 30 gives a self-used part of 20
                // and no export.
                if (Q_f_from_StB[i] > RenewableEnergy_x[i])
                {
                    // alle erneuerbaren Enegien werden für den PV-Anteil genutzt
                    Q_f_prod_x_PV_part[i] = RenewableEnergy_x[i];
                    Q_f_out_PV[i] = Q_f_from_StB[i] - RenewableEnergy_x[i];

                }
                else
                {
                    // nur Anteile der erneuerbaren Energien für den PV-Anteil genutzt
                    Q_f_prod_x_PV_part[i] = Q_f_from_StB[i];
                    Q_f_out_PV[i] = 0;

                }

                // Values below 0.1 are zeroed, which also removes tiny rounding remainders and any
                // negative month.
                if (Q_f_prod_x_PV_part[i] < 0.1)
                {
                    Q_f_prod_x_PV_part[i] = 0;
                }

                if (Q_f_out_PV[i] < 0.1)
                {
                    Q_f_out_PV[i] = 0;
                }
            }

            Q_f_prod_x_PV_part.AddUp();
            Q_f_out_PV.AddUp();

            // bReference is set only for the EnEV09, EnEV13 and EnEV16 calculation modes. It is
            // cleared again when the annual export is below 0.1. While it stays set, the export is
            // not booked to the feed-in source further down.
            bool bReference = false;
            switch (pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo)
            {
                case "EnEV09":
                case "EnEV13":
                case "EnEV16":
                    bReference = true;
                    break;
            }

            if (bReference && Q_f_out_PV.fValue < 0.1)
            {
                bReference = false;
            }

            // The building total's self-use series, which the loop below adds the self-used part
            // into.
            P0MonthlyValue ref_Q_f_x
                = pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f.Q_prod_x;

            P1EnergyTotalValues fsPV = null;

            // Without a configured electrical source ID, the self-used part is not booked
            // anywhere, but the building total is still re-summed below.
            if (pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy != null)
            {
                fsPV = pBuilding.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy).Q_f;
                for (short i = 0; i < 12; i++)
                {
                    // A chained assignment: it overwrites the electrical source's monthly self-use
                    // with the capped value and adds the same value to the building total.
                    ref_Q_f_x[i] += fsPV.Q_prod_x[i] = Q_f_prod_x_PV_part[i];
                }
            fsPV.Q_prod_x.AddUp();
            fsPV.AddUp();
            }
            pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f.AddUp();

            // The export goes into Q_f_out_PV of the feed-in source and overwrites its monthly
            // values rather than adding to them.
            if (!bReference && pBuilding.ResultsParameterBuilding.EnergySourceIDForFeedInPVOrWind 
                != null)
            {
                P1EnergyOut fs 
                    = pBuilding.FinalEnergyHs.GetFinalEnergyByEnergySource(
                        pBuilding.ResultsParameterBuilding.EnergySourceIDForFeedInPVOrWind).Q_f_out;
                for (short i = 0; i < 12; i++) 
                {
                    fs.Q_f_out_PV[i] = Q_f_out_PV.fValues[i];
                }
                fs.AddUp();
            }
            // Re-sums the building's final-energy summaries so their totals include the values
            // written above.
            pBuilding.FinalEnergyHs.AddUp();
            pBuilding.FinalEnergyHs.TotalFinalEnergy.AddUp();

        }


        /// <summary>
        /// Adds each DHW generator's monthly final energy, scaled by the zone's monthly share, to
        /// the DHW series of the energy source it is booked under. Generators without their own
        /// source fall back to the building's heating source. A linked heating unit can then add
        /// generators that also serve hot water.
        /// </summary>
        protected internal override void FinalEnergyZoneByEnergySourceDHW(P0Zone pZone, 
            float[] pRatioZone,
            P8DHWGenerationUnit pUnit, 
            DIN18599Building pBuilding)
        {
            // therm and extra are reset for each generator, so the default branch books only the
            // current generator's losses and output.
            float[] Qw_t = new float[12], extra = new float[12], therm = new float[12];
            P1EnergySummary fes;

            foreach (P58HeatGeneratorComponent g in pUnit.Generators)
            {
                string strEnergySource = GetEnergySourceForGenerator(g, pBuilding);
                fes = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(
                    pBuilding.GetEnergySourceOrDefault(strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating));
                P1EnergySummary festh = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(
                    pBuilding.GetEnergySourceOrDefault(g.strEnergySourceProd, pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedThermalHeatingEnergy));
                for (short j = 0; j < 12; j++)
                {
                    therm[j] = 0;
                    extra[j] = 0;
                    // A heated storage books the sum of its fQ_x and fQ_outg_g values.
                    if (g.enumGenerationType == (short)HgHeatGenerationType.DHWHeatedStorage) //Schichtenspeicher
                    {
                        Qw_t[j] = g.ResultsEnergy.fQ_x[j]
                    + g.fQ_outg_g[j];
                    }
                    else
                    {
                        switch (g.enumGenerationType)
                        {
                            case (short)HgHeatGenerationType.CombinedHeatPowerGeneration:
                                Qw_t[j] = ((P9CombinedHeatPowerGeneration)g).fQ_w_f[j];
                                break;
                            case (short)HgHeatGenerationType.HeatPump:
                                Qw_t[j] = ((P58HeatGeneratorHeatPumpComponent)g).fQ_w_f[j];
                                break;
                            case (short)HgHeatGenerationType.HeatPumpRV:
                                Qw_t[j] = ((P6HeatGeneratorHeatPumpComponent)g).fQ_rv_w_f_WP[j];
                                break;
                            // This type books nothing in this loop. Hot water served by a heating
                            // unit is booked after the loop through strLinkingHeatUnitID.
                            case (short)HgHeatGenerationType.DHWLinkedToHeating:
                                Qw_t[j] = 0;
                                therm[j] = 0;
                                extra[j] = 0;
                                break;
                            case (short)HgHeatGenerationType.DHWElectric:
                                Qw_t[j] = g.fQ_outg_g[j] + g.ResultsEnergy.fQ_x[j];
                                break;
                            case (short)HgHeatGenerationType.SorptionGasHeatPump:
                                Qw_t[j] = ((P58HeatGeneratorSorptionHeatPumpComponent)g).Qw_f[j];
                                break;
                            // Types not listed book no Qw_t. Their fQ_x and fQ_outg_g values are
                            // held in therm and extra for the check after the switch.
                            default:
                                Qw_t[j] = 0;
                                therm[j] += g.ResultsEnergy.fQ_x[j];
                                extra[j] += g.fQ_outg_g[j];
                                break;
                        }
                    }
                    // Example: a Qw_t of 100 with a zone share of 0.25 adds 25 to this source's
                    // DHW for that month.
                    fes.DHW[j] += ((Qw_t[j] * pRatioZone[j]));
                    // Only the default branch leaves Qw_t at zero with therm possibly positive;
                    // every other branch keeps therm at 0. Example: therm 40, extra 10 and a share
                    // of 0.5 add 25.
                    if ((Qw_t[j] <= 0.001) && (therm[j] > 0))
                    {
                        fes.DHW[j] += (((therm[j] + extra[j]) * pRatioZone[j]));
                    }
                }
            }

            // Only a non-empty link ID that resolves to a heating unit adds further DHW final
            // energy.
            if (pUnit.OperatingData.strLinkingHeatUnitID != "")
            {
                P5HeatGenerationUnit hu = pBuilding.GetUnitHeating(pUnit.OperatingData.strLinkingHeatUnitID);
                if (hu != null)
                {
                    foreach (P58HeatGeneratorComponent g in hu.Generators)
                    {
                        if (g != null)
                        {
                            if (g.enumGenerationType == (short)HgHeatGenerationType.CombinedHeatPowerGeneration)
                            {
                                P9CombinedHeatPowerGeneration chp = (P9CombinedHeatPowerGeneration)g;
                                // Only CHP units flagged for combined heating and DHW contribute.
                                // Their source comes from GetEnergySourceForGenerator, so it may
                                // be the per-CHP CoGen source.
                                if (chp.bCombinedHeatingDHW == true)
                                {
                                    string strEnergySource = GetEnergySourceForGenerator(g, pBuilding);
                                    fes = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(
                                        pBuilding.GetEnergySource(strEnergySource));
                                    for (short j = 0; j < 12; j++)
                                    {
                                        Qw_t[j] = chp.fQ_w_f[j];
                                        fes.DHW[j] += ((Qw_t[j] * pRatioZone[j]));
                                    }
                                }
                            }
                            else if (g.enumGenerationType == (short)HgHeatGenerationType.HeatPump)
                            {
                                P58HeatGeneratorHeatPumpComponent hp = (P58HeatGeneratorHeatPumpComponent)g;
                                // Heat pumps count only when flagged as combined, and they book
                                // under their own strEnergySource. Unlike the first loop, there is
                                // no fallback to a default source here.
                                if (hp.bCombinedHeatPump == true)
                                {
                                    fes = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(
                                        pBuilding.GetEnergySource(g.strEnergySource));
                                    for (short j = 0; j < 12; j++)
                                    {
                                        Qw_t[j] = hp.fQ_w_f[j];
                                        fes.DHW[j] += ((Qw_t[j] * pRatioZone[j]));
                                    }
                                }
                            }
                            else if (g.enumGenerationType == (short)HgHeatGenerationType.HeatPumpRV)
                            {
                                P6HeatGeneratorHeatPumpComponent hp
                                    = (P6HeatGeneratorHeatPumpComponent)g;
                                if (hp.bCombinedHeatPump == true)
                                {
                                    fes = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(
                                        pBuilding.GetEnergySource(g.strEnergySource));
                                    for (short j = 0; j < 12; j++)
                                    {
                                        Qw_t[j] = hp.fQ_rv_w_f_WP[j];
                                        fes.DHW[j] += ((Qw_t[j] * pRatioZone[j]));

                                    }
                                }
                            }
                            else if (g.enumGenerationType == (short)HgHeatGenerationType.SorptionGasHeatPump)
                            {
                                P58HeatGeneratorSorptionHeatPumpComponent hp
                                    = (P58HeatGeneratorSorptionHeatPumpComponent)g;
                                // A sorption gas heat pump counts when it has a linked DHW unit,
                                // whichever unit that is.
                                if (hp.LinkedDHWUnit != null)
                                {
                                    fes = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(
                                        pBuilding.GetEnergySource(g.strEnergySource));
                                    for (short j = 0; j < 12; j++)
                                    {
                                        Qw_t[j] = hp.Qw_f[j];
                                        fes.DHW[j] += ((Qw_t[j] * pRatioZone[j]));

                                    }
                                }
                            }


                        }
                    }
                }
            }
        }

        //Auslagerung wegen der Berücksichtigung der KWK
        protected internal override string GetEnergySourceForGenerator(P58HeatGeneratorComponent gen, DIN18599Building pBuilding)
        {
            // Non-CHP generators, and CHP units whose electrical energy is accounted in P1, use
            // the generator's own energy source. Other CHP units get a building source with the ID
            // "CoGen_" plus the object ID, carrying the unit's ff_p as both primary energy
            // factors.
            if (gen is P9CombinedHeatPowerGeneration)
            {
                P9CombinedHeatPowerGeneration chp = gen as P9CombinedHeatPowerGeneration;

                if (chp.bAccountElectricalEnergyCHPInP1)
                {
                    return gen.strEnergySource;
                }
                else
                {
                    // The lookup by the fixed ID makes repeated calls reuse one source per CHP
                    // unit instead of creating duplicates.
                    P1EnergySource es = pBuilding.GetEnergySource("CoGen_" + gen.strObjectID);
                    if (es == null)
                    {
                        es = pBuilding.NewEnergySource("CoGen_" + gen.strObjectID,
                            "Primärenergiefaktor " + gen.strName,
                            CategoryEnergySource.Fuel, TypeOfEnergySource.In,
                            chp.ff_p, chp.ff_p, 1f);
                    }
                    else
                    {
                        // An existing CoGen source takes the current ff_p, so a changed factor on
                        // the unit is picked up on the next call.
                        es.ff_p_notRenewable = chp.ff_p;
                        es.ff_p_total = chp.ff_p;
                    }
                    return es.strObjectID;
                }

            }
            else
            {
                return gen.strEnergySource;
            }
        }

        /// <summary>
        /// Copies each heated or cooled zone's automation class into its results and keeps the
        /// smallest one for the building. Example: heated zones with classes 2 and 3 give the
        /// building a heating class of 2.
        /// </summary>
        protected internal override void DetermineAutomationClass(DIN18599Building pBuilding)
        {
            // The start value 4 is also the result when no zone is heated or cooled. A zone class
            // above 4 never raises it.
            short minAutomationClassHeating = 4;
            short minAutomationClassCooling = 4;

            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                if (zone.ResultsParameterZone.IsHeated)
                {
                    zone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating 
                        = zone.AutomationClassForZone.enumAutomationClassHeating;
                    if (minAutomationClassHeating > zone.AutomationClassForZone.enumAutomationClassHeating)
                    {
                        minAutomationClassHeating = zone.AutomationClassForZone.enumAutomationClassHeating;
                    }
                }
                if (zone.ResultsParameterZone.IsCooled)
                {
                    zone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassCooling 
                        = zone.AutomationClassForZone.enumAutomationClassCooling; 
                    if (minAutomationClassCooling > zone.AutomationClassForZone.enumAutomationClassCooling)
                    {
                        minAutomationClassCooling = zone.AutomationClassForZone.enumAutomationClassCooling;
                    }

                }
            }
            pBuilding.ResultsParameterBuilding.AutomationClassForBuilding.enumAutomationClassHeating 
                = minAutomationClassHeating;
            pBuilding.ResultsParameterBuilding.AutomationClassForBuilding.enumAutomationClassCooling 
                = minAutomationClassCooling;
        }

        /// <summary>
        /// Fills the final and primary expenditure factors for each zone and for the building. Both
        /// factors take net energy as their output and differ only in their input.
        /// </summary>
        protected internal override void CalculateExpenditureFactor(DIN18599Building pBuilding)
        {
            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                // The chained assignment gives e_f and e_p the same output value, the zone's
                // annual net energy.
                zone.ResultsParameterZone.e_f.fOutput = zone.ResultsParameterZone.e_p.fOutput = zone.NetEnergy.fValue;
                zone.ResultsParameterZone.e_f.fInput = zone.FinalEnergy.TotalFinalEnergy.fValue;
                zone.ResultsParameterZone.e_p.fInput = zone.PrimaryEnergy.fValue;
                zone.ResultsParameterZone.e_f.GetExpenditureFactor();
                zone.ResultsParameterZone.e_p.GetExpenditureFactor();
            }
            pBuilding.ResultsParameterBuilding.e_f.fOutput =
                pBuilding.ResultsParameterBuilding.e_p.fOutput = pBuilding.NetEnergy.fValue;
            // The building level uses the Q_f_in and Q_p_in totals as inputs, while the zones use
            // their whole final and primary energy totals.
            pBuilding.ResultsParameterBuilding.e_f.fInput = pBuilding.FinalEnergy.TotalFinalEnergy.Q_f_in.fValue;
            pBuilding.ResultsParameterBuilding.e_p.fInput = pBuilding.PrimaryEnergy.Q_p_in.fValue;
            pBuilding.ResultsParameterBuilding.e_f.GetExpenditureFactor();
            pBuilding.ResultsParameterBuilding.e_p.GetExpenditureFactor();
        }

        #endregion
    }
}
