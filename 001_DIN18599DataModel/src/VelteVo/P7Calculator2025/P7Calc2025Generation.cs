/*
 * Calculates a compression chiller's seasonal efficiency and its monthly electric demand under the
 * 2025 rules. When no design SEER is given, it builds one from a table EER adjusted for age,
 * installation and part-load factors. When one is given, it uses that value directly. Each month's
 * delivered cold is then divided by the resulting SEER.
 */
using SyraTia.P7Calculator2018;
using BeldeRen;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.DIN18599EventHandling;

namespace VelteVo.P7Calculator2025
{
    class P7Calc2025Generation : P7CalculatorGeneration2018
    {
        internal P7Calc2025Generation(AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        {
        }

        /// <summary>
        /// The age factor ff_C_Bestand is 1 when the maximum load is 12 or less. Otherwise it is
        /// 0.82 up to 1980, 0.87 to 1985, 0.92 to 1990, 1 to 2010, 1.06 to 2015 and 1.1 to 2021.
        /// Later units get a value from 1.1 to 1.22 by system type.
        /// </summary>
        protected override void CalculateGenerator_CompressionChiller(P7ColdGeneratorComponentCompressionChiller pGenerator, P7ColdGenerator lType, P7OperatingData pOP)
        {
            //2 kinds of calculation: either the SEER is given or the EER is given
            if (pGenerator.fSEER_design < -0.0001f)
            {
                //case with given EER: determine the adopted EER taking into account pQdot_norm!
                #region EER with given age

                if (pOP.fQdot_c_x_max <= 12)
                    pGenerator.ff_C_Bestand = 1;
                else if (lType.sGeneratorAge <= 1980)
                    pGenerator.ff_C_Bestand = 0.82f;
                else if (lType.sGeneratorAge <= 1985)
                    pGenerator.ff_C_Bestand = 0.87f;
                else if (lType.sGeneratorAge <= 1990)
                    pGenerator.ff_C_Bestand = 0.92f;
                else if (lType.sGeneratorAge <= 2010)
                    pGenerator.ff_C_Bestand = 1;
                else if (lType.sGeneratorAge <= 2015)
                    pGenerator.ff_C_Bestand = 1.06f;
                else if (lType.sGeneratorAge <= 2021)
                    pGenerator.ff_C_Bestand = 1.1f;
                else switch ((P7Enums.SystemType)pGenerator.enumSystem)
                {
                    case P7Enums.SystemType.CompressionAirScrollCompressorTwoStepSychronized_A:
                    case P7Enums.SystemType.CompressionAirScrollCompressorMultistageOperation_B:
                    case P7Enums.SystemType.CompressionAirDigitalScrollCompressor_F:
                        pGenerator.ff_C_Bestand = 1.22f;
                        break;
                    case P7Enums.SystemType.CompressionWaterScrewCompressor_5:
                    case P7Enums.SystemType.CompressionWaterInverterControlledScrewCompressor_7:
                        pGenerator.ff_C_Bestand = 1.15f;
                        break;
                    case P7Enums.SystemType.RoomACSystemTwoStepSychronizedOneZone_D:
                    case P7Enums.SystemType.RoomACSystemTwoStepSychronizedMultiZone_E:
                    case P7Enums.SystemType.RoomACSystemContinousOneZone_F:
                    case P7Enums.SystemType.RoomACSystemContinousMultiZone_G:
                        pGenerator.ff_C_Bestand = 1.18f;
                        break;
                    default:
                        pGenerator.ff_C_Bestand = 1.1f;
                        break;
                }
                #endregion

                // With external EER data, fEER keeps the value it already holds; only this table
                // route rewrites it.
                if (pGenerator.bEER_ExternalData == false)
                {
                    float lEER = theAdditionalInterfaces.theP7MethodParameters.Get_EER2025(pOP.Configuration.enumSystemType, lType.enumRefrigerantMedium, lType.enumRecooling, lType.enumCompressor, pGenerator.enumSystem, lType.fWaterOutletTemperature,
                                                                                                            lType.fEvaporationTemperature, lType.enumRoomSystem, lType.sGeneratorAge, pOP.fQdot_c_x_max);

                    // A result of -99 or less marks a missing table entry. An error event is
                    // raised when events are attached, and the base EER becomes 0. That makes the
                    // SEER 0, so the monthly values are skipped.
                    if (lEER <= -99)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pGenerator.strObjectID, pGenerator.strName, (short)DIN18599P7Calculator.CalcFeedbackConstants.Substep_Error.DataDeterminationError, "P7_Calculator_Error_0001", "EER für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen 20, 22, 24 und 25.", false);
                        }
                        pGenerator.fEER_B = 0;
                    }
                    else
                    {
                        pGenerator.fEER_B = lEER;
                    }
                    // Air-cooled chillers lose 17 percent in exhaust air and 5 percent as split
                    // units. Both together give 0.7885 times the table value, e.g. 3.0 becomes
                    // about 2.37.
                    if (lType.enumCompressionChiller == (short)P7Enums.ChillerCompression.AirCooled)
                    {
                        if (pGenerator.bAirCooledCompressionChillerInExhaustAir)
                        {
                            pGenerator.fEER_B = pGenerator.fEER_B * 0.83f;
                        }
                        if (pGenerator.bAirCooledCompressionChillerIsSplitUnit)
                        {
                            pGenerator.fEER_B = pGenerator.fEER_B * 0.95f;
                        }
                    }

                    //consider age & redemption of energy by using ff_C_Bestand
                    pGenerator.fEER = pGenerator.fEER_B * pGenerator.ff_C_Bestand;
                }

                //choose parameters for calculation
                if (pGenerator.ff_FC_design <= -0.0001f)
                    pGenerator.ff_FC = pOP.ff_FC;
                else
                    pGenerator.ff_FC = pGenerator.ff_FC_design;

                //determine the adopted SEER taking into account the other factors of the calculation
                pGenerator.fSEER = pGenerator.fEER * pGenerator.fPLV_AV;
                // For example, EER 3 with part-load factor 1.2 and all other factors 1 gives SEER
                // 3.6. ff_FC comes from the operating data when its design value is -0.0001 or
                // less.
                pGenerator.fSEER = pGenerator.fSEER * pGenerator.ff_SP * pGenerator.ff_Par * pGenerator.ff_Seq * pGenerator.ff_FC;
            }
            else
            {
                // With a given SEER, a warning is raised when the load is above 12. Every
                // efficiency field is set to the design SEER, with part-load factor 1.
                if (pOP.fQdot_c_x_max > 12 && theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerWarning(pGenerator.strObjectID, pGenerator.strName, (short)35, "P7_Calculation_Warning_0002","");
                }
                pGenerator.fEER = pGenerator.fSEER_design; //in case the SEER is given the SEER is adopted for hourly calculations
                pGenerator.fPLV_AV = 1.0f;
                pGenerator.fEER_B = pGenerator.fSEER_design;
                pGenerator.fSEER = pGenerator.fSEER_design;
            }
            //determine cooling generation energy and secondary electric energy demand

            short lMonth = 0;
            while (lMonth < 12)
            {
                // Months are only written when SEER is positive, e.g. 6000 delivered at SEER 4
                // gives 1500 electric. Otherwise both monthly arrays keep their earlier values.
                if (pGenerator.fSEER > 0)
                {
                    pGenerator.fQ_C_outg[lMonth] = pOP.Monthly[lMonth].fQ_x_outg;
                    pGenerator.fQ_C_f_elektr[lMonth] = pOP.Monthly[lMonth].fQ_x_outg / pGenerator.fSEER;
                }
                lMonth += 1;
            }
        }
    }
}
