/*
 * Works out how a heat-generation unit operates. GetConfigurationUnit walks the unit's generators
 * and builds an operating configuration: boiler, solar, heat-pump and CHP flags, a pump-management
 * factor, and design flow and return temperatures. It also sets heat-pump and sink-air flags on
 * linked DHW and residential-ventilation units, and copies design temperatures onto solar
 * generators. CalcMediumTemperature reads op.Configuration, the same kind of object, and turns the
 * design pair and each month's load ratio fbeta_h into monthly flow, return and mean circuit
 * temperatures. It then adjusts those temperatures for AC, chiller and DHW-station supply before
 * totalling the months.
 */
using System;
using System.Linq;
using DIN18599DataModel.DIN18599Utilities;

namespace DIN18599P58Calculator
{
    /// <summary>
    /// Calculation Method Operating Generation.
    /// </summary>
    class CalculatorOperating_DIN_V_18599_5_2007_12 : P58CalculatorOperatingData
    {
        #region Construktor
        /// <summary>
        /// Contructor
        /// </summary>
        /// <param name="additionalInterfaces"></param>
        protected internal CalculatorOperating_DIN_V_18599_5_2007_12(BeldeRen.AdditionalInterfaces additionalInterfaces)
            : base (additionalInterfaces)
        {
        }
        #endregion

        /// <summary>
        /// Calculation of the medium temperature level.
        /// </summary>
        /// <param name="op"></param>
        /// <param name="pGen"></param>
        protected internal override void CalcMediumTemperature(DIN18599DataModel.P58HeatingDHWSystems.P5OperatingData op, DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent pGen = null)
        {
            /// <remarks>6 Berechnung des Temperaturniveaus
            /// 6.1 Standard-Auslegungstemperaturen
            /// Standard-Auslegungstemperaturen Vorlauf und Rücklauf (
            /// V
            /// fs und 
            /// Rfs in
            /// °C) sind für Kessel, Wärmepumpen und KWK-Anlagen 70/55 bzw. für 
            /// Solaranlagen 65/45, falls keine Informationen über die Anlage vorliegen. 
            /// Ist der Heizkreisübergang auf einen RLT-Kreis bezogen, gilt 35/28.
            /// </remarks>
            if (op.RVConfiguration.bRVUnitSupply || op.Configuration.bACUnitSupply)
            {
                // Only RV or AC supply forces the exponent divisor to 1.3. Otherwise fn keeps
                // whatever op already holds. If fn is zero or less and the boiler is not
                // constant-temperature, the part-load branch below is skipped and the monthly flow
                // and return values stay as they were.
                op.fn = 1.3f;
            }

            #region Constant temperature boiler
            // A constant-temperature boiler ignores part load. Every month gets a 70 °C circuit
            // temperature and the configured flow/return pair, and the fn branch is skipped.
            if (op.Configuration.bConstantTemperatureBoiler)
            {
                op.ftheta_HK_A = 70;
                // The annual spread and the excess over the setpoint still come from the
                // configured pair. For example, 70/55 with a setpoint of 20 gives 15 and 42.5.
                op.fdeltatheta_HK = op.Configuration.ftheta_VA - op.Configuration.ftheta_RA;
                op.fdeltatheta_A = (op.Configuration.ftheta_VA + op.Configuration.ftheta_RA) / 2 - op.ftheta_i_h_soll;

                for (short i = 0; i < 12; i++)
                {
                    op.Monthly[i].ftheta_HK_h = 70;
                    op.Monthly[i].fdeltatheta_HK = op.Configuration.ftheta_VA - op.Configuration.ftheta_RA;

                    op.Monthly[i].ftheta_VL = op.Configuration.ftheta_VA;
                    op.Monthly[i].ftheta_RL = op.Configuration.ftheta_RA;
                }
            }
            #endregion

            #region Heat supply system || RV, RLT || Heizkreisübergabe
            else if (op.fn > 0)
            {
                #region Lower temperature level from generator
                if (pGen != null && pGen.bLowerTemperatureLevel)
                {
                    // This writes into op.Configuration itself, so the generator's lower design
                    // pair stays on the configuration after this call.
                    op.Configuration.ftheta_VA = pGen.ftheta_VA;
                    op.Configuration.ftheta_RA = pGen.ftheta_RA;
                }
                #endregion

                #region Default
                // Flow and return are checked independently. A value at or below 0.001 counts as
                // unset and is replaced by 70 for flow or 55 for return.
                if (op.Configuration.ftheta_VA <= 0.001)
                {
                    op.Configuration.ftheta_VA = 70;
                }
                if (op.Configuration.ftheta_RA <= 0.001)
                {
                    op.Configuration.ftheta_RA = 55;
                }
                #endregion

                // These are annual design values. With 70/55 and a setpoint of 20, the mean is
                // 62.5, the spread 15 and the excess 42.5.
                op.ftheta_HK_A = (op.Configuration.ftheta_VA + op.Configuration.ftheta_RA) / 2;
                op.fdeltatheta_HK = op.Configuration.ftheta_VA - op.Configuration.ftheta_RA;
                op.fdeltatheta_A = (op.Configuration.ftheta_VA + op.Configuration.ftheta_RA) / 2 - op.ftheta_i_h_soll;

                for (short i = 0; i < 12; i++)
                {
                    // Months with any load scale the design pair toward the room setpoint. Months
                    // with no load fall to the setpoint itself.
                    if (op.Monthly[i].fbeta_h > 0)
                    {
                        // Both temperatures shrink toward the setpoint by the factor
                        // fbeta_h^(1/fn). Example: 70/55, setpoint 20, fbeta_h 0.5, fn 1.3 give a
                        // factor of about 0.587, flow ≈ 49.4, return ≈ 40.5, spread ≈ 8.8 and mean
                        // ≈ 45.0.
                        op.Monthly[i].ftheta_VL = ((op.Configuration.ftheta_VA - op.ftheta_i_h_soll) * (float)Math.Pow(op.Monthly[i].fbeta_h, 1 / op.fn)) + op.ftheta_i_h_soll;
                        op.Monthly[i].ftheta_RL = ((op.Configuration.ftheta_RA - op.ftheta_i_h_soll) * (float)Math.Pow(op.Monthly[i].fbeta_h, 1 / op.fn)) + op.ftheta_i_h_soll;
                        op.Monthly[i].fdeltatheta_HK = op.Monthly[i].ftheta_VL - op.Monthly[i].ftheta_RL;

                        op.Monthly[i].ftheta_HK_h = 0.5f * (op.Monthly[i].ftheta_VL + op.Monthly[i].ftheta_RL);

                        // With an overflow valve, the effective return is lifted halfway toward
                        // the flow. In the example above it becomes ≈ 45.0, and ftheta_HK_UESV ≈
                        // 47.2. Without a valve, the effective return equals the plain return.
                        if (op.bHasOverflowValveOrEqual)
                        {
                            op.Monthly[i].ftheta_RL_UESV = op.Monthly[i].ftheta_RL + 0.5f * (op.Monthly[i].ftheta_VL - op.Monthly[i].ftheta_RL);
                        }
                        else
                        {
                            op.Monthly[i].ftheta_RL_UESV = op.Monthly[i].ftheta_RL;
                        }
                        op.Monthly[i].ftheta_HK_UESV = 0.5f * (op.Monthly[i].ftheta_VL + op.Monthly[i].ftheta_RL_UESV);
                    }
                    else
                    {
                        // In an unloaded month flow and return both equal the setpoint, so the
                        // spread is 0. The two overflow-valve fields are not written in this
                        // branch and keep their previous values.
                        op.Monthly[i].ftheta_VL = op.ftheta_i_h_soll;
                        op.Monthly[i].ftheta_RL = op.ftheta_i_h_soll;
                        op.Monthly[i].fdeltatheta_HK = op.Monthly[i].ftheta_VL - op.Monthly[i].ftheta_RL;

                        op.Monthly[i].ftheta_HK_h = 0.5f * (op.Monthly[i].ftheta_VL + op.Monthly[i].ftheta_RL);
                    }
                }
            }
            #endregion

            // Supply unit ac unit
            for (short i = 0; i < 12; i++)
            {
                // Temperatur in HKV with calculated ACUnitSupply temperatures
                op.Monthly[i].ftheta_HK = op.Monthly[i].ftheta_HK_h;
                // In months where the AC unit is supplied, the mean of that month's AC flow/return
                // pair raises the circuit temperature if it is higher. The annual fdeltatheta_HK
                // becomes a running maximum over the AC spreads of all such months.
                if (op.Configuration.bACUnitSupply && (op.Monthly[i].ft_x_ACUnitSupply > 0))
                {
                    float temperatureAC = (op.Configuration.ftheta_h_ac_VL[i] + op.Configuration.ftheta_h_ac_RL[i]) / 2;
                    op.fdeltatheta_HK = (float)Math.Max(op.fdeltatheta_HK, op.Configuration.ftheta_h_ac_VL[i] - op.Configuration.ftheta_h_ac_RL[i]);
                    op.Monthly[i].ftheta_HK = (float)Math.Max(temperatureAC, op.Monthly[i].ftheta_HK_h);
                }

                // Supply unit chiller unit
                // Temperatur in HKV with calculated ChillerUnitSupply temperatures
                if (op.Configuration.bChillerUnitSupply && (op.Monthly[i].ft_x_ColdUnitSupply > 0))
                {
                    // Chiller supply uses one fixed pair for every month. The maximum is taken
                    // against ftheta_HK_h, not against the value the AC branch set, so when both
                    // apply in a month this result replaces the AC one.
                    float temperatureAC = (op.Configuration.ftheta_r_Nutz + op.Configuration.ftheta_r_Nutz_RL) / 2;
                    op.fdeltatheta_HK = (float)Math.Max(op.fdeltatheta_HK, op.Configuration.ftheta_r_Nutz - op.Configuration.ftheta_r_Nutz_RL);
                    op.Monthly[i].ftheta_HK = (float)Math.Max(temperatureAC, op.Monthly[i].ftheta_HK_h);
                }

                // Supply unit wwh sector
                if (op.Configuration.bConnectedToDHWStation)
                {
                    // With a DHW station the return comes from CalcDeltaThetaRL for the month. The
                    // configuration's return is overwritten on every pass, so after the loop it
                    // holds the value for month index 11. The mean is then recomputed from flow
                    // and the new return, which replaces any AC or chiller adjustment for that
                    // month.
                    op.Monthly[i].ftheta_RL = CalcDeltaThetaRL(op, i);
                    op.Configuration.ftheta_RA = CalcDeltaThetaRL(op, i);
                    op.Monthly[i].ftheta_HK = (op.Monthly[i].ftheta_VL + op.Monthly[i].ftheta_RL) / 2;
                }
            }
            // Runs once, after all twelve months have their final values.
            op.AddUpMonth();
        }

        /// <summary>
        /// Detemine configuration of generating unit
        /// </summary>
        /// <param name="pUnit"></param>
        /// <param name="pBuilding"></param>
        /// <returns></returns>
        protected internal override DIN18599DataModel.P58HeatingDHWSystems.P5OperatingConfiguration GetConfigurationUnit(DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit pUnit, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            /// <remarks>5.2 Betreiberkonfiguration
            /// Es wird unterschieden zwischen den Anlagenkonfigurationen:
            /// Wärmeerzeuger(-Gruppen) mit Wärmepumpe(en);
            /// Wärmeerzeuger(-Gruppen) mit Solarthermieanlage(n);
            /// Kombination von Wärmeerzeugern.
            /// Einzelne Wärmeerzeuger sowie jedes Wärmepumpensystem stellen dabei verschiedene Konfigurationen dar.
            /// Die Anlagenkonfigurationen sind innerhalb einer Wärmeversorgungsanlage klar voneinander getrennt,
            /// d.h. weder wird Wärme von Wärmepumpen und von anderen Anlagen in die gleiche(n) Wärmequelle(n) eingespeist,
            /// noch wird Wärme von Solarthermieanlagen bzw. deren solaren Erträgen für die Regeneration genutzt,
            /// die zu einer anderen Konfiguration gehören.
            /// Ausnahme ist hier die Einbindung von Solarthermieanlagen in Anlagen zur Trinkwassererwärmung, bei denen die Überführung von
            /// Temperaturerhitzungen auf andere Speicher direkt zwischen Wärmespeichern stattfinden.
            ///
            /// Als ein(e) Wärmeerzeuger(-Gruppe) mit Wärmepumpe ist folgende Konfiguration jederzeit zulässig:
            /// eine oder mehrere Wärmepumpen mit gepuffertem oder ungepuffertem Quellenkreis, an einen oder mehrere Wärmeverteilkreise angeschlossen.
            /// Bei Wärmepumpen kann zwischen Soletemperaturen in Abhängigkeit der Erzeugerkategorie (s.a. Tabelle 4)
            /// und der Jahreszeit (unten Fall 9 bzw. 10) oder (Alternativ mit einem mittleren Temperaturniveau von T_55 = 4°C) unterschieden werden.
            /// Tabelle 4 Betriebsweise der Wärmepumpen (untere Soletemperatur bzw. obere Lufttemperatur)
            ///  Variabel für Fall 9 und 10 (siehe nachfolgende Berechnung)| Konstant T_55 = 4°C
            /// Sole Erdreich| Sole Hybrid| Luft (Sommerbetrieb)| Sole Erdreich| Sole Hybrid| Luft (Sommerbetrieb)
            /// 8 °C| 12 °C| 15 °C| 4 °C| 4 °C| 4 °C
            ///Bei Systemen mit mehreren Wärmepumpen gilt:
            ///sofern im Heizbetrieb Wärmepumpen im gleichen ungepufferten Quellenkreis liegen, erfolgen die Berechnungen zunächst für jede Wärmepumpe einzeln.
            ///Über eine flächenbezogene Gewichtung gehen diese dann in den entsprechend umgekehrt proportionalen Jahresnutzungsgrad des gesamten Quellenkreises ein.
            ///Gleiches gilt für die Ermittlungen der Hilfsenergie.
            ///In den nachfolgenden Berechnungsweisen werden diese einzelnen Wärmepumpen eines Quellenkreises zunächst gleichermaßen behandelt („Wärmepumpe(n)“, „Quellenkreis(e)“).
            /// </remarks>
            DIN18599DataModel.P58HeatingDHWSystems.P5OperatingConfiguration config = new DIN18599DataModel.P58HeatingDHWSystems.P5OperatingConfiguration();

            // Counts only Boiler and DHWGasFlowHeater generators. A count above one marks a
            // multi-generator plant at the end.
            int generatorsHeatSupply = 0;
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent headGC in pUnit.Generators)
            {
                switch (headGC.enumGenerationType)
                {
                    #region GenerationType Boiler
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.Boiler:
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.DHWGasFlowHeater:
                        // Generators of these two types are cast to the boiler component, and the
                        // factor is looked up from their pump-management setting.
                        config.ff_d_PM = theAdditionalInterfaces.theP58MethodParameters.Get_f_d_PM(((DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent)headGC).enumPumpmanagement);
                        generatorsHeatSupply += 1;

                        // Flags in this switch are only ever set to true, apart from the biomass
                        // case, so several boilers add their flags together. A boiler type not
                        // listed here adds no flag.
                        switch (((DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoiler)headGC.Generator).enumBoilerType)
                        {
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.StandardBoiler:
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.SolidFuelBoiler:
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.VariableBoiler:
                                {
                                    // A standard, solid-fuel or variable boiler with a blender
                                    // sets the blender flag instead of the constant-temperature
                                    // flag.
                                    if (((DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent)headGC).bConstantTemperatureBoilerWithBlender)
                                    {
                                        config.bConstantTemperatureBoilerBlender = true;
                                    }
                                    else
                                    {
                                        config.bConstantTemperatureBoiler = true;
                                    }
                                    break;
                                }
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.CondensingBoiler:
                                {
                                    config.bCondensingBoiler = true;
                                    break;
                                }
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.BiomassBoiler:
                                {
                                    DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent headGC_boiler = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent)headGC;
                                    // A biomass boiler clears a constant-temperature flag set by
                                    // any earlier boiler in the list. A later standard boiler can
                                    // set it again.
                                    config.bConstantTemperatureBoiler = false;
                                    if (headGC_boiler.bConstantTemperatureBoilerWithBlender)
                                    {
                                        config.bConstantTemperatureBoilerBlender = true;
                                    }
                                    config.bBiomassBoiler = true;

                                    // This is written onto the component itself: true when the
                                    // unit has no storage, false when it has one or more.
                                    if (pUnit.Storage.Count > 0)
                                    {
                                        headGC_boiler.bBiomassBoilerAutomaticNoBufferStorage = false;
                                    }
                                    else
                                    {
                                        headGC_boiler.bBiomassBoilerAutomaticNoBufferStorage = true;
                                    }
                                    break;
                                }
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.LowTemperatureCirculatoryCombinationBoiler:
                                {
                                    config.bCombinationBoiler = true;
                                    break;
                                }
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.CondensingCirculatoryCombinationBoiler:
                                {
                                    // A condensing combination boiler counts as both a combination
                                    // boiler and a condensing boiler.
                                    config.bCombinationBoiler = true;
                                    config.bCondensingBoiler = true;
                                    break;
                                }
                        }
                        break;
                    #endregion

                    #region GenerationType Solar
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.Solar:
                        {
                            config.bSolarGeneration = true;
                            break;
                        }
                    #endregion

                    #region GenerationType Heat pump
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPump:
                        {
                            config.bHeatPump = true;
                            break;
                        }
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPumpRV:
                        {
                            // The RV heat-pump flag goes onto the unit's own RVConfiguration, not
                            // onto the returned config.
                            pUnit.OperatingData.RVConfiguration.bHeatPump = true;
                            break;
                        }
                    #endregion

                    #region GenerationType CHP
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.CombinedHeatPowerGeneration:
                        {
                            config.bCHP = true;
                            break;
                        }
                    #endregion
                }
                if (headGC.enumGenerationType != (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.Boiler && headGC.enumGenerationType != (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.DHWGasFlowHeater)
                {
                    // Every non-boiler generator resets the factor to 1, so the final value
                    // depends on list order. [Boiler, Solar] ends at 1, while [Solar, Boiler]
                    // keeps the boiler's factor.
                    config.ff_d_PM = 1;
                }
            }

            // If the heat pump supplies a WWH sector, the operating data in the array of the WWH sector must also be set
            if ((bool)(config.bHeatPump || pUnit.OperatingData.RVConfiguration.bHeatPump))
            {
                // This second pass runs only when a heating or RV heat pump was found. It marks
                // the DHW units those heat pumps are linked to.
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent headGC in pUnit.Generators)
                {
                    if ((bool)(headGC.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPump))
                    {
                        DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent hpGenComp = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent)headGC;
                        // A null or empty link is skipped. Otherwise the DHW unit is looked up by
                        // ID and flagged only if it contains a DHWLinkedToHeating generator.
                        if ((bool)!(hpGenComp.strLinkedDHWUnitID == null || hpGenComp.strLinkedDHWUnitID == ""))
                        {
                            DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit DHWUnit = pBuilding.GetUnitDHW(hpGenComp.strLinkedDHWUnitID);
                            foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent headGC_DHW in DHWUnit.Generators)
                            {
                                if ((bool)(headGC_DHW.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.DHWLinkedToHeating))
                                {
                                    DHWUnit.OperatingData.bHeatPump = true;
                                }
                            }
                        }
                    }
                    if ((bool)(headGC.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPumpRV))
                    {
                        // Same as for a heating heat pump, but the DHW unit gets bHeatPumpRV
                        // instead.
                        DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent hpGenRVComp = (DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent)headGC;
                        if ((bool)!(hpGenRVComp.strLinkedDHWUnitID == null || hpGenRVComp.strLinkedDHWUnitID == ""))
                        {
                            DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit DHWUnit = pBuilding.GetUnitDHW(hpGenRVComp.strLinkedDHWUnitID);
                            foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent headGC_DHW in DHWUnit.Generators)
                            {
                                if ((bool)(headGC_DHW.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.DHWLinkedToHeating))
                                {
                                    DHWUnit.OperatingData.bHeatPumpRV = true;
                                }
                            }
                        }
                    }
                }
            }


            // If a solar generator is present, the temperatures of the last other generator are transferred to the solar generators
            if ((bool)config.bSolarGeneration)
            {
                // Solar generators receive the flow/return pair of the last non-solar generator in
                // list order. If there is none, they get 0/0. These copied values feed the maximum
                // below when no heating heat pump is present.
                float ftheta_VA = 0;
                float ftheta_RA = 0;

                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent headGC in pUnit.Generators)
                {
                    {
                        if ((bool)(headGC.enumGenerationType != (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.Solar))
                        {
                            ftheta_VA = headGC.ftheta_VA;
                            ftheta_RA = headGC.ftheta_RA;
                        }
                    }
                }
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent headGC in pUnit.Generators)
                {
                    if ((bool)(headGC.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.Solar))
                    {
                        headGC.ftheta_VA = ftheta_VA;
                        headGC.ftheta_RA = ftheta_RA;
                    }
                }
            }


            foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent headGC in pUnit.Generators)
            {
                // When a heating heat pump is present, only HeatPump generators set the design
                // temperatures. Otherwise every generator does, solar included. Flow and return
                // are maximised separately, so generators at 70/50 and 60/55 give 70/55.
                if ((bool)(config.bHeatPump && headGC.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPump)
                    || (!(bool)config.bHeatPump))
                {
                    config.ftheta_VA = Math.Max(config.ftheta_VA, headGC.ftheta_VA);
                    config.ftheta_RA = Math.Max(config.ftheta_RA, headGC.ftheta_RA);
                }
                if ((bool)(headGC.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPumpRV)
                    && (DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPump)headGC.Generator != null)
                {
                    // The RV heat-pump type is copied onto the unit, and every RV heat-pump
                    // generator in the list overwrites it in turn.
                    pUnit.OperatingData.RVConfiguration.enumHeatPumpRV = ((DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPump)(headGC.Generator)).enumHeatPumpRV;
                    // Set HK-Berechnung parameter
                    #region sink air
                    if ((bool)(pUnit.OperatingData.RVConfiguration.enumHeatPumpRV == (short)DIN18599DataModel.DIN18599Enumerations.P6Enums.RVHeatPump.AirToAir)
                        || (bool)(pUnit.OperatingData.RVConfiguration.enumHeatPumpRV == (short)DIN18599DataModel.DIN18599Enumerations.P6Enums.RVHeatPump.AirToAirToWater))
                    {
                        // For air-to-air sinks the flag is set on this unit and on each RV unit
                        // reached through its heat-water-for-RV circuits and their emissions'
                        // strIDLink. Circuits or RV units that are not found are skipped.
                        pUnit.OperatingData.RVConfiguration.bHeatPumpSinkAir = true;

                        foreach (DIN18599DataModel.P0GeneralModel.P0CircuitRelation p0Relation in pUnit.OperatingData.CircuitRelationHeatWaterForRV)
                        {
                            DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForRVCircuit heatWaterForRVCircuit = pBuilding.GetCircuitHeatWaterForRV(p0Relation.strCircuitID);
                            if (heatWaterForRVCircuit != null)
                            {
                                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58EmissionComponent EmissionComponent in heatWaterForRVCircuit.Emissions)
                                {
                                    DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit UnitRV = pBuilding.GetUnitRV(EmissionComponent.strIDLink);
                                    if (UnitRV != null)
                                    {
                                        UnitRV.OperatingData.RVConfiguration.bHeatPumpSinkAir = true;
                                    }
                                }
                            }
                        }
                    }
                    #endregion
                    // RV heat-pump temperatures always enter the maximum, whether or not a heating
                    // heat pump is present.
                    config.ftheta_VA = Math.Max(config.ftheta_VA, headGC.ftheta_VA);
                    config.ftheta_RA = Math.Max(config.ftheta_RA, headGC.ftheta_RA);
                }
            }
            #region MultiGeneratorPlant

            // Only the boiler-type generators counted above decide this. Solar, heat pumps and CHP
            // do not.
            if (generatorsHeatSupply > 1)
            {
                config.bMultiGeneratorPlant = true;
            }
            #endregion
            return config;
        }
    }
}
