/*
 * Works out the annual and monthly figures for a combined heat and power generator. It collects
 * monthly heat output from heating (P5) or DHW (P8) operating data, or from both when a DHW unit
 * is linked. It then sums them into one annual total and derives the loading level beta and the
 * factor C. Next it reports implausible inputs through the event sink and computes final energy,
 * applying an electricity credit that depends on primary energy factors. Finally it spreads the
 * annual results back over the months by each month's share. The remaining virtual methods here
 * have empty bodies or return false.
 */
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P9Renewable;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;

namespace DIN18599P9Calculator {
    /// <summary>
    /// P18599kernelCalculator
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P9Calculator : IDIN18599P9Calculator   {
        /// <summary>
        /// Shared source of method parameters, energy-source lookups and the optional event sink.
        /// Every event call below first checks that theEvents is not null.
        /// </summary>
        internal BeldeRen.AdditionalInterfaces theAdditionalInterfaces;

        protected internal P9Calculator (BeldeRen.AdditionalInterfaces pAdditionalInterfaces) {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }

        /// <summary>
        /// Empty in this class; the method is virtual, so a derived class may override it.
        /// </summary>
        protected internal virtual void AddUpRenewableEnergies (DIN18599Building pBuilding) {
        }

        /// <summary>
        /// Always returns false in this class.
        /// </summary>
        protected internal virtual bool CanUseLocalClimateForPV (DIN18599Building pBuilding) {
            return false;
        }

        protected internal  virtual void CalculateRenewableUnit (DIN18599Building pBuilding) {
        }

        /// <summary>
        /// pOP must match pType: P5OperatingData for Heating, P8OperatingData for DHW. Any other
        /// pairing throws an InvalidCastException at the cast. Results are written onto pGenerator,
        /// and pBuilding may gain an energy source.
        /// </summary>
        protected internal virtual void CalculateCombinedHeatPowerGeneration ( P9CombinedHeatPowerGeneration pGenerator, P58OperatingData pOP, DIN18599Building pBuilding, HeatingDHW pType, P58GenerationUnit pUnit) {
            
            // assemble data
            P1EnergySource ecd_HS = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating);
            // If the building has no matching energy source, the source comes from the global
            // method parameters. Here it is only read, not added to the building.
            if ((P0BaseClass)ecd_HS == null) {
                ecd_HS = theAdditionalInterfaces.theP1MethodParameters.GetEnergySource(pGenerator.strEnergySource);
            }
            pGenerator.ff_HsHi = (float)ecd_HS.ff_HS_HI;

            // calc sums
            P5OperatingData oP5 = null;
            P8OperatingData oP8 = null;
            P0MonthlyValue Q_h = new DIN18599DataModel.P0GeneralModel.P0MonthlyValue();  // heat output
            P0MonthlyValue Q_w = new DIN18599DataModel.P0GeneralModel.P0MonthlyValue();  // heat output
            float ft_h_rL = 0;   // operating hours
            
            switch (pType) {
                case HeatingDHW.Heating:
                    oP5 = (P5OperatingData)pOP;
                    oP5.AddUpMonth();
                    oP5.Configuration.bCHP = true;
                    for (short c = 0; c < 12; c++) {
                        Q_h[c] = oP5.Monthly[c].fQ_x_outg;
                    }
                    ft_h_rL = oP5.ft_h_rL;
                    // With a linked DHW unit, that unit's monthly DHW output and hours are added,
                    // so one generator covers both demands.
                    if ((P0BaseClass)pGenerator.LinkedDHWUnit != null) {
                        pGenerator.bCombinedHeatingDHW = true;
                        oP8 = pGenerator.LinkedDHWUnit.OperatingData;
                        oP8.AddUpMonth();
                        oP8.bCHP = true;
                        for (short c = 0; c < 12; c++) {
                            Q_w[c] = oP8.Monthly[c].fQ_w_outg;
                        }
                        // Adds the DHW term (ft_nutz_d - fd_h_rB) * ft_nutz_d to the heating
                        // operating hours.
                        ft_h_rL += (oP8.ft_nutz_d - oP8.fd_h_rB) * oP8.ft_nutz_d;
                    }
                    break;
                case HeatingDHW.DHW:
                    oP8 = (P8OperatingData)pOP;
                    oP8.AddUpMonth();
                    oP8.bCHP = true;
                    for (short c = 0; c < 12; c++) {
                        Q_w[c] = oP8.Monthly[c].fQ_w_outg;
                    }
                    ft_h_rL += (oP8.ft_nutz_d - oP8.fd_h_rB) * oP8.ft_nutz_d;
                    break;
                // For any other type, Q_h, Q_w and ft_h_rL stay zero, so later formulas guarded by
                // a positive total are skipped.
                default:
                    // bleibt 0
                    break;
            }
            // Totals the twelve months; fValue is then read as the annual sum.
            Q_h.AddUp();
            Q_w.AddUp();

            // calculate
            float fQ_h_outg_Monthly = Q_h.fValue + Q_w.fValue;

            pGenerator.fbeta = Standard_beta_CombinedHeatPowerGeneration(pGenerator.bbeta_Standard, pGenerator.fbeta);
            pGenerator.fC = Standard_C_CombinedHeatPowerGeneration(pGenerator.bC_Standard, pGenerator.fC);


            if (pGenerator.bConsiderNetworkToTransferStation) {
                pGenerator.feta_HN = 0.9f;
            } else {
                pGenerator.feta_HN = 1;
            }

            // Recomputes beta from the generator's rating. Example: eta 0.8, Q_h_f_CHP 50, hours
            // 4000, C 0.75, total 200000 gives 160000 / 350000 ≈ 0.457.
            if (pGenerator.bCalculateLoadingLevelCHP && ((1 - pGenerator.fC) * fQ_h_outg_Monthly) > 0) {
                pGenerator.fbeta = pGenerator.feta_CHP * pGenerator.fQ_h_f_CHP_a * (ft_h_rL) / (((1 + pGenerator.fC)) * fQ_h_outg_Monthly);
            }

            if (pGenerator.fbeta > 1 && theAdditionalInterfaces.theEvents != null) {
                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 30, "P58_Calculator_Warning_0007", "BHKW: der Nutzungsgrad ist zu hoch angegeben, d.h. es ergibt sich ein Belastungsgrad KWK-Anlage > 1.");
            }
            
            // Splits the total between the CHP and the other heat source. Example: beta 0.5 and
            // total 200000 give 100000 each, and electricity E_CHP = 0.75 * 100000 = 75000.
            pGenerator.fQ_h_outg_HP_a = (1 - pGenerator.fbeta) * fQ_h_outg_Monthly;
            pGenerator.fQ_h_outg_CHP_a = (pGenerator.fbeta) * fQ_h_outg_Monthly;
            pGenerator.fE_CHP_a = pGenerator.fC * pGenerator.fQ_h_outg_CHP_a;
            // When capacity is given instead of an efficiency, eta is derived from outputs.
            // Example: (75000 + 100000) / 4000 / 50 = 0.875.
            if ((pGenerator.bCapacityInsteadOfUtilisationLevel) && (pGenerator.fQ_h_f_CHP_a > 0) && (ft_h_rL > 0) && (!pGenerator.bCalculateLoadingLevelCHP)) {
                pGenerator.feta_CHP = (pGenerator.fE_CHP_a + pGenerator.fQ_h_outg_CHP_a) / ft_h_rL / pGenerator.fQ_h_f_CHP_a;
                if (pGenerator.feta_CHP > 1 && theAdditionalInterfaces.theEvents != null) { 
                    theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 31, "P58_Calculator_Error_0021", "BHKW: die Feuerungsleistung ist zu niedrig angegeben, d.h. es ergibt sich ein Nutzungsgrad KWK-Anlage > 1.", true);
                }
            }
            // fbeta_cal is only used for the warning at the end of the checks.
            float fbeta_cal = 0;  // berechneter Wert des Belastungsgrades ingeben feta_CHP und Q_h_f_CHP_a
            if (((1 - pGenerator.fC) * fQ_h_outg_Monthly > 0) && (pGenerator.bCapacityInsteadOfUtilisationLevel == true)) {
                fbeta_cal = (pGenerator.feta_CHP * pGenerator.fQ_h_f_CHP_a * ft_h_rL) / (((1 + pGenerator.fC)) * fQ_h_outg_Monthly);
            }

            // These two checks cover the case where eta is an input or beta is recalculated from
            // it.
            if (!pGenerator.bCapacityInsteadOfUtilisationLevel || pGenerator.bCalculateLoadingLevelCHP) {
                if (pGenerator.feta_CHP > 1 && theAdditionalInterfaces.theEvents != null) {
                    theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 31, "P58_Calculator_Error_0004", "BHKW: die Feuerungsleistung ist zu niedrig angegeben bzw. passt nicht zum angegebenen Anteil, der mit der KWK-Anlage zu deckenden Wärme (beta).", true);
                }
            }
            
            if (!pGenerator.bCapacityInsteadOfUtilisationLevel || pGenerator.bCalculateLoadingLevelCHP) {
                if (pGenerator.feta_CHP <= 0 && theAdditionalInterfaces.theEvents != null) {
                    theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 31, "P58_Calculator_Error_0005", "BHKW: der Nutzungsgrad (eta_CHP) ist nicht angegeben.", true);
                }
            }

            // The firing capacity is needed whenever it replaces eta or feeds the beta
            // recalculation.
            if (pGenerator.bCapacityInsteadOfUtilisationLevel || pGenerator.bCalculateLoadingLevelCHP) {
                if (pGenerator.fQ_h_f_CHP_a <= 0 && theAdditionalInterfaces.theEvents != null) {
                    theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 31, "P58_Calculator_Error_0006", "BHKW: die Feuerungsleistung (Q_h_f_CHP) ist nicht angegeben.", true);
                }
            }
            if (fbeta_cal > 1 && theAdditionalInterfaces.theEvents != null) {
                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 30, "P58_Calculator_Warning_0005", "BHKW: der Anteil, der mit der KWK-Anlage zu deckenden Wärme (beta) ist größer 100%.");
            }
            
            float ff_p_el_notRenewable = 0;
            float ff_p_el_total = 0;

            // Primary energy factor of the building's electricity, taken as total or non-renewable
            // according to the building setting.
            ecd_HS = pBuilding.GetEnergySourceOrDefault(pBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy, pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy);
            ff_p_el_notRenewable = (float)ecd_HS.ff_p_notRenewable;

            if (pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor == TypeOfPrimaryEnergyFactor.Total) {
                ff_p_el_notRenewable = (float)ecd_HS.ff_p_total;
            }

            // Same lookup as above, but a source taken from the method parameters is now added to
            // the building. ff_p_el_total then holds this source's factor.
            ecd_HS = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating);
            if ((P0BaseClass)ecd_HS == null) {
                ecd_HS = theAdditionalInterfaces.theP1MethodParameters.GetEnergySource(pGenerator.strEnergySource);
                pBuilding.AddEnergySource(ecd_HS);
            }

            ff_p_el_total = (float)ecd_HS.ff_p_notRenewable;
            if (pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor == TypeOfPrimaryEnergyFactor.Total) {
                ff_p_el_total = (float)ecd_HS.ff_p_total;
            }

            // For the two named calculation bases the non-renewable electricity factor is fixed at
            // 2.6. Otherwise ff_p_el_total is replaced by the factor that the method parameters
            // return for ff_p_el_notRenewable.
            if (
                 ((pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV07") ||
                 (pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV09"))
               ) {
                ff_p_el_notRenewable = 2.6F;  // neu Beginn Fachregeln
            } else {
                ff_p_el_total = theAdditionalInterfaces.theMethodParameters.GetCurrentPrimaryEnergyFactorForElectricity(ff_p_el_notRenewable);  // neu Beginn Fachregeln
            }


            // With this flag the electricity is booked as a negative bonus and the fuel carries no
            // credit. Otherwise the credit is subtracted inside the fuel formula. If feta_CHP *
            // feta_HN is not positive, fQ_h_f_a keeps its previous value.
            if (pGenerator.bAccountElectricalEnergyCHPInP1) {
                pGenerator.fQ_f_Bonus_a = -pGenerator.fE_CHP_a;
                if (pGenerator.feta_CHP * pGenerator.feta_HN > 0) {
                    pGenerator.fQ_h_f_a = ((0 + (1 + pGenerator.fC) * pGenerator.fbeta / pGenerator.feta_CHP )) * fQ_h_outg_Monthly / pGenerator.feta_HN;
                }
            } else {
                if (pGenerator.feta_CHP * pGenerator.feta_HN > 0) {
                    if (ff_p_el_total > 0) {
                        // Example: C 0.75, beta 0.5, eta 0.875, feta_HN 1, factor ratio 0.5 gives
                        // (1.0 - 0.1875) * 200000 = 162500.
                        pGenerator.fQ_h_f_a = ((0 + (1 + pGenerator.fC) * pGenerator.fbeta / pGenerator.feta_CHP - ff_p_el_notRenewable / ff_p_el_total * pGenerator.fC * pGenerator.fbeta)) * fQ_h_outg_Monthly / pGenerator.feta_HN;

                    } else {
                        pGenerator.fQ_h_f_a = ((0 + (1 + pGenerator.fC) * pGenerator.fbeta / pGenerator.feta_CHP - ff_p_el_notRenewable / 0.001F * pGenerator.fC * pGenerator.fbeta)) * fQ_h_outg_Monthly / pGenerator.feta_HN;
                        if (pGenerator.fQ_h_f_a < 0) {
                            pGenerator.fQ_h_f_a = 0;
                        }
                    }
                    // Final energy is clamped so that a large credit can never make it negative.
                    pGenerator.fQ_h_f_a = (float)System.Math.Max(0, pGenerator.fQ_h_f_a);
                }
            }

            // yearly values
            if (fQ_h_outg_Monthly > 0) {
                // Each month gets the annual figures in proportion to its share of output.
                // Example: Q_h 30000 and Q_w 5000 out of 200000 gives 0.15 and 0.025. With a zero
                // total the monthly arrays are left untouched.
                for (short c = 0; c < 12; c++) {
                    pGenerator.fQ_f_Bonus[c] = pGenerator.fQ_f_Bonus_a * (Q_h[c] + Q_w[c]) / fQ_h_outg_Monthly;
                    pGenerator.fQ_h_f[c] = pGenerator.fQ_h_f_a * Q_h[c] / fQ_h_outg_Monthly;
                    pGenerator.fQ_w_f[c] = pGenerator.fQ_h_f_a * Q_w[c] / fQ_h_outg_Monthly;
                    pGenerator.fQ_h_outg_CHP[c] = pGenerator.fQ_h_outg_CHP_a * Q_h[c] / fQ_h_outg_Monthly;
                    pGenerator.fQ_w_outg_CHP[c] = pGenerator.fQ_h_outg_CHP_a * Q_w[c] / fQ_h_outg_Monthly;
                    // fQ_outg_g receives the heating plus the DHW share.
                    pGenerator.fQ_outg_g[c] = (float)(Q_h[c] + Q_w[c]);
                    pGenerator.fQ_outg_h_g[c] = (float)Q_h[c];
                    pGenerator.fQ_outg_w_g[c] = (float)Q_w[c];
                }
            }

        }

        /// <summary>
        /// Returns the default 0.5 when pStandard is set; otherwise returns pbeta unchanged.
        /// </summary>
        public float Standard_beta_CombinedHeatPowerGeneration(bool pStandard, float pbeta) {
            // 0.8 bzw 0.5 (laut fachregeln)
            if (pStandard)  // neu Beginn Fachregeln
            {
                return 0.5f;
            } else {
                return pbeta;
            }
            // neu Ende Fachregeln
        }
        /// <summary>
        /// Returns the default 0.75 when pStandard is set; otherwise returns pC unchanged.
        /// </summary>
        public float Standard_C_CombinedHeatPowerGeneration(bool pStandard, float pC) {
            // 0.65 bzw 0.75 (laut fachregeln)
            if (pStandard)    // neu Beginn Fachregeln
            {
                return 0.75f;
            } else {
                return pC;
            }
            // neu Ende Fachregeln
        }

    }
}
