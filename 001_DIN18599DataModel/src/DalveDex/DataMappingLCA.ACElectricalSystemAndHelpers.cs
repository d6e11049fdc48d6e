/*
 * Copies results of the DIN 18599 calculation in calculatedBuilding into the AlsaDex report tree
 * in reportBuilding, with one private mapper per area: room and supply-air cooling,
 * humidification, PV, small wind turbines, CHP, battery, the electricity balance, and district
 * heating and cooling connections. Cooling entries are numbered with running Index counters and
 * linked to each other through Designation objects and Link(). Their energy amounts are turned
 * into per-area values by multiplying with the shared field inverseConditionedArea. Each mapper
 * replaces the lists or nodes it fills, so calling it again does not add to earlier entries.
 * MapBalance and the else branch of MapBattery use reportBuilding.ElectricalSystem without
 * creating it, so it must already exist, for example from a mapper that creates it. The helpers
 * build one hot-water generation entry, add result records into building-level totals, turn those
 * totals into ratios, and translate geometry and enum values into report strings.
 */
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using static DIN18599DataModel.DIN18599Enumerations.P7Enums;
using System;
using System.Collections.Generic;
using System.Linq;

namespace DalveDex
{

    /// <summary>
    /// Mapping zwischen Berechnungskern und LCA-Projekt
    /// </summary>
    public partial class DataMappingLCA : IDataMappingLCA
    {

        #region Anlagen zur Kühlung Raum- und Zuluft

        /// <summary>
        /// Zuordung der Energieergebnisse für Kühlung QNG
        /// </summary>
        private void MapAC()
        {
            // Systemgrenzen
            if( reportBuilding.CoolingSystemAC == null )
                reportBuilding.CoolingSystemAC = new AlsaDex.HVACSystem();

            // Abkürzung
            AlsaDex.HVACSystem thisL = reportBuilding.CoolingSystemAC;

            /// F9.02 - Zählwerk Grundindex (hier der Code im SOLRETEC-Berechnungskern)
            int theIndex = 1;

            /// F9.03 - Kurzbezeichnung des QNG-Modells
            int theIndexC = 1;

            // Zuordnung der Objekte ListGeneration, ListStorage
            thisL.ListGeneration = new List<AlsaDex.Generation>();
            // Both lists are replaced, so entries from an earlier call are dropped. For each unit
            // only Generators[0] is mapped. Its final energy is outg + Q_c_rec − reg. COP is outg
            // divided by that final energy, and the expenditure number is the reciprocal of COP;
            // both are 0 unless the denominator is above 0.1. Example: outg 3000, reg 500 and
            // Q_c_rec 0 give final energy 2500, COP 1.2 and expenditure number about 0.833. Energy
            // amounts are multiplied by inverseConditionedArea, but COP and the expenditure number
            // are not.
            thisL.ListStorage = new List<AlsaDex.Storage>();


            // Auswertung der AC-Einheiten
            foreach( DIN18599DataModel.P7Cooling.P7ColdGenerationUnit units in calculatedBuilding.UnitCooling.Values )
            {
                // Wärmerückgewinnung ist nicht Teilbestandteil des Versuchs
                float Q_c_rec = 0;

                // Abkürzung
                DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent thisG = units.Generators[0]
                    as DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent;

                // Parameter ermitteln
                thisL.ListGeneration.Add(
                    new AlsaDex.Generation()
                    {
                        ///////////////////////////////
                        // Klassifizierung
                        ///////////////////////////////
                        classifiedAs = "Number=QNG@" + thisG.theLCACalculationData.strQNGCode,

                        ///////////////////////////////
                        // Allgemein
                        ///////////////////////////////
                        Name = thisG.strName,
                        Index = theIndex++,
                        objectID = thisG.strObjectID,
                        Prefix = AlsaDex.enumCodePrefix.CACg,

                        ///////////////////////////////
                        // WP F0???
                        ///////////////////////////////
                        SystemInfo = new AlsaDex.SystemInfo
                        {
                            Description = thisG.strName
                        },

                        /////////////////////////////////////
                        // WP F2.B - Einbindung in die Anlage
                        /////////////////////////////////////
                        Integration = new AlsaDex.Integration
                        {
                            // F2.03 - im Zuge einer weiteren Baugruppe
                            IsPartOf = new AlsaDex.Designation
                            {
                                Index = theIndexC,
                                Prefix = AlsaDex.enumCodePrefix.H,
                                Name = units.strName
                            },

                            // F2.02 - Kenngrößung repräsentiert statistische Größen - (k=0)
                            Contribution = 1
                        },

                        /////////////////////////////////////
                        // WP F9.B - Auflistung 
                        /////////////////////////////////////
                        BalancingOfGeneratedEnergy = new AlsaDex.BalancingOfGeneratedEnergy
                        {
                            // F9.16-20 -- Verknüpfung Erzeugungsanlage B.3 (AC)
                            GeneratorLoss = Q_c_rec,
                            // F9.21-24 -- Qgg,an
                            EnergyOutput = units.ResultsEnergy.Annual.fQ_c_ac.outg * inverseConditionedArea,
                            // F9.39-42 -- Qgg,an + Verluste
                            TotalFinalEnergy = (units.ResultsEnergy.Annual.fQ_c_ac.outg + Q_c_rec) * inverseConditionedArea,
                            // F9.43-46 -- Energiedeckung durch Systeme
                            ProducedEnergy = units.ResultsEnergy.Annual.fQ_c_ac.reg * inverseConditionedArea,
                            // F9.65-68 -- Qfg,in
                            FinalEnergyIn = (units.ResultsEnergy.Annual.fQ_c_ac.outg + Q_c_rec
                            - units.ResultsEnergy.Annual.fQ_c_ac.reg) * inverseConditionedArea,
                        },

                        /////////////////////////////////////
                        // WP F9.D - Ergebnisse
                        /////////////////////////////////////
                        EnergyResults = new AlsaDex.HVACEnergyResults()
                        {
                            // F9.112-115 -- QRV
                            HeatLoss = Q_c_rec * inverseConditionedArea,
                            // F9.116-119 -- HTand
                            AuxiliaryEnergy = units.ResultsEnergy.Annual.fQ_c_ac_aux.g_aux * inverseConditionedArea,
                            // F9.128-131 -- epsilon - Arbeitszahl
                            COP = units.ResultsEnergy.Annual.fQ_c_ac.outg + Q_c_rec
                            - units.ResultsEnergy.Annual.fQ_c_ac.reg > 0.1f ?
                                units.ResultsEnergy.Annual.fQ_c_ac.outg
                                / (units.ResultsEnergy.Annual.fQ_c_ac.outg
                                + Q_c_rec
                                - units.ResultsEnergy.Annual.fQ_c_ac.reg) : 0,
                            // F9.144-147 -- e - Aufwandszahl
                            ExpenditureNumber = units.ResultsEnergy.Annual.fQ_c_ac.outg + Q_c_rec
                            - units.ResultsEnergy.Annual.fQ_c_ac.reg > 0.1f ? 1 / (units.ResultsEnergy.Annual.fQ_c_ac.outg
                                / (units.ResultsEnergy.Annual.fQ_c_ac.outg + Q_c_rec - units.ResultsEnergy.Annual.fQ_c_ac.reg))
                                : 0,
                        },

                        //////////////////////////////////////
                        // WP F9.E/F - Angaben zur Gewerk 
                        //////////////////////////////////////
                        TechnicalCharacteristic = new AlsaDex.TechnicalCharacteristic
                        {
                            // F9.28-54 -- Energieträger
                            EnergyCarrier = thisG.strEnergySource != null ? calculatedBuilding.GetEnergySource(thisG.strEnergySource)?.strName : null,
                            // F9.72-75 -- Kälteleistung
                            Power = thisG.fQ_C_outg.fValue,
                        },
                    });

                // Speicher nach der Erzeugung
                int theIndexS = 1;

                // Es existiert ein Speicher
                if( units.enumCoolingStorageType != P7ColdStorageType.NoStorage )
                {
                    // theIndex counts generators across all units, while theIndexC is raised once
                    // per unit at the end of the loop body. As a result, IsPartOf on the
                    // generation entry and EnergyFrom on the storage entry name the unit by its
                    // position: with two units, the generators get Index 1 and 2 and point to
                    // units 1 and 2. theIndexS is set back to 1 inside each pass. A storage entry
                    // is added only when the unit's storage type is not NoStorage. Its expenditure
                    // number is copied as it is, while loss and auxiliary energy are scaled per
                    // area.
                    thisL.ListStorage.Add(
                        new AlsaDex.Storage
                        {
                            ///////////////////////////////
                            // Allgemein
                            ///////////////////////////////
                            Index = theIndexS++,
                            Prefix = AlsaDex.enumCodePrefix.CACs,

                            ///////////////////////////////
                            // WP F1
                            ///////////////////////////////
                            SystemInfo = new AlsaDex.SystemInfo
                            {
                                Description = "Speicher von " + units.strName
                            },

                            /////////////////////////////////////
                            // WP F3.B - Einbindung in die Anlage
                            /////////////////////////////////////
                            Integration = new AlsaDex.Integration
                            {
                                // F3.13-18 - Energie kommt von diesem Baustein
                                EnergyFrom = new AlsaDex.Designation
                                {
                                    Index = theIndexC,
                                    Prefix = AlsaDex.enumCodePrefix.C,
                                    Name = units.strName
                                },
                            },

                            /////////////////////////////////////
                            // WP F9.D - Ergebnisse
                            /////////////////////////////////////
                            EnergyResults = new AlsaDex.HVACEnergyResults
                            {
                                // F9.112-115 -- QRV
                                HeatLoss = units.ResultsEnergy.Annual.fQ_c.s * inverseConditionedArea,
                                // F9.116-119 -- HTand
                                AuxiliaryEnergy = units.ResultsEnergy.Annual.fQ_c_aux.s_aux * inverseConditionedArea,
                                // F9.144-147 -- e - Aufwandszahl
                                ExpenditureNumber = units.ExpenditureNumbers.e_s.fe,
                            },
                        });
                }

                // Index erhöhen
                theIndexC++;
            }

            // Zählwerk Grundindex (zwischen den Anlagen) 
            theIndex = 1;
            // The counters restart for the second part. From here on, theIndexC numbers the
            // cold-water circuits and is raised at each Distribution entry. theIndex numbers the
            // emission components across all circuits in a single sequence. For example, circuit 1
            // with two emissions and circuit 2 with one give emission indices 1, 2 and 3.
            theIndexC = 1;

            // Zuordnung
            thisL.ListDistribution = new List<AlsaDex.Distribution>();
            // Both lists are newly created here. The unit loop above only filled ListGeneration
            // and ListStorage, so these two lists hold only circuit and emission entries from this
            // call.
            thisL.ListControlAndEmission = new List<AlsaDex.ControlAndEmission>();

            // Auswertung der Kaltwasserkreise
            foreach( DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit lc in calculatedBuilding.CircuitColdWaterAC.Values )
            {
                /////////////////////////////////////
                // WP F9.B - Auflistung 
                /////////////////////////////////////
                thisL.ListDistribution.Add(
                    new AlsaDex.Distribution
                    {
                        ///////////////////////////////
                        // Allgemein
                        ///////////////////////////////
                        Name = lc.strName,
                        Index = theIndexC++,
                        Prefix = AlsaDex.enumCodePrefix.CACd,

                        ///////////////////////////////
                        // WP F0???
                        ///////////////////////////////
                        SystemInfo = new AlsaDex.SystemInfo
                        {
                            Description = lc.strName
                        },

                        /////////////////////////////////////
                        // WP F9.D - Ergebnisse
                        /////////////////////////////////////
                        EnergyResults = new AlsaDex.HVACEnergyResults
                        {
                            /////////////////////////////////////
                            // WP F9.D - Ergebnisse
                            /////////////////////////////////////
                            // F9.112-115 -- QRV
                            HeatLoss = lc.ResultsEnergy.Annual.fQ_c_rc.d * inverseConditionedArea,
                            // F9.116-119 -- HTand
                            AuxiliaryEnergy = lc.ResultsEnergy.Annual.fQ_c_rc_aux.d_aux * inverseConditionedArea,
                            // F9.144-147 -- e - Aufwandszahl
                            ExpenditureNumber = lc.ExpenditureNumbers.e_d.fe,
                        },

                        /////////////////////////////////////////////
                        // WP F5 - Technische Flächen und Geometrie
                        /////////////////////////////////////////////
                        SuppliedAreaGeometry = Translate(new AlsaDex.CharacteristicGeometry(),
                                                                                            lc.Geometry),

                        /////////////////////////////////////
                        // WP F9.E/F - Angaben zur Gewerk 
                        /////////////////////////////////////
                        TechnicalCharacteristic = new AlsaDex.TechnicalCharacteristic
                        {
                            // F9.82-111
                            Network = new AlsaDex.Network(),
                            // F9.145
                            PumpPower = 0,
                        },

                        /////////////////////////////////////
                        // WP F9.E - Verlegung
                        /////////////////////////////////////
                        Specification = new AlsaDex.Specification(),
                    });

                // Separiert wegen der WP-Probleme
                AlsaDex.Distribution lltmp = thisL.ListDistribution.LastOrDefault();
                
                // List.Add appends at the end, so LastOrDefault returns the Distribution entry
                // just built for lc. That entry is then given to the Translate overload that takes
                // the circuit and the entry. LengthPerArea is computed only after that call, from
                // the Network values present at that point. The Network object starts as a new
                // Network() in the initializer, so the null check sees whatever the call left
                // there. LengthPerArea is the sum of connection, distribution and riser lengths
                // divided by the circuit's net floor area. Example: 30 + 50 + 20 over 400 gives
                // 0.25.
                Translate(lc, lltmp);

                // Auswertung von Leitungslängen spezifisch zur gekühlten Fläche
                if (lltmp.TechnicalCharacteristic.Network != null)
                    lltmp.TechnicalCharacteristic.LengthPerArea =
                        (lltmp.TechnicalCharacteristic.Network.Connection
                        + lltmp.TechnicalCharacteristic.Network.Distribution
                        + lltmp.TechnicalCharacteristic.Network.Risers)
                        / lc.Geometry.fA_NGF;

                // alle Emissionen durchgehen
                foreach( DIN18599DataModel.P7Cooling.P7EmissionComponent ec in lc.Emissions )
                {
                    // One entry is made per emission component of the current circuit. EnergyFrom
                    // links to that circuit's Distribution entry through lltmp.Link(). EnergyTo is
                    // the link of the zone whose ID matches ec.strIDLink; if no such zone exists
                    // it stays null. Contribution is the component's own share, not a fixed 1.
                    // Loss and auxiliary energy are scaled per area. Description repeats the
                    // circuit name, not the emission name.
                    thisL.ListControlAndEmission.Add(new AlsaDex.ControlAndEmission()
                    {
                        ///////////////////////////////
                        // Allgemein
                        ///////////////////////////////
                        Name = ec.strName,
                        Prefix = AlsaDex.enumCodePrefix.CACce,
                        Index = theIndex++,
                        objectID = ec.strObjectID,

                        ///////////////////////////////
                        // WP F0???
                        ///////////////////////////////
                        SystemInfo = new AlsaDex.SystemInfo
                        {
                            Description = lc.strName
                        },

                        /////////////////////////////////////
                        // WP F3.B - Einbindung in die Anlage
                        /////////////////////////////////////
                        Integration = new AlsaDex.Integration
                        {
                            // F3.19-30 - wird von diesem Anlagenteil G.2 bezogen (AC)
                            EnergyFrom = lltmp.Link(),
                            // F3.31-42  - Energie geht an die Zone Gkl.1 (AC)
                            EnergyTo = reportBuilding.GetZoneByID(ec.strIDLink) != null ? reportBuilding.GetZoneByID(ec.strIDLink).Link() : null,
                            // F3.E2-3 - Anteil des Bauwerks
                            Contribution = ec.fContribution,
                        },

                        /////////////////////////////////////
                        // WP F9.D - Ergebnisse
                        /////////////////////////////////////
                        EnergyResults = new AlsaDex.HVACEnergyResults
                        {
                            // F9.112-115 -- QRV
                            HeatLoss = ec.ResultsEnergyCold.fQ_x.fValue * inverseConditionedArea,
                            // F9.116-119 -- HTand
                            AuxiliaryEnergy = ec.ResultsEnergyCold.fQ_x_aux.fValue * inverseConditionedArea
                        },
                    });
                }

            }
        }


        /// <summary>
        /// Zuordung der Energieergebnisse für Be- und Entfeuchtung QNG
        /// </summary>
        private void MapMoistener()
        {
            // Zwischenknoten
            reportBuilding.MoistenerSystem = new AlsaDex.HVACSystem();

            // Zwischenknoten
            reportBuilding.MoistenerSystem.EnergyBalance = new AlsaDex.HVACEnergyBalanceAtBuildingLevel();

            // Abkürzung
            AlsaDex.HVACEnergyBalanceAtBuildingLevel thisG = reportBuilding.MoistenerSystem.EnergyBalance;

            // Zwischenknoten
            thisG.EnergyAbsolute = new AlsaDex.HVACEnergyForConditionedAreas();

            // Gesamte Bezugsfläche
            thisG.TotalConditionedArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            // Fläche Lüftungsversorgung
            float helpTet = 0f;
            // The serviced area counts only zones whose Q_st_ac_b value is positive. Example:
            // zones of 120 m² with a positive value and 80 m² with zero give 120. The total
            // conditioned area above covers all thermally conditioned zones, so the serviced area
            // can be smaller.
            foreach( DIN18599DataModel.P0GeneralModel.P0Zone vent in calculatedBuilding.Zones.Values )
            {
                // Thermisch aktiv - innere Last - 7.4.1.3
                if( vent.NetEnergy.Q_st_ac_b.fValue > 0 )
                    helpTet += vent.Geometry.fA_NGF;
            }
            // In this method nothing is multiplied by inverseConditionedArea. EnergyAbsolute holds
            // absolute sums, and the two areas are stored next to them so that per-area values can
            // be derived from them.
            thisG.TotalServicedArea = helpTet;

            // Wiederholung Zeit- und Zonensumme
            foreach( DIN18599DataModel.P7Cooling.P7ACSystemUnit v in calculatedBuilding.UnitAC.Values )
            {
                // Auswertung
                Add(v.ResultsEnergy.Annual.fQ_m_ac, thisG.EnergyAbsolute );

                // Each AC unit adds its fQ_m_ac results into the shared EnergyAbsolute totals
                // through the matching Add overload. It also gets a Distribution entry that
                // carries only the QNG classification, name and object ID; the energy values go
                // into the building-level sums, not onto the entry. MoistenerSystem was newly
                // created at the start of this method, so only units from this call appear.
                reportBuilding.MoistenerSystem.ListDistribution.Add(
                    new AlsaDex.Distribution()
                    {
                        classifiedAs = "Number=QNG@" + v.theLCACalculationData.strQNGCode,
                        Name = v.strName, objectID = v.strObjectID
                    });
            }


        }



        #endregion

        #region Anlagen zur PV-Anlage auf dem Baukörper


        // PV-Liste
        private void MapPhotovoltaic()
        {
            // Abkürzung (es wird verwendet, da hier sind alle Daten zur QNG)
            if( reportBuilding.ElectricalSystem == null )
                reportBuilding.ElectricalSystem = new AlsaDex.ElectricalSystem();

            // Liste von PV-Anlagen anlegen
            reportBuilding.ElectricalSystem.PhotovoltaicField = new List<AlsaDex.PhotovoltaicField>();

            // PV-Liste durchlaufen
            foreach( DIN18599DataModel.P9Renewable.P9RenewableGeneratorPV g in calculatedBuilding.UnitRenewable.GetPVGenerators() )
            {
                // Zuordnung
                AlsaDex.PhotovoltaicField help =
                    new AlsaDex.PhotovoltaicField();

                // Abkürzung
                help.qngID = g.theLCACalculationData.strQNGCode;

                /// F9.03 - Bezeichnung
                help.Description = g.strName;

                /// F9.08-11 - Neigung
                help.Inclination = string.Format("{0:f0}", g.fIncline);

                /// F9.12-27 - Ausrichtung
                help.Orientation = g.enumOrientation.ToString();

                /// F9.34-41 - elektrische Nennleistung
                help.PeakPower = g.fP_pk;

                /// F9.42-49 - Ausgabe des elektrischen Erzeugers
                help.YieldsOfPlant = g.Q_f_prod_PV.fValue;

                // Hinzufügen
                reportBuilding.ElectricalSystem.PhotovoltaicField.Add(help);
            }
        }


        // mini WEA
        private void MapWEA()
        {
            // Abkürzung
            if( reportBuilding.ElectricalSystem == null )
                reportBuilding.ElectricalSystem = new AlsaDex.ElectricalSystem();

            // Liste von Kleinstwindeanlagen
            reportBuilding.ElectricalSystem.MicroWindPower = new List<AlsaDex.MicroWindPower>();

            // Windanlagen-Liste durchlaufen
            foreach( DIN18599DataModel.P9Renewable.P9RenewableGeneratorWind g in calculatedBuilding.UnitRenewable.GetWindGenerators() )
            {
                // Zuordnung
                reportBuilding.ElectricalSystem.MicroWindPower.Add(new AlsaDex.MicroWindPower
                {
                    /// Bezeichnung der Windenergieanlage
                    Description = g.strName,

                    /// F9.22 - Nabenhöhe der Windenergie anlage
                    HubHeightOfWindTurbine = g.fHubHeight,
                    RotorSurfaceOfWindTurbine = g.fA_Rotor,

                    ///F9.23-30 - Energieertrag einer Kleinstwindenergieanlage
                    EnergyYields = new AlsaDex.EnergyYields
                    {
                        Amount = g.Q_f_prod_WEA.fValue,
                        UsefulCountableAmount = g.Q_f_prod_WEA.fValue,
                    }
                });
            }
        }



        // 301 KWK
        private void MapKWK()
        {
            // Abkürzung
            if( reportBuilding.ElectricalSystem == null )
                reportBuilding.ElectricalSystem = new AlsaDex.ElectricalSystem();

            // keine Liste, Zwischenknoten
            AlsaDex.CHPUnitInBuilding thisL =
                reportBuilding.ElectricalSystem.CHPUnitInBuilding = new AlsaDex.CHPUnitInBuilding();

            // Gerät durchsuchen
            foreach( DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit unitL in calculatedBuilding.UnitHeating.Values )
            {
                // Einzelnes Gerät
                foreach( DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent gen in unitL.Generators )
                {
                    // Every CHP generator in every heating unit writes into the same single
                    // CHPUnitInBuilding node. When there are several, the last one found in
                    // enumeration order decides all values. When there are none, the node stays as
                    // newly constructed and no type flags are set.
                    if( gen is DIN18599DataModel.P58HeatingDHWSystems.P9CombinedHeatPowerGeneration )
                    {
                        // Abkürzung
                        DIN18599DataModel.P58HeatingDHWSystems.P9CombinedHeatPowerGeneration help =
                            gen as DIN18599DataModel.P58HeatingDHWSystems.P9CombinedHeatPowerGeneration;

                        /// F9.15-18 - Anteil der BHKW-Wärme an der gesamtern Wärmeerzeugung
                        thisL.CHPShareInCombinedGeneration = help.fGeneratorFractionHeating.fValue;

                        /// F9.19-22 - elektrische Leistung des BHKW
                        thisL.ElectricalPowerOfCHP = help.fP_el_CHP;

                        /// F9.29-32 - Gesamtnutzungsgrad des BHKW
                        thisL.TotalEfficiencyOfCHP = help.fQ_h_outg_CHP_a;

                        /// F9.33-36 - thermische Leistung des BHKW
                        thisL.ThermalPowerOfCHP = help.fP_th_CHP;

                        // KWK-Typ
                        thisL.TypeOfCHP = new AlsaDex.TypesOfCHP();

                        /// F9.26 - Brennstoffzellen-Heizgerät
                        thisL.TypeOfCHP.FuelCell = help.enumCHPType == P9CHPType.FuelCell;

                        /// F9.25 - Blockheizkraftwerk
                        thisL.TypeOfCHP.MicroCHP = help.enumCHPType == P9CHPType.CHP;
                        // The |= operator makes MicroCHP true when the type is CHP, GasBoiler or
                        // Engines. Each comparison checks the one enum value, so at most one of
                        // them can be true.
                        thisL.TypeOfCHP.MicroCHP |= help.enumCHPType == P9CHPType.GasBoiler;
                        // FuelCell and OtherCHP each come from a single comparison. For any one
                        // type value, at most one of FuelCell, MicroCHP and OtherCHP is true. All
                        // three are false for types outside the five that are compared.
                        thisL.TypeOfCHP.MicroCHP |= help.enumCHPType == P9CHPType.Engines;

                        /// F9.24 - andere KWK-Anlage
                        thisL.TypeOfCHP.OtherCHP = help.enumCHPType == P9CHPType.Other;
                    }
                }
            }
        }



        // Gesamtbilanz Elektrizität
        private void MapBalance()
        {
            // Abkürzung
            DIN18599DataModel.P9Renewable.P9ResultsEnergyRenewable hresults = calculatedBuilding.UnitRenewable.ResultsEnergy;

            // Abkürzung
            reportBuilding.ElectricalSystem.Balance = new AlsaDex.ElectricityBalance
            {
                Supply = new AlsaDex.ElectricalEnergy
                {
                    AnnualEnergy = new AlsaDex.ElectricityValues
                    {
                        /// B3.01.02 - Produktion PV
                        ProducedPV = hresults.Q_f_prod_PV.fValue,
                        /// B3.01.03 - Verbrauch PV
                        ConsumedPV = hresults.Q_f_use_PV.fValue,
                        /// B3.01.05 - Netzbezug
                        FromPublicGrid = hresults.Q_gridneed.fValue,
                        /// B3.01.06 - Batterieverlust
                        StorageLoss = hresults.Q_batloss.fValue,
                        /// B3.01.07 - Einspeisung
                        ToPublicGrid = hresults.Q_feedin.fValue,
                    }
                },

                /// F9.01.01 - Summe Wind und PV
                /// F9.01.02 - Verbrauch PV
                EnergyYields = new AlsaDex.EnergyYields
                {
                    Amount = hresults.Q_f_prod_PV.fValue,
                    UsefulCountableAmount = hresults.Q_f_use_PV.fValue,
                },

            };
        }

        // Speicher
        private void MapBattery()
        {
            // Baustein Batteriespeicher
            if( calculatedBuilding.UnitRenewable.bHasBattery == true )
            {
                // Abkürzung (es wird verwendet, da hier sind alle Daten zur QNG)
                if( reportBuilding.ElectricalSystem == null )
                    reportBuilding.ElectricalSystem = new AlsaDex.ElectricalSystem();

                // Erzeugung
                reportBuilding.ElectricalSystem.BatteryStorage = new AlsaDex.BatteryStorage();

                /// F9.05-08 - Batteriwirkungsgrad
                reportBuilding.ElectricalSystem.BatteryStorage.BatteryEfficiency = calculatedBuilding.UnitRenewable.Battery.feta;

                /// F9.33-36 - nutzbare Kapazität einer Batterie
                reportBuilding.ElectricalSystem.BatteryStorage.EffectiveStorageCapacity = calculatedBuilding.UnitRenewable.Battery.fC_eff;

            }
            else
            {
                // Baustein Batteriespeicher entfernen (nicht vorhanden)
                reportBuilding.ElectricalSystem.BatteryStorage = null;
            }
        }

        #endregion

        #region Netzwerk

        // Netzwerk
        private void MapNetwork()
        {
            // Systemknoten 
            reportBuilding.ThermalGridIntegration = new AlsaDex.ThermalGridIntegration();

            // Liste
            reportBuilding.ThermalGridIntegration.HeatingNetworkConnection = new List<AlsaDex.NetworkConnectionCharacteristic>();

            // Einzelne Anlage 
            foreach( DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit gunit in calculatedBuilding.UnitHeating.Values )
            {
                // Komponente in der Anlage
                foreach( DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent gen in gunit.Generators )
                {
                    // Der Typ ist hier nicht weiter wichtig, da es nur um den Primärenergiefakor und die CO2 Emission geht
                    if( gen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrictComponent )
                    {
                        // Abkürzung
                        DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrictComponent help =
                            gen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrictComponent;

                        // Abkürzung
                        DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource ES = calculatedBuilding.GetEnergySource(help.strEnergySource);

                        // gefunden?
                        if( ES != null )
                        {
                            // in Abhängigkeit von der verwendeten Fernwärmebauweise
                            reportBuilding.ThermalGridIntegration.HeatingNetworkConnection.Add(
                                new AlsaDex.NetworkConnectionCharacteristic()
                                {
                                    NetworkOperator = ES.strName,
                                    UtilityEnergy = new AlsaDex.UtilityEnergy()
                                    {
                                        CO2Equivalent = ES.fCO2,
                                        PrimaryEnergyFactor = ES.ff_p_notRenewable,
                                    }
                                });
                        }
                    }
                }
            }


            // Einzelne Anlage 
            foreach( DIN18599DataModel.P7Cooling.P7ColdGenerationUnit cunit in calculatedBuilding.UnitCooling.Values )
            {
                // Komponente in der Anlage
                foreach( DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent gen in cunit.Generators )
                {
                    // in Abhängigkeit vom Kältegenerator
                    if( gen is DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller && 
                        ( gen as DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller ).bIsDistrictCooling )
                    {
                        // Abkürzung
                        DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource ES = calculatedBuilding.GetEnergySource(gen.strEnergySource);

                        // gefunden?
                        if( ES != null )
                        {
                            // On the cooling side, an entry is made only for compression chillers
                            // whose bIsDistrictCooling flag is set and whose energy source is
                            // found. The operator name, CO2 equivalent and non-renewable primary
                            // energy factor are copied from that energy source, the same as for
                            // district heating above. Each unit's generators are read as
                            // P7ColdGeneratorComponent by the foreach cast.
                            reportBuilding.ThermalGridIntegration.CoolingNetworkConnection.Add(
                                new AlsaDex.NetworkConnectionCharacteristic()
                                {
                                    NetworkOperator = ES.strName,
                                    UtilityEnergy = new AlsaDex.UtilityEnergy()
                                    {
                                        CO2Equivalent = ES.fCO2,
                                        PrimaryEnergyFactor = ES.ff_p_notRenewable,
                                    }
                                });
                        }
                    }
                }
            }
        }

        #endregion

        #region Hilfsfunktionen

        // über den DHW-Index aus den Unit heraussuchen
        AlsaDex.Generation MapOneG(
            // [IN]
            int theIndex, int theIndexC, DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit units, DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent thisG,
            DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorLinkedToHeating gh = null)
        {
            // Ergebniszuordung, Heizwärme bei 
            float Q_g_hrec = thisG.ResultsEnergy.fQ_x.fValue;
            // When a linked-to-heating generator gh is passed, its fQ_x replaces the loss value of
            // thisG. Output, auxiliary energy, power, energy carrier and the other fields still
            // come from thisG. The loss is added on top of the output, so it raises the total and
            // the bought final energy.
            if( gh != null )
                Q_g_hrec = gh.ResultsEnergy.fQ_x.fValue;

            // Ergebniszuordung, Heizwärme bei (in Speicherfall im Erzeugungsfall 0, Verluste sind im Speicher)
            float Q_g_prod = thisG.ResultsEnergy.fQ_x_prod.fValue;
            // Q_g_prod is energy produced within the system and is subtracted to get the bought
            // final energy. Example: output 1000, loss 200 and produced 100 give final energy
            // 1100, COP about 0.909 and expenditure number 1.1. If the final energy is 0 or below,
            // both are 0. Unlike MapAC, these values are not multiplied by inverseConditionedArea,
            // and the guard is a check for greater than 0, not greater than 0.1.
            if( gh != null )
                Q_g_prod = gh.ResultsEnergy.fQ_x_prod.fValue;

            // Elementzuordnung
            AlsaDex.Generation result = new AlsaDex.Generation();

            /////////////////////////////////////
            // Klassifizierung
            /////////////////////////////////////
            result.classifiedAs = "Number=QNG@" + thisG.theLCACalculationData.strQNGCode;

            /////////////////////////////////////
            // Allgemein
            /////////////////////////////////////
            result.Name = thisG.strName;
            // MapOneG does not raise any counter. theIndex and theIndexC are used as passed in, so
            // the caller is responsible for numbering the generator and its parent unit. Prefix Wg
            // marks the entry and prefix W marks the parent.
            result.Index = theIndex;
            result.Prefix = AlsaDex.enumCodePrefix.Wg;
            // Later on, Contribution is the generator's DHW share instead of the fixed 1 used for
            // cooling generators. Specification is null when thisG.Generator is null.
            result.objectID = thisG.strObjectID;

            /////////////////////////////////////
            // WP F0????
            /////////////////////////////////////
            result.SystemInfo = new AlsaDex.SystemInfo()
            {
                Description = thisG.strName
            };

            /////////////////////////////////////
            // WP F2.B - Einbindung in die Anlage
            /////////////////////////////////////
            result.Integration = new AlsaDex.Integration()
            {
                // F2.03 - im Zuge einer weiteren Baugruppe
                IsPartOf = new AlsaDex.Designation()
                {
                    Index = theIndexC,
                    Prefix = AlsaDex.enumCodePrefix.W,
                    Name = units.strName
                },

                // F2.02 - Kenngrößung repräsentiert statistische Größen - (k=0)
                Contribution = thisG.fGeneratorFractionDHW.fValue,
            };

            /////////////////////////////////////
            // WP F9.B - Auflistung 
            /////////////////////////////////////
            result.BalancingOfGeneratedEnergy = new AlsaDex.BalancingOfGeneratedEnergy()
            {
                // F9.16-20 -- Verknüpfung Erzeugungsanlage  (erhöht den Wärmebedarf)
                GeneratorLoss = Q_g_hrec,

                // F9.21-24 -- erzeugte Wärme für die Anlage
                EnergyOutput = thisG.fQ_outg_w_g.fValue,

                // F9.39-42 -- insgesamt verbrauchte Energie des Erzeugers (auch inkl. HTand)
                TotalFinalEnergy = thisG.fQ_outg_w_g.fValue + Q_g_hrec,

                // F9.43-46 -- ProduedEnergy Strom im Systemverbund erzeugt (PV, KWK)
                ProducedEnergy = Q_g_prod,

                // F9.65-68 -- Qfg,in
                FinalEnergyIn = thisG.fQ_outg_w_g.fValue + Q_g_hrec - Q_g_prod,
            };

            /////////////////////////////////////
            // WP F9.D - Ergebnisse
            /////////////////////////////////////
            result.EnergyResults = new AlsaDex.HVACEnergyResults()
            {
                // F9.112-115 -- QRV (erhöht den Wärmebedarf)
                HeatLoss = Q_g_hrec,

                // F9.116-119 -- HTand
                AuxiliaryEnergy = thisG.ResultsEnergy.fQ_x_aux.fValue,

                // F9.128-131 -- epsilon - Arbeitszahl
                COP = thisG.fQ_outg_w_g.fValue + Q_g_hrec - Q_g_prod > 0 ?
                    thisG.fQ_outg_w_g.fValue / (thisG.fQ_outg_w_g.fValue + Q_g_hrec - Q_g_prod) : 0f,

                // F9.144-147 -- e - Aufwandszahl
                ExpenditureNumber = thisG.fQ_outg_w_g.fValue + Q_g_hrec - Q_g_prod > 0 ?
                    1 / (thisG.fQ_outg_w_g.fValue / (thisG.fQ_outg_w_g.fValue + Q_g_hrec - Q_g_prod)) : 0f,
            };

            //////////////////////////////////////
            // WP F9.E/F - technische Angaben zur Gewerk 
            //////////////////////////////////////
            result.TechnicalCharacteristic = new AlsaDex.TechnicalCharacteristic
            {
                // BHKW - Welle-Generator 
                CombinedGenerationRLT = Useable(units),
                CombinedGenerationCooling = CoolingUseable(units),
                CombinedGenerationHeating = HeatingUsable(units),

                // False, wird bei FErnwärme nicht verwendet, bzw wäre hier Strom
                // F9.28-54 -- Energieträger
                EnergyCarrier = calculatedBuilding.GetEnergySource(thisG.strEnergySource) != null ? calculatedBuilding.GetEnergySource(thisG.strEnergySource).strName : null,

                // F9.72-75 -- Wärmeleistung
                Power = thisG.fQdot_N,

                // Solar
                CollectorArea = thisG is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent ?
                    (thisG as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent).fA_c : 0,
            };


            /////////////////////////////////////
            // WP F9.E/F - Angaben zur Gewerk 
            /////////////////////////////////////
            result.Specification = thisG.Generator == null ? null : new AlsaDex.Specification
            {
                ConstructionDate = thisG.Generator.sGeneratorAge.ToString()
            };

            /////////////////////////////////////
            /// F9.90.xx 
            /////////////////////////////////////
            result.SuppliedAreaGeometry = Translate(new AlsaDex.CharacteristicGeometry(), units.Geometry);

            // Rückgabe
            return result;

        }

        // temporäre Hilfsfunktion (um zu übernehmen)
        void Add(

           // [IN]
           DIN18599DataModel.P58HeatingDHWSystems.P58ResultsEnergy outer,
           // [IN/OUT]
           AlsaDex.HVACEnergyForConditionedAreas im)
        {
            // Adds one heating or DHW result record into the running totals in im. The loss and
            // generator components are added one to one. The total f takes f_in + f_prod. Example:
            // f_in 500 and f_prod 100 add 600 to f, 500 to f_in, 100 to f_prod and 100 to f_self.
            float buf = im.b;
            im.b += outer.b;

            buf = im.ce;
            im.ce += outer.ce;

            buf = im.d;
            im.d += outer.d;

            buf = im.s;
            im.s += outer.s;

            buf = im.g;
            im.g += outer.g;

            buf = im.outg;
            im.outg += outer.outg;

            // Here f means bought energy plus energy produced in the system, so it is not taken
            // from a single field of outer.
            buf = im.f;
            im.f += outer.f_in + outer.f_prod;

            buf = im.f_in;
            im.f_in += outer.f_in;

            buf = im.f_prod;
            im.f_prod += outer.f_prod;

            // All produced energy is counted as self-used: f_self receives the same amount as
            // f_prod.
            buf = im.f_self;
            im.f_self += outer.f_prod;

            // Nothing is added to f_out in this overload, so exported energy is never summed here.
            buf = im.f_out;
            im.f_out += 0;

        }


        // temporäre Hilfsfunktion (um zu übernehmen)
        void Add(

           // [IN]
           DIN18599DataModel.P7Cooling.P7ResultsEnergyC outer,
           // [IN/OUT]
           AlsaDex.HVACEnergyForConditionedAreas im
           )
        {
            // Cooling version of the same sum. It has no g component, outer.f is the bought part
            // and outer.reg is the produced part. Example: f 800 and reg 200 add 1000 to f, 800 to
            // f_in, 200 to f_prod and 200 to f_self.
            float buf = im.b;
            im.b += outer.b;

            buf = im.ce;
            im.ce += outer.ce;

            buf = im.d;
            im.d += outer.d;

            buf = im.s;
            im.s += outer.s;

            buf = im.outg;
            im.outg += outer.outg;

            // The total is bought plus regenerative energy, which matches the split f_in = f and
            // f_prod = reg below.
            buf = im.f;
            im.f += outer.f + outer.reg;

            buf = im.f_in;
            im.f_in += outer.f;

            buf = im.f_prod;
            im.f_prod += outer.reg;

            buf = im.f_self;
            im.f_self += outer.reg;

            buf = im.f_out;
            im.f_out += 0;
        }


        // temporäre Hilfsfunktion (um zu übernehmen)
        void Add(

            // [IN]
            DIN18599DataModel.P7Cooling.P7ResultsEnergyM outer,
            // [IN/OUT]
            AlsaDex.HVACEnergyForConditionedAreas im
        )
        {
            // Humidification version. There is no storage or produced part, so s, f_prod, f_self
            // and f_out get nothing added. Both f and f_in receive outer.f.
            float help = im.b;
            im.b += outer.b;

            help = im.ce;
            im.ce += outer.ce;

            help = im.d;
            im.d += outer.d;

            help = im.s;
            im.s += 0;

            help = im.outg;
            im.outg += outer.outg;

            help = im.f;
            im.f += outer.f;

            help = im.f_in;
            im.f_in += outer.f;

            help = im.f_prod;
            im.f_prod += 0;

            help = im.f_self;
            im.f_self += 0;

            help = im.f_out;
            im.f_out += 0;
        }

        // temporäre Hilfsfunktion (um zu übernehmen)
        void Add(

            // [IN]
            DIN18599DataModel.P7Cooling.P7ResultsEnergyV outer,
            // [IN/OUT]
            AlsaDex.HVACEnergyForConditionedAreas im
        )
        {
            // This version adds only b, ce, d and the output. The output comes from outer.fValue.
            // Every other total in im is left unchanged.
            float help = im.b;
            im.b += outer.b;

            help = im.ce;
            im.ce += outer.ce;

            help = im.d;
            im.d += outer.d;

            help = im.outg;
            im.outg += outer.fValue;
        }


        // temporäre Hilfsfunktion (um f relativ auf e zu beziehen)
        void Calc(

            // [IN]
            AlsaDex.HVACEnergyForConditionedAreas sum, 
            // [IN/OUT]
            AlsaDex.HVACEnergyForConditionedAreas div
            )
        {
            // Turns the absolute sums in div into ratios in place, using the static Calc. Calc
            // returns 0 when the divisor is 0.001 or less, including zero and negative values. ce
            // and d are saved first because the later ratios need their original values. div.b and
            // div.s are read before they change. Example: b 100, ce 10, d 5 and s 5 give ce
            // 110/100 = 1.1, d 115/110 ≈ 1.045 and s 120/115 ≈ 1.043. The method is meant to run
            // once, after all Add calls.
            float ce = div.ce, d = div.d;
            div.ce = Calc(div.b + ce, div.b);
            div.d = Calc(div.b + ce + d, div.b + ce);
            div.s = Calc(div.b + ce + d + div.s, div.b + ce + d);

            // g becomes total final energy per unit of output. Example: f 1200 and outg 1000 give
            // 1.2. div.f and div.outg themselves stay absolute, so a second call would compute
            // ratios from a mix of ratios and absolute values.
            div.g = Calc(div.f, div.outg);

            // f_in and f_prod are also related to the output. With outg 1000, f_in 900 and f_prod
            // 300 give 0.9 and 0.3.
            div.f_in = Calc(div.f_in, div.outg);
            div.f_prod = Calc(div.f_prod, div.outg);
        }

        // temporäre Hilfsfunktion (um f relativ auf e zu beziehen)
        static float Calc(

            // [IN]
            float x, float y)
        {
            // Division Null wird vermieden
            if( y > 1E-3f )
                return x / y;

            // Vorgabe QNG
            return 0f;

        }


        // LCA-Enum
        AlsaDex.enumLocationOfComponent Location(HAmbientType value)
        {
            // Zuordnung über Li
            if( value == HAmbientType.WithinZoneOrZones ||
                value == HAmbientType.StandardBoundaryHeatedWithDistributionOfInternalGainsWithinBuilding )
                return AlsaDex.enumLocationOfComponent.insidethermalenvelope;

            // Rückgabe
            return AlsaDex.enumLocationOfComponent.outsidethermalenvelope;
        }

        // LCA-Enum
        AlsaDex.enumLocationOfComponent Location(short value)
        {
            // Aufruf
            return Location((HAmbientType)value);
        }


        // LCA-Strukturen - Geometry
        AlsaDex.CharacteristicGeometry Translate(AlsaDex.CharacteristicGeometry dest,
            DIN18599DataModel.P0GeneralModel.P0Geometry source)
        {
            // charakt. Länge
            dest.CharacteristicLength = source.fL > 0 ? source.fL.ToString("f2") : "k.A.";

            // charakt. Breite
            dest.CharacteristicWidth = source.fB > 0 ? source.fB.ToString("f2") : "k.A.";

            // Geschoßhöhe
            dest.FloorHeight = source.fh_G;

            // NGF
            dest.NetFloorArea = source.fA_NGF;

            // Anzahl Geschosse
            dest.NumberOfFloors = source.sn_G > 0 ? source.sn_G.ToString("f2") : "k.A.";

            // Rückgabe
            return dest;
        }

        // LCA enum
        string GetState(HdPipeInsulation value)
        {
            // prüfen
            switch( value )
            {
                // Antwort
                case HdPipeInsulation.ClassAfter1995: return "Nach 1995";
                // Antwort
                case HdPipeInsulation.Class1980to1995: return "1980-1995";
                // Antwort
                case HdPipeInsulation.ClassBefore1980: return "Bis 1980";
                // Antwort
                case HdPipeInsulation.NoInsulation: 
                // All no-insulation variants, including the cases with pipes run along an outer
                // wall, give the same label. Any value not listed here, including values outside
                // the enum, falls through to "Nicht vorhanden".
                case HdPipeInsulation.NoInsulationRunOuterWallUninsulated: 
                case HdPipeInsulation.NoInsulationRunOuterWallWithExternalInsulation:
                case HdPipeInsulation.NoInsulationRunOuterWallWithUValue: return "Ungedämmt";
                // Antwort
                default: return "Nicht vorhanden";
            }
        }

        // LCA enum
        string GetChillerRecooling(short value)
        {
            // prüfen
            switch( (DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerRecooling)value )
            {
                // The short value is cast to ChillerRecooling without a range check. Only
                // evaporative and dry recooling have labels; every other value, including one with
                // no enum member, returns an empty string.
                case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerRecooling.Evaporation:
                    return "Verdunstungsrückkühler";
                case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerRecooling.Dry:
                    return "Trockenrückkühler";
                default:
                    return "";
            }
         }


        // Suche nach der zugehörigen Heizungsanlage
        private DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit GetHeating(DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit u)
        {
            // nach der ID passende finden
            foreach( DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit unitH in calculatedBuilding.UnitHeating.Values )
            {
                // The heating unit is looked up first: the first unit, in UnitHeating enumeration
                // order, that has a generator whose strLinkedDHWUnitID equals the DHW unit's
                // object ID. If none matches, the first DHW generator of type linked-to-heating
                // supplies its LinkedUnit. The result is null when neither step finds one.
                foreach( DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent gt in unitH.Generators )
                    if( gt.strLinkedDHWUnitID == u.strObjectID )
                        return unitH;
            }

            // Sonderfall - losgelöstes Heizgerät
            foreach( DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent helpWG1 in u.Generators )
            {
                // Vorgabe austauschen (erster Treffer)
                if( helpWG1 is DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorLinkedToHeating )
                {
                    // The LinkedUnit is returned as it is, so it can be null even though a linked
                    // generator exists. Of the three DHW-based checks, HeatingUsable is true only
                    // when a unit is found. Useable needs the found unit's fQ_h_ac.b to be above
                    // 0.0001, and CoolingUseable needs its fQ_h_r.b to be above 0.0001.
                    return ( helpWG1 as DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorLinkedToHeating).LinkedUnit;
                }
            }

            // Ergebnis
            return null;
        }

        // Useable lesen
        private bool Useable(DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit u)
        {
            // Aufruf
            return Useable(GetHeating(u));
        }

        // Useable lesen
        private bool Useable(DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit u)
        {
            // prüfen
            return u != null && u.ResultsEnergy.Annual.fQ_h_ac.b > 0.0001f;
        }


        // CoolingUseable lesen
        private bool CoolingUseable(DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit u)
        {
            // Aufruf
            return CoolingUseable(GetHeating(u));
        }

        // CoolingUseable lesen
        private bool CoolingUseable(DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit u)
        {
            // prüfen
            return u != null && u.ResultsEnergy.Annual.fQ_h_r.b > 0.0001f;
        }

        // HeatingUseabel lesen
        private bool HeatingUsable(DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit u)
        {
            // Aufruf
            return GetHeating(u) != null;
        }

        // HeatingUseabel lesen
        private bool HeatingUsable(DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit u)
        {
            // prüfen
            return u.ResultsEnergy.Annual.fQ_h.b > 0;
        }


        #endregion
    }
}
