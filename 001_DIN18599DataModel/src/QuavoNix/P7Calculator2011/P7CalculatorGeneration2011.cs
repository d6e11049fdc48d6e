/*
 * Computes, for each cold generator of a cooling unit, its monthly electrical or thermal final
 * energy under the 2011 calculation rules. CalculateGeneration is the per-generator entry point:
 * RV devices go straight to CalculateGeneratorRV, while every other generator first gets an
 * age-based stock factor, a storage factor and a parallel/sequence factor, then a branch chosen by
 * chiller kind that turns monthly cooling output into energy. GetGenerationParameterUnit and
 * GetGenerationParameterCircuit fill the shared P7OperatingData with load-weighted part-load
 * figures (fPLV_AV, ff_R_AV), free-cooling factors and RV area and air-change values.
 * CalculateGeneration and its helpers read those fields, so the parameter methods have to run on
 * the same operating data first. Every table value comes from theAdditionalInterfaces, where a
 * result of -99 or lower is a sentinel that raises an error event when an event sink exists.
 */
using System;
using System.Linq;
using BeldeRen;
using DIN18599DataModel;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P0GeneralModel;
using static DIN18599DataModel.DIN18599Enumerations.P7Enums;
using DIN18599P7Calculator;
using DIN18599DataModel.DIN18599Utilities;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;
using static DIN18599DataModel.DIN18599Enumerations.P6Enums;
using static DIN18599DataModel.DIN18599Enumerations.P0Enums;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.DIN18599EventHandling;

namespace QuavoNix.P7Calculator2011
{
    /// <summary>
    /// Generation calculator for the 2011 rules; it overrides the two parameter methods and the
    /// per-generator calculation of its base class P7CalculatorGeneration.
    /// </summary>
    class P7CalculatorGeneration2011 : P7CalculatorGeneration
    {
        /// <summary>
        /// All table lookups and error or warning events in this class go through
        /// theAdditionalInterfaces; the base constructor receives the bundle passed in here.
        /// </summary>
        internal P7CalculatorGeneration2011(AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        { }

        /// <summary>
        /// Fills the generator object with factors and monthly energy series. The order matters:
        /// ff_C_Bestand, ff_SP, ff_Par and ff_Seq must be set before the chiller-specific methods,
        /// because those multiply them into EER, zeta or SEER.
        /// </summary>
        protected  internal override void CalculateGeneration(P7ColdGeneratorComponent pGenerator, P7OperatingData pOP, P7ColdGenerationUnit pcUnit)
        {
            // RV devices return right after their own routine, so they never get the stock,
            // storage or parallel/sequence factors set below.
            if (pGenerator is P7ColdGeneratorComponentRV)         // RV-Gerät
            {
                CalculateGeneratorRV(pGenerator as P7ColdGeneratorComponentRV, pOP, pcUnit);
                return;
            }

            // The component pairs the per-instance values with a shared generator description;
            // age, chiller kind and recooling are read from that description.
            P7ColdGenerator tGenerator = pGenerator.Generator;

            // Bestandsfaktoren
            if (tGenerator.sGeneratorAge >= 1985 && tGenerator.sGeneratorAge < 1990)
            {
                // Age bands, tested in order: 1985 to 1989 gives 0.92, 1980 to 1984 gives 0.87,
                // anything before 1980 gives 0.82, and 1990 or later gives 1.
                pGenerator.ff_C_Bestand = 0.92f;
            }
            else if (tGenerator.sGeneratorAge >= 1980 && tGenerator.sGeneratorAge < 1985)
            {
                // Example: an age of 1983 fails the first test (not 1985 or later) and matches
                // this one, so the factor is 0.87.
                pGenerator.ff_C_Bestand = 0.87f;
            }
            else if (tGenerator.sGeneratorAge < 1980)
            {
                pGenerator.ff_C_Bestand = 0.82f;
            }
            else
            {
                // 1990 or later keeps EER and zeta unreduced; the compression and absorption
                // methods also reset the factor to 1 for these ages.
                pGenerator.ff_C_Bestand = 1;
            }

            // ff_SP (Bereitstellungsfaktor für speichergestütztes System)
            pGenerator.ff_SP = CalculateSP(pcUnit, pGenerator, tGenerator);

            //Parallel- und Sequenzierfaktoren
            CalculateMultiProcessingFactors(pGenerator, tGenerator);
            


            // The PLV_AV value is synchronised in one direction only. With external data the
            // generator's value overwrites the operating data. Otherwise the generator takes the
            // load-weighted mean that the parameter methods wrote into the operating data.
            if (pGenerator.bPLV_AV_ExternalData)
            {
                pOP.fPLV_AV = pGenerator.fPLV_AV;
            }
            else
            {
                pGenerator.fPLV_AV = pOP.fPLV_AV;
            }
            
            // enumChiller is compared as a short against the Chiller values; any other value
            // leaves the generator without energy figures.
            switch (tGenerator.enumChiller)
            {
                case (short)Chiller.CompressionChiller:
                    // If the generator names no energy source of its own, the building's heating
                    // energy source ID is used as the fallback key.
                    P1EnergySource energySource = pcUnit.Building.GetEnergySourceOrDefault(pGenerator.strEnergySource, pcUnit.Building.ResultsParameterBuilding.EnergySourceIDForHeating);

                    // Trifft diese Kombination zu, dann handelt es sich um ein Gas-VRF-System,
                    // für das eine andere Berechnungsmethode zur Anwendung kommt.
                    if (energySource == null || energySource.enumCategory != (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.EnergySourceCategory.ImmissionsschutzGesetz)
                    {
                        // A missing energy source also takes this normal compression path.
                        // CalculateCompressionChiller must run first because the recooling step
                        // divides by the fEER it sets.
                        CalculateCompressionChiller(pGenerator as P7ColdGeneratorComponentCompressionChiller, tGenerator, pOP);

                        // Recooling energy is only added for water-cooled compression chillers;
                        // the check sits inside CalculateChillerHeatCompression.
                        CalculateChillerHeatCompression(pGenerator, pOP, pcUnit);
                    }
                    else
                    {
                        // The VRF branch has no recooling step, so no fQ_C_f_R_elektr series is
                        // produced for it.
                        CalculateVRFSystem(pGenerator as P7ColdGeneratorComponentCompressionChiller, tGenerator, pOP);
                    }


                    break;
                case (short)Chiller.AbsorptionChiller:
                    // Sets fzeta, which the following recooling step uses as 1/fzeta.
                    CalculateAbsorptionChiller(pGenerator as P7ColdGeneratorComponentAbsorptionChiller, tGenerator, pOP);

                    CalculateChillerHeatCompression(pGenerator, pOP, pcUnit);
                    break;
                case (short)Chiller.GeothermalCoolingGroundProbe:
                    // This case ends the method with return instead of break; since nothing
                    // follows the switch, the effect is the same.
                    CalculateGeothermalProbes(pGenerator as P7ColdGeneratorComponentGroundProbes, tGenerator, pOP);
                    return;
                case (short)Chiller.GeothermalCoolingGroundWater:
                    // Groundwater cooling, like ground probes, gets no recooling calculation here.
                    CalculateGeothermalGroundwater(pGenerator as P7ColdGeneratorComponentGroundWater, tGenerator, pOP);
                    break;
            }
        }


        /// <summary>
        /// Die Berechnung ist für alle KM-Typen gleich.Unterschiede bestehen bei den vom Kältemittel erzeugten 
        /// Hilfsenergien sowie beim Energieträger.
        /// </summary>
        /// <param name="pGenerator"></param>
        /// <param name="pOD"></param>
        /// <param name="pUnit"></param>
        protected  void CalculateChillerHeatCompression(P7ColdGeneratorComponent pGenerator, P7OperatingData pOD, P7ColdGenerationUnit pUnit)
        {
            // Peak cooling load of the unit; the heat to reject is derived from it.
            float fQdot_c_x_max = pOD.fQdot_c_x_max;
            P7ColdGenerator tGenerator = pGenerator.Generator;

            // Nur bei Absorptions-KM und wassergekühlten Kompressions-KM wird auch q_R_elektr berücksichtigt.
            if ((pGenerator is P7ColdGeneratorComponentAbsorptionChiller) || (pGenerator.Generator.enumCompressionChiller == (short)ChillerCompression.WaterCooled))
            {
                // Leistungszahl f_R_av
                pGenerator.ff_R_av = pGenerator.ff_R_av_design > -0.0001f ? pGenerator.ff_R_av_design : pOD.ff_R_AV;

                // Hier wird die Größe des Wärmeleistungsbedarfs ermittelt, mit der bestehenden 
                // Berechnungsmethode von Q_C_f,elektr,g nach Formel (D.2). Trifft dies zu, muss sie 
                // anschließend mit fQdot_C,outg,max gleichgesetzt werden.
                // Hier wird die Größe des Wärmeleistungsbedarfs ermittelt. Die Berechnung erfolgt 
                // wie bereits bei den KM vorhanden [siehe D.2.5.2]. Diese wird mit an dieser Stelle 
                // mit fQdot_C,outg gleichgesetzt.
                if (pGenerator is P7ColdGeneratorComponentCompressionChiller)
                {
                    // Heat rejected equals cooling plus the compressor input. Example: 100 kW
                    // cooling with EER 4 gives 100 × (1 + 0.25) = 125 kW.
                    pGenerator.fQdot_R_outg = fQdot_c_x_max * (1 + (1 / pGenerator.fEER));
                }

                if (pGenerator is P7ColdGeneratorComponentAbsorptionChiller)
                {
                    // Absorption chillers reject the driving heat as well. Example: 100 kW with
                    // zeta 0.7 gives 100 × (1 + 1.4286) ≈ 242.9 kW.
                    pGenerator.fQdot_R_outg = fQdot_c_x_max * (1 + (1 / pGenerator.fzeta));
                }


                // Energieeffizienzzahl q_R,elecktr
                var q_R_elektr = theAdditionalInterfaces.theP7MethodParameters.Get_q_R_elektr(tGenerator.enumRecooling,
                    tGenerator.enumRecoolingCircuit, tGenerator.bAdditionalSilencer);
                // A value of -99 or lower means the recooling combination is not in the table.
                if (q_R_elektr <= -99)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pGenerator.strObjectID, pGenerator.strName,
                                                                       (short)ErrorCodes.GenericCalculatorError,
                                                                       "P7_Calculator_Error_0001",
                                                                       @"q_R_elektr für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabelle 28.", false);
                    }
                    // Zero makes every monthly recooling energy value below zero as well, so the
                    // calculation continues without recooling energy.
                    pGenerator.fq_R_elektr = 0;
                }
                else
                {
                    pGenerator.fq_R_elektr = q_R_elektr;
                }


                // Faktor f_R,FC
                pGenerator.ff_R_FC = pGenerator.ff_R_FC_design > -0.0001f ? pGenerator.ff_R_FC_design : pOD.ff_R_FC;

            

                // Monatswerte für Q_C,f,R_elektr.
                // Hier wird Q_C,f,R, der benötigte Energiebedarf für die Rückkühlung, gemäß Formel 
                // (D.66) ermittelt.
                for (short i = 0; i < 12; i++)
                {
                    // ff_R_av and ff_R_FC above follow the design-value rule: any design value of
                    // zero or more wins, and a negative one falls back to the operating data.
                    // Recooling hours are set equal to the cooling operating hours of each month.
                    pGenerator.ft_R_op[i] = pOD.Monthly[i].ft_C_op;
                    // Example: 125 × 0.03 × 0.5 × 200 h × 1 = 375 for that month.
                    pGenerator.fQ_C_f_R_elektr[i] = pGenerator.fQdot_R_outg * pGenerator.fq_R_elektr * pGenerator.ff_R_av * pGenerator.ft_R_op[i] * pGenerator.ff_R_FC;
                    // The annual sum grows with +=, so it has to start at zero; a second call on
                    // the same generator would add the twelve months again.
                    pGenerator.fQ_C_f_R_elektr_a += pGenerator.fQ_C_f_R_elektr[i];
                }
            }
        }

        /// <summary>
        /// Finds zeta, applies the stock factor and monthly part load, and derives the monthly
        /// thermal input. Depending on the heating water inlet temperature, it either computes
        /// thermal final energy with a steam factor or writes the thermal demand into the operating
        /// data.
        /// </summary>
        protected  void CalculateAbsorptionChiller(P7ColdGeneratorComponentAbsorptionChiller pAC, P7ColdGenerator pEG, P7OperatingData pOD)
        {
            // Holds zeta after the stock factor. It feeds both the part-load zeta and the thermal
            // power below.
            float zeta_2011;
            float fQdot_c_x_max = pOD.fQdot_c_x_max;
           

            if (!pAC.bzeta_ExternalData)
            {
                // Table key: heating water inlet temperature, recooling type, chilled water outlet
                // temperature and refrigerant medium.
                var zeta = theAdditionalInterfaces.theP7MethodParameters.Get_zeta_2011(pEG.fHeatWaterInletTemperature, pEG.enumRecooling, pEG.fWaterOutletTemperature, pAC.enumRefrigerantMedium);
                // -99 or lower means no table entry; zeta then becomes 0.
                if (zeta <= -99)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pAC.strObjectID, pAC.strName,
                                                                       (short)ErrorCodes.GenericCalculatorError,
                                                                       "P7_Calculator_Error_0001",
                                                                       @"zeta für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabelle 27.", false);
                    }
                    // With fzeta 0, fzeta_AV is 0 too, so the monthly loop below leaves the
                    // thermal series untouched and fQdot_C_therm is not computed.
                    pAC.fzeta = 0;
                }
                else
                {
                    pAC.fzeta = zeta;
                }

                // Example: zeta 0.7 on a 1982 unit with ff_C_Bestand 0.87 gives zeta_2011 ≈ 0.609.
                if (pEG.sGeneratorAge < 1990)
                {
                    zeta_2011 = pAC.fzeta * pAC.ff_C_Bestand;
                }
                else
                {
                    // The 1990-or-later band already set the factor to 1; setting it here keeps
                    // the two places consistent.
                    pAC.ff_C_Bestand = 1;
                    zeta_2011 = pAC.fzeta;
                }
            }
            else
            {
                // An externally supplied zeta is used as given, without the stock factor.
                zeta_2011 = pAC.fzeta;
            }

            // charakteristische Wärmeleistungszahl
            pAC.fzeta_AV = zeta_2011 * pOD.fPLV_AV;

            for (short i = 0; i < 12; i++)
            {
                // Months are only written while fzeta_AV is positive, which avoids a division by
                // zero. With a zero value, both series keep whatever they held before.
                if (pAC.fzeta_AV > 0)
                {
                    pAC.fQ_C_outg[i] = pOD.Monthly[i].fQ_x_outg;
                    // Example: monthly output 1000 with zeta 0.7 and PLV_AV 0.95 (fzeta_AV 0.665)
                    // needs ≈ 1503.8 of heat.
                    pAC.fQ_C_outg_therm[i] = pOD.Monthly[i].fQ_x_outg / pAC.fzeta_AV;
                }
            }

            // Hier wird der thermale Bedarf als Input für die Wärmeerzeugung berechnet.
            if (zeta_2011 > 0)
            {
                // Design thermal power uses zeta without part load. Example: 100 kW / 0.7 ≈ 142.9
                // kW.
                pAC.fQdot_C_therm = fQdot_c_x_max / zeta_2011;
            }

            // From an inlet temperature of 110 upward, thermal final energy is computed here with
            // a steam factor. Below that, only the demand and its temperatures are passed on
            // through the operating data, and fQ_C_f_therm is not filled.
            if (pEG.fHeatWaterInletTemperature >= 110)
            {
                pAC.ff_m_ac_f = theAdditionalInterfaces.theP7MethodParameters.Get_f_m_ac_f(pEG.enumSteamGeneration);
                for (short i = 0; i < 12; i++)
                {
                    // Final thermal energy is the monthly thermal input scaled by the steam factor
                    // f_m_ac_f, which depends on the steam generation type.
                    pAC.fQ_C_f_therm[i] = pAC.fQ_C_outg_therm[i] * pAC.ff_m_ac_f;
                }
            }
            else
            {
                // Power, supply and return temperatures and the monthly thermal demand are written
                // to the shared operating data object, not to the generator.
                pOD.fQdot_C_therm = pAC.fQdot_C_therm;
                pOD.ftheta_r_nutz = pEG.fHeatWaterInletTemperature;
                pOD.ftheta_r_nutz_RL = pEG.fHeatWaterOutletTemperature;

                for (short i = 0; i < 12; i++)
                {
                    pOD.Monthly[i].fQ_C_outg_therm = pAC.fQ_C_outg_therm[i];
                }
            }

            // The threshold here is -0.99, not the -0.0001 used elsewhere, so any design value
            // above -0.99 replaces the refrigerant-based table value.
            pAC.fp_el_C_therm = pAC.fp_el_C_therm_design > -0.99 ? pAC.fp_el_C_therm_design : theAdditionalInterfaces.theP7MethodParameters.Get_p_el_C_therm(pAC.enumRefrigerantMedium);
            for (short i = 0; i < 12; i++)
            {
                // Auxiliary energy uses the larger of the two monthly operating times. Example:
                // 100 kW × 20 × 300 h / 1000 = 600.
                pAC.Q_aux_C_f_therm[i] = (fQdot_c_x_max * pAC.fp_el_C_therm * Math.Max(pOD.Monthly[i].ft_c_ac_op, pOD.Monthly[i].ft_c_op)) / 1000f;
            }
            // AddUp runs only after all twelve monthly values are set.
            pAC.Q_aux_C_f_therm.AddUp();
        }

        /// <summary>
        /// Gas-VRF variant of the compression chiller. It uses fixed defaults where no external or
        /// design values exist, and it reduces the electrical demand by the share from P_rd_mot.
        /// </summary>
        private  void CalculateVRFSystem(P7ColdGeneratorComponentCompressionChiller pPC, P7ColdGenerator pEG, P7OperatingData pOD)
        {
            // The flag comes from the unit configuration. CalculateGeneration chose this branch
            // from the energy-source category, so the two criteria can disagree, and that case
            // ends in error 0005.
            if (pOD.Configuration.bIsGasVRFSystem)
            {
                if (!pPC.bPLV_AV_ExternalData)
                {
                    // 0.95 is used only when no external PLV_AV exists; CalculateGeneration has
                    // already copied any external value.
                    pPC.fPLV_AV = 0.95f;
                }

                if (!pPC.bEER_ExternalData)
                {
                    // EER default 1.05 applies only when no external EER is given.
                    pPC.fEER = 1.05f;
                }

                if (pPC.fP_rd_mot_design > -0.0001f)
                {
                    pPC.fP_rd_mot = pPC.fP_rd_mot_design;
                }
                else
                {
                    // A design value of zero or more is taken; otherwise 0.4.
                    pPC.fP_rd_mot = 0.4f;
                }

                // With all defaults: 1.05 × 0.95 = 0.9975 before the storage, parallel and
                // sequence factors.
                pPC.fSEER = pPC.fEER * pPC.fPLV_AV;

                // The free-cooling factor ff_FC is not part of the VRF SEER.
                pPC.fSEER = pPC.fSEER * pPC.ff_SP * pPC.ff_Par * pPC.ff_Seq;

                for (short i = 0; i < 12; i++)
                {
                    // Months are skipped while SEER is not positive, which avoids dividing by
                    // zero.
                    if (pPC.fSEER > 0)
                    {
                        pPC.fQ_C_outg[i] = pOD.Monthly[i].fQ_x_outg;                        // thermal energy to be supplied by generator
                        // Example: 1000 / 0.9975 / (1 + 0.4) ≈ 716.1 of electrical energy.
                        pPC.fQ_C_f_elektr[i] = pOD.Monthly[i].fQ_x_outg / pPC.fSEER / 
                            (1 + pPC.fP_rd_mot);
                    }
                }
            }
            else
            {
                // The event is raised with an empty message text; no energy values are written in
                // this case.
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pPC.strObjectID, pPC.strName, (short)ErrorCodes.GenericCalculatorError,
                        "P7_Calculator_Error_0005", "", true);
                }
            }
        }

        /// <summary>
        /// Formel D.17
        /// </summary>
        /// <param name="pCC"></param>
        /// <param name="pEG"></param>
        /// <param name="pOD"></param>
        protected  void CalculateCompressionChiller(P7ColdGeneratorComponentCompressionChiller pCC, P7ColdGenerator pEG, P7OperatingData pOD)
        {
            // Holds the EER after the stock and installation factors; it is the base for SEER.
            float EER2011;
            float fQdot_c_x_max = pOD.fQdot_c_x_max;

            // EER_2011 berechnen
            if (!pCC.bEER_ExternalData)
            {
                // The key combines the system type from the unit configuration, refrigerant,
                // recooling, compressor, the component's own system type, water outlet and
                // evaporation temperature, and room system.
                var EER = theAdditionalInterfaces.theP7MethodParameters.Get_EER(pOD.Configuration.enumSystemType, pEG.enumRefrigerantMedium, pEG.enumRecooling, pEG.enumCompressor, pCC.enumSystem, 
                    pEG.fWaterOutletTemperature, pEG.fEvaporationTemperature, pEG.enumRoomSystem);
                // -99 or lower means no table entry; EER 0 then makes SEER 0, and the monthly loop
                // writes nothing.
                if (EER <= -99)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pCC.strObjectID, pCC.strName,
                                                                       (short)ErrorCodes.GenericCalculatorError,
                                                                       "P7_Calculator_Error_0001",
                                                                       @"EER für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen 20, 22, 24 und 25.", false);
                    }
                    pCC.fEER = 0;
                }
                else
                {
                    pCC.fEER = EER;
                }

                if (pEG.sGeneratorAge < 1990)
                {
                    // The reduced EER is also kept as fEER_Bestand, while fEER keeps the table
                    // value. Example: 3.5 × 0.87 = 3.045.
                    pCC.fEER_Bestand = pCC.fEER * pCC.ff_C_Bestand;
                    EER2011 = pCC.fEER_Bestand;
                }
                else
                {
                    pCC.ff_C_Bestand = 1;
                    EER2011 = pCC.fEER;
                }

                // Berücksichtigung Installation im Fortluftkanal bzw. Split-Klimageräte bei Luft-Kälteerzeugung
                if (pEG.enumCompressionChiller == (short)ChillerCompression.AirCooled)
                {
                    if (pCC.bAirCooledCompressionChillerInExhaustAir)
                    {
                        // Installation in the exhaust air duct reduces the EER to 83 %.
                        EER2011 *= 0.83f;
                    }

                    if (pCC.bAirCooledCompressionChillerIsSplitUnit)
                    {
                        // Both reductions multiply. Example: 3.0 × 0.83 × 0.95 ≈ 2.366.
                        EER2011 *= 0.95f;
                    }
                }
            }
            else
            {
                // An external EER is used as given: no stock factor and no air-cooled reductions.
                EER2011 = pCC.fEER;
            }

            // Faktor für Frischluft
            pCC.ff_FC = pCC.ff_FC_design > -0.0001f ? pCC.ff_FC_design : pOD.ff_FC;

            // ff_FC above follows the design-value rule; without a design value it is the
            // load-weighted factor from GetGenerationParameterUnit, or 1.
            pCC.fSEER = EER2011 * pCC.fPLV_AV;

            // Example: EER 3.5 × PLV 0.9 = 3.15; with storage, parallel and sequence factors of 1
            // and ff_FC 1.1, SEER = 3.465.
            pCC.fSEER = pCC.fSEER * pCC.ff_SP * pCC.ff_Par * pCC.ff_Seq * pCC.ff_FC;

            for (short i = 0; i < 12; i++)
            {
                // A SEER of zero or below leaves both monthly series unwritten.
                if (pCC.fSEER > 0)
                {
                    pCC.fQ_C_outg[i] = pOD.Monthly[i].fQ_x_outg;                        // thermal energy to be supplied by generator
                    // Example: 1000 / 3.465 ≈ 288.6 of electricity. No AddUp runs here, so annual
                    // totals are not formed in this method.
                    pCC.fQ_C_f_elektr[i] = pOD.Monthly[i].fQ_x_outg / pCC.fSEER;       // electrical energy required for generator
                }
            }
        }


        /// <summary>
        /// s. D.3.3.
        /// </summary>
        /// <param name="pGen"></param>
        /// <param name="pOD"></param>
        /// <param name="pcUnit"></param>
        protected  void CalculateGeneratorRV(P7ColdGeneratorComponentRV pGen, P7OperatingData pOD, P7ColdGenerationUnit pcUnit)
        {
            // Must run first: it sets ff_c_limit, which the load reduction below reads.
            CalculateSourceDistribution(pGen);

            // Copied so the operating data carries the same limit factor.
            pOD.ff_c_limit = pGen.ff_c_limit;

            // aus der Kühllast das Verteilverlust raus  
            for (short i = 0; i < 12; i++)
            {
                // The part that is not covered is 1 − f_c_limit × f_c_part. Example: load 1000,
                // limit 0.8 and cooled-area fraction 0.5 give 1000 × (1 − 0.4) = 600 removed,
                // leaving 400.
                float lossDistLow = pOD.Monthly[i].fQ_c_b * (1 - pGen.ff_c_limit * pOD.ff_c_part);
                pOD.Monthly[i].fQ_c_b -= lossDistLow;
                // The unit's energy results are reduced by the same amount, so the operating data
                // and the results stay in step. Both are changed in place, so a second run would
                // reduce them again.
                pcUnit.ResultsEnergy.Monthly[i].fQ_c_rc.b -= lossDistLow;
            }
            // Annual totals of the unit results are refreshed after all twelve months are changed.
            pcUnit.ResultsEnergy.AddUp();

            // Rückgekühlter anteil g_c_u
            for (short i = 0; i < 12; i++)
            {
                // Get_f_g_cu does not depend on the month, so all twelve values are equal.
                // Example: 0.02 × 1000 = 20.
                pGen.f_g_cu[i] = Get_f_g_cu(pGen);
                // Formel D.43
                pGen.Q_rc_g[i] = pGen.f_g_cu[i] * pOD.Monthly[i].fQ_x_outg;
            }
            // Q_rc_g is added to the chiller load in the switch below, so its months must be
            // complete first.
            pGen.Q_rc_g.AddUp();  // e_cu MUSS VOR q_c_rec ermittelt werden


            // Hilfsenergie für Aussenluft-Kühler Q_hilf
            P0MonthlyValue fQ_C_f_hilf_push_pull = new P0MonthlyValue();
            // Each auxiliary part gets its own monthly series. The four are summed into
            // fQ_C_f_elektr once all twelve months are filled.
            P0MonthlyValue fQ_C_f_hilf_reg = new P0MonthlyValue();
            P0MonthlyValue fQ_C_f_hilf_chiller = new P0MonthlyValue();
            P0MonthlyValue fQ_C_f_hilf_therm = new P0MonthlyValue();


            //1.4 Aufteilung der Hilfsenergie für den therm Anteil der aktiven Kältemaschine 
            if (pGen.enumChillerRV == 1)
            {
                // Only chiller kind 1 gets a thermal auxiliary rate from the P6 table; every other
                // kind gets 0, which makes fQ_C_f_hilf_therm zero.
                pGen.fP_el_c_therm = theAdditionalInterfaces.theP6MethodParameters.Get_P_el_c_therm(pGen.enumSystemTypeRV);
            }
            else
            {
                pGen.fP_el_c_therm = 0f;
            }



            // 4.1 thermisch wird für alle Kühlarten und Gebäudetypen gleich berechnet.
            for (short i = 0; i < 12; i++)
            {
                // Fan energy: 0.001 × fan rate × air change n_mech × volume V × limited operating
                // hours. n_mech and V are the values GetGenerationParameterUnit collects over the
                // RV zones.
                fQ_C_f_hilf_push_pull[i] = ((0.001f * pGen.fp_el_fan * pOD.fn_mech * pOD.fV) * 
                    (pOD.Monthly[i].ft_rc_limit)) * 1;       // thermisch ist der Betriebsmonat ausschlaggebend
                // Pump energy: summed pump power × limited operating hours × 0.001.
                fQ_C_f_hilf_reg[i] = (0.001f * pGen.fP_pu_sum * pOD.Monthly[i].ft_rc_limit);
                // Chiller power runs at P_el_c during the limited hours and at P_el_c_P0 for the
                // rest of the month. Example: 31 days give 744 h; with 200 operating hours, 544 h
                // count at the P0 rate.
                fQ_C_f_hilf_chiller[i] = (0.001f * (pGen.fP_el_c * pOD.Monthly[i].ft_rc_limit + pGen.fP_el_c_P0 *
                                                    (DIN18599DataModel.DIN18599Utilities.Utilities.GetDaysPerMonth(i) * 24 - pOD.Monthly[i].ft_rc_limit))); // Dauerlauf gefordert: Fall P0 Maschine und compressionRV passiv
                // This part has no 0.001 factor, unlike the other three.
                fQ_C_f_hilf_therm[i] = pOD.fQdot_C_therm * pGen.fP_el_c_therm * pOD.Monthly[i].ft_rc_limit;

            }

            // The + of P0MonthlyValue combines the four series into a new fQ_C_f_elektr. Any
            // earlier contents are replaced, and the chiller energy is added on top below.
            pGen.fQ_C_f_elektr = fQ_C_f_hilf_push_pull + fQ_C_f_hilf_reg + fQ_C_f_hilf_chiller + fQ_C_f_hilf_therm;
            pGen.fQ_C_f_elektr.AddUp();

        



            
            // The RV chiller kind is cast to the ChillerRV enum; a value outside the three cases
            // adds nothing.
            switch ((ChillerRV)pGen.enumChillerRV)
            {
                case ChillerRV.CompressionChiller:
                    if (!pGen.bEER_ExternalData)
                    {
                        // Supply-temperature-dependent EER from the P6 tables unless an external
                        // EER exists.
                        pGen.fEER = Get_EER_CompressionChillerRV(pGen, pOD);
                    }

                    // hier wird entweder der Jahresmittelwert des Wirkungsgrads vom Nutzer übernommen oder der Wert wird berechnet
                    if (!pGen.bPLV_AV_ExternalData)
                    {
                        // Table PLV_AV unless an external value exists.
                        pGen.fPLV_AV = Get_PLV_AV_CompressionChillerRV(pGen);
                    }

                    for (short i = 0; i < 12; i++)
                    {
                        // The recooled share is added to the load before dividing. Example: (1000
                        // + 20) / (3 × 0.8) = 425.
                        pGen.fQ_C_f_elektr[i] += (pOD.Monthly[i].fQ_x_outg + pGen.Q_rc_g[i]) / (pGen.fEER * pGen.fPLV_AV);
                    }

                    break;
                case ChillerRV.AbsorptionChiller:
                    if (!pGen.bzeta_ExternalData)
                    {
                        // zeta from the P6 tables, keyed by the supply temperature ftheta_VL,
                        // unless an external value exists.
                        pGen.fzeta = Get_Zeta_AbsorptionChillerRV(pGen, pOD);
                    }

                    // Always 0.95 here, whatever bPLV_AV_ExternalData says.
                    pGen.fPLV_AV = 0.95f;

                    for (short i = 0; i < 12; i++)
                    {
                        // Unlike the compression case, the recooled share is added after the
                        // division. Example: 1000 / (0.7 × 0.95) + 0 ≈ 1503.8. The series grows
                        // with +=, so it must start at zero.
                        pGen.fQ_C_outg_therm[i] += ((pOD.Monthly[i].fQ_x_outg) / (pGen.fzeta * pGen.fPLV_AV)) 
                                                    + pGen.Q_rc_g[i];
                    }
                    break;
                case ChillerRV.PassiveCooling:
                    for (short i = 0; i < 12; i++)
                    {
                        // The assignment sets the thermal series to 0, and that 0 is added to the
                        // electrical series. Passive cooling therefore keeps only the auxiliary
                        // energy.
                        pGen.fQ_C_f_elektr[i] += pGen.fQ_C_outg_therm[i] = 0;
                    }
                    break;
            }
            // Totals are formed again because the switch changed the monthly values after the
            // first AddUp.
            pGen.fQ_C_f_elektr.AddUp();

        }



        private  float Get_Zeta_AbsorptionChillerRV(P7ColdGeneratorComponentRV pCCGC, P7OperatingData pOD)
        {
            // The P6 table is keyed by heating water inlet temperature, recooling, supply
            // temperature of the operating data and RV system type.
            return theAdditionalInterfaces.theP6MethodParameters.Get_zeta(pCCGC.fHeatWaterInletTemperature, pCCGC.enumRecooling, pOD.ftheta_VL, pCCGC.enumSystemTypeRV);
        }


        /// <summary>
        /// Berechnung des Teillastausnutzungsgrades für RV-Geräte
        /// siehe D.3.9, S.90
        /// </summary>
        /// <param name="pCCGC"></param>
        /// <returns></returns>
        private  float Get_PLV_AV_CompressionChillerRV(P7ColdGeneratorComponentRV pCCGC)
        {
            float result;

             // System types above 5 are looked up as type 3.
             short tSystemType = pCCGC.enumSystemTypeRV;
            if (tSystemType > 5)
            {
                tSystemType = 3;
            }

            result = theAdditionalInterfaces.theP6MethodParameters.Get_PLVAV_RV(tSystemType, pCCGC.enumSystemControlRV, pCCGC.enumExtendedBuildingInformation);

            // A result below 0.0001 raises the error, but the value is still returned and used.
            if (result < 0.0001f && theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(pCCGC.strObjectID, pCCGC.strName, (short)ErrorCodes.GenericCalculatorError, "P7_Calculator_Error_0001", "PLV_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-6, Tabelle 33.", true);
            }

            return result;
        }

        


        /// <summary>
        /// Ermittlung des Minderungsfaktors f_c_limit als Minimum aus den Faktoren
        /// der Kälteerzeugung und der Kälteübergabe.
        /// </summary>
        /// <param name="pGen"></param>
        public  void CalculateSourceDistribution(P7ColdGeneratorComponentRV pGen)
        {
            // Both partial factors must exist before the minimum is taken.
            GetCoolingDemandLimit(pGen);
            GetEmissionDemandLimit(pGen);
            // The smaller factor wins. Example: 0.9 from emission and 0.75 from generation give
            // 0.75.
            pGen.ff_c_limit = Math.Min(pGen.ff_c_limit_ced, pGen.ff_c_limit_g);
        }
        
        
        /// <summary>
        /// Berechnung des Minderungsfaktors durch Probleme bei der Wärmeabgabe im Gebäude
        /// siehe D.3.5
        /// </summary>
        /// <param name="pGen"></param>
        public  void GetEmissionDemandLimit(P7ColdGeneratorComponentRV pGen)
        {
            // Keyed by the emission limit type and the extended building information.
            pGen.ff_c_limit_ced = theAdditionalInterfaces.theP6MethodParameters.Get_ff_c_limit_ced(pGen.enumCoolingEmissionLimitType, pGen.enumExtendedBuildingInformation);
        }


        /// <summary>
        /// Berechnung des Minderungsfaktors des Wärmeabgabesystems (kein Kühlsegel vorhanden)
        /// siehe D.3.4
        /// </summary>
        /// <param name="pGen"></param>
        public  void GetCoolingDemandLimit(P7ColdGeneratorComponentRV pGen)
        {
            // A chiller kind outside the three cases leaves ff_c_limit_g at its previous value.
            switch ((ChillerRV)pGen.enumChillerRV)
            {
                case ChillerRV.CompressionChiller:
                    // Active compression units are not limited on the generation side.
                    pGen.ff_c_limit_g = 1;
                    break;
                case ChillerRV.AbsorptionChiller:
                    pGen.ff_c_limit_g = 1;
                    break;
                case ChillerRV.PassiveCooling:
                    // für Dauerlauf erforderlich nach Tab 47 für alle Systeme geändert, Leitkriterium ist hier das Auslegungsprinzip bzw. Kostengruppe (2. Ziffer)
                    pGen.ff_c_limit_g = theAdditionalInterfaces.theP6MethodParameters.Get_ff_c_limit_g(pGen.enumSystemTypeRV, pGen.enumExtendedBuildingInformation);
                    // Passive cooling is the only kind whose generation factor depends on system
                    // type and building information.
                    break;
            }
        }

        private  float Get_EER_CompressionChillerRV(P7ColdGeneratorComponentRV pCCGC, P7OperatingData pOD)
        {
            float result;

            // Only system type 2 interpolates by supply temperature; all other types use the
            // metallic-cover value directly.
            if (pCCGC.enumSystemTypeRV == 2)
            {
                s21DPoint[] EER_RV = new s21DPoint[2];

                EER_RV[0] = new s21DPoint();
                // 6 and 16 are the x positions of the two points on the ftheta_VL axis. The
                // metallic-cover value sits at 6 and the plaster value at 16.
                EER_RV[0].fx = 6;
                EER_RV[0].fy = theAdditionalInterfaces.theP6MethodParameters.Get_EER_RV(pCCGC.enumSystemTypeRV, (short)ModeCoolingPanel.MetallicCover);

                EER_RV[1] = new s21DPoint();
                EER_RV[1].fx = 16;
                EER_RV[1].fy = theAdditionalInterfaces.theP6MethodParameters.Get_EER_RV(pCCGC.enumSystemTypeRV, (short)ModeCoolingPanel.Plaster);
                // InterpolateNonAequidistantArray evaluates the two-point table at the supply
                // temperature of the operating data.
                result = Interpolation.InterpolateNonAequidistantArray(EER_RV, pOD.ftheta_VL);
            }
            else
            {
                result = theAdditionalInterfaces.theP6MethodParameters.Get_EER_RV(pCCGC.enumSystemTypeRV, (short)ModeCoolingPanel.MetallicCover);
            }

            return result;
        }


        /// <summary>
        /// Berechnung des Anteils des Verlustenergiestroms, welches im Freien aus der Maschine entweicht
        /// siehe D.3.7
        /// </summary>
        /// <param name="pGen"></param>
        /// <returns></returns>
        private float Get_f_g_cu(P7ColdGeneratorComponentRV pGen)
        {

            // Only ambient-cooled units of chiller kind 0 release part of the loss outdoors.
            // Example: system type 1 gives 0.02, system type 2 gives 0.01, and any other case
            // gives 0.
            if (pGen.bAmbientIsCooled && pGen.enumChillerRV == 0)
            {
                if (pGen.enumSystemTypeRV == 0 || pGen.enumSystemTypeRV == 1)
                {
                    return 0.02f;
                }
            }

            if (pGen.bAmbientIsCooled && pGen.enumChillerRV == 0 && pGen.enumSystemTypeRV == 2)
            {
                return 0.01f;
            }

            return 0;
        }





        /// <summary>
        /// Groundwater cooling: the EER comes from the table, and each month is output divided by
        /// EER × PLV_AV × ff_Par × ff_Seq. No stock, storage or free-cooling factor is applied. The
        /// lookup receives the return water temperature minus 12; for example, 18 becomes 6.
        /// </summary>
        protected  void CalculateGeothermalGroundwater(P7ColdGeneratorComponentGroundWater pGW, P7ColdGenerator pEG, P7OperatingData pOD)
        {
            // VDI4640
            pGW.fEER = theAdditionalInterfaces.theP7MethodParameters.Get_EER_GroundWater(pGW.ftheta_W_Rueck - 12, pGW.enumGroundWaterPumpType);
            // The check covers the whole divisor. Processing still continues after the event is
            // raised.
            if ((pGW.fEER * pGW.fPLV_AV * pGW.ff_Par * pGW.ff_Seq) < 0.0001f && theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(pGW.strObjectID, pGW.strName, (short)ErrorCodes.GenericCalculatorError,
                                                               "P7_Calculator_Error_0001",
                                                               (@"PLV_AV_GW für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15."), true);
            }


            // Example: output 1000 with EER 5, PLV_AV 0.9, ff_Par 1 and ff_Seq 1 needs ≈ 222.2 of
            // electricity. That leaves 777.8 of regenerated heat, which is never allowed below 0.
            for (short i = 0; i < 12; i++)
            {
                // Wärmemenge
                pGW.fQ_C_outg[i] = pOD.Monthly[i].fQ_x_outg;
                // Elektrische Energie zum Betrieb des Kälteerzeugers
                pGW.fQ_C_f_elektr[i] = pGW.fQ_C_outg[i] / (pGW.fEER * pGW.fPLV_AV * pGW.ff_Par * pGW.ff_Seq);
                // Regenerierte Wärme der Wärmepumpe = zu entsorgende Wärme SEER = (fQ_C_outg + QC,reg,GS)/fQ_C_outg
                pGW.QC_reg_GW[i] = Math.Max(pGW.fQ_C_outg[i] - pGW.fQ_C_f_elektr[i], 0);
            }
            // The annual totals feed the SEER ratio computed next. Example: 1000 / 222.2 ≈ 4.5.
            pGW.fQ_C_outg.AddUp();
            pGW.fQ_C_f_elektr.AddUp();
            pGW.QC_reg_GW.AddUp();

            // Dieser Wert wird derzeit verwendet, um das temperaturabhängige Verteilsystem zu beaufschlagen
            pGW.fSEER = pGW.fQ_C_outg.fValue / pGW.fQ_C_f_elektr.fValue;
        }

        /// <summary>
        /// Sets the operating data of one circuit in two passes. The first pass weights the table
        /// value (last argument 0) by annual cooling demand and stores it as fPLV_AV. The second
        /// pass weights the table value (last argument 1) by peak load and stores it as ff_R_AV.
        /// </summary>
        protected  internal override void GetGenerationParameterCircuit(P7Circuit pCircuit, P7ColdGenerationUnit pUnit, float pContribution, DIN18599Building pBuilding)
        {
            float ActualPLV_AV = 0;
            float sumPLVLoad = 0;
            // Despite its name, this collects the demand-weighted sum of table values, which
            // becomes the mean after division.
            float loadKLRVMin = 0;

            foreach (P0ZoneRelation tRelation in pCircuit.OperatingData.ZoneRelationColdWater)
            {
                P0Zone currentZone = pBuilding.GetZone(tRelation.strZoneID);

                if (currentZone == null)
                {
                    // break ends the loop at the first zone that cannot be found, so later
                    // relations in the list are not counted.
                    break;
                }

                // The chiller, compression type and system type come from the unit; the circuit
                // only supplies its own circuit type.
                ActualPLV_AV = theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV_fR_AV_2011((Chiller)pUnit.OperatingData.Configuration.enumChiller, (ChillerCompression)pUnit.OperatingData.Configuration.enumCompressionChiller, (SystemType)pUnit.OperatingData.Configuration.enumSystemType, currentZone.BoundaryCondition.strUserProfileID, pCircuit.enCircuitType, pUnit.OperatingData.enumHumidificationRequirement, pUnit.OperatingData.enumTypeHeatRecovery, 1, pUnit.OperatingData.Configuration.enumColdWaterInlet, pUnit.OperatingData.Configuration.enumRecooling, 0);

                // Gas-VRF units skip this check. The fPLV_AV set in the branch is assigned again
                // after both loops.
                if (ActualPLV_AV < -99 && !pUnit.OperatingData.Configuration.bIsGasVRFSystem)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName,
                                                                       (short)ErrorCodes.GenericCalculatorError,
                                                                       "P7_Calculator_Error_0001",
                                                                       (@"PLV_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15."), false);
                    }

                    pCircuit.OperatingData.fPLV_AV = 0;
                }

                // Example: zone A with 0.8, demand 1000, share 1 and zone B with 0.6, demand 500,
                // share 0.5 give (800 + 150) / (1000 + 250) = 0.76.
                ActualPLV_AV = ActualPLV_AV * currentZone.P2Results.Q_c_b_a.fValue * tRelation.fContribution;
                loadKLRVMin += ActualPLV_AV;
                sumPLVLoad += currentZone.P2Results.Q_c_b_a.fValue * tRelation.fContribution;
            }

            foreach (P0ZoneRelation tRelation in pCircuit.OperatingData.ZoneRelationColdWaterForAC)
            {
                P0Zone currentZone = pBuilding.GetZone(tRelation.strZoneID);
                if (currentZone == null)
                    break;

                ActualPLV_AV = theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV_fR_AV_2011((Chiller)pUnit.OperatingData.Configuration.enumChiller, (ChillerCompression)pUnit.OperatingData.Configuration.enumCompressionChiller, (SystemType)pUnit.OperatingData.Configuration.enumSystemType, currentZone.BoundaryCondition.strUserProfileID, pCircuit.enCircuitType, pUnit.OperatingData.enumHumidificationRequirement, pUnit.OperatingData.enumTypeHeatRecovery, 1, pUnit.OperatingData.Configuration.enumColdWaterInlet, pUnit.OperatingData.Configuration.enumRecooling, 0);

                if (ActualPLV_AV < -99 && !pUnit.OperatingData.Configuration.bIsGasVRFSystem)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName,
                                                                       (short)ErrorCodes.GenericCalculatorError,
                                                                       "P7_Calculator_Error_0001",
                                                                       (@"PLV_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15."), false);
                    }

                    pCircuit.OperatingData.fPLV_AV = 0;
                }

                // The lookup runs for every AC zone, but only zones with P3 results add to the
                // weighted mean.
                if (currentZone.P3Results != null)
                {
                    ActualPLV_AV = ActualPLV_AV * currentZone.P3Results.fQ_V_c_b.fValue * tRelation.fContribution;
                    loadKLRVMin += ActualPLV_AV;
                    sumPLVLoad += currentZone.P3Results.fQ_V_c_b.fValue * tRelation.fContribution;
                }
            }


            // Without any weighted demand the mean is 0, not a division by zero.
            if (sumPLVLoad > 0)
            {
                loadKLRVMin = loadKLRVMin / sumPLVLoad;
            }
            else
            {
                loadKLRVMin = 0;
            }

            // A zone that returned a sentinel is multiplied into the sum. A single such zone
            // therefore yields a mean of -99 or lower and triggers this error.
            if (loadKLRVMin <= -99 && !pUnit.OperatingData.Configuration.bIsGasVRFSystem)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName,
                                                                   (short)ErrorCodes.GenericCalculatorError,
                                                                   "P7_Calculator_Error_0001",
                                                                   (@"PLV_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15."), false);
                }
                pCircuit.OperatingData.fPLV_AV = 0;
            }
            else
            {
                pCircuit.OperatingData.fPLV_AV = loadKLRVMin;
            }



            // The same two accumulators are reused for the peak-weighted pass, so they are reset
            // first.
            ActualPLV_AV = 0;
            sumPLVLoad = 0;
            float fQdot_c_max = 0;
            

            foreach (P0ZoneRelation tRelation in pCircuit.OperatingData.ZoneRelationColdWater)
            {
                P0Zone currentZone = pBuilding.GetZone(tRelation.strZoneID);

                if (currentZone == null)
                    break;

                ActualPLV_AV = theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV_fR_AV_2011((Chiller)pUnit.OperatingData.Configuration.enumChiller, (ChillerCompression)pUnit.OperatingData.Configuration.enumCompressionChiller, (SystemType)pUnit.OperatingData.Configuration.enumSystemType, currentZone.BoundaryCondition.strUserProfileID, pCircuit.enCircuitType, pUnit.OperatingData.enumHumidificationRequirement, pUnit.OperatingData.enumTypeHeatRecovery, 1, pUnit.OperatingData.Configuration.enumColdWaterInlet, pUnit.OperatingData.Configuration.enumRecooling, 1);

                // The second pass weights by the zone's resulting peak cooling load instead of its
                // annual demand.
                ActualPLV_AV = ActualPLV_AV * currentZone.P2Results.Qdot_c_max.fQdot_c_max_res * tRelation.fContribution;
                fQdot_c_max += ActualPLV_AV;
                sumPLVLoad += currentZone.P2Results.Qdot_c_max.fQdot_c_max_res * tRelation.fContribution;
            }

            foreach (P0ZoneRelation tRelation in pCircuit.OperatingData.ZoneRelationColdWaterForAC)
            {
                P0Zone currentZone = pBuilding.GetZone(tRelation.strZoneID);
                if (currentZone == null)
                    break;

                ActualPLV_AV = theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV_fR_AV_2011((Chiller)pUnit.OperatingData.Configuration.enumChiller, (ChillerCompression)pUnit.OperatingData.Configuration.enumCompressionChiller, (SystemType)pUnit.OperatingData.Configuration.enumSystemType, currentZone.BoundaryCondition.strUserProfileID, pCircuit.enCircuitType, pUnit.OperatingData.enumHumidificationRequirement, pUnit.OperatingData.enumTypeHeatRecovery, 1, pUnit.OperatingData.Configuration.enumColdWaterInlet, pUnit.OperatingData.Configuration.enumRecooling, 1);

                if (currentZone.P3Results != null)
                {
                    // AC zones are weighted by the P3 peak AC cooling load, but only when P3
                    // results exist.
                    ActualPLV_AV = ActualPLV_AV * currentZone.P3Results.fQdot_c_ac_max * tRelation.fContribution;
                    fQdot_c_max += ActualPLV_AV;
                    sumPLVLoad += currentZone.P3Results.fQdot_c_ac_max * tRelation.fContribution;
                }
            }


            if (sumPLVLoad > 0)
            {
                fQdot_c_max = fQdot_c_max / sumPLVLoad;
            }
            else
            {
                fQdot_c_max = 0;
            }

            // Same sentinel rule as for fPLV_AV, applied to the peak-weighted mean.
            if (fQdot_c_max <= -99 && !pUnit.OperatingData.Configuration.bIsGasVRFSystem)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName, (short)ErrorCodes.GenericCalculatorError,
                                                                   "P7_Calculator_Error_0001",
                                                                   (@"f_R_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15."), false);
                }
                pCircuit.OperatingData.ff_R_AV = 0;
            }
            else
            {
                pCircuit.OperatingData.ff_R_AV = fQdot_c_max;
            }
        }


        /// <summary>
        /// Unit-level counterpart of GetGenerationParameterCircuit, with fixed circuit types. After
        /// fPLV_AV and ff_R_AV it also computes the free-cooling factors from the first generator,
        /// ff_Nutz, and the RV values f_c_part, V and n_mech in the operating data.
        /// </summary>
        protected internal  override void GetGenerationParameterUnit(P7ColdGenerationUnit pUnit, float pContribution, DIN18599Building pBuilding)
        {
            float ActualPLV_AV = 0f;
            float sumPLVLoad = 0f;
            float loadKLRVMin = 0f;

            foreach (P0ZoneRelation tRelation in pUnit.OperatingData.ZoneRelationColdWater)
            {
                P0Zone currentZone = pBuilding.GetZone(tRelation.strZoneID);

                if (currentZone == null)
                    break;

                // Cold-water relations are looked up with the fixed circuit type ColdWater; unlike
                // the circuit method, no per-zone sentinel check runs here.
                ActualPLV_AV = theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV_fR_AV_2011(
                    (Chiller) pUnit.OperatingData.Configuration.enumChiller,
                    (ChillerCompression) pUnit.OperatingData.Configuration.enumCompressionChiller,
                    (SystemType) pUnit.OperatingData.Configuration.enumSystemType,
                    currentZone.BoundaryCondition.strUserProfileID, CircuitType.ColdWater,
                    pUnit.OperatingData.enumHumidificationRequirement,
                    pUnit.OperatingData.enumTypeHeatRecovery, 1,
                    pUnit.OperatingData.Configuration.enumColdWaterInlet, pUnit.OperatingData.Configuration.enumRecooling,
                    0);

                ActualPLV_AV = ActualPLV_AV*currentZone.P2Results.Q_c_b_a.fValue*tRelation.fContribution;
                loadKLRVMin += ActualPLV_AV;
                sumPLVLoad += currentZone.P2Results.Q_c_b_a.fValue*tRelation.fContribution;
            }

            foreach (P0ZoneRelation tRelation in pUnit.OperatingData.ZoneRelationColdWaterForAC)
            {
                P0Zone currentZone = pBuilding.GetZone(tRelation.strZoneID);
                if (currentZone == null)
                    break;

                // AC relations use the fixed circuit type ColdWaterForAC.
                ActualPLV_AV = theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV_fR_AV_2011((Chiller)pUnit.OperatingData.Configuration.enumChiller, (ChillerCompression)pUnit.OperatingData.Configuration.enumCompressionChiller, (SystemType)pUnit.OperatingData.Configuration.enumSystemType, currentZone.BoundaryCondition.strUserProfileID, CircuitType.ColdWaterForAC, pUnit.OperatingData.enumHumidificationRequirement, pUnit.OperatingData.enumTypeHeatRecovery, 1, pUnit.OperatingData.Configuration.enumColdWaterInlet, pUnit.OperatingData.Configuration.enumRecooling, 0);

                if (currentZone.P3Results != null)
                {
                    ActualPLV_AV = ActualPLV_AV * currentZone.P3Results.fQ_V_c_b.fValue * tRelation.fContribution;
                    loadKLRVMin += ActualPLV_AV;
                    sumPLVLoad += currentZone.P3Results.fQ_V_c_b.fValue * tRelation.fContribution;
                }
            }

            if (sumPLVLoad > 0)
            {
                loadKLRVMin = loadKLRVMin / sumPLVLoad;
            }
            else
            {
                loadKLRVMin = 0;
            }

            // Only the weighted mean is checked. A sentinel result that is averaged with valid
            // zones and ends above -99 is stored as it is.
            if (loadKLRVMin <= -99 && !pUnit.OperatingData.Configuration.bIsGasVRFSystem)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName, (short)ErrorCodes.GenericCalculatorError, "P7_Calculator_Error_0001", (@"PLV_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15."), false);                
                }
                pUnit.OperatingData.fPLV_AV = 0;
            }
            else
            {
                pUnit.OperatingData.fPLV_AV = loadKLRVMin;
            }



            ActualPLV_AV = 0;
            sumPLVLoad = 0;
            float fQdot_c_max = 0;


           
            foreach (P0ZoneRelation tRelation in pUnit.OperatingData.ZoneRelationColdWater)
            {
                P0Zone currentZone = pBuilding.GetZone(tRelation.strZoneID);

                if (currentZone == null)
                    break;

                // Last argument 1 selects the value stored as ff_R_AV.
                ActualPLV_AV = theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV_fR_AV_2011((Chiller)pUnit.OperatingData.Configuration.enumChiller, (ChillerCompression)pUnit.OperatingData.Configuration.enumCompressionChiller, (SystemType)pUnit.OperatingData.Configuration.enumSystemType, currentZone.BoundaryCondition.strUserProfileID, CircuitType.ColdWater, pUnit.OperatingData.enumHumidificationRequirement, pUnit.OperatingData.enumTypeHeatRecovery, 1, pUnit.OperatingData.Configuration.enumColdWaterInlet, pUnit.OperatingData.Configuration.enumRecooling, 1);

                ActualPLV_AV = ActualPLV_AV * currentZone.P2Results.Qdot_c_max.fQdot_c_max_res * tRelation.fContribution;
                fQdot_c_max += ActualPLV_AV;
                sumPLVLoad += currentZone.P2Results.Qdot_c_max.fQdot_c_max_res * tRelation.fContribution;
            }

            foreach (P0ZoneRelation tRelation in pUnit.OperatingData.ZoneRelationColdWaterForAC)
            {
                P0Zone currentZone = pBuilding.GetZone(tRelation.strZoneID);
                if (currentZone == null)
                    break;

                ActualPLV_AV = theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV_fR_AV_2011((Chiller)pUnit.OperatingData.Configuration.enumChiller, (ChillerCompression)pUnit.OperatingData.Configuration.enumCompressionChiller, (SystemType)pUnit.OperatingData.Configuration.enumSystemType, currentZone.BoundaryCondition.strUserProfileID, CircuitType.ColdWaterForAC, pUnit.OperatingData.enumHumidificationRequirement, pUnit.OperatingData.enumTypeHeatRecovery, 1, pUnit.OperatingData.Configuration.enumColdWaterInlet, pUnit.OperatingData.Configuration.enumRecooling, 1);

                if (currentZone.P3Results != null)
                {
                    ActualPLV_AV = ActualPLV_AV * currentZone.P3Results.fQdot_c_ac_max * tRelation.fContribution;
                    fQdot_c_max += ActualPLV_AV;
                    sumPLVLoad += currentZone.P3Results.fQdot_c_ac_max * tRelation.fContribution;
                }
            }


            if (sumPLVLoad > 0)
            {
                fQdot_c_max = fQdot_c_max / sumPLVLoad;
            }
            else
            {
                fQdot_c_max = 0;
            }

            if (fQdot_c_max <= -99 && !pUnit.OperatingData.Configuration.bIsGasVRFSystem)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName, (short)ErrorCodes.GenericCalculatorError, "P7_Calculator_Error_0001", (@"f_R_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15."), false);
                }
                
                pUnit.OperatingData.ff_R_AV = 0;
            }
            else
            {
                pUnit.OperatingData.ff_R_AV = fQdot_c_max;
            }


            // sumHourAC holds one zone's weighted term, while loadACFCACHC and sumHourACKRHC
            // collect the sums for ff_FC and ff_R_FC.
            float sumHourAC = 0;
            float sumHour = 0;

            float loadACFCACHC = 0;
            float sumHourACKRHC = 0;

            // Free-cooling factors come only from the first generator of the unit. If the list is
            // empty, both factors are 1.
            if (pUnit.Generators.Count > 0 && pUnit.Generators[0] is P7ColdGeneratorComponent)
            {
                P7ColdGeneratorComponent genActual = (P7ColdGeneratorComponent)(pUnit.Generators[0]);
                foreach (P0ZoneRelation tRelation in pUnit.OperatingData.ZoneRelationColdWater)
                {
                    P0Zone currentZone = pBuilding.GetZone(tRelation.strZoneID);
                    if (currentZone == null)
                        break;

                    // GetRes returns 1 when the generator has neither free cooling nor free
                    // recooling, so that zone adds neutral weight.
                    float fRes = GetRes(genActual, genActual.Generator, currentZone, pUnit.OperatingData.ftheta_VL);

                    sumHourAC = fRes * currentZone.P2Results.Qdot_c_max.fQdot_c_max_res * tRelation.fContribution;
                    loadACFCACHC += sumHourAC;

                    float fRes_R = GetRes_R(genActual, genActual.Generator, currentZone, pUnit.OperatingData.ftheta_VL);

                    sumHourACKRHC += fRes_R * currentZone.P2Results.Qdot_c_max.fQdot_c_max_res * tRelation.fContribution;
                    sumHour += currentZone.P2Results.Qdot_c_max.fQdot_c_max_res * tRelation.fContribution;
                }

                foreach (P0ZoneRelation tRelation in pUnit.OperatingData.ZoneRelationColdWaterForAC)
                {
                    P0Zone currentZone = pBuilding.GetZone(tRelation.strZoneID);
                    if (currentZone == null)
                        break;

                    float fQdot_c_max_sum = 0;
                    if (currentZone.P3Results != null)
                        fQdot_c_max_sum = currentZone.P3Results.fQdot_c_ac_max;
                    // If the P3 peak is missing or below 0.0001, the zone's P2 peak load is used
                    // as the weight instead.
                    if (fQdot_c_max_sum < 0.0001f && currentZone.P2Results.Qdot_c_max != null)
                    {
                        fQdot_c_max_sum = currentZone.P2Results.Qdot_c_max.fQdot_c_max;
                    }
                        

                    float fRes = GetRes(genActual, genActual.Generator, currentZone, pUnit.OperatingData.ftheta_VL);

                    sumHourAC = fRes * fQdot_c_max_sum * tRelation.fContribution;

                    loadACFCACHC += sumHourAC;

                    float fRes_R = GetRes_R(genActual, genActual.Generator, currentZone, pUnit.OperatingData.ftheta_VL);

                    sumHourACKRHC += fRes_R * fQdot_c_max_sum * tRelation.fContribution;

                    sumHour +=  fQdot_c_max_sum * tRelation.fContribution;
                }


                if (sumHour > 0)
                {
                    // Example: zone factors 0.8 and 1.0 with peaks 100 and 50 give (80 + 50) / 150
                    // ≈ 0.867.
                    pUnit.OperatingData.ff_FC = loadACFCACHC / sumHour;
                    pUnit.OperatingData.ff_R_FC = sumHourACKRHC / sumHour;
                }
                else
                {
                    pUnit.OperatingData.ff_FC = 1;
                    pUnit.OperatingData.ff_R_FC = 1;
                }
            }
            else
            {
                pUnit.OperatingData.ff_FC = 1;
                pUnit.OperatingData.ff_R_FC = 1;
            }


            // ff_Nutz starts at 0 and becomes the largest Get_t_j_D5 value over the cold-water
            // zones.
            pUnit.OperatingData.ff_Nutz = 0;
            foreach (P0ZoneRelation tRelation in pUnit.OperatingData.ZoneRelationColdWater)
            {
                P0Zone currentZone = pBuilding.GetZone(tRelation.strZoneID);
                if (currentZone == null)
                    break;
                pUnit.OperatingData.ff_Nutz = Math.Max(pUnit.OperatingData.ff_Nutz, theAdditionalInterfaces.theP7MethodParameters.Get_t_j_D5(currentZone.BoundaryCondition.strUserProfileID, 0));
            }

            // The second pass goes over the same zones again with each user profile's
            // humidification requirement, where the first pass used 0; the maximum covers both.
            foreach (P0ZoneRelation tRelation in pUnit.OperatingData.ZoneRelationColdWater)
            {
                P0Zone currentZone = pBuilding.GetZone(tRelation.strZoneID);
                if (currentZone == null)
                    break;
                pUnit.OperatingData.ff_Nutz = Math.Max(pUnit.OperatingData.ff_Nutz, theAdditionalInterfaces.theP7MethodParameters.Get_t_j_D5(currentZone.BoundaryCondition.strUserProfileID, currentZone.BoundaryCondition.UserProfile.enumHumidificationRequirement));
            }



            float area = 0;
            float volume = 0;
            // These three values are accumulated below, so they are zeroed first; without RV
            // relations they stay 0.
            pUnit.OperatingData.ff_c_part = 0;
            pUnit.OperatingData.fV = 0;
            pUnit.OperatingData.fn_mech = 0;
           

            // Only relations marked for RV cooling count toward area, volume and air change.
            foreach (P0ZoneRelation tRelation in pUnit.OperatingData.ZoneRelationCoolingRV)
            {
                P0Zone currentZone = pBuilding.GetZone(tRelation.strZoneID);
                if (currentZone == null)
                    break;

                area += currentZone.Geometry.fA_NGF * tRelation.fContribution;
                volume += currentZone.Geometry.fV_e * tRelation.fContribution;

                // The areas A_N_c are added with the relation share, and the sum is then
                // divided by the share-weighted floor area. The result is the cooled-area fraction
                // f_c_part.
                pUnit.OperatingData.ff_c_part += currentZone.BoundaryCondition.fA_N_c * tRelation.fContribution;
                // fV stays as the total share-weighted volume and is not divided afterwards.
                pUnit.OperatingData.fV += currentZone.Geometry.fV_e * tRelation.fContribution;


                if (currentZone.P2Results.H_V_mech_nutz != null &&
                    currentZone.P2Results.H_V_mech_nutz.Length != 0)
                {
                    // Only the first H_V_mech_nutz entry counts. Air change is weighted by volume
                    // and share so that the division below gives a volume-weighted mean.
                    pUnit.OperatingData.fn_mech += currentZone.P2Results.H_V_mech_nutz[0].fn_mech *
                                                    currentZone.Geometry.fV_e*tRelation.fContribution;
                }

            }

            // Example: floor areas 200 and 100 (share 1 each) with cooled areas 150 and 0 give
            // f_c_part = 150 / 300 = 0.5.
            if (area > 0)
            {
                pUnit.OperatingData.ff_c_part /= area;
            }

            if (volume > 0)
            {
                // Example: n_mech 0.5 over 600 and 1.0 over 300 give (300 + 300) / 900 ≈ 0.667.
                pUnit.OperatingData.fn_mech /= volume;
            }
        }


        /// <summary>
        ///  D.2.6 Erdsonden-Wärmepumpe
        /// </summary>
        protected  void CalculateGeothermalProbes(P7ColdGeneratorComponentGroundProbes pGS, P7ColdGenerator pEG, P7OperatingData pOD)
        {
            // Same monthly pattern as groundwater, but the EER depends on the probe count that
            // Get_EER_GroundProbes iterates.
            pGS.fEER = Get_EER_GroundProbes(pGS, pOD);
            // A product below 0.0001 raises the event, but processing continues.
            if ((pGS.fEER * pGS.fPLV_AV * pGS.ff_Par * pGS.ff_Seq) < 0.0001f && theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(pGS.strObjectID, pGS.strName, (short)ErrorCodes.GenericCalculatorError,
                                                               "P7_Calculator_Error_0001",
                                                               (@"PLV_AV_GS für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15."), true);
            }
            
            // VDI4640
            for (short i = 0; i < 12; i++)
            {
                // Example: output 1000 with EER 4.5 and factors 0.9, 1, 1 needs ≈ 246.9 of
                // electricity and regenerates 753.1 into the ground.
                pGS.fQ_C_outg[i] = pOD.Monthly[i].fQ_x_outg;
                pGS.fQ_C_f_elektr[i] = pGS.fQ_C_outg[i] / (pGS.fEER * pGS.fPLV_AV * pGS.ff_Par * pGS.ff_Seq);
                pGS.QC_reg_GS[i] = Math.Max(pGS.fQ_C_outg[i] - pGS.fQ_C_f_elektr[i], 0);
            }

            // SEER below divides the two annual totals, so both AddUp calls must come first.
            pGS.fQ_C_f_elektr.AddUp();
            pGS.fQ_C_outg.AddUp();
            pGS.QC_reg_GS.AddUp();

            // Dieser Wert wird derzeit verwendet, um das temperaturabhängige Verteilsystem zu beaufschlagen
            pGS.fSEER = pGS.fQ_C_outg.fValue / pGS.fQ_C_f_elektr.fValue;
        }

        /// <summary>
        /// Finds the number of probes by fixed-point iteration: q_ES depends on the current count,
        /// and the count follows from the peak load and q_ES. The EER is then looked up for the
        /// final count.
        /// </summary>
        private  float Get_EER_GroundProbes(P7ColdGeneratorComponentGroundProbes pGS, P7OperatingData pOD)
        {
            float Q_max = pOD.fQdot_c_x_max;
            // fqES holds the probe count, not a q_ES value. The starting pair 1 and 10 differs by
            // far more than 1 %, so the loop always runs at least once.
            float fqES = 1;             // sollte hier zur Intialisierung keine Rolle spielen
            float NumberOlder = 10f;        // sollte hier zur Intialisierung keine Rolle spielen
            // At most ten passes; after that the last count is used even if it has not settled.
            short cnt = 10;
            // Iteration
            while (cnt-- > 0 && Math.Abs(1 - fqES / NumberOlder) > 0.01)
            {
                pGS.fq_ES = theAdditionalInterfaces.theP7MethodParameters.Get_qES(pGS.enumGroundType, pGS.enumProbeType, pGS.flt_ES, fqES);
                NumberOlder = fqES;
                // Example: peak 50, probe length 100 and q_ES 50 give 50 / 5000 × 1000 = 10
                // probes. The loop ends once the change from the previous count is 1 % or less.
                fqES = Q_max / (pGS.flt_ES * pGS.fq_ES) * 1000;
            }

            // Finale Anzahl der Erdsonden, danach wird erneut der massgebliche Entzugsleistungsfaktor berechnet
            pGS.sNumProbes = (short)fqES;

            // sNumProbes is the count cut down to a whole number (10.8 becomes 10). This lookup
            // and the EER lookup still use the unrounded fqES.
            pGS.fq_ES = theAdditionalInterfaces.theP7MethodParameters.Get_qES(pGS.enumGroundType, pGS.enumProbeType, pGS.flt_ES, fqES);

            // Das ist der EER_GS
            return theAdditionalInterfaces.theP7MethodParameters.Get_EER_GS(pGS.enumGroundProbesPumpType, pGS.enumGroundType, pGS.enumProbeType, pGS.flt_ES, fqES);
        }

        /// <summary>
        /// Berechnung des Bereitstellungsfaktors für speichergestützte Systeme (wird allen Generatoren zugeordnet)
        /// </summary>
        /// <param name="pUnit"></param>
        /// <param name="pGenerator"></param>
        /// <param name="pEG"></param>
        /// <returns></returns>
        private  float CalculateSP(P7ColdGenerationUnit pUnit,
                                         P7ColdGeneratorComponent pGenerator,
                                         P7ColdGenerator pEG)
        {
            // Without cold storage the factor is 1, and the system type is not checked.
            if (pUnit.enumCoolingStorageType == (short)ColdStorageType.NoStorage)
                return 1;

            // Storage groups: scroll two-step, screw, turbo and inverter screw are group 0; scroll
            // multistage and inverter turbo are group 1; cylinder cutoff, hot-gas bypass, air
            // screw and digital scroll are group 2.
            short tChillerGroup = 0;
            switch ((SystemType)pGenerator.enumSystem)
            {
                case SystemType.CompressionWaterScrollCompressorTwoStepSychronized_1:
                case SystemType.CompressionWaterScrewCompressor_5:
                case SystemType.CompressionWaterTurboCompressor_6:
                case SystemType.CompressionAirScrollCompressorTwoStepSychronized_A:
                case SystemType.CompressionAirScrollCompressorMultistageOperation_B:
                case SystemType.CompressionWaterInverterControlledScrewCompressor_7:
                case SystemType.CompressionAirScrewCompressorWithInverter_D:
                    tChillerGroup = 0;
                    break;
                case SystemType.CompressionWaterScrollCompressorMultistageOperation_2:
                case SystemType.CompressionWaterInverterControlledTurboCompressor_8:
                case SystemType.CompressionAirTurboCompressorWithInverter_E:
                    tChillerGroup = 1;
                    break;
                case SystemType.CompressionWaterScrollCompressorCylinderCutoff_3:
                case SystemType.CompressionWaterScrollCompressorHotGasBypass_4:
                case SystemType.CompressionAirScrewCompressor_C:
                case SystemType.CompressionAirDigitalScrollCompressor_F:
                    tChillerGroup = 2;
                    break;
                default:
                    // Any other system type raises a warning and returns the neutral factor 1.
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerWarning(pGenerator.strObjectID, pGenerator.strName,
                                                                     (short)ErrorCodes.GenericCalculatorWarning,
                                                                     "P7_Calculator_Warning_0001");
                    }
                    return 1f;
            }
            // The factor is keyed by storage type and group.
            return theAdditionalInterfaces.theP7MethodParameters.Get_f_SP(pUnit.enumCoolingStorageType, tChillerGroup);
        }

        /// <summary>
        /// Berechnung Parallel-Sequenz-Faktoren
        /// </summary>
        /// <param name="pGenerator"></param>
        /// <param name="pEG"></param>
        private  void CalculateMultiProcessingFactors(P7ColdGeneratorComponent pGenerator, P7ColdGenerator pEG)
        {
            // A design value of zero or more overrides the table. ff_Par is checked first, so when
            // both design values exist the parallel one wins and ff_Seq becomes 1.
            if (pGenerator.ff_Par_design > -0.0001f)
            {
                pGenerator.ff_Par = pGenerator.ff_Par_design;
                pGenerator.ff_Seq = 1;
                return;
            }
            
            if (pGenerator.ff_Seq_design > -0.0001f)
            {
                pGenerator.ff_Seq = pGenerator.ff_Seq_design;
                pGenerator.ff_Par = 1;
                return;
            }
            
            // These groups differ from the ones in CalculateSP. Screw compressor type 5, for
            // example, is group 0 for storage but group 1 here.
            short tChillerGroup = 0;
            switch ((Chiller)pEG.enumChiller)
            {
                case Chiller.AbsorptionChiller:
                    // Absorption chillers always get neutral factors, before the multi-processing
                    // type is even read.
                    pGenerator.ff_Par = 1;
                    pGenerator.ff_Seq = 1;
                    return;
                case Chiller.GeothermalCoolingGroundWater:
                case Chiller.GeothermalCoolingGroundProbe:
                    tChillerGroup = 0;
                    break;
                case Chiller.CompressionChiller:
                    // Compression system types not listed keep group 0.
                    switch ((SystemType)pGenerator.enumSystem)
                    {
                        case SystemType.CompressionWaterScrollCompressorCylinderCutoff_3:
                        case SystemType.CompressionWaterScrollCompressorHotGasBypass_4:
                        case SystemType.CompressionAirScrewCompressor_C:
                        case SystemType.CompressionAirDigitalScrollCompressor_F:
                            tChillerGroup = 0;
                            break;
                        case SystemType.CompressionWaterScrewCompressor_5:
                        case SystemType.CompressionWaterTurboCompressor_6:
                        case SystemType.CompressionWaterInverterControlledScrewCompressor_7:
                            tChillerGroup = 1;
                            break;
                        case SystemType.CompressionWaterScrollCompressorTwoStepSychronized_1:
                        case SystemType.CompressionAirScrollCompressorTwoStepSychronized_A:
                        case SystemType.CompressionAirScrollCompressorMultistageOperation_B:
                            tChillerGroup = 2;
                            break;
                        case SystemType.CompressionWaterScrollCompressorMultistageOperation_2:
                        case SystemType.CompressionWaterInverterControlledTurboCompressor_8:
                        case SystemType.CompressionAirScrewCompressorWithInverter_D:
                        case SystemType.CompressionAirTurboCompressorWithInverter_E:
                            tChillerGroup = 3;
                            break;
                    }
                    break;
            }

            // A multi-processing type outside these cases leaves ff_Par and ff_Seq at their
            // previous values.
            switch ((MultiProcessingSystemTypes)pGenerator.enumMultiProcessingSystemType)
            {
                case MultiProcessingSystemTypes.NoMultiProcessing:
                    pGenerator.ff_Par = 1;
                    pGenerator.ff_Seq = 1;
                    break;
                case MultiProcessingSystemTypes.Sequential_2Generators:
                case MultiProcessingSystemTypes.Sequential_3orMoreGenerators:
                    pGenerator.ff_Par = 1;
                    // Sequential operation changes only ff_Seq; the table is keyed by the
                    // multi-processing type and the group.
                    pGenerator.ff_Seq = theAdditionalInterfaces.theP7MethodParameters.Get_fPar_fSeq(pGenerator.enumMultiProcessingSystemType, tChillerGroup);
                    break;
                case MultiProcessingSystemTypes.Parallel_RatioHigher25Percent:
                case MultiProcessingSystemTypes.Parallel_RatioLower25Percent:
                    pGenerator.ff_Par = theAdditionalInterfaces.theP7MethodParameters.Get_fPar_fSeq(pGenerator.enumMultiProcessingSystemType, tChillerGroup);
                    pGenerator.ff_Seq = 1;
                    break;
            }
        }
        
        /// <summary>
        ///  Ermittlung der wirksamen Wärmespeicherfähigkeit der Zone
        /// </summary>
        /// <param name="pZone"></param>
        /// <returns></returns>
        private  float Get_fC_wirk(P0Zone pZone)
        {
            // Effective heat capacity: the computed value for the DIN EN 13786 mode, fixed values
            // 50, 90 and 130 for light, middle and heavy construction, and 90 for any other mode.
            switch ((ModeCalculateC_wirk)pZone.enumCalculateC_wirk)
            {
                case ModeCalculateC_wirk.DIN_EN_13786:
                    return pZone.fC_wirk_DIN13768;
                case ModeCalculateC_wirk.Simplified_Lightweight:
                    return 50f;
                case ModeCalculateC_wirk.Simplified_Middleweight:
                    return 90f;
                case ModeCalculateC_wirk.Simplified_Heavyweight:
                    return 130f;
                default:
                    return 90f;
            }
        }

        /// <summary>
        /// Free-cooling factor for one zone. The table depends on effective heat capacity, user
        /// profile, supply temperature and the high-load server room flag.
        /// </summary>
        private  float GetRes(
            P7ColdGeneratorComponent pGenerator, P7ColdGenerator pEG, P0Zone pZone, float pTheta_VL)
        {
            float fC_wirk = Get_fC_wirk(pZone);


            // Returns 1 only when both free cooling and free recooling are absent; either one
            // alone continues to the table lookup.
            if (pGenerator.enumFreeCooling == (short)FreecoolingType.NoFreecooling && pGenerator.enumFreeReCooling == (short)FreeRecoolingType.NoFreeRecooling)
            {
                return 1;
            }

            // 5.10 Theoretisch müssten die Gruppen bezüglich der Kühlmittelart unterschieden werden.die Beschreibung endet aber an dieser stelle mit Tab.21, was aber nicht bedeutet, dass der Gültigkeitsbereich auf die direkte Kühlung erweitert werden kann
            if (pGenerator.Generator.enumCompressionChiller == (short)ChillerCompression.WaterCooled)
            {
                // Water-cooled units use the table keyed by recooling type.
                return theAdditionalInterfaces.theP7MethodParameters.Get_f_FC_Water(fC_wirk, pEG.enumRecooling,
                                                   pZone.BoundaryCondition.strUserProfileID,
                                                   pTheta_VL, pGenerator.bFreeCoolingServerRoomHighLoad, 1);
            }

            // Funktion Kaltwasser bzw. Kaltluft auf Kälteerzeuger umgestellt
            if (pGenerator.Generator.enumCompressionChiller == (short)ChillerCompression.AirCooled)
            {
                // Air-cooled units use the table keyed by chiller kind instead of recooling type.
                return theAdditionalInterfaces.theP7MethodParameters.Get_f_FC_Air(fC_wirk, pEG.enumChiller, pZone.BoundaryCondition.strUserProfileID, pTheta_VL, pGenerator.bFreeCoolingServerRoomHighLoad);
            }

            // Generators that are neither water- nor air-cooled get the neutral factor.
            return 1;
        }


        /// <summary>
        /// Recooling counterpart of GetRes. Only free recooling is checked, and only water-cooled
        /// units get a table value; every other case returns 1.
        /// </summary>
        private  float GetRes_R(P7ColdGeneratorComponent pGenerator, P7ColdGenerator pEG, P0Zone pZone, float pTheta_VL)
        {
            float fC_wirk = Get_fC_wirk(pZone);

            if (pGenerator.enumFreeReCooling == (short)FreeRecoolingType.NoFreeRecooling)
            {
                return 1;
            }

            // 5.10 Theoretisch müssten die Gruppen bezüglich der Kühlmittelart unterschieden werden. Die Beschreibung endet aber an dieser Stelle mit Tab.21, was aber nicht bedeutet, dass der Gültigkeitsbereich auf die direkte Kühlung erweitert werden kann
            if (pGenerator.Generator.enumCompressionChiller == (short)ChillerCompression.WaterCooled)
            {
                // Same inputs as the free-cooling lookup for water-cooled units, but read from the
                // recooling table.
                return theAdditionalInterfaces.theP7MethodParameters.Get_f_R_FC_Water(fC_wirk, pEG.enumRecooling,
                                                     pZone.BoundaryCondition.strUserProfileID,
                                                     pTheta_VL, pGenerator.bFreeCoolingServerRoomHighLoad, 1);
            }

            if (pGenerator.Generator.enumCompressionChiller == (short)ChillerCompression.AirCooled)
            {
                // Air-cooled units have no recooling factor, so the value is neutral.
                return 1;
            }

            return 1;
        }
    }
}
