/*
 * Derives a heating unit's operating configuration from its list of generators, then fills the
 * monthly heating-circuit temperatures. GetConfigurationUnit walks the unit's generators and sets
 * type flags, the pump-management factor and the highest flow and return design temperatures. As
 * side effects it marks linked hot-water units, ventilation units and generator components.
 * CalcMediumTemperature reads such flags and design temperatures from op.Configuration and writes
 * per-month flow, return and mean temperatures into op.Monthly. Both methods override members of
 * the DIN18599P58Calculator base class.
 */
using System;

namespace QuavoNix.P58Calculator2011
{
    class P58CalculatorOperatingData :
        DIN18599P58Calculator.P58CalculatorOperatingData
    {

        /// <summary>
        /// The interfaces object goes straight to the base constructor; GetConfigurationUnit later
        /// reads method parameters through the inherited theAdditionalInterfaces.
        /// </summary>
        protected internal P58CalculatorOperatingData(BeldeRen.AdditionalInterfaces aBeg) : base(aBeg) { }



        /// <summary>
        /// Ermittelt die EnergeBerechnungsgrundlagen des Systems
        /// </summary>
        protected internal override void CalcMediumTemperature(DIN18599DataModel.P58HeatingDHWSystems.P5OperatingData op, DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent pGen = null)
        {
            // Whenever the unit feeds a ventilation or air-conditioning unit, the exponent is
            // forced to 1.3 and overrides what op held. Otherwise op.fn is used as stored, and a
            // value of zero or less skips the variable-temperature branch below.
            if (op.RVConfiguration.bRVUnitSupply || op.Configuration.bACUnitSupply)
            {
                op.fn = 1.3f;
            }

            // Constant-temperature boilers keep the circuit mean at a fixed 70 every month,
            // regardless of load. Only the mean and spread are written, so ftheta_VL and ftheta_RL
            // in op.Monthly keep their previous values.
            if (op.Configuration.bConstantTemperatureBoiler)
            {
                op.ftheta_HK_A = 70F;
                op.fdeltatheta_HK = op.Configuration.ftheta_VA - op.Configuration.ftheta_RA;
                // The mean here is taken from the configured flow and return pair, not from the
                // fixed 70, minus the heating setpoint.
                op.fdeltatheta_A = (op.Configuration.ftheta_VA + op.Configuration.ftheta_RA) / 2 - op.ftheta_i_h_soll;
                for (short i = 0; i < 12; i++)
                {
                    op.Monthly[i].ftheta_HK_h = 70F;
                    op.Monthly[i].fdeltatheta_HK = op.Configuration.ftheta_VA - op.Configuration.ftheta_RA;
                }
            }
            else
            {
                if (op.fn > 0)
                {
                    // A generator flagged for the lower temperature level replaces the design
                    // temperatures. This writes into op.Configuration, so later readers of that
                    // object see the generator's values.
                    if (pGen != null && pGen.bLowerTemperatureLevel)
                    {
                        op.Configuration.ftheta_VA = pGen.ftheta_VA;
                        op.Configuration.ftheta_RA = pGen.ftheta_RA;
                    }

                    // Unset or near-zero design temperatures fall back to 70 flow and 55 return.
                    // That gives a 62.5 mean and a 15 K spread.
                    if (op.Configuration.ftheta_VA <= 1e-3) op.Configuration.ftheta_VA = 70F;
                    if (op.Configuration.ftheta_RA <= 1e-3) op.Configuration.ftheta_RA = 55F;
                    op.ftheta_HK_A = (op.Configuration.ftheta_VA + op.Configuration.ftheta_RA) / 2;
                    op.fdeltatheta_HK = op.Configuration.ftheta_VA - op.Configuration.ftheta_RA;
                    op.fdeltatheta_A = (op.Configuration.ftheta_VA + op.Configuration.ftheta_RA) / 2 - op.ftheta_i_h_soll;


                    for (short i = 0; i < 12; i++)
                    {
                        // Months with load scale the design excess over the setpoint by beta to
                        // the power 1/fn. Example: VA 70, RA 55, setpoint 20, fn 1.3 and beta 0.5
                        // give a factor 0.5^0.769 ≈ 0.587. That yields VL ≈ 49.3, RL ≈ 40.5, a
                        // spread of about 8.8 and a mean of about 44.9.
                        if (op.Monthly[i].fbeta_h > 0)
                        {
                            op.Monthly[i].ftheta_VL = (op.Configuration.ftheta_VA - op.ftheta_i_h_soll) * (float)Math.Pow(op.Monthly[i].fbeta_h, 1 / op.fn) + op.ftheta_i_h_soll;
                            op.Monthly[i].ftheta_RL = (op.Configuration.ftheta_RA - op.ftheta_i_h_soll) * (float)Math.Pow(op.Monthly[i].fbeta_h, 1 / op.fn) + op.ftheta_i_h_soll;
                            op.Monthly[i].fdeltatheta_HK = op.Monthly[i].ftheta_VL - op.Monthly[i].ftheta_RL;
                            op.Monthly[i].ftheta_HK_h = 0.5F * (op.Monthly[i].ftheta_VL + op.Monthly[i].ftheta_RL);

                            //Überströmventil
                            if (op.bHasOverflowValveOrEqual)
                            {
                                // With an overflow valve the return is lifted halfway toward the
                                // flow. In the example above that gives RL_UESV ≈ 44.9 and HK_UESV
                                // ≈ 47.1. Without one, the UESV values equal the plain return and
                                // mean.
                                op.Monthly[i].ftheta_RL_UESV = op.Monthly[i].ftheta_RL + 0.5F * (op.Monthly[i].ftheta_VL - op.Monthly[i].ftheta_RL);
                            }
                            else
                            {
                                op.Monthly[i].ftheta_RL_UESV = op.Monthly[i].ftheta_RL;
                            }
                            op.Monthly[i].ftheta_HK_UESV = 0.5F * (op.Monthly[i].ftheta_VL + op.Monthly[i].ftheta_RL_UESV);
                        }
                        else
                        {
                            // In months with beta zero or less, flow and return sit at the
                            // setpoint, so the spread is zero and the mean equals the setpoint.
                            // The UESV fields are not written in these months.
                            op.Monthly[i].ftheta_VL = op.ftheta_i_h_soll;
                            op.Monthly[i].ftheta_RL = op.ftheta_i_h_soll;
                            op.Monthly[i].fdeltatheta_HK = op.Monthly[i].ftheta_VL - op.Monthly[i].ftheta_RL;
                            op.Monthly[i].ftheta_HK_h = 0.5F * (op.Monthly[i].ftheta_VL + op.Monthly[i].ftheta_RL);
                        }

                    }
                }
            }

            // This loop runs for every configuration, including the constant-temperature case and
            // a non-positive fn. It starts each month's ftheta_HK from ftheta_HK_h.
            for (short i = 0; i < 12; i++)
            {
                op.Monthly[i].ftheta_HK = op.Monthly[i].ftheta_HK_h;
                // In months where the air-conditioning supply runs, the circuit mean is raised to
                // that month's AC flow/return mean when that is higher. The single annual
                // op.fdeltatheta_HK only ever grows, up to the widest spread seen.
                if (op.Configuration.bACUnitSupply && op.Monthly[i].ft_x_ACUnitSupply > 0)
                {
                    var ftheta_HK_AC = (op.Configuration.ftheta_h_ac_VL[i] + op.Configuration.ftheta_h_ac_RL[i]) / 2;
                    op.fdeltatheta_HK = Math.Max(op.fdeltatheta_HK, op.Configuration.ftheta_h_ac_VL[i] - op.Configuration.ftheta_h_ac_RL[i]);
                    op.Monthly[i].ftheta_HK = Math.Max(ftheta_HK_AC, op.Monthly[i].ftheta_HK_h);
                }
                // The chiller supply does the same with the r_Nutz flow and return pair. Its Max
                // compares against ftheta_HK_h rather than the AC-raised value, so in a month with
                // both supplies the chiller result replaces the AC one.
                if (op.Configuration.bChillerUnitSupply && op.Monthly[i].ft_x_ColdUnitSupply > 0)
                {
                    var ftheta_HK_AC = (op.Configuration.ftheta_r_Nutz + op.Configuration.ftheta_r_Nutz_RL) / 2;
                    op.fdeltatheta_HK = Math.Max(op.fdeltatheta_HK, op.Configuration.ftheta_r_Nutz - op.Configuration.ftheta_r_Nutz_RL);
                    op.Monthly[i].ftheta_HK = Math.Max(ftheta_HK_AC, op.Monthly[i].ftheta_HK_h);
                }
            }



            // AddUpMonth runs only after all twelve months hold their final ftheta_HK.
            op.AddUpMonth();
        }


        /// <summary>
        /// Ermittelt die zu benutzende Konfiguration anhand der Erzeuger
        /// </summary>
        /// <param name="pUnit">Die zu benutzende Einheit</param>
        /// <param name="pBuilding">Eine Referenz auf das Gebäude</param>
        /// <returns>Konfiguration der Einheit</returns>
        protected internal override DIN18599DataModel.P58HeatingDHWSystems.P5OperatingConfiguration GetConfigurationUnit(DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit pUnit,
                                                                                                                DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            // A fresh configuration is built on every call. Flags below are only switched on, with
            // one exception: a biomass boiler clears bConstantTemperatureBoiler, which also
            // cancels one set by an earlier standard boiler in the list.
            DIN18599DataModel.P58HeatingDHWSystems.P5OperatingConfiguration conf = new DIN18599DataModel.P58HeatingDHWSystems.P5OperatingConfiguration();
            // Only boiler generators increase this count, so bMultiGeneratorPlant at the end means
            // more than one boiler.
            int cGenerators = 0;

            foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent gen in pUnit.Generators)
            {
                switch (gen.enumGenerationType)
                {
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.Boiler: //Kessel
                        // Each boiler overwrites ff_d_PM with the factor for its pump management.
                        // A later non-boiler resets it to 1, so the surviving value comes from the
                        // last generator in the list.
                        conf.ff_d_PM = theAdditionalInterfaces.theP58MethodParameters.Get_f_d_PM(((DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent)gen).enumPumpmanagement);
                        cGenerators++;

                        switch (((DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoiler)gen.Generator).enumBoilerType)
                        {
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.StandardBoiler: // constant temperature boilers (55, 70, 90 °C)

                                if (((DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent)gen).bConstantTemperatureBoilerWithBlender)
                                    conf.bConstantTemperatureBoilerBlender = true;
                                else
                                    conf.bConstantTemperatureBoiler = true;
                                break;

                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.CondensingBoiler:
                                conf.bCondensingBoiler = true;
                                break;
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.BiomassBoiler:
                                DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent BiomassBoiler = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent)gen;
                                conf.bConstantTemperatureBoiler = false;
                                if (BiomassBoiler.bConstantTemperatureBoilerWithBlender) conf.bConstantTemperatureBoilerBlender = true;
                                conf.bBiomassBoiler = true;
                                // This writes back into the generator component: a biomass boiler
                                // is marked as having no buffer storage exactly when the unit has
                                // no storage entries.
                                if (pUnit.Storage.Count > 0)
                                    BiomassBoiler.bBiomassBoilerAutomaticNoBufferStorage = false;
                                else
                                    BiomassBoiler.bBiomassBoilerAutomaticNoBufferStorage = true;
                                break;
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.LowTemperatureCirculatoryCombinationBoiler:
                                conf.bCombinationBoiler = true;
                                break;
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.CondensingCirculatoryCombinationBoiler:
                                conf.bCombinationBoiler = true;
                                conf.bCondensingBoiler = true;
                                break;
                        }
                        break;
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.Solar: //SolarAnlage
                        conf.bSolarGeneration = true;
                        break;
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPump: //Heizung Wärmepumpe
                        conf.bHeatPump = true;
                        break;
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPumpRV: //RLT Wärmepumpe
                        // The ventilation heat pump flag goes onto the unit's own RVConfiguration,
                        // not onto the new conf.
                        pUnit.OperatingData.RVConfiguration.bHeatPump = true;
                        break;
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.CombinedHeatPowerGeneration: //Blockheizkraftwerk
                        conf.bCHP = true;
                        break;
                }

                //This is necessary in 8-1 for calculation of DHW Distribution Ring Loss
                //as there different values for ff_d_PM have to be used depending on the generation type
                //and general temperature will result in temperature sections in 8-1
                if (gen.enumGenerationType != (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.Boiler)
                    conf.ff_d_PM = 1.000F;
            }

            //Wärmepumpen Info kommt so aus Unit, aber nur wenn das HZ-System auch eine hat
            if (conf.bHeatPump || pUnit.OperatingData.RVConfiguration.bHeatPump)
            {
                // Each heating heat pump that names a linked hot-water unit sets bHeatPump on that
                // unit's operating data, but only when that unit contains a DHWLinkedToHeating
                // generator. The branch below does the same with bHeatPumpRV for ventilation heat
                // pumps, which are cast to a different component class.
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent gen in pUnit.Generators)
                {
                    if (gen.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPump)
                    {
                        var hp = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent)gen;
                        if (hp.strLinkedDHWUnitID != null && hp.strLinkedDHWUnitID != "")
                        {
                            DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit unit = pBuilding.GetUnitDHW(hp.strLinkedDHWUnitID);
                            foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent gend in unit.Generators)
                            {
                                if (gend.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.DHWLinkedToHeating)
                                {
                                    unit.OperatingData.bHeatPump = true;
                                }
                            }

                        }
                    }

                    if (gen.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPumpRV)
                    {
                        var hp = (DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent)gen;
                        if (hp.strLinkedDHWUnitID != null && hp.strLinkedDHWUnitID != "")
                        {
                            DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit unit = pBuilding.GetUnitDHW(hp.strLinkedDHWUnitID);
                            foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent gend in unit.Generators)
                            {
                                if (gend.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.DHWLinkedToHeating)
                                {
                                    unit.OperatingData.bHeatPumpRV = true;
                                }
                            }
                        }
                    }
                }
            }



            // Solar generators take the flow and return temperatures of the last non-solar
            // generator in the list, or 0 when there is none. This changes the generator objects
            // and happens before the maximum is taken, so solar generators never bring design
            // temperatures of their own.
            if (conf.bSolarGeneration)
            {
                float theta_VA_other = 0F;
                float theta_RA_other = 0F;
                // zunächst aus Anlage die Rohr-Angaben ziehen
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent gen in pUnit.Generators)
                {
                    if (gen.enumGenerationType != (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.Solar)
                    {
                        theta_VA_other = gen.ftheta_VA;
                        theta_RA_other = gen.ftheta_RA;
                    }
                }
                // und den solar eintragen
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent gen in pUnit.Generators)
                {
                    if (gen.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.Solar)
                    {
                        gen.ftheta_VA = theta_VA_other;
                        gen.ftheta_RA = theta_RA_other;
                    }
                }
            }




            //ermittle die Medium temperaturen
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent gen in pUnit.Generators)
            {
                //bei WP gilt nicht die größte RV sondern nur die vom Gerät selber
                if ((conf.bHeatPump && gen.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPump) || !conf.bHeatPump)
                {
                    // The design temperatures are the maximum over the counted generators,
                    // starting from what a new configuration holds. With a heat pump, only heat
                    // pump generators count: a 70/55 boiler plus a 35/28 heat pump yields 35/28,
                    // while without a heat pump the boiler's 70/55 wins.
                    conf.ftheta_VA = Math.Max(conf.ftheta_VA, gen.ftheta_VA);
                    conf.ftheta_RA = Math.Max(conf.ftheta_RA, gen.ftheta_RA);
                }
                if (gen.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPumpRV)
                {
                    if (gen.Generator != null)
                    {
                        // Only ventilation heat pumps with a Generator attached set the RV type
                        // and add their temperatures below.
                        pUnit.OperatingData.RVConfiguration.enumHeatPumpRV = ((DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPump)(gen.Generator)).enumHeatPumpRV;
                        if (pUnit.OperatingData.RVConfiguration.enumHeatPumpRV == (short)DIN18599DataModel.DIN18599Enumerations.P6Enums.RVHeatPump.AirToAir
                            || pUnit.OperatingData.RVConfiguration.enumHeatPumpRV == (short)DIN18599DataModel.DIN18599Enumerations.P6Enums.RVHeatPump.AirToAirToWater)
                        {
                            //bei Luft als Quelle  muss RV wissen, dass es heiße Luft rausschmeißt
                            pUnit.OperatingData.RVConfiguration.bHeatPumpSinkAir = true;

                            // The sink-air flag is passed on to every ventilation unit reached
                            // through this unit's heat-water-for-RV circuits and their emission
                            // links. Circuits and links that resolve to null are skipped.
                            foreach (DIN18599DataModel.P0GeneralModel.P0CircuitRelation circRel in pUnit.OperatingData.CircuitRelationHeatWaterForRV)
                            {
                                // finde den Heizkreis des RV - Heizen des RLT-Gerätes
                                DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForRVCircuit circ = pBuilding.GetCircuitHeatWaterForRV(circRel.strCircuitID);

                                if (circ != null)
                                {
                                    // und alle dazugehörigen emissionsobjekt-Partner - also die RLT-Anlagenteile
                                    foreach (DIN18599DataModel.P58HeatingDHWSystems.P58EmissionComponent emi in circ.Emissions)
                                    {
                                        // und gebe den jeweiligen Anlagenteilen den Befehl, fortan mit hoher ZULUFT-Temperatur zu rechnen.
                                        DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit rv = pBuilding.GetUnitRV(emi.strIDLink);
                                        if (rv != null)
                                        {
                                            rv.OperatingData.RVConfiguration.bHeatPumpSinkAir = true;
                                        }
                                    }


                                }
                            }
                        }

                        // These lines are added on top of the selection above, so a ventilation
                        // heat pump's temperatures count even when a heating heat pump limits the
                        // maximum to heat pumps.
                        conf.ftheta_VA = Math.Max(conf.ftheta_VA, gen.ftheta_VA);
                        conf.ftheta_RA = Math.Max(conf.ftheta_RA, gen.ftheta_RA);
                    }
                }
            }

            //Mehr als ein Erzeuger im System
            if (cGenerators > 1)
            {
                conf.bMultiGeneratorPlant = true;
            }

            return conf;
        }


    }
}
