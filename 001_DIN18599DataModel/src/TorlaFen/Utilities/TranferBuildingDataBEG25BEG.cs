/*
 * Fills a funding-application object of type beg from a calculated DIN 18599 building.
 * InitDatenObject first creates every nested section with zero or default values, then
 * AddResidentialData copies the residential results into it. AddResidentialData picks one heated
 * residential zone: SumupAreas takes door and window areas from it, and its thermal bridge mode
 * chooses the bridge allowance. SetSolarSystem adds solar thermal heat output, collector area and
 * coverage shares into the zeroed solar section, and must run before the renewable-measure loop
 * reads the collector area. Many fields are accumulated with +=, so they rely on the zeros written
 * during initialisation.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.EnEV.Supplement2.Measures;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P9Renewable;
using TorlaFen.KfWMarch2025BEG;
using System;
using System.Linq;

namespace TorlaFen.Utilities
{
    /// <summary>
    /// All state lives in the beg object and the building passed in; the class keeps no fields of
    /// its own.
    /// </summary>
    public static class TranferBuildingDataBEG25BEG
    {
        /// <summary>
        /// Creates all required sub-objects with zero or default values before filling them, so
        /// that every field exists even when AddResidentialData returns early. Returns false if
        /// this setup throws or the filling fails. Failures inside AddResidentialData are printed
        /// there and rethrown.
        /// </summary>
        public static bool InitDatenObject(ref beg oantragsbestaetigung, DIN18599Building pBuilding)
        {
            try
            {
                // EH_40 is written here and nothing later in this class changes it, so a caller
                // that wants another level must set it after this method.
                oantragsbestaetigung.effizienzhausniveau = EffizienzhausniveauBegTyp.EH_40;

                // These three sections must exist before AddResidentialData runs, because it
                // writes into basisangaben and energieeffizienzangaben without creating them.
                oantragsbestaetigung.basisangaben = new BasisAngabenType();
                oantragsbestaetigung.energieeffizienzangaben = new EnergieeffizienzBegAngabenType();
                oantragsbestaetigung.antragstellerangaben = new AntragstellerAngabenType();

                oantragsbestaetigung.basisangaben.bauart = BauartType.LEICHT;
                oantragsbestaetigung.basisangaben.gebauedetyp = GebaudetypType.ANDERSGEBAUT;
                oantragsbestaetigung.basisangaben.softwareprodukt = "evdania";

                // The door and window area fields start at zero because SumupAreas adds to them
                // with += rather than assigning them.
                oantragsbestaetigung.basisangaben.gebaeudevolumen = new decimal(0.0);
                oantragsbestaetigung.basisangaben.gebaeudenutzflaeche = new decimal(0.0);
                oantragsbestaetigung.basisangaben.umfassungsflaeche = new decimal(0.0);
                oantragsbestaetigung.basisangaben.fensterflaeche = new decimal(0.0);
                oantragsbestaetigung.basisangaben.aussentuerflaeche = new decimal(0.0);

                // Each nested type is created here because AddResidentialData only assigns to its
                // members; if AddResidentialData takes one of its early returns, these zeros are
                // what remains.
                oantragsbestaetigung.energieeffizienzangaben.jahresprimaerenergiebedarf = new JahresPrimaerenergieBedarfType();
                oantragsbestaetigung.energieeffizienzangaben.jahresprimaerenergiebedarf.berechnungsobjekt = new decimal(0.0);
                oantragsbestaetigung.energieeffizienzangaben.jahresprimaerenergiebedarf.referenzgebaeude = new decimal(0.0);

                oantragsbestaetigung.energieeffizienzangaben.transmissionswaermeverlust = new TransmissionsWaermeverlustType();
                oantragsbestaetigung.energieeffizienzangaben.transmissionswaermeverlust.berechnungsobjekt = new decimal(0.0);
                oantragsbestaetigung.energieeffizienzangaben.transmissionswaermeverlust.referenzgebaeude = new decimal(0.0);

                // If the thermal bridge mode matches no case in AddResidentialData's switch, Item
                // keeps this 0.
                oantragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz = new WaermebrueckenansatzBegType();
                oantragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = new decimal(0.0);
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage = new SolarthermischeAnlageType();
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung = new AnlagenStromerzeugungBegType();

                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.trinkwasserbereitung = new TrinkwasserbereitungType();
                // Stays 0 when SetSolarSystem finds no DHW output above zero.
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.trinkwasserbereitung.deckungsanteil = new decimal(0.0);

                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.heizungsunterstuetzung = new HeizungsunterstuetzungsType();
                // Stays 0 when SetSolarSystem finds no space-heating output above zero.
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.heizungsunterstuetzung.deckungsanteil = new decimal(0.0);

                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.kollektoren = new KollektorenType();
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.kollektoren.kollektorenart = KollektorenArtType.FLACHKOLLEKTOREN;
                // Starts at 0 so SetSolarSystem can add each generator's area; if the total is
                // still 0 afterwards, the renewable-measure loop fills it instead.
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.kollektoren.kollektorengroesse = new decimal(0.0);
                // The heat output starts at 0, and SetSolarSystem adds its values to this
                // 0.
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.waermeabgabe = new decimal(0.0);
                // Default only; GetHighestTemperature overwrites it whenever AddResidentialData
                // gets past its early returns.
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.heizkreistemperatur = HeizkreistemperaturType.FUSSBODEN_WAND_35_28;

                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage = new PhotovoltaikanlageType();
                // The yield is later assigned directly, while area and peak power are summed over
                // PV generators and so must start at zero.
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.jahresertrag = new decimal(0.0);
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.flaeche = new decimal(0.0);
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.peakleistung = new decimal(0.0);

                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.windkraftanlage = new WindkraftanlageType();
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.windkraftanlage.jahresertrag = new decimal(0.0);

                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.kwkanlage = new KWKAnlageType();
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.kwkanlage.jahresertrag = new decimal(0.0);
                // The battery capacity is added with +=, and only when a battery exists; without
                // one it keeps this 0.
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.stromspeicherkapazitaet = new decimal(0.0);

                oantragsbestaetigung.antragstellerangaben.anrede = Anrede.HERR;
                oantragsbestaetigung.antragstellerangaben.personendaten = new PersonenDatenType();
                oantragsbestaetigung.antragstellerangaben.statistischedaten = new StatistischeAntragstellerDaten();

                oantragsbestaetigung.antragstellerangaben.personendaten.vorname = "";
                oantragsbestaetigung.antragstellerangaben.personendaten.name = "";

                // Created empty; nothing in this class fills it.
                oantragsbestaetigung.investitionsobjekt = new InvestitionsobjektBegType();

                // Called last so the defaults above stay in place for every field the filling
                // skips; any exception it rethrows is caught below and turned into false.
                AddResidentialData(ref oantragsbestaetigung, pBuilding);

                return true;
            }
            catch
            {
                // The exception is discarded here; its message is printed only if it was raised
                // inside AddResidentialData's try block.
                return false;
            }
        }

        /// <summary>
        /// Copies the residential results into the application. When ResultsGEG20 is null, or no
        /// heated residential zone exists, it returns quietly with only berechnungsart set. In that
        /// case einsparungen, anlagentechnik and eedeckungsanteile keep whatever they held before,
        /// because InitDatenObject does not create them.
        /// </summary>
        public static void AddResidentialData(ref beg pAntragsbestaetigung, DIN18599Building pBuilding)
        {
            // set type of calculation (TRNSYS or DIN18599)
            pAntragsbestaetigung.basisangaben.berechnungsart = BerechnungsArtType.DIN18599;

            // berechnungsart is written before this check, so it is set even when no results
            // exist.
            if (pBuilding.ResultsGEG20 == null)
                return;

            // The loop overwrites its choice each time, so with several heated residential zones
            // the last one in Zones.Values order supplies the areas and the thermal bridge mode;
            // non-residential and unheated zones are skipped.
            P0Zone HeattingZone = null;
            foreach (P0Zone Zone in pBuilding.Zones.Values)
            {
                if (!Zone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    if (Zone.ResultsParameterZone.IsHeated)
                        HeattingZone = Zone;
                }
            }

            if (HeattingZone == null)
                return;

            var EnEVResult = pBuilding.ResultsGEG20.Residential;

            try
            {
                // Volume, usable area and envelope area are assigned rather than added, so they
                // replace the initial zeros.
                pAntragsbestaetigung.basisangaben.gebaeudevolumen = Utilities.dec(EnEVResult.fV_e, 1);
                pAntragsbestaetigung.basisangaben.gebaeudenutzflaeche = Utilities.dec(EnEVResult.fA_N, 1);
                pAntragsbestaetigung.basisangaben.umfassungsflaeche = Utilities.dec(EnEVResult.fA, 1);
                
                // Adds only the chosen zone's door and window areas on top of the zeros from
                // InitDatenObject.
                SumupAreas(pAntragsbestaetigung.basisangaben, HeattingZone);

                // Section 3: Energy efficiency data
                float fFactorArea = 1f;
                // Turns absolute primary energy into a per-area value: fQ_p_exist 15000 with fA_N
                // 150 gives 100. If fA_N is zero or negative the factor stays 1, so the absolute
                // value is written instead of dividing by zero.
                if (EnEVResult.fA_N > 0.0f)
                    fFactorArea = (1.0f / EnEVResult.fA_N);

                pAntragsbestaetigung.energieeffizienzangaben.jahresprimaerenergiebedarf.berechnungsobjekt = Utilities.dec(EnEVResult.fQ_p_exist * fFactorArea, 1);
                pAntragsbestaetigung.energieeffizienzangaben.jahresprimaerenergiebedarf.referenzgebaeude = Utilities.dec(EnEVResult.fQ_p_ReferenceBuilding * fFactorArea, 1);
               
                pAntragsbestaetigung.energieeffizienzangaben.transmissionswaermeverlust.berechnungsobjekt = Utilities.dec(EnEVResult.fH_T_exist, 3); // KfW: 3 Nachkommastellen
                pAntragsbestaetigung.energieeffizienzangaben.transmissionswaermeverlust.referenzgebaeude = Utilities.dec(EnEVResult.fH_T_Ref_KfW, 3); // KfW: 3 Nachkommastellen
                // The savings section is created here and not in InitDatenObject, so it exists
                // only once this point is reached.
                pAntragsbestaetigung.energieeffizienzangaben.einsparungen = new EinsparungType();
                // End-energy savings are 75 % of the reference total minus the building total: a
                // reference of 20000 and a building total of 12000 give 15000 - 12000 = 3000. A
                // building above 75 % of the reference yields a negative value.
                pAntragsbestaetigung.energieeffizienzangaben.einsparungen.endenergie = Utilities.dec(EnEVResult.Qf_tot_Reference.fValue * 0.75f - EnEVResult.Qf_tot.fValue, 0);
                // Primary-energy savings are the allowed maximum for existing buildings minus the
                // building's value, not divided by area, unlike the demand fields above.
                pAntragsbestaetigung.energieeffizienzangaben.einsparungen.primaerenergie = Utilities.dec(EnEVResult.fQ_p_max_ExistingBuildings - EnEVResult.fQ_p_exist, 0);
                // CO2 savings use the same 75 % rule as end energy.
                pAntragsbestaetigung.energieeffizienzangaben.einsparungen.co2 = Utilities.dec(EnEVResult.CO2_tot_Reference.fValue * 0.75f - EnEVResult.CO2_tot.fValue, 0);

                // Flat allowances set pauschalerwert with a fixed value; only the calculated mode
                // sets differenzierterwert with the zone's own fDelta_U_WB. Any other mode leaves
                // Item at 0 and ItemElementName unchanged.
                switch (HeattingZone.enModeThermalBridge)
                {
                    case P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_010:
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = ItemChoiceType.pauschalerwert;
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = 0.10m;
                        break;
                    case P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_015:
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = ItemChoiceType.pauschalerwert;
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = 0.15m;
                        break;
                    case P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_005:
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = ItemChoiceType.pauschalerwert;
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = 0.05m;
                        break;
                    case P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_Calculated:
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = ItemChoiceType.differenzierterwert;
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = Utilities.dec(HeattingZone.ResultsParameterZone.fDelta_U_WB, 3);
                        break;
                    case P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_003:
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = ItemChoiceType.pauschalerwert;
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = 0.03m;
                        break;
                }

                // Must run before dCollectorAreaUnits is read below, because that value decides
                // whether collector area from measures is added.
                SetSolarSystem(pBuilding, pAntragsbestaetigung.energieeffizienzangaben.solarthermischeanlage); 
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik = new AnlagenTechnikBegType();
                // Null when the building has no ventilation unit, so lueftungsanlage is then left
                // unset.
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.lueftungsanlage = SetAnlagenTechnik(pBuilding);
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.pufferspeicher = new PufferspeicherType();
                // The buffer volume and the heat pump flags are constants, written the same way
                // whatever systems pBuilding contains.
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.pufferspeicher.pufferspeichervolumen = 12;
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.waermepumpe = new WaermepumpeType();
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.waermepumpe.waermepumpeandere = true;
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.waermepumpe.waermepumpeautomatisierungsschnittstelle = true;
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.waermepumpe.waermepumpeerdwaermeelektrischwasser = true;
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.waermepumpe.waermepumpeluft = true;
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.waermepumpe.waermepumpeluftelektrischwasser = true;
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.waermepumpe.waermepumpesonstigeelektrischwasser = true;
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.waermepumpe.waermepumpewasserelektrischwasser = true;
                // Replaces the InitDatenObject default with the class found in the building's
                // hot-water heating circuits.
                pAntragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.heizkreistemperatur = GetHighestTemperature(pBuilding);

                // Turns renewable amounts into shares of fQ_outg: 3000 out of 12000 gives 0.25. If
                // fQ_outg is zero the factor stays 0, so every share added below becomes 0 instead
                // of dividing by zero.
                float fFactorSupply = 0.0f;
                if (EnEVResult.UseOfRenewableEnergies.fQ_outg > 0.0f)
                    fFactorSupply = (1.0f / EnEVResult.UseOfRenewableEnergies.fQ_outg);

                pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile = new DeckungsanteileEeType();
                // Taken before the loop changes the field, so it holds only the area
                // SetSolarSystem found in the generation units.
                decimal dCollectorAreaUnits = pAntragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.kollektoren.kollektorengroesse;

                foreach (Supplement2Measure measure in EnEVResult.UseOfRenewableEnergies.Measures)
                {
                    // A separate if, not part of the else-if chain below, so solar measures are
                    // handled before that chain is checked.
                    if (measure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureSolar)
                    {
                        // Shares are added per measure, so several solar measures sum up: 0.2 and
                        // 0.1 give 0.3.
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.solarthermie += Utilities.dec(measure.fQ_outg_renewable_BEG * fFactorSupply, 2);
                        // Collector area from these measures is only used when SetSolarSystem
                        // found no collector area in the generation units.
                        if (dCollectorAreaUnits == 0m)
                            pAntragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.kollektoren.kollektorengroesse += Utilities.dec((measure as DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureSolar).fA_c_total, 1);
                    }
                    // Biomass boilers count their solid part as solid and their gas part as gaseous
                    // biomass, biogas CHP as gaseous biomass. The other CHP types go to solid biomass.
                    if (measure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureBiomassBoiler)
                    {
                        // Boilers divide their solid and gaseous parts by fQ_outg separately
                        // instead of using fQ_outg_renewable_BEG.
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.verfeuerungfesterbiomasse += Utilities.dec((measure as DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureBiomassBoiler).fQ_outg_Bio_fest * fFactorSupply, 2);
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.verfeuerunggasfoermigebiomasse += Utilities.dec((measure as DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureBiomassBoiler).fQ_outg_Bio_gas * fFactorSupply, 2);
                    }
                    else if (measure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureCoGenBiogas) // Biomass and CHP
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.verfeuerunggasfoermigebiomasse += Utilities.dec(measure.fQ_outg_renewable_BEG * fFactorSupply, 2);
                    else if (measure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureCoGenOther)
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.verfeuerungfesterbiomasse += Utilities.dec(measure.fQ_outg_renewable_BEG * fFactorSupply, 2);
                    else if (measure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureHeatPump)
                    {
                            pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.umweltwaerme += Utilities.dec(measure.fQ_outg_renewable_BEG * fFactorSupply, 2);
                    }
                    else if (measure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureDistrictHeatingCooling)
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.fernwaerme += Utilities.dec(measure.fQ_outg_renewable_BEG * fFactorSupply, 2);
                    else if (measure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureElectricity)
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.eigenerzeugungstrom += Utilities.dec(measure.fQ_outg_renewable_BEG * fFactorSupply, 2);
                    else if (measure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureHeatRecovery)
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.waermerueckgewinnung += Utilities.dec(measure.fQ_outg_renewable_BEG * fFactorSupply, 2);
                }

                // now renewables from user input
                foreach (P9RenewableGenerator generator in pBuilding.UnitRenewable.Generators)
                {
                    // Only PV generators are read here; other generator types in UnitRenewable are
                    // ignored.
                    if (generator is P9RenewableGeneratorPV)
                    {
                        // Area and peak power add up across all PV generators, starting from the
                        // zeros set in InitDatenObject.
                        pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.flaeche += Utilities.dec((generator as P9RenewableGeneratorPV).fA, 3);
                        pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.peakleistung += Utilities.dec((generator as P9RenewableGeneratorPV).fP_pk, 3);
                    }
                }

                // Yields come from the building's final-energy production totals and are assigned
                // rather than summed per generator, so they replace the initial zeros.
                pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.jahresertrag = Utilities.dec(pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_prod.Q_f_prod_PV.fValue, 3);
                pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.windkraftanlage.jahresertrag = Utilities.dec(pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_prod.Q_f_prod_WEA.fValue, 3);
                pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.kwkanlage.jahresertrag = Utilities.dec(pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_prod.Q_f_prod_CHP.fValue, 3);

                if (pBuilding.UnitRenewable.Battery != null)
                    pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.stromspeicherkapazitaet += Utilities.dec(pBuilding.UnitRenewable.Battery.fC_eff, 2);

                //Statistische Antragsteller-Daten zuweisen
                pAntragsbestaetigung.antragstellerangaben.statistischedaten.anzahlwohnungen = pBuilding.BuildingGeometry.sn_we;
            }
            catch (System.Exception e)
            {
                // Only the message is printed; the bare throw keeps the original stack trace, and
                // InitDatenObject then catches it and returns false.
                System.Console.WriteLine(e.Message);
                throw;
            }
        }
        /// <summary>
        /// Returns null when pBuilding.UnitRV is empty. With at least one unit, all four flags are
        /// set to true whatever kind of units they are.
        /// </summary>
        private static TorlaFen.KfWMarch2025BEG.LueftungsanlageType SetAnlagenTechnik(DIN18599Building pBuilding)
        {
            TorlaFen.KfWMarch2025BEG.LueftungsanlageType oLufttypen = null;

            if (pBuilding.UnitRV.Count > 0) // At least one ventilation system is used
            {
                oLufttypen = new LueftungsanlageType();
                
                oLufttypen.abluftsystem = true;
                oLufttypen.waermeuebertrager = true;
                oLufttypen.andere = true;
                oLufttypen.kompaktgeraet = true;
            }
            return oLufttypen;
        }

        /// <summary>
        /// Adds the zone's external door area and window area to pBasisAngaben. Because it adds
        /// with +=, calling it twice for the same zone doubles both areas.
        /// </summary>
        public static void SumupAreas(BasisAngabenType pBasisAngaben, P0Zone pZone)
        {
            // Section 1.3
            float fDoorArea = 0.0F;
            float fGlassArea = 0.0F;

            foreach (P0ConstructionElement ele in pZone.ConstructionElements.Values)
            {
                // Only ExternalDoor elements add door area; other types fall through, since there
                // is no default branch.
                switch (ele.enEnEV09ConstructionElementType)
                {
                    case EnEVEnums.EnEV09ConstructionElementType.ExternalDoor:
                        fDoorArea += ele.fA;
                        break;
                }

                // Runs for every construction element whatever its type, so glazing on any element
                // counts towards the window area.
                foreach (P0FenestrationSystem fen in ele.FenestrationSystems)
                {
                    fGlassArea += fen.fA;
                }
            }

            // The float sums are converted once after the loop, not per element.
            pBasisAngaben.aussentuerflaeche += Utilities.dec(fDoorArea, 1);
            pBasisAngaben.fensterflaeche += Utilities.dec(fGlassArea, 1);
        }

        /// <summary>
        /// Scans circuits and their emissions in enumeration order and returns at the first
        /// emission of a known kind, so that first match decides. Panels and TABS give the
        /// floor/wall class. A radiator gives HEIZKOERPER_70 when the circuit's ftheta_VA is above
        /// 62 and HEIZKOERPER_55 otherwise. With no matching emission, the floor/wall class is
        /// returned.
        /// </summary>
        private static HeizkreistemperaturType GetHighestTemperature(DIN18599Building pBuilding)
        {
            foreach (P5HeatWaterCircuit circuit in pBuilding.CircuitHeatWater.Values)
            {
                foreach (P58EmissionComponent comp in circuit.Emissions)
                {
                    if (comp.Emission is P5HeatEmissionWaterPanel)
                        return HeizkreistemperaturType.FUSSBODEN_WAND_35_28;
                    if (comp.Emission is P5HeatEmissionTABS)
                        return HeizkreistemperaturType.FUSSBODEN_WAND_35_28;
                    if (comp.Emission is P5HeatEmissionWaterRadiator)
                    {
                        // The comparison is strict: 65 gives HEIZKOERPER_70, while exactly 62
                        // still gives HEIZKOERPER_55.
                        if (circuit.OperatingData.Configuration.ftheta_VA > 62) // see DIN/TS 12831-1
                            return HeizkreistemperaturType.HEIZKOERPER_70;
                        return HeizkreistemperaturType.HEIZKOERPER_55;
                    }
                }
            }

            return HeizkreistemperaturType.FUSSBODEN_WAND_35_28;
        }

        /// <summary>
        /// Collects the solar thermal generators from DHW units and heating units into pSTA. It
        /// relies on InitDatenObject having created kollektoren, trinkwasserbereitung and
        /// heizungsunterstuetzung, and it adds heat output and collector area to their existing
        /// values. Coverage is renewable over total: 1800 of solar heat out of 6000 of DHW output
        /// gives 0.30.
        /// </summary>
        private static void SetSolarSystem(DIN18599Building pBuilding, SolarthermischeAnlageType pSTA)
        {
            float fDHW_total = 0;
            float fH_total = 0;
            float fDHW_renewable = 0;
            float fH_renewable = 0;

            // DHW units add only DHW solar heat and DHW totals.
            foreach (P8DHWGenerationUnit gu in pBuilding.UnitDHW.Values)
            {
                foreach (P58HeatGeneratorComponent ger in gu.Generators)
                {
                    if (ger is P58HeatGeneratorSolarComponent)
                    {
                        var solar7 = ger as P58HeatGeneratorSolarComponent;
                        // solar7 supplies the component's results (heat, area, outputs), while
                        // solar24 supplies the generator definition holding the collector type.
                        var solar24 = (ger.Generator as P58HeatGeneratorSolar);

                        pSTA.waermeabgabe += Utilities.dec(solar7.fQ_w_sol.fValue, 0);
                        // Any collector type other than flat plate is reported as tube collectors;
                        // each later solar generator overwrites the type chosen here, so the last
                        // one processed decides.
                        if (solar24.enumCollectorType == (short)P58Enums.HgCollectorType.FlatPlateCollector)
                            pSTA.kollektoren.kollektorenart = KollektorenArtType.FLACHKOLLEKTOREN;
                        else
                            pSTA.kollektoren.kollektorenart = KollektorenArtType.ROEHRENKOLLEKTOREN;
                        pSTA.kollektoren.kollektorengroesse += Utilities.dec(solar7.fA_c, 1);

                        fDHW_total += solar7.fQ_outg_w_g.fValue;
                        fDHW_renewable += solar7.fQ_w_sol.fValue;
                    }
                }
            }

            // Heating units add both space-heating and DHW solar heat, and feed both the DHW and
            // the heating totals.
            foreach (P5HeatGenerationUnit gu in pBuilding.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent ger in gu.Generators)
                {
                    if (ger is P58HeatGeneratorSolarComponent)
                    {
                        var solar7 = (ger as P58HeatGeneratorSolarComponent);
                        var solar24 = (ger.Generator as P58HeatGeneratorSolar);

                        pSTA.waermeabgabe += Utilities.dec(solar7.fQ_h_sol.fValue + solar7.fQ_w_sol.fValue, 0);
                        if (solar24.enumCollectorType == (short)P58Enums.HgCollectorType.FlatPlateCollector)
                            pSTA.kollektoren.kollektorenart = KollektorenArtType.FLACHKOLLEKTOREN;
                        else
                            pSTA.kollektoren.kollektorenart = KollektorenArtType.ROEHRENKOLLEKTOREN;

                        pSTA.kollektoren.kollektorengroesse += Utilities.dec(solar7.fA_c, 1);

                        fDHW_total += solar7.fQ_outg_w_g.fValue;
                        fH_total += solar7.fQ_outg_h_g.fValue;
                        fDHW_renewable += solar7.fQ_w_sol.fValue;
                        fH_renewable += solar7.fQ_h_sol.fValue;
                    }
                }
            }

            // Guards against dividing by zero; without DHW output the share keeps its initial
            // value.
            if (fDHW_total > 0)
                pSTA.trinkwasserbereitung.deckungsanteil = Utilities.dec(fDHW_renewable / fDHW_total, 2);
            // Same guard for heating; without space-heating output the heating share keeps its
            // initial value.
            if (fH_total > 0)
                pSTA.heizungsunterstuetzung.deckungsanteil = Utilities.dec(fH_renewable / fH_total, 2);
        }
    }
}
