/*
 * Maps the results of a DIN 18599 building calculation onto an antragsbestaetigung object for a
 * BEG application. InitDatenObject first resets every section to zero or fixed defaults, then
 * calls AddResidentialData. AddResidentialData reads the GEG20 residential results and the last
 * heated residential zone. It fills areas, primary energy, transmission loss, savings, thermal
 * bridges, solar thermal, PV, wind, CHP, battery and renewable shares, calling SumupAreas,
 * WriteCollectors, CreateLueftungsanlageType and CalculateHeizkreistemperatur on the way. Many
 * fields are summed with +=, so they rely on the zeroing done first by InitDatenObject.
 */
using System;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.EnEVEnums;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P9Renewable;
using BzA_Aantragsbestaetigung_V6;

namespace TorlaFen.Utilities
{
    /// <summary>
    /// Transfer der notwendigen Daten nach BEG, ab 2023
    /// </summary>
    public static class TranferBuildingDataBEG23
    {
        /// <summary>
        /// Resets every section to defaults before filling, so it must run before
        /// AddResidentialData. AddResidentialData and SumupAreas add to some fields with +=.
        /// Returns false if the default setup or the filling throws. Faults inside
        /// AddResidentialData's own try block are printed there and rethrown.
        /// </summary>
        public static bool InitDatenObject(ref BzA_Aantragsbestaetigung_V6.antragsbestaetigung oantragsbestaetigung, DIN18599Building pBuilding)
        {
            // Any exception from the defaults or from AddResidentialData, including the one it
            // rethrows after printing, ends here and turns into a false result; the object may
            // then be only partly filled.
            try
            {
                // Starting level; nothing in this class changes it afterwards.
                oantragsbestaetigung.effizienzhausniveau = EffizienzhausniveauTyp.EH_100;
                oantragsbestaetigung.basisangaben = new basisAngabenType();
                oantragsbestaetigung.energieeffizienzangaben = new energieeffizienzAngabenType();
                oantragsbestaetigung.antragstellerangaben = new antragstellerAngabenType();

                oantragsbestaetigung.basisangaben.bauart = BauartType.LEICHT;
                oantragsbestaetigung.basisangaben.gebauedetyp = GebaudetypType.ANDERSGEBAUT;
                // Fixed software product name written into every application.
                oantragsbestaetigung.basisangaben.softwareprodukt = "evdania";
                oantragsbestaetigung.basisangaben.gebaeudevolumen = 0M;
                oantragsbestaetigung.basisangaben.gebaeudenutzflaeche = 0M;
                oantragsbestaetigung.basisangaben.umfassungsflaeche = 0M;
                oantragsbestaetigung.basisangaben.fensterflaeche = 0M;
                oantragsbestaetigung.basisangaben.aussentuerflaeche = 0M;
                // Both primary energy values start at 0 and stay there if AddResidentialData
                // returns early.
                oantragsbestaetigung.energieeffizienzangaben.jahresprimaerenergiebedarf = new JahresPrimaerenergieBedarfType { berechnungsobjekt = 0M, referenzgebaeude = 0M };
                oantragsbestaetigung.energieeffizienzangaben.transmissionswaermeverlust = new TransmissionsWaermeverlustType { berechnungsobjekt = 0M, referenzgebaeude = 0M };
                // Thermal bridge value starts at 0; it stays 0 if the zone's thermal bridge mode
                // matches no case of the switch in AddResidentialData.
                oantragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz = new WaermebrueckenansatzType { Item = 0M };
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage = new SolarthermischeAnlageType();
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung = new AnlagenStromerzeugungType();
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.trinkwasserbereitung = new TrinkwasserbereitungType { deckungsanteil = 0M };
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.heizungsunterstuetzung = new HeizungsunterstuetzungsType { simulation = false, deckungsanteil = 0M };
                // Collector type and size start here; WriteCollectors and the solar measures in
                // AddResidentialData overwrite the type and add to the size.
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.kollektoren = new KollektorenType { kollektorenart = KollektorenArtType.FLACHKOLLEKTOREN, kollektorengroesse = 0m };
                // Heat output starts at 0, and WriteCollectors adds solar yields on top of it.
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.waermeabgabe = 0M;
                // Default circuit temperature, replaced later by CalculateHeizkreistemperatur when
                // a heated residential zone exists.
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.heizkreistemperatur = HeizkreistemperaturType.FUSSBODEN_WAND_35_28;
                // PV area and peak power start at 0 because AddResidentialData sums them over all
                // PV generators.
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage = new PhotovoltaikanlageType { simulation = false, jahresertrag = 0m, flaeche = 0m, peakleistung = 0m };
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.windkraftanlage = new WindkraftanlageType { jahresertrag = 0M };
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.kwkanlage = new KWKAnlageType { jahresertrag = 0M };
                // Battery capacity starts at 0 and is added to with += when the building has a
                // battery.
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.stromspeicherkapazitaet = 0M;
                oantragsbestaetigung.antragstellerangaben.anrede = Anrede.HERR;
                oantragsbestaetigung.antragstellerangaben.personendaten = new PersonenDatenType();
                oantragsbestaetigung.antragstellerangaben.statistischedaten = new StatistischeAntragstellerDaten();
                oantragsbestaetigung.antragstellerangaben.personendaten.vorname = "";
                oantragsbestaetigung.antragstellerangaben.personendaten.name = "";
                // Created empty; no code in this class fills it.
                oantragsbestaetigung.investitionsobjekt = new InvestitionsobjektType();

                // Must come after the resets above, since it dereferences these sections and adds
                // to several of their fields.
                AddResidentialData(ref oantragsbestaetigung, pBuilding);

                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Expects the sections created by InitDatenObject to exist. Returns early with only
        /// berechnungsart set when the building has no GEG20 results or no heated residential zone.
        /// Exceptions inside the main block are printed and rethrown.
        /// </summary>
        public static void AddResidentialData(ref BzA_Aantragsbestaetigung_V6.antragsbestaetigung pAntragsbestaetigung, DIN18599Building pBuilding)
        {
            // BEG form berekncungsart DIN V:2016-10 hardcoding
            pAntragsbestaetigung.basisangaben.berechnungsart = BzA_Aantragsbestaetigung_V6.BerechnungsArtType.DIN18599;

            // Without GEG20 results nothing beyond the calculation type is written.
            ResultsGEG20Building _residentialResults = pBuilding.ResultsGEG20;
            if (_residentialResults == null)
                return;

            P0Zone pZone = null;
            // The last matching zone wins. With zones A and B both heated and residential, pZone
            // ends as B, and only B's elements and thermal bridge mode are used.
            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                if (zone.ResultsParameterZone.bIsNonResidentialZone == false && zone.ResultsParameterZone.IsHeated)
                    pZone = zone;
            }
            if (pZone == null)
                return;

            // Every value read below comes from this residential result set.
            ResultsGEG20BuildingResidential bldResRes = _residentialResults.Residential;
            try
            {
                // Volume, useful area and envelope area are taken from the building totals, while
                // the window and door areas come from the selected zone only.
                pAntragsbestaetigung.basisangaben.gebaeudevolumen = Utilities.dec(bldResRes.fV_e, 1);
                pAntragsbestaetigung.basisangaben.gebaeudenutzflaeche = Utilities.dec(bldResRes.fA_N, 1);
                pAntragsbestaetigung.basisangaben.umfassungsflaeche = Utilities.dec(bldResRes.fA, 1);


                // Adds that zone's window and door areas onto the zeroed basisangaben fields.
                TranferBuildingDataBEG23.SumupAreas(pAntragsbestaetigung.basisangaben, pZone);

                // Turns totals into values per square metre of useful area. Example: fQ_p_exist
                // 15000 with fA_N 150 gives 100 before Utilities.dec. If fA_N is 0 or negative,
                // ffak stays 1 and the raw totals are written.
                float ffak = 1;
                if (bldResRes.fA_N > 0)
                    ffak = 1.0f / bldResRes.fA_N;
                pAntragsbestaetigung.energieeffizienzangaben.jahresprimaerenergiebedarf.berechnungsobjekt = Utilities.dec(bldResRes.fQ_p_exist * ffak, 1);
                pAntragsbestaetigung.energieeffizienzangaben.jahresprimaerenergiebedarf.referenzgebaeude = Utilities.dec(bldResRes.fQ_p_ReferenceBuilding * ffak, 1);
                // Transmission values are not divided by area, and they pass 3 instead of 1 as the
                // second argument to Utilities.dec.
                pAntragsbestaetigung.energieeffizienzangaben.transmissionswaermeverlust.berechnungsobjekt = Utilities.dec(bldResRes.fH_T_exist, 3);
                pAntragsbestaetigung.energieeffizienzangaben.transmissionswaermeverlust.referenzgebaeude = Utilities.dec(bldResRes.fH_T_Ref_KfW, 3);

                pAntragsbestaetigung.energieeffizienzangaben.einsparungen = new EinsparungType();
                // Final energy saving is 0.75 times the reference total minus the actual total.
                // Example: reference 200 and actual 120 give 150 - 120 = 30 before Utilities.dec.
                // A negative result is passed on unchanged.
                pAntragsbestaetigung.energieeffizienzangaben.einsparungen.endenergie = Utilities.dec(bldResRes.Qf_tot_Reference.fValue * 0.75f - bldResRes.Qf_tot.fValue, 0);
                // Primary energy saving uses absolute totals, not the per-area ffak values above.
                pAntragsbestaetigung.energieeffizienzangaben.einsparungen.primaerenergie = Utilities.dec(bldResRes.fQ_p_max_ExistingBuildings - bldResRes.fQ_p_exist, 0);
                // CO2 saving uses the same 0.75 pattern as the final energy saving.
                pAntragsbestaetigung.energieeffizienzangaben.einsparungen.co2 = Utilities.dec(bldResRes.CO2_tot_Reference.fValue * 0.75f - bldResRes.CO2_tot.fValue, 0);

                // The fixed modes write a flat value marked pauschalerwert. Delta_U_wb_Calculated
                // writes the zone's own fDelta_U_WB marked differenzierterwert.
                switch (pZone.enModeThermalBridge)
                {
                    case ConsiderationOfThermalBridges.Delta_U_wb_010: pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = ItemChoiceType.pauschalerwert; pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = 0.10M; break;
                    case ConsiderationOfThermalBridges.Delta_U_wb_015: pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = ItemChoiceType.pauschalerwert; pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = 0.15M; break;
                    case ConsiderationOfThermalBridges.Delta_U_wb_005: pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = ItemChoiceType.pauschalerwert; pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = 0.05M; break;
                    case ConsiderationOfThermalBridges.Delta_U_wb_Calculated: pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = ItemChoiceType.differenzierterwert; pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = Utilities.dec(pZone.ResultsParameterZone.fDelta_U_WB, 3); break;
                    case ConsiderationOfThermalBridges.Delta_U_wb_003: pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = ItemChoiceType.pauschalerwert; pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = 0.03M; break;
                }

                // Solar
                WriteCollectors(pBuilding, pAntragsbestaetigung.energieeffizienzangaben.solarthermischeanlage);

                // Anlagentechnik
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik = new AnlagenTechnikType();
                // Null when the building has no UnitRV entries.
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.lueftungsanlage = CreateLueftungsanlageType(pBuilding);
                // Buffer volume, hot water, heat pump and heat network entries are fixed values
                // that do not depend on pBuilding.
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.pufferspeicher = new PufferspeicherType { pufferspeichervolumen = 12 };
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.warmwasserbereitung = new WarmwasserbereitungType { dezentral = true, zentral = false };
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.waermepumpe = new WaermepumpeType { waermepumpeluftelektrischwasser = true, waermepumpeandere = true, waermepumpeautomatisierungsschnittstelle = true, waermepumpeerdwaermeelektrischwasser = true, waermepumpeluft = true, waermepumpesonstigeelektrischwasser = true, waermepumpewasserelektrischwasser = true };
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.waermenetz = new WaermenetzType { primaerenergiefaktor = 1.2M };
                // Replaces the default temperature set by InitDatenObject.
                pAntragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.heizkreistemperatur = CalculateHeizkreistemperatur(pBuilding);

                // Anteil erneuerbarer Ernergie
                float ffaktor = 0;
                // Each measure's renewable output is divided by the total output to give a share.
                // Example: 3000 of 10000 gives 0.3 before Utilities.dec. If the total is 0,
                // ffaktor stays 0 and every share becomes dec(0, 2).
                if (bldResRes.UseOfRenewableEnergies.fQ_outg > 0) ffaktor = 1.0f / bldResRes.UseOfRenewableEnergies.fQ_outg;
                pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile = new DeckungsanteileEeType();
                // Read once before the loop, so solar measure areas are added only when
                // WriteCollectors found no collector area at all. Areas added inside the loop do
                // not stop later measures from adding theirs.
                decimal dCollectorAreaUnits = pAntragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.kollektoren.kollektorengroesse;

                // Shares are added with +=, so several measures of one kind add up in one field.
                foreach (var anteil in bldResRes.UseOfRenewableEnergies.Measures)
                {
                    // Solar
                    if (anteil is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureSolar)
                    {
                        // The solar check stands apart from the else-if chain below. A solar
                        // measure is therefore still tested against the biomass and other types.
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.solarthermie += Utilities.dec(anteil.fQ_outg_renewable_BEG * ffaktor, 2);
                        // Collector area from solar measures is only used when WriteCollectors
                        // found none in the DHW and heating generators.
                        if (dCollectorAreaUnits == 0m)
                            pAntragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.kollektoren.kollektorengroesse += Utilities.dec(((DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureSolar)anteil).fA_c_total, 1);
                    }

                    // Biomasse
                    if (anteil is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureBiomassBoiler)
                    {
                        // A biomass boiler adds both its solid and its gaseous biomass output,
                        // each as a share of the total.
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.verfeuerungfesterbiomasse += Utilities.dec(((DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureBiomassBoiler)anteil).fQ_outg_Bio_fest * ffaktor, 2);
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.verfeuerunggasfoermigebiomasse += Utilities.dec(((DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureBiomassBoiler)anteil).fQ_outg_Bio_gas * ffaktor, 2);
                    }
                    else if (anteil is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureCoGenBiogas)
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.verfeuerunggasfoermigebiomasse += Utilities.dec(anteil.fQ_outg_renewable_BEG * ffaktor, 2);
                    else if (anteil is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureCoGenOther)
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.verfeuerungfesterbiomasse += Utilities.dec(anteil.fQ_outg_renewable_BEG * ffaktor, 2);

                    // WP
                    else if (anteil is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureHeatPump)
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.umweltwaerme += Utilities.dec(anteil.fQ_outg_renewable_BEG * ffaktor, 2);

                    // FWW
                    else if (anteil is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureDistrictHeatingCooling)
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.fernwaerme += Utilities.dec(anteil.fQ_outg_renewable_BEG * ffaktor, 2);

                    // el. regenerativ
                    else if (anteil is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureElectricity)
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.eigenerzeugungstrom += Utilities.dec(anteil.fQ_outg_renewable_BEG * ffaktor, 2);

                    // Wärmerückgewinnung (aus Abwasser und/oder Abluft)
                    else if (anteil is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureHeatRecovery)
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.waermerueckgewinnung += Utilities.dec(anteil.fQ_outg_renewable_BEG * ffaktor, 2);
                }

                // EL
                foreach (var gen in pBuilding.UnitRenewable.Generators)
                {
                    // Only PV generators count. Area and peak power add up over all of them.
                    if (gen is DIN18599DataModel.P9Renewable.P9RenewableGeneratorPV)
                    {
                        // The simulation flag is overwritten by each PV generator, so the last one
                        // decides. It is true when that generator has design output above 0.1.
                        pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.simulation = ((DIN18599DataModel.P9Renewable.P9RenewableGeneratorPV)gen).Q_f_prod_PV_design != null && ((DIN18599DataModel.P9Renewable.P9RenewableGeneratorPV)gen).Q_f_prod_PV_design.fValue > 0.1f;
                        pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.flaeche += Utilities.dec(((DIN18599DataModel.P9Renewable.P9RenewableGeneratorPV)gen).fA, 3);
                        pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.peakleistung += Utilities.dec(((DIN18599DataModel.P9Renewable.P9RenewableGeneratorPV)gen).fP_pk, 3);
                    }
                }
                // The yearly yields come from the building's final energy totals, not from the
                // generators summed above.
                pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.jahresertrag = Utilities.dec(pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_prod.Q_f_prod_PV.fValue, 3);
                pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.windkraftanlage.jahresertrag = Utilities.dec(pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_prod.Q_f_prod_WEA.fValue, 3);
                pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.kwkanlage.jahresertrag = Utilities.dec(pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_prod.Q_f_prod_CHP.fValue, 3);
                // Without a battery the capacity stays at the 0 set by InitDatenObject.
                if (pBuilding.UnitRenewable.Battery != null)
                    pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.stromspeicherkapazitaet += Utilities.dec(pBuilding.UnitRenewable.Battery.fC_eff, 2);

                // The number of dwellings is copied straight from the building geometry.
                pAntragsbestaetigung.antragstellerangaben.statistischedaten.anzahlwohnungen = pBuilding.BuildingGeometry.sn_we;
            }
            catch (System.Exception ex)
            {
                // Prints the message, then rethrows with the original stack; InitDatenObject turns
                // this into a false result.
                System.Console.WriteLine(ex.Message);
                throw;
            }
        }

        /// <summary>
        /// Any entry in UnitRV sets all four ventilation flags to true, whatever the units are.
        /// With no entries the field is left null.
        /// </summary>
        private static LueftungsanlageType CreateLueftungsanlageType(DIN18599Building pBuilding)
        {
            if (pBuilding.UnitRV.Count > 0)
            {
                LueftungsanlageType oLufttypen = new LueftungsanlageType();
                oLufttypen.abluftsystem = true;
                oLufttypen.waermeuebertrager = true;
                oLufttypen.andere = true;
                oLufttypen.kompaktgeraet = true;
                return oLufttypen;
            }
            return null;
        }

        /// <summary>
        /// Adds onto the existing values with +=, so a second call for the same object counts the
        /// areas twice; InitDatenObject zeroes them beforehand.
        /// </summary>
        public static void SumupAreas(basisAngabenType pBasisAngaben, P0Zone pZone)
        {
            // Despite their names, fdoorAreas holds external door area and fdoorWindows holds
            // window area.
            float fdoorAreas = 0;
            float fdoorWindows = 0;

            foreach (P0ConstructionElement building in pZone.ConstructionElements.Values)
            {
                // Only elements typed ExternalDoor count as door area, using the element's own
                // area.
                if (building.enEnEV09ConstructionElementType == EnEV09ConstructionElementType.ExternalDoor)
                    fdoorAreas += building.fA;

                // Fenestration systems of every element are counted, including those on external
                // door elements.
                foreach (P0FenestrationSystem unit in building.FenestrationSystems)
                    fdoorWindows += unit.fA;
            }

            pBasisAngaben.aussentuerflaeche += Utilities.dec(fdoorAreas, 1);
            pBasisAngaben.fensterflaeche += Utilities.dec(fdoorWindows, 1);

        }


        /// <summary>
        /// The first emission component found that is a panel, TABS or radiator decides the result.
        /// Other emission types are skipped. If none of the three is found, floor/wall 35/28 is
        /// returned.
        /// </summary>
        private static HeizkreistemperaturType CalculateHeizkreistemperatur(DIN18599Building pBuilding)
        {
            foreach (P5HeatWaterCircuit unit in pBuilding.CircuitHeatWater.Values)
            {
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58EmissionComponent electricUnit in unit.Emissions)
                {
                    if (electricUnit.Emission is P5HeatEmissionWaterPanel)
                    {
                        return HeizkreistemperaturType.FUSSBODEN_WAND_35_28;
                    }
                    else if (electricUnit.Emission is P5HeatEmissionTABS)
                    {
                        return HeizkreistemperaturType.FUSSBODEN_WAND_35_28;
                    }
                    else if (electricUnit.Emission is P5HeatEmissionWaterRadiator)
                    {
                        // Example: a radiator circuit with ftheta_VA 70 gives HEIZKOERPER_70, and
                        // one with 55 gives HEIZKOERPER_55. Exactly 62 falls into the 55 case.
                        if (unit.OperatingData.Configuration.ftheta_VA > 62)
                            return HeizkreistemperaturType.HEIZKOERPER_70;
                        else
                            return HeizkreistemperaturType.HEIZKOERPER_55;
                    }
                }

            }
            return HeizkreistemperaturType.FUSSBODEN_WAND_35_28;

        }

        /// <summary>
        /// Adds solar heat output and collector area from DHW and heating generators onto pSTA. It
        /// then works out coverage shares for hot water and heating. Collector type and the
        /// simulation flag are overwritten by each solar generator found, so the last one decides.
        /// </summary>
        private static void WriteCollectors(DIN18599Building pBuilding, SolarthermischeAnlageType pSTA)
        {
            // fAgen sums hot water generator output and fQHGn sums heating generator output.
            // fQWSOLn and fQHSOLn sum their solar parts.
            float fAgen = 0;
            float fQHGn = 0;
            float fQWSOLn = 0;
            float fQHSOLn = 0;
            foreach (P8DHWGenerationUnit dhw in pBuilding.UnitDHW.Values)
            {
                foreach (P58HeatGeneratorComponent gen in dhw.Generators)
                {
                    if (gen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent)
                    {
                        DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent solar = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent)gen;
                        DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolar solarD = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolar)gen.Generator;

                        // DHW units add only their solar hot water yield to the heat output.
                        pSTA.waermeabgabe += Utilities.dec(solar.fQ_w_sol.fValue, 0);
                        // Any collector type other than flat plate is written as tube collectors.
                        if (solarD.enumCollectorType == (short)P58Enums.HgCollectorType.FlatPlateCollector) { pSTA.kollektoren.kollektorenart = KollektorenArtType.FLACHKOLLEKTOREN; }
                        else { pSTA.kollektoren.kollektorenart = KollektorenArtType.ROEHRENKOLLEKTOREN; }
                        pSTA.kollektoren.kollektorengroesse += Utilities.dec(solar.fA_c, 1);

                        fAgen += solar.fQ_outg_w_g.fValue;
                        fQWSOLn += solar.fQ_w_sol.fValue;
                    }
                }
            }
            foreach (P5HeatGenerationUnit h in pBuilding.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent g in h.Generators)
                {
                    if (g is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent)
                    {
                        DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent solarD = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent)g;
                        DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolar solar = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolar)g.Generator;
                        // Heating units add both their solar heating and solar hot water yields to
                        // the heat output.
                        pSTA.waermeabgabe += Utilities.dec(solarD.fQ_h_sol.fValue + solarD.fQ_w_sol.fValue, 0);
                        if (solar.enumCollectorType == (short)P58Enums.HgCollectorType.FlatPlateCollector) { pSTA.kollektoren.kollektorenart = KollektorenArtType.FLACHKOLLEKTOREN; }
                        else { pSTA.kollektoren.kollektorenart = KollektorenArtType.ROEHRENKOLLEKTOREN; }

                        // True only if the last solar heating generator has external simulation
                        // data for heating.
                        pSTA.heizungsunterstuetzung.simulation = (solarD.ExternalDataFromSimulation_Heating != null);
                        pSTA.kollektoren.kollektorengroesse += Utilities.dec(solarD.fA_c, 1);
                        fAgen += solarD.fQ_outg_w_g.fValue;
                        fQHGn += solarD.fQ_outg_h_g.fValue;
                        fQWSOLn += solarD.fQ_w_sol.fValue;
                        fQHSOLn += solarD.fQ_h_sol.fValue;
                    }
                }
            }
            // Example: 1200 solar hot water out of 4000 hot water output gives 0.3 before
            // Utilities.dec. If no hot water output was found, the share stays at the 0 set by
            // InitDatenObject.
            if (fAgen > 0)
                pSTA.trinkwasserbereitung.deckungsanteil = Utilities.dec(fQWSOLn / fAgen, 2);
            // The heating share is computed the same way; with no heating generator output it
            // stays 0.
            if (fQHGn > 0)
                pSTA.heizungsunterstuetzung.deckungsanteil = Utilities.dec(fQHSOLn / fQHGn, 2);
        }
    }
}
