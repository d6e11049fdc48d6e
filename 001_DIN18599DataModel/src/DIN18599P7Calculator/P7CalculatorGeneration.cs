/*
 * Computes the cold-generation stage of a DIN V 18599-7 cooling calculation.
 * GetGenerationParameterCircuit and GetGenerationParameterUnit build demand-weighted averages of
 * the part-load factor PLV_AV and the recooling factor f_R_AV over the zones linked to a
 * cold-water circuit or generation unit, and store them on that object's operating data.
 * CalculateGeneration reads ff_R_AV and, unless external data is flagged, fPLV_AV from the
 * operating data it is given. It derives an efficiency (EER for compression chillers, zeta for
 * absorption chillers) with an age reduction, then fills twelve monthly energy arrays on the
 * generator component and the recooling circuit's electrical demand. Table lookups go through
 * theAdditionalInterfaces, which signal an unavailable value by returning about -99 or less; such
 * cases are reported through its event sink when one is set, and the value is replaced by zero.
 */
using BeldeRen;

using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P7Cooling;
using static DIN18599DataModel.DIN18599Enumerations.P0Enums;

namespace DIN18599P7Calculator
{
    /// <summary>
    /// Keeps no state of its own apart from the shared interfaces; every result is written into the
    /// generator, circuit, unit or operating-data objects passed in. All three methods are virtual
    /// and can be overridden.
    /// </summary>
    internal class P7CalculatorGeneration
    {
        #region Internal variables
            /// <summary>
            /// Provides the table lookups (theP7MethodParameters) and an optional error sink
            /// (theEvents). Every method dereferences theP7MethodParameters without a check, so it
            /// has to be set before any call, while theEvents is tested for null before each use.
            /// </summary>
            internal BeldeRen.AdditionalInterfaces theAdditionalInterfaces;
        #endregion


        #region Constructor
            /// <summary>
            /// Constructor
            /// </summary>
            /// <param name="pAdditionalInterfaces"></param>
            protected internal P7CalculatorGeneration(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
            {
                // Stores the reference as given; nothing in this class reassigns it afterwards.
                theAdditionalInterfaces = pAdditionalInterfaces;
            }
        #endregion

        #region Methods
        /// <summary>
        /// Derives the efficiency of one cold generator and its monthly energy demands. It takes
        /// the maximum cooling load, PLV_AV, f_R_AV, the monthly outgoing cold and the operating
        /// hours from pOP. When pOP is the operating data filled by GetGenerationParameterCircuit
        /// or GetGenerationParameterUnit, that call has to come first. Results go into pGenerator
        /// and, for absorption chillers without steam supply, back into pOP.
        /// </summary>
        protected internal virtual void CalculateGeneration(P7ColdGeneratorComponent pGenerator, P7OperatingData pOP, P7ColdGenerationUnit pcUnit)
            {
                P7ColdGenerator theGenerator = pGenerator.Generator;
                // Maximum cooling load. It scales both the absorber heat input rate and the
                // recooling load further down.
                float Qdot_c_x_max = pOP.fQdot_c_x_max;
                // Both start at zero, and the switch sets at most one of them above zero. The
                // recooling step relies on this to pick its formula. A chiller kind not handled by
                // the switch leaves both at zero.
                float EER = 0f;
                float zeta = 0f;

                #region Altersmindernug für EER und zeta

                    // Age reduction factor by installation year: 1985–1989 gives 0.92, 1980–1984
                    // gives 0.87, before 1980 gives 0.82, and 1990 or later gives 1. The factor is
                    // stored on the component even when external EER or zeta data bypass it later.
                    if (theGenerator.sGeneratorAge >= 1985 && theGenerator.sGeneratorAge < 1990) //1985 bis 1989
                        pGenerator.ff_C_Bestand = 0.92f;
                    else if (theGenerator.sGeneratorAge >= 1980 && theGenerator.sGeneratorAge < 1985) //1980 bis 1984
                        pGenerator.ff_C_Bestand = 0.87f;
                    else if (theGenerator.sGeneratorAge < 1980) //vor 1980
                        pGenerator.ff_C_Bestand = 0.82f;
                    else
                        pGenerator.ff_C_Bestand = 1f;
                #endregion

                //Regelschemafaktor PLV_AV
                if (pGenerator.bPLV_AV_ExternalData == true)
                {
                    // An external PLV_AV overrides the operating data. Every later read of
                    // pOP.fPLV_AV, including the SEER and zeta_AV products below, therefore sees
                    // the external value.
                    pOP.fPLV_AV = pGenerator.fPLV_AV;
                }
                else
                {
                    // Otherwise the component is given the value from the operating data, so both
                    // hold the factor actually used.
                    pGenerator.fPLV_AV = pOP.fPLV_AV;
                }

                //Erzeugung
                switch(theGenerator.enumChiller)
                {
                    // Compression chiller: the electrical demand is the cold output divided by the
                    // seasonal efficiency.
                    case (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.Chiller.CompressionChiller:
                        //Energieefizienzzahl EER
                        if (pGenerator.bEER_ExternalData == false)
                        {
                            // The lookup is keyed by system type, refrigerant, recooling,
                            // compressor, system, water outlet temperature, evaporation
                            // temperature and room system.
                            float EER_tab = theAdditionalInterfaces.theP7MethodParameters.Get_EER(pOP.Configuration.enumSystemType, theGenerator.enumRefrigerantMedium, theGenerator.enumRecooling, theGenerator.enumCompressor, pGenerator.enumSystem, theGenerator.fWaterOutletTemperature, theGenerator.fEvaporationTemperature, theGenerator.enumRoomSystem);
                            // A result of -99 or lower means the table has no value for this
                            // configuration.
                            if (EER_tab <= -99f)
                            {
                                if (this.theAdditionalInterfaces.theEvents != null)
                                    this.theAdditionalInterfaces.theEvents.TriggerError(pGenerator.strObjectID, pGenerator.strName,
                                                                                        (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError,
                                                                                        "P7_Calculator_Error_0001",
                                                                                        "EER für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen 20, 22, 24 und 25.", false);
                                // With EER at 0, SEER becomes 0 and the monthly loop below writes
                                // nothing.
                                pGenerator.fEER = 0f;
                            }
                            else
                            {
                                pGenerator.fEER = EER_tab;
                            }
                                            
                            // The age reduction applies only to tabulated EER values. An external
                            // EER (else branch further down) is used as given.
                            if (theGenerator.sGeneratorAge < 1990)
                            {
                                //Berücksichtigung Generatorbestand bzgl. EER (Berechnungsvorschrift für Energiebedarfsberechnung)
                                //vgl. [4], Abschnitt 6.2.3 (S. 9), Absatz 6 
                                pGenerator.fEER_Bestand = pGenerator.fEER * pGenerator.ff_C_Bestand;
                                // Example: a tabulated EER of 3.2 for a unit from 1983 gives 3.2 ×
                                // 0.87 = 2.784. This is stored as fEER_Bestand and used as the EER
                                // from here on.
                                EER = pGenerator.fEER_Bestand;
                            }
                            else
                            {
                                // For 1990 or later the age table has already set the factor to 1.
                                // Setting it again keeps the stored factor consistent with the
                                // unreduced fEER.
                                pGenerator.ff_C_Bestand = 1f;
                                EER = pGenerator.fEER;
                            }
                        }
                        else
                        { //externe Daten
                            // External EER: no table lookup, no sentinel check and no age
                            // reduction. fEER_Bestand is left untouched.
                            EER = pGenerator.fEER;
                        }

                        //mittlere Energieeffizienzzahl : fSEER = EER * fPLV_AV
                        pGenerator.fSEER = EER * pOP.fPLV_AV;

                        //Kälteabgabe Monatswerte, Kälteaufwand,
                        for (short monthcounter = 0; monthcounter < 12; monthcounter++)
                        {
                            // SEER is EER × PLV_AV. When SEER is not positive the month is
                            // skipped, which avoids a division by zero and leaves both arrays at
                            // the values they held before. Example: 1200 kWh outgoing cold, EER
                            // 3.0 and PLV_AV 1.2 give SEER 3.6, so 1200 / 3.6 ≈ 333.3 kWh of
                            // electricity.
                            if (pGenerator.fSEER > 0f)
                            {
                                // The outgoing cold is copied to the component only for months
                                // that also get an electrical value.
                                pGenerator.fQ_C_outg[monthcounter] = pOP.Monthly[monthcounter].fQ_x_outg;
                                pGenerator.fQ_C_f_elektr[monthcounter] = (pOP.Monthly[monthcounter].fQ_x_outg / pGenerator.fSEER); //DIN V 18599-7 (4.3.2), A5
                            }
                        }
                        break;
                    // Absorption chiller: zeta relates cold output to heat input, so the results
                    // here are heat demands, not electricity.
                    case (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.Chiller.AbsorptionChiller:
                        //thermische auf elektrische Energie bezogene Leistungszahl zeta
                        if (pGenerator.bzeta_ExternalData == false)
                        {
                            //Tabellenwert (Konstantwert) für zeta holen
                            float zeta_tab = theAdditionalInterfaces.theP7MethodParameters.Get_zeta(theGenerator.fHeatWaterInletTemperature, theGenerator.enumRecooling, theGenerator.fWaterOutletTemperature);
                            // Same -99 sentinel as for EER.
                            if (zeta_tab <= -99f)
                            {
                                if (this.theAdditionalInterfaces.theEvents != null)
                                    this.theAdditionalInterfaces.theEvents.TriggerError(pGenerator.strObjectID, pGenerator.strName,
                                                                                        (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError,
                                                                                        "P7_Calculator_Error_0001",
                                                                                        "zeta für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabelle 27.", false);
                                // With zeta at 0, zeta_AV is also 0 and the monthly loop and the
                                // heat input rate below are skipped.
                                pGenerator.fzeta = 0f;
                            }
                            else
                            {
                                pGenerator.fzeta = zeta_tab;
                            }

                            // The age-reduced zeta is kept only in the local variable. Unlike
                            // fEER_Bestand for compression chillers, no reduced value is stored on
                            // the component.
                            if (theGenerator.sGeneratorAge < 1990)
                            {
                                //Berücksichtigung Generatorbestand bzgl. zeta (Berechnungsvorschrift für Energiebedarfsberechnung)
                                //vgl. [4], Abschnitt 6.2.3 (S. 9), Absatz 6 
                                zeta = pGenerator.fzeta * pGenerator.ff_C_Bestand;
                            }
                            else
                            {
                                pGenerator.ff_C_Bestand = 1f;
                                zeta = pGenerator.fzeta;
                            }
                        }
                        else
                        { //externe Daten
                            // An external zeta is used without age reduction.
                            zeta = pGenerator.fzeta;
                        }

                        // Part-load weighted zeta, for example 0.7 × PLV_AV 1.1 = 0.77. It uses
                        // pOP.fPLV_AV, which may have been replaced by the external value above.
                        pGenerator.fzeta_AV = zeta * pOP.fPLV_AV; //[DIN V 18599: 4.3.2, A6]
                        
                        #region Kälteabgabe Monatswerte, Kälteaufwand (bzgl. thermischer Energie), Kälteabgabe AB-Chiller, 
                        // Months are skipped while zeta_AV is not positive; their array entries
                        // keep their earlier values. Example: 770 kWh of cold with zeta_AV 0.77
                        // needs 770 / 0.77 = 1000 kWh of heat.
                        for(short monthcounter = 0; monthcounter < 12; monthcounter++)
                        {
                            if(pGenerator.fzeta_AV > 0f)
                            {
                                pGenerator.fQ_C_outg[monthcounter] = pOP.Monthly[monthcounter].fQ_x_outg;
                                //Kälteaufwand thermisch [DIN V 18599-7 (4.3.2), A9]
                                pGenerator.fQ_C_outg_therm[monthcounter] = (pOP.Monthly[monthcounter].fQ_x_outg / pGenerator.fzeta_AV);
                            }
                        }
                        #endregion

                        //AB-Chiller Leistung (digester)
                        if(zeta > 0f)
                        {
                            // Absorber heat input rate from the maximum cooling load, for example
                            // 70 kW / 0.7 = 100 kW. It uses the age-reduced zeta without PLV_AV.
                            // When zeta is 0 it is not computed and fQdot_C_therm keeps its
                            // previous value.
                            pGenerator.fQdot_C_therm = (Qdot_c_x_max / zeta); //[DIN V 18599-7 (4.3.2), A8]
                        }
                       
                        #region Dampf

                        // A heating-medium inlet temperature of 110 °C or more is treated as steam
                        // supply.
                        if (theGenerator.fHeatWaterInletTemperature >= 110f) // Einspeisetemperatur >= 110 °C  (Kriterium für Dampf)
                        {
                            // The factor is chosen by the steam generation type.
                            pGenerator.ff_m_ac_f = theAdditionalInterfaces.theP7MethodParameters.Get_f_m_ac_f(theGenerator.enumSteamGeneration); // [DIN V 18599-7 (4.3.2), S.54]

                            // Monthly steam-side demand is the thermal demand times that factor.
                            // It reads fQ_C_outg_therm, so months skipped above contribute
                            // whatever that array already held.
                            for(short monthcounter = 0; monthcounter < 12; monthcounter++)
                            {
                                // vormals "fQ_C_Dampf" (Kältebedarf Dampf) (Datenmodell : "fQ_C_f_therm")
                                pGenerator.fQ_C_f_therm[monthcounter] = (pGenerator.fQ_C_outg_therm[monthcounter] * pGenerator.ff_m_ac_f);   //[DIN V 18599-7 (S.54)]
                            }
                        }
                        else
                        {// fQdot_C_therm , ftheta_r_nutz ,ftheta_r_nutz_RL , fQdot_C_therm[monthcounter], fQ_C_outg
                            // Below 110 °C, the heat input rate, the supply and return
                            // temperatures and the monthly thermal demands are copied into pOP
                            // instead. fQ_C_f_therm on the component is not written in this case.
                            pOP.fQdot_C_therm = pGenerator.fQdot_C_therm;
                            pOP.ftheta_r_nutz = theGenerator.fHeatWaterInletTemperature;
                            pOP.ftheta_r_nutz_RL = theGenerator.fHeatWaterOutletTemperature;
                            for(short monthcounter = 0; monthcounter < 12; monthcounter++)
                                pOP.Monthly[monthcounter].fQ_C_outg_therm = pGenerator.fQ_C_outg_therm[monthcounter];
                        }
                        #endregion

                        break;
                }


                /* ------------------------------------------------------------------------- */
                //Leistungsabdruck des Rückkühlkreislaufs bei KKM
                /* ------------------------------------------------------------------------- */
                if(theGenerator.enumCompressionChiller == (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.Chiller.CompressionChiller)
                {
                    //Rückkühlkreislauf muss immer nach Berechnung des Kälteerzeugers berechnet werden, denn es wird QdotSK gesucht
                    //und für letztere muss EER bzw. zeta ermittelt sein

                    if (EER > 0f) //Rückkühlkreislauf bei EER vorhanden
                        pGenerator.fQdot_R_outg = Qdot_c_x_max * (1f + (1f / EER));

                    // This block runs only when the generator's enumCompressionChiller field
                    // equals the compression-chiller value. Because the switch leaves at most one
                    // of EER and zeta positive, at most one formula applies: recooling load =
                    // maximum cooling load × (1 + 1/efficiency). For example, 100 kW with EER 4
                    // gives 125 kW. With both at zero, fQdot_R_outg keeps its previous value.
                    if (zeta > 0f) //Rückkühlkreislauf bei zeta vorhanden
                        pGenerator.fQdot_R_outg = Qdot_c_x_max * (1f + (1f / zeta));


                    // Specific electrical demand of the recooling, looked up by recooling type,
                    // recooling circuit and whether an additional silencer is present.
                    float _q_R_elektr = theAdditionalInterfaces.theP7MethodParameters.Get_q_R_elektr(theGenerator.enumRecooling, theGenerator.enumRecoolingCircuit, theGenerator.bAdditionalSilencer);
                    // Same sentinel rule as for EER and zeta.
                    if (_q_R_elektr <= -99f)
                    {
                        if (this.theAdditionalInterfaces.theEvents != null)
                            this.theAdditionalInterfaces.theEvents.TriggerError(pGenerator.strObjectID, pGenerator.strName,
                                                                                (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError,
                                                                                "P7_Calculator_Error_0001",
                                                                                "q_R_elektr für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabelle 28.", false);
                        // A zero here makes every monthly recooling electricity value zero.
                        pGenerator.fq_R_elektr = 0f;
                    }
                    else
                    {
                        pGenerator.fq_R_elektr = _q_R_elektr;
                    }
                    // fQ_C_f_rückkühlkreis_elektrisch
                    for(short monthcounter = 0; monthcounter < 12; monthcounter++)
                    {
                        // The recooling operating hours are taken over unchanged from the month's
                        // cold operating hours.
                        pGenerator.ft_R_op[monthcounter] = pOP.Monthly[monthcounter].ft_C_op;
                        // Monthly recooling electricity = recooling load × specific demand ×
                        // f_R_AV × operating hours. For example, 125 kW × 0.03 × 1.0 × 200 h = 750
                        // kWh.
                        pGenerator.fQ_C_f_R_elektr[monthcounter] = pGenerator.fQdot_R_outg * pGenerator.fq_R_elektr * pOP.ff_R_AV * pGenerator.ft_R_op[monthcounter];
                        // The annual sum is added onto whatever fQ_C_f_R_elektr_a holds on entry;
                        // this method does not reset it first.
                        pGenerator.fQ_C_f_R_elektr_a += pGenerator.fQ_C_f_R_elektr[monthcounter];
                    }
                }
            }


        /// <summary>
        /// PLV_AV, f_R_AV pro Kaltwasserkreis (Circuit)
        /// </summary>
        protected internal virtual void GetGenerationParameterCircuit(P7Circuit pCircuit, P7ColdGenerationUnit pUnit, float pContribution, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            //Pro Zone vom Kaltwasser
            float PLV_AV_Zone = 0f;
            // f_R_AV_Zone holds each zone's looked-up factor: PLV_AV in the first pass, f_R_AV in
            // the second. PLV_AV_Zone is first the weighted sum and then the average.
            float f_R_AV_Zone = 0f;
            // Running sum of the weights that the weighted sum is divided by.
            float f_R_AV_Zone_Anteil = 0f;

            // First pass: PLV_AV weighted by each zone's annual cooling demand from the P2
            // results, times the relation's contribution share.
            foreach (P0ZoneRelation theRel in pCircuit.OperatingData.ZoneRelationColdWater)
            {
                DIN18599DataModel.P0GeneralModel.P0Zone theZone = pBuilding.GetZone(theRel.strZoneID);
                // A zone id that resolves to no zone ends the whole loop, so the relations after
                // it are not counted.
                if (theZone == null) { break; }
                // The lookup uses the circuit's own type and configuration plus the zone's
                // user-profile value for P7.
                f_R_AV_Zone = theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV(pCircuit.enCircuitType,
                                                                                       pCircuit.OperatingData.Configuration.enumSystemType,
                                                                                       pCircuit.OperatingData.enumHumidificationRequirement,
                                                                                       pCircuit.OperatingData.enumTypeHeatRecovery,
                                                                                       theZone.BoundaryCondition.UserProfile.sCharacteristic_Value_Table_for_P7,
                                                                                       pCircuit.OperatingData.Configuration.enumColdWaterInlet,
                                                                                       pCircuit.OperatingData.Configuration.enumRecooling);
                // The per-zone check uses a strict < -99. On failure, fPLV_AV is set to 0 and the
                // error reported, but the loop carries on, and the averaged result stored further
                // down replaces that 0.
                if (f_R_AV_Zone < -99f)
                {
                    if (this.theAdditionalInterfaces.theEvents != null)
                        this.theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName,
                                                                            (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError,
                                                                            "P7_Calculator_Error_0001",
                                                                            "PLV_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15.", false);
                    pCircuit.OperatingData.fPLV_AV = 0f;
                }
                // Example: zone A with PLV_AV 1.2, demand 10000 kWh and share 1 adds 12000 to the
                // sum and 10000 to the weights. Zone B with 0.8, 5000 kWh and share 0.5 adds 2000
                // and 2500. The division below then gives 14000 / 12500 = 1.12.
                PLV_AV_Zone = PLV_AV_Zone + f_R_AV_Zone * theZone.P2Results.Q_c_b_a.fValue * theRel.fContribution;
                f_R_AV_Zone_Anteil = f_R_AV_Zone_Anteil + theZone.P2Results.Q_c_b_a.fValue * theRel.fContribution;
            }

            //Pro Zone vom Kaltwasser für RLT
            foreach (P0ZoneRelation theRel in pCircuit.OperatingData.ZoneRelationColdWaterForAC)
            {
                // Relations from the air-handling cold-water list. A missing zone stops only this
                // loop.
                DIN18599DataModel.P0GeneralModel.P0Zone theZone = pBuilding.GetZone(theRel.strZoneID);
                if (theZone == null) { break; }
                f_R_AV_Zone = theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV(pCircuit.enCircuitType,
                                                                                       pCircuit.OperatingData.Configuration.enumSystemType,
                                                                                       pCircuit.OperatingData.enumHumidificationRequirement,
                                                                                       pCircuit.OperatingData.enumTypeHeatRecovery,
                                                                                       theZone.BoundaryCondition.UserProfile.sCharacteristic_Value_Table_for_P7,
                                                                                       pCircuit.OperatingData.Configuration.enumColdWaterInlet,
                                                                                       pCircuit.OperatingData.Configuration.enumRecooling);
                if (f_R_AV_Zone < -99f)
                {
                    if (this.theAdditionalInterfaces.theEvents != null)
                        this.theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName,
                                                                            (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError,
                                                                            "P7_Calculator_Error_0001",
                                                                            "PLV_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15.", false);
                    pCircuit.OperatingData.fPLV_AV = 0f;
                }
                // Weighted by the P3 air-handling cooling demand fQ_V_c_b. A zone without P3
                // results is looked up but adds nothing to the sum or the weights.
                if (theZone.P3Results != null)
                {
                    PLV_AV_Zone = PLV_AV_Zone + f_R_AV_Zone * theZone.P3Results.fQ_V_c_b.fValue * theRel.fContribution;
                    f_R_AV_Zone_Anteil = f_R_AV_Zone_Anteil + theZone.P3Results.fQ_V_c_b.fValue * theRel.fContribution;
                }
            }

            // If no positive weight was collected (no relations, zero demands, or a missing first
            // zone), PLV_AV becomes 0 instead of dividing by zero.
            if (f_R_AV_Zone_Anteil > 0)
            {
                PLV_AV_Zone = PLV_AV_Zone / f_R_AV_Zone_Anteil;
            }
            else
            {
                PLV_AV_Zone = 0f;
            }


            // The average can only reach -99 or less if the looked-up values did; then the error
            // is reported again and 0 is stored.
            if (PLV_AV_Zone <= -99f)
            {
                if (this.theAdditionalInterfaces.theEvents != null)
                    this.theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName,
                                                                        (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError,
                                                                        "P7_Calculator_Error_0001",
                                                                        "PLV_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15.", false);
                pCircuit.OperatingData.fPLV_AV = 0f;
            }
            else
            {
                pCircuit.OperatingData.fPLV_AV = PLV_AV_Zone;
            }

            //für f_R_AV
            PLV_AV_Zone = 0f;
            // The f_R_AV pass reuses both accumulators, so they are cleared. f_R_AV_Zone needs no
            // reset because it is reassigned for each zone.
            f_R_AV_Zone_Anteil = 0f;

            // In this pass the weights are the zones' maximum cooling loads (P2 Qdot_c_max_res)
            // times the share, not annual demands. No per-zone sentinel check is made here.
            foreach (P0ZoneRelation theRel in pCircuit.OperatingData.ZoneRelationColdWater)
            {
                DIN18599DataModel.P0GeneralModel.P0Zone theZone = pBuilding.GetZone(theRel.strZoneID);
                // A missing zone again ends the loop.
                if (theZone == null) { break; }
                f_R_AV_Zone = theAdditionalInterfaces.theP7MethodParameters.Get_f_R_AV(pCircuit.enCircuitType,
                                                                                       pCircuit.OperatingData.Configuration.enumSystemType,
                                                                                       pCircuit.OperatingData.enumHumidificationRequirement,
                                                                                       pCircuit.OperatingData.enumTypeHeatRecovery,
                                                                                       theZone.BoundaryCondition.UserProfile.sCharacteristic_Value_Table_for_P7,
                                                                                       pCircuit.OperatingData.Configuration.enumColdWaterInlet,
                                                                                       pCircuit.OperatingData.Configuration.enumRecooling);
                PLV_AV_Zone = PLV_AV_Zone + f_R_AV_Zone * theZone.P2Results.Qdot_c_max.fQdot_c_max_res * theRel.fContribution;
                f_R_AV_Zone_Anteil = f_R_AV_Zone_Anteil + theZone.P2Results.Qdot_c_max.fQdot_c_max_res * theRel.fContribution;
            }

            //Pro Zone vom Kaltwasser für RLT
            foreach (P0ZoneRelation theRel in pCircuit.OperatingData.ZoneRelationColdWaterForAC)
            {
                DIN18599DataModel.P0GeneralModel.P0Zone theZone = pBuilding.GetZone(theRel.strZoneID);
                if (theZone == null) { break; }
                f_R_AV_Zone = theAdditionalInterfaces.theP7MethodParameters.Get_f_R_AV(pCircuit.enCircuitType,
                                                                                       pCircuit.OperatingData.Configuration.enumSystemType,
                                                                                       pCircuit.OperatingData.enumHumidificationRequirement,
                                                                                       pCircuit.OperatingData.enumTypeHeatRecovery,
                                                                                       theZone.BoundaryCondition.UserProfile.sCharacteristic_Value_Table_for_P7,
                                                                                       pCircuit.OperatingData.Configuration.enumColdWaterInlet,
                                                                                       pCircuit.OperatingData.Configuration.enumRecooling);
                // Air-handling zones are weighted by the P3 maximum air-handling cooling load, and
                // skipped without P3 results.
                if(theZone.P3Results != null)
                {
                    PLV_AV_Zone = PLV_AV_Zone + f_R_AV_Zone * theZone.P3Results.fQdot_c_ac_max * theRel.fContribution;
                    f_R_AV_Zone_Anteil = f_R_AV_Zone_Anteil + theZone.P3Results.fQdot_c_ac_max * theRel.fContribution;
                }
            }

            // Same zero-weight fallback as for PLV_AV: the result becomes 0.
            if (f_R_AV_Zone_Anteil > 0)
            {
                PLV_AV_Zone = PLV_AV_Zone / f_R_AV_Zone_Anteil;
            }
            else
            {
                PLV_AV_Zone = 0f;
            }


            if (PLV_AV_Zone <= -99f)
            {
                if (this.theAdditionalInterfaces.theEvents != null)
                    this.theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName,
                                                                        (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError,
                                                                        "P7_Calculator_Error_0001",
                                                                        "f_R_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15.", false);
                pCircuit.OperatingData.ff_R_AV = 0f;
            }
            else
            {
                // Stored as ff_R_AV, the field CalculateGeneration multiplies into the monthly
                // recooling electricity when given this operating data.
                pCircuit.OperatingData.ff_R_AV = PLV_AV_Zone;
            }


        }

        /// <summary>
        /// PLV_AV, f_R_AV pro Kaltwassererzeugungseinheit
        /// </summary>
        protected internal virtual void GetGenerationParameterUnit(P7ColdGenerationUnit pUnit, float pContribution, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            //Pro Zone vom Kaltwasser
            float PLV_AV_Zone = 0f;
            // Same two-pass weighting as GetGenerationParameterCircuit, but over the unit's own
            // zone relations. The circuit type is fixed per list (ColdWater for direct zones,
            // ColdWaterForAC for air-handling zones) instead of being taken from a circuit, and
            // only the averaged values are checked against the sentinel.
            float f_R_AV_Zone = 0f;
            float f_R_AV_Zone_Anteil = 0f;

            foreach (P0ZoneRelation theRel in pUnit.OperatingData.ZoneRelationColdWater)
            {
                DIN18599DataModel.P0GeneralModel.P0Zone theZone = pBuilding.GetZone(theRel.strZoneID);
                // A zone id without a zone ends this loop; later relations are ignored.
                if (theZone == null) { break; }
                f_R_AV_Zone = theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV(CircuitType.ColdWater,
                                                                                       pUnit.OperatingData.Configuration.enumSystemType,
                                                                                       pUnit.OperatingData.enumHumidificationRequirement,
                                                                                       pUnit.OperatingData.enumTypeHeatRecovery,
                                                                                       theZone.BoundaryCondition.UserProfile.sCharacteristic_Value_Table_for_P7,
                                                                                       pUnit.OperatingData.Configuration.enumColdWaterInlet,
                                                                                       pUnit.OperatingData.Configuration.enumRecooling);
                // Weight: annual cooling demand from P2 × the relation's share.
                PLV_AV_Zone = PLV_AV_Zone + f_R_AV_Zone * theZone.P2Results.Q_c_b_a.fValue * theRel.fContribution;
                f_R_AV_Zone_Anteil = f_R_AV_Zone_Anteil + theZone.P2Results.Q_c_b_a.fValue * theRel.fContribution;
            }

            //Pro Zone vom Kaltwasser für RLT
            foreach (P0ZoneRelation theRel in pUnit.OperatingData.ZoneRelationColdWaterForAC)
            {
                DIN18599DataModel.P0GeneralModel.P0Zone theZone = pBuilding.GetZone(theRel.strZoneID);
                // A missing zone stops only the air-handling loop.
                if (theZone == null) { break; }
                f_R_AV_Zone = theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV(CircuitType.ColdWaterForAC,
                                                                                       pUnit.OperatingData.Configuration.enumSystemType,
                                                                                       pUnit.OperatingData.enumHumidificationRequirement,
                                                                                       pUnit.OperatingData.enumTypeHeatRecovery,
                                                                                       theZone.BoundaryCondition.UserProfile.sCharacteristic_Value_Table_for_P7,
                                                                                       pUnit.OperatingData.Configuration.enumColdWaterInlet,
                                                                                       pUnit.OperatingData.Configuration.enumRecooling);
                // Without P3 results the zone contributes neither to the sum nor to the weights.
                if (theZone.P3Results != null)
                {
                    PLV_AV_Zone = PLV_AV_Zone + f_R_AV_Zone * theZone.P3Results.fQ_V_c_b.fValue * theRel.fContribution;
                    f_R_AV_Zone_Anteil = f_R_AV_Zone_Anteil + theZone.P3Results.fQ_V_c_b.fValue * theRel.fContribution;
                }
            }

            // With no positive weight the result is 0 instead of a division by zero.
            if (f_R_AV_Zone_Anteil > 0)
            {
                PLV_AV_Zone = PLV_AV_Zone / f_R_AV_Zone_Anteil;
            }
            else
            {
                PLV_AV_Zone = 0f;
            }


            // Only the averaged value is checked against the -99 sentinel here.
            if (PLV_AV_Zone <= -99f)
            {
                if (this.theAdditionalInterfaces.theEvents != null)
                    this.theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName,
                                                                        (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError,
                                                                        "P7_Calculator_Error_0001",
                                                                        "PLV_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15.", false);
                pUnit.OperatingData.fPLV_AV = 0f;
            }
            else
            {
                // Stored where CalculateGeneration reads fPLV_AV, unless the generator supplies
                // external PLV_AV data.
                pUnit.OperatingData.fPLV_AV = PLV_AV_Zone;
            }

            //für f_R_AV
            PLV_AV_Zone = 0f;
            // Accumulators are cleared for the f_R_AV pass.
            f_R_AV_Zone_Anteil = 0f;

            foreach (P0ZoneRelation theRel in pUnit.OperatingData.ZoneRelationColdWater)
            {
                DIN18599DataModel.P0GeneralModel.P0Zone theZone = pBuilding.GetZone(theRel.strZoneID);
                if (theZone == null) { break; }
                f_R_AV_Zone = theAdditionalInterfaces.theP7MethodParameters.Get_f_R_AV(CircuitType.ColdWater,
                                                                                       pUnit.OperatingData.Configuration.enumSystemType,
                                                                                       pUnit.OperatingData.enumHumidificationRequirement,
                                                                                       pUnit.OperatingData.enumTypeHeatRecovery,
                                                                                       theZone.BoundaryCondition.UserProfile.sCharacteristic_Value_Table_for_P7,
                                                                                       pUnit.OperatingData.Configuration.enumColdWaterInlet,
                                                                                       pUnit.OperatingData.Configuration.enumRecooling);
                // Weight: maximum cooling load from P2 × the share.
                PLV_AV_Zone = PLV_AV_Zone + f_R_AV_Zone * theZone.P2Results.Qdot_c_max.fQdot_c_max_res * theRel.fContribution;
                f_R_AV_Zone_Anteil = f_R_AV_Zone_Anteil + theZone.P2Results.Qdot_c_max.fQdot_c_max_res * theRel.fContribution;
            }

            //Pro Zone vom Kaltwasser für RLT
            foreach (P0ZoneRelation theRel in pUnit.OperatingData.ZoneRelationColdWaterForAC)
            {
                DIN18599DataModel.P0GeneralModel.P0Zone theZone = pBuilding.GetZone(theRel.strZoneID);
                if (theZone == null) { break; }
                f_R_AV_Zone = theAdditionalInterfaces.theP7MethodParameters.Get_f_R_AV(CircuitType.ColdWaterForAC,
                                                                                       pUnit.OperatingData.Configuration.enumSystemType,
                                                                                       pUnit.OperatingData.enumHumidificationRequirement,
                                                                                       pUnit.OperatingData.enumTypeHeatRecovery,
                                                                                       theZone.BoundaryCondition.UserProfile.sCharacteristic_Value_Table_for_P7,
                                                                                       pUnit.OperatingData.Configuration.enumColdWaterInlet,
                                                                                       pUnit.OperatingData.Configuration.enumRecooling);
                // Air-handling weight: P3 maximum air-handling cooling load × the share, skipped
                // when P3 results are missing.
                if(theZone.P3Results != null)
                {
                    PLV_AV_Zone = PLV_AV_Zone + f_R_AV_Zone * theZone.P3Results.fQdot_c_ac_max * theRel.fContribution;
                    f_R_AV_Zone_Anteil = f_R_AV_Zone_Anteil + theZone.P3Results.fQdot_c_ac_max * theRel.fContribution;
                }
            }

            // Same zero-weight fallback as in the PLV_AV pass.
            if (f_R_AV_Zone_Anteil > 0)
            {
                PLV_AV_Zone = PLV_AV_Zone / f_R_AV_Zone_Anteil;
            }
            else
            {
                PLV_AV_Zone = 0f;
            }


            if (PLV_AV_Zone <= -99f)
            {
                if (this.theAdditionalInterfaces.theEvents != null)
                    this.theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName,
                                                                        (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError,
                                                                        "P7_Calculator_Error_0001",
                                                                        "f_R_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15.", false);
                pUnit.OperatingData.ff_R_AV = 0f;
            }
            else
            {
                // Stored as ff_R_AV on the unit's operating data for the recooling calculation in
                // CalculateGeneration.
                pUnit.OperatingData.ff_R_AV = PLV_AV_Zone;
            }


        }

        #endregion
    }


}
