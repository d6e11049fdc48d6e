/*
 * Fills a KfW application object of type kfn from a DIN 18599 building model. InitDatenObject
 * first gives every nested section a default value, so later steps can add to or overwrite it. It
 * then calls AddResidentialData and AddIndividualData in that order. AddResidentialData reads the
 * residential GEG results and one heated residential zone, and calls private helpers for window
 * and door areas, solar thermal data, ventilation and heating-circuit temperature. Several helpers
 * add with += onto the zeroes set during initialisation, and the caller learns of success or
 * failure only through InitDatenObject's bool result.
 */
using static DIN18599DataModel.DIN18599Enumerations.EnEVEnums;
using DIN18599DataModel.EnEV.Supplement2.Measures;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P0GeneralModel;
using System;
using P0GeneralModel = DIN18599DataModel.P0GeneralModel;
using EnEV = DIN18599DataModel.EnEV;
using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;
using EnEVEnums = DIN18599DataModel.DIN18599Enumerations.EnEVEnums;
using P6ResidentialVentilation = DIN18599DataModel.P6ResidentialVentilation;
using P9Renewable = DIN18599DataModel.P9Renewable;
using P58HeatingDHWSystems = DIN18599DataModel.P58HeatingDHWSystems;


namespace TorlaFen.Utilities
{
    /// <summary>
    /// Holds no state of its own; every method works only on the building and application objects
    /// passed in.
    /// </summary>
    public static class TranferBuildingDataBEG25KFN
    {
        /// <summary>
        /// Returns true when both data steps finish without an exception and false otherwise. The
        /// ref object is assigned field by field, so after a false result it may hold a mix of
        /// defaults and partly filled values.
        /// </summary>
        public static bool InitDatenObject(ref KfWMarch2025KFN.kfn oantragsbestaetigung, P0GeneralModel.DIN18599Building pBuilding)
        {
            try
            {
                oantragsbestaetigung.effizienzhausniveau = KfWMarch2025KFN.EffizienzhausniveauKfnTyp.KF_WG;
                oantragsbestaetigung.basisangaben = new KfWMarch2025KFN.BasisAngabenType();
                oantragsbestaetigung.energieeffizienzangaben = new KfWMarch2025KFN.energieeffizienzKfnAngabenType();
                oantragsbestaetigung.antragstellerangaben = new KfWMarch2025KFN.AntragstellerAngabenType();

                // These placeholder values stay in the result whenever AddResidentialData returns
                // early, for example when the building has no GEG results or no heated residential
                // zone.
                oantragsbestaetigung.basisangaben.bauart = KfWMarch2025KFN.BauartType.LEICHT;
                oantragsbestaetigung.basisangaben.gebauedetyp = KfWMarch2025KFN.GebaudetypType.ANDERSGEBAUT;
                oantragsbestaetigung.basisangaben.softwareprodukt = "evdania";
                oantragsbestaetigung.basisangaben.gebaeudevolumen = 0m;
                oantragsbestaetigung.basisangaben.gebaeudenutzflaeche = 0m;
                oantragsbestaetigung.basisangaben.umfassungsflaeche = 0m;
                oantragsbestaetigung.basisangaben.fensterflaeche = 0m;
                oantragsbestaetigung.basisangaben.aussentuerflaeche = 0m;

                // AddResidentialData and SetSolarenergySupportedAnlage write into these
                // sub-objects rather than creating them, so they must exist before either method
                // runs.
                oantragsbestaetigung.energieeffizienzangaben.jahresprimaerenergiebedarf = new KfWMarch2025KFN.JahresPrimaerenergieBedarfType() { berechnungsobjekt = 0m, referenzgebaeude = 0m };
                oantragsbestaetigung.energieeffizienzangaben.transmissionswaermeverlust = new KfWMarch2025KFN.TransmissionsWaermeverlustType() { berechnungsobjekt = 0m, referenzgebaeude = 0m };
                oantragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz = new KfWMarch2025KFN.WaermebrueckenansatzKfnType() { Item = 0m };
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage = new KfWMarch2025KFN.SolarthermischeAnlageType();
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung = new KfWMarch2025KFN.AnlagenStromerzeugungType();

                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.trinkwasserbereitung = new KfWMarch2025KFN.TrinkwasserbereitungType() { deckungsanteil = 0m };
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.heizungsunterstuetzung = new KfWMarch2025KFN.HeizungsunterstuetzungsType() { deckungsanteil = 0m };
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.kollektoren = new KfWMarch2025KFN.KollektorenType() { kollektorenart = KfWMarch2025KFN.KollektorenArtType.FLACHKOLLEKTOREN, kollektorengroesse = 0m };
                // Heat output starts at 0 and the solar generators' yields are added on top of it
                // in SetSolarenergySupportedAnlage.
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.waermeabgabe = 0m;
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.heizkreistemperatur = KfWMarch2025KFN.HeizkreistemperaturType.FUSSBODEN_WAND_35_28;

                // PV area, peak power and battery capacity are later accumulated with +=, so they
                // depend on starting at zero here.
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage = new KfWMarch2025KFN.PhotovoltaikanlageType() { jahresertrag = 0m, flaeche = 0m, peakleistung = 0m };
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.windkraftanlage = new KfWMarch2025KFN.WindkraftanlageType() { jahresertrag = 0m };
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.stromspeicherkapazitaet = 0m;

                // The applicant's salutation and empty names are fixed here and are not taken from
                // pBuilding.
                oantragsbestaetigung.antragstellerangaben.anrede = KfWMarch2025KFN.Anrede.HERR;
                oantragsbestaetigung.antragstellerangaben.personendaten = new KfWMarch2025KFN.PersonenDatenType();
                oantragsbestaetigung.antragstellerangaben.statistischedaten = new KfWMarch2025KFN.StatistischeAntragstellerDaten();
                oantragsbestaetigung.antragstellerangaben.personendaten.vorname = "";
                oantragsbestaetigung.antragstellerangaben.personendaten.name = "";

                oantragsbestaetigung.investitionsobjekt = new KfWMarch2025KFN.InvestitionsobjektKfnType();

                // An exception from AddResidentialData (printed there and rethrown) or from
                // AddIndividualData makes this method return false.
                AddResidentialData(ref oantragsbestaetigung, pBuilding);
                AddIndividualData(ref oantragsbestaetigung, pBuilding);

                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Sets the calculation type unconditionally, then returns with no further changes when the
        /// building has no GEG 2020 results or no heated residential zone. Otherwise it fills
        /// geometry, primary energy, savings, thermal bridges, solar, ventilation, plant and
        /// renewable fields.
        /// </summary>
        public static void AddResidentialData(ref KfWMarch2025KFN.kfn pAntragsbestaetigung, P0GeneralModel.DIN18599Building pBuilding)
        {
            pAntragsbestaetigung.basisangaben.berechnungsart = KfWMarch2025KFN.BerechnungsArtType.DIN18599;
            // Wohnen - DWB

            EnEV.ResultsGEG20Building bresults = pBuilding.ResultsGEG20;
            if (bresults == null)
                return;

            // The loop does not stop at the first match, so when several zones are heated and
            // residential, the last one in the dictionary's enumeration order supplies the window
            // and door areas and the thermal-bridge setting.
            P0GeneralModel.P0Zone selectedZone = null;
            foreach (P0GeneralModel.P0Zone z in pBuilding.Zones.Values)
            {
                if (!z.ResultsParameterZone.bIsNonResidentialZone &&
                    z.ResultsParameterZone.IsHeated)
                {
                    selectedZone = z;
                }
            }
            if (selectedZone == null)
                return;

            EnEV.ResultsGEG20BuildingResidential bresult = bresults.Residential;
            // Any exception here is written to the console and rethrown, so InitDatenObject
            // reports the failure.
            try
            {
                // Volume, net floor area and envelope area come from the building-level
                // residential results, while window and door areas are summed from the selected
                // zone only.
                pAntragsbestaetigung.basisangaben.gebaeudevolumen = Utilities.dec(bresult.fV_e, 1);
                pAntragsbestaetigung.basisangaben.gebaeudenutzflaeche = Utilities.dec(bresult.fA_N, 1);
                pAntragsbestaetigung.basisangaben.umfassungsflaeche = Utilities.dec(bresult.fA, 1);
                SumupAreas(pAntragsbestaetigung.basisangaben, selectedZone);

                // Primary energy is reported per square metre of A_N. For example, with fQ_p_exist
                // 30000 and fA_N 200, the value passed on is 150. When fA_N is zero or negative,
                // the divisor stays 1 and the absolute total passes through unchanged.
                float divbyareaN = 1.0f;
                if (bresult.fA_N > 0.0f)
                    divbyareaN = 1.0f / bresult.fA_N;

                pAntragsbestaetigung.energieeffizienzangaben.jahresprimaerenergiebedarf.berechnungsobjekt = Utilities.dec(bresult.fQ_p_exist * divbyareaN, 1);
                pAntragsbestaetigung.energieeffizienzangaben.jahresprimaerenergiebedarf.referenzgebaeude = Utilities.dec(bresult.fQ_p_ReferenceBuilding * divbyareaN, 1);

                // Transmission heat loss is not divided by area, and the reference side uses the
                // KfW reference value fH_T_Ref_KfW.
                pAntragsbestaetigung.energieeffizienzangaben.transmissionswaermeverlust.berechnungsobjekt = Utilities.dec(bresult.fH_T_exist, 3);
                pAntragsbestaetigung.energieeffizienzangaben.transmissionswaermeverlust.referenzgebaeude = Utilities.dec(bresult.fH_T_Ref_KfW, 3);

                // KfW
                pAntragsbestaetigung.energieeffizienzangaben.einsparungen = new KfWMarch2025KFN.EinsparungType();
                // End-energy and CO2 savings compare the actual value with 75 % of the reference.
                // A reference of 20000 and an actual value of 12000 give 15000 − 12000 = 3000. The
                // result turns negative once the actual value exceeds three quarters of the
                // reference.
                pAntragsbestaetigung.energieeffizienzangaben.einsparungen.endenergie = Utilities.dec(bresult.Qf_tot_Reference.fValue * 0.75f - bresult.Qf_tot.fValue, 0);  // [kWh Hi/a]
                // Primary-energy savings are the existing-building maximum minus the actual
                // primary energy, both as totals rather than per area.
                pAntragsbestaetigung.energieeffizienzangaben.einsparungen.primaerenergie = Utilities.dec((bresult.fQ_p_max_ExistingBuildings - bresult.fQ_p_exist), 0);
                pAntragsbestaetigung.energieeffizienzangaben.einsparungen.co2 = Utilities.dec(bresult.CO2_tot_Reference.fValue * 0.75f - bresult.CO2_tot.fValue, 0);


                // Flat thermal-bridge surcharges are written as pauschalerwert with their fixed
                // value. Only the calculated mode passes the zone's own fDelta_U_WB, as
                // differenzierterwert. Any other mode leaves Item at the 0 set in InitDatenObject
                // and does not assign ItemElementName.
                switch (selectedZone.enModeThermalBridge)
                {
                    case DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_010:
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = KfWMarch2025KFN.ItemChoiceType.pauschalerwert;
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = 0.10m;
                        break;
                    case DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_015:
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = KfWMarch2025KFN.ItemChoiceType.pauschalerwert;
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = 0.15m;
                        break;
                    case DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_005:
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = KfWMarch2025KFN.ItemChoiceType.pauschalerwert;
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = 0.05m;
                        break;
                    case DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_Calculated:
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = KfWMarch2025KFN.ItemChoiceType.differenzierterwert;
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = Utilities.dec(selectedZone.ResultsParameterZone.fDelta_U_WB, 3);
                        break;
                    case DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_003:
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = KfWMarch2025KFN.ItemChoiceType.pauschalerwert;
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = 0.03m;
                        break;
                    default:
                        break;
                }

                // This runs before the measures loop below, which adds the measures' collector area
                // only when the solar generators gave none.
                SetSolarenergySupportedAnlage(pBuilding, pAntragsbestaetigung.energieeffizienzangaben.solarthermischeanlage);
                // This value is read only once, so when it is zero every solar measure in the loop
                // adds its area, not just the first one.
                decimal dCollectorAreaUnits = pAntragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.kollektoren.kollektorengroesse;


                // The buffer volume, decentral hot water, all heat-pump flags and the heat-network
                // factor are fixed values, not read from pBuilding. Only the ventilation entry is
                // derived, and it is null when the building has no RV units.
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik = new KfWMarch2025KFN.AnlagenTechnikKfnType();
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.lueftungsanlage = SetRVUnits(pBuilding);
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.pufferspeicher = new KfWMarch2025KFN.PufferspeicherType() { pufferspeichervolumen = 12 };
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.warmwasserbereitung = new KfWMarch2025KFN.WarmwasserbereitungType() { dezentral = true, zentral = false };
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.waermepumpe =
                    new KfWMarch2025KFN.WaermepumpeType()
                    {
                        waermepumpeluftelektrischwasser = true,
                        waermepumpeandere = true,
                        waermepumpeautomatisierungsschnittstelle = true,
                        waermepumpeerdwaermeelektrischwasser = true,
                        waermepumpeluft = true,
                        waermepumpesonstigeelektrischwasser = true,
                        waermepumpewasserelektrischwasser = true
                    };
                pAntragsbestaetigung.energieeffizienzangaben.anlagentechnik.waermenetz = new KfWMarch2025KFN.WaermenetzType() { primaerenergiefaktor = 1.2m };
                // Overwrites the floor/wall default from InitDatenObject with the temperature
                // chosen from the building's heating circuits.
                pAntragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.heizkreistemperatur = SetHeizkreistemperatur(pBuilding);

                foreach (Supplement2Measure measure in bresult.UseOfRenewableEnergies.Measures)
                {
                    if (measure is Supplement2MeasureSolar && dCollectorAreaUnits == 0m)
                    {
                        pAntragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.kollektoren.kollektorengroesse += Utilities.dec((measure as Supplement2MeasureSolar).fA_c_total, 1);
                    }
                }
                // PV area and peak power are summed over every PV generator. The annual yield,
                // however, is taken once from the building's final-energy production totals, so it
                // is not a per-generator sum.
                foreach (P9Renewable.P9RenewableGenerator gen in pBuilding.UnitRenewable.Generators)
                {
                    if (gen is P9Renewable.P9RenewableGeneratorPV)
                    {
                        pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.flaeche += Utilities.dec((gen as P9Renewable.P9RenewableGeneratorPV).fA, 3);
                        pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.peakleistung += Utilities.dec((gen as P9Renewable.P9RenewableGeneratorPV).fP_pk, 3);
                    }
                }
                pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.jahresertrag = Utilities.dec(pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_prod.Q_f_prod_PV.fValue, 3);
                pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.windkraftanlage.jahresertrag = Utilities.dec(pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_prod.Q_f_prod_WEA.fValue, 3);

                // Without a battery, the storage capacity keeps its initial 0.
                if (pBuilding.UnitRenewable.Battery != null)
                {
                    pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.stromspeicherkapazitaet += Utilities.dec(pBuilding.UnitRenewable.Battery.fC_eff, 2);
                }
                pAntragsbestaetigung.antragstellerangaben.statistischedaten.anzahlwohnungen = pBuilding.BuildingGeometry.sn_we;
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
                throw;
            }
        }

        /// <summary>
        /// Writes life-cycle GWP figures per square metre of net room area fArea_nrf; for example,
        /// a Total_Plus of 50000 over 400 gives 125. Both areas are cast to int, which truncates,
        /// so 123.9 becomes 123. Material types and cost fields are fixed values.
        /// </summary>
        private static void AddIndividualData(ref KfWMarch2025KFN.kfn pantragsbestaetigung, P0GeneralModel.DIN18599Building building)
        {
            // LCA - parameters
            KfWMarch2025KFN.LebenszyklusanalyseType lca = pantragsbestaetigung.energieeffizienzangaben.lebenszyklusanalyse;
            float areanrf = building.theAdditionalInputLCA.fArea_nrf;
            lca.gwpbun = Utilities.dec(building.EnergyResultsLCA.theResultsBuildingAsIs.GWP.Total_Plus / areanrf, 1);
            lca.gwpherstellung = Utilities.dec(building.EnergyResultsLCA.theResultsBuildingAsIs.GWP.A1_3 / areanrf, 1);
            lca.gwpbetrieb = Utilities.dec(building.EnergyResultsLCA.theResultsBuildingAsIs.GWP.B6_1 / areanrf, 1);
            lca.nrf = (int)areanrf;
            lca.nrfbeheizt = (int)building.theAdditionalInputLCA.fArea_nrf_heated;
            lca.gwpbunnwg = Utilities.dec(building.EnergyResultsLCA.theResultsReferenceBuilding.GWP.requirement_Plus_total / areanrf, 1);
            lca.baustoff = KfWMarch2025KFN.BaustoffType.BETON;
            lca.daemmstoffaussenwand = KfWMarch2025KFN.DaemmstoffType.MINERALISCH;
            lca.daemmstoffdach = KfWMarch2025KFN.DaemmstoffType.MINERALISCH; 
            lca.kostenistwert = 0;
            lca.kostengruppe300 = 0;
            lca.kostengruppe400 = 0;
        }

        /// <summary>
        /// Returns null when the building has no RV units, which leaves the ventilation entry
        /// absent. Otherwise all four flags start false and the loops can only switch them to true,
        /// so a flag is set as soon as any matching item exists.
        /// </summary>
        static KfWMarch2025KFN.LueftungsanlageType SetRVUnits(P0GeneralModel.DIN18599Building building)
        {
            if (building.UnitRV.Count > 0)
            {
                KfWMarch2025KFN.LueftungsanlageType lt = new KfWMarch2025KFN.LueftungsanlageType() { abluftsystem = false, waermeuebertrager = false, andere = false, kompaktgeraet = false };

                foreach (P6ResidentialVentilation.P6RVSystemUnit unit in building.UnitRV.Values)
                {
                    if (unit.bRVHeatExchanger)
                    {
                        lt.waermeuebertrager = true;
                    }
                }

                // A heat-air circuit with no distributions marks a compact unit.
                foreach (P6ResidentialVentilation.P6HeatAirCircuit unit in building.CircuitHeatAirRV.Values)
                {
                    if (unit.Distributions.Count == 0)
                    {
                        lt.kompaktgeraet = true;
                    }
                }

                // Every domain of every zone is checked, residential or not. A domain whose
                // enRVSystem has the underlying value 0 marks an exhaust-air system.
                foreach (P0GeneralModel.P0Zone zone in building.Zones.Values)
                {
                    foreach (P6ResidentialVentilation.P6RVDomain domain in zone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                    {
                        if ((short)domain.enRVSystem == 0)
                        {
                            lt.abluftsystem = true;
                        }
                    }
                }
                return lt;
            }
            return null;
        }

        /// <summary>
        /// Adds the zone's external-door area and the area of every fenestration system on any of
        /// its elements to the values already present, which are 0 after InitDatenObject; calling
        /// it twice would double them. Areas are summed as float and converted once at the end.
        /// </summary>
        public static void SumupAreas(KfWMarch2025KFN.BasisAngabenType pBasisAngaben, P0GeneralModel.P0Zone pZone)
        {
            float windowArea = 0.0f;
            float doorArea = 0.0f;
            foreach (P0GeneralModel.P0ConstructionElement const_Elem in pZone.ConstructionElements.Values)
            {
                // A door element counts with its own area, and any fenestration systems it has are
                // still added to the window area below.
                if (const_Elem.enEnEV09ConstructionElementType == EnEV09ConstructionElementType.ExternalDoor)
                {
                    doorArea += const_Elem.fA;
                }
                foreach (P0GeneralModel.P0FenestrationSystem fs in const_Elem.FenestrationSystems)
                {
                    windowArea += fs.fA;
                }
            }
            pBasisAngaben.aussentuerflaeche += Utilities.dec(doorArea, 1);
            pBasisAngaben.fensterflaeche += Utilities.dec(windowArea, 1);
        }

        /// <summary>
        /// The first emission that is a panel, TABS or radiator decides the result. Other emission
        /// types are skipped, and if nothing matches, the floor/wall value is returned.
        /// </summary>
        static KfWMarch2025KFN.HeizkreistemperaturType SetHeizkreistemperatur(P0GeneralModel.DIN18599Building building)
        {
            foreach (P58HeatingDHWSystems.P5HeatWaterCircuit circuit in building.CircuitHeatWater.Values)
            {
                foreach (P58HeatingDHWSystems.P58EmissionComponent emission in circuit.Emissions)
                {
                    if (emission.Emission is P58HeatingDHWSystems.P5HeatEmissionWaterPanel)
                        return KfWMarch2025KFN.HeizkreistemperaturType.FUSSBODEN_WAND_35_28;
                    if (emission.Emission is P58HeatingDHWSystems.P5HeatEmissionTABS)
                        return KfWMarch2025KFN.HeizkreistemperaturType.FUSSBODEN_WAND_35_28;
                    if (emission.Emission is P58HeatingDHWSystems.P5HeatEmissionWaterRadiator)
                    {
                        // Radiator circuits are split by the configured flow temperature: 65 gives
                        // HEIZKOERPER_70, while exactly 62 or below gives HEIZKOERPER_55.
                        if (circuit.OperatingData.Configuration.ftheta_VA > 62.0)
                            return KfWMarch2025KFN.HeizkreistemperaturType.HEIZKOERPER_70;
                        else
                            return KfWMarch2025KFN.HeizkreistemperaturType.HEIZKOERPER_55;
                    }
                }
            }
            return KfWMarch2025KFN.HeizkreistemperaturType.FUSSBODEN_WAND_35_28;
        }
        /// <summary>
        /// Collects solar thermal data from generators in the DHW units first and then the heating
        /// units, adding heat output and collector area to the values set in InitDatenObject. Each
        /// solar generator overwrites the collector kind, so the last one visited determines it.
        /// </summary>
        static void SetSolarenergySupportedAnlage(P0GeneralModel.DIN18599Building building, KfWMarch2025KFN.SolarthermischeAnlageType pSolarGeneration)
        {
            float solsh = 0.0f;  // sum of solar energy generated for heating
            float outgh = 0.0f;
            float solsw = 0.0f;  // sum of solar energy generated for water
            float outgw = 0.0f;

            foreach (P58HeatingDHWSystems.P8DHWGenerationUnit unit in building.UnitDHW.Values)
            {
                foreach (P58HeatingDHWSystems.P58HeatGeneratorComponent gen in unit.Generators)
                {
                    if (gen is P58HeatingDHWSystems.P58HeatGeneratorSolarComponent)
                    {
                        P58HeatingDHWSystems.P58HeatGeneratorSolarComponent solar = gen as P58HeatingDHWSystems.P58HeatGeneratorSolarComponent;
                        P58HeatingDHWSystems.P58HeatGeneratorSolar genSolar = gen.Generator as P58HeatingDHWSystems.P58HeatGeneratorSolar;
                        // DHW units contribute only their water share of the heat output; heating
                        // units below add both the heating and water shares.
                        pSolarGeneration.waermeabgabe += Utilities.dec(solar.fQ_w_sol.fValue, 0);
                        if (genSolar.enumCollectorType == (short)DIN18599Enumerations.P58Enums.HgCollectorType.FlatPlateCollector)
                        {
                            pSolarGeneration.kollektoren.kollektorenart = KfWMarch2025KFN.KollektorenArtType.FLACHKOLLEKTOREN;
                        }
                        else
                            pSolarGeneration.kollektoren.kollektorenart = KfWMarch2025KFN.KollektorenArtType.ROEHRENKOLLEKTOREN;
                        pSolarGeneration.kollektoren.kollektorengroesse += Utilities.dec(solar.fA_c, 1);

                        outgw += solar.fQ_outg_w_g.fValue;
                        solsw += solar.fQ_w_sol.fValue;
                    }
                }
            }
            foreach (P58HeatingDHWSystems.P5HeatGenerationUnit unit in building.UnitHeating.Values)
            {
                foreach (P58HeatingDHWSystems.P58HeatGeneratorComponent gen in unit.Generators)
                {
                    if (gen is P58HeatingDHWSystems.P58HeatGeneratorSolarComponent)
                    {
                        P58HeatingDHWSystems.P58HeatGeneratorSolarComponent solar = gen as P58HeatingDHWSystems.P58HeatGeneratorSolarComponent;
                        P58HeatingDHWSystems.P58HeatGeneratorSolar genSolar = gen.Generator as P58HeatingDHWSystems.P58HeatGeneratorSolar;
                        pSolarGeneration.waermeabgabe += Utilities.dec(solar.fQ_h_sol.fValue + solar.fQ_w_sol.fValue, 0);
                        if (genSolar.enumCollectorType == (short)DIN18599Enumerations.P58Enums.HgCollectorType.FlatPlateCollector)
                        {
                            pSolarGeneration.kollektoren.kollektorenart = KfWMarch2025KFN.KollektorenArtType.FLACHKOLLEKTOREN;
                        }
                        else
                            pSolarGeneration.kollektoren.kollektorenart = KfWMarch2025KFN.KollektorenArtType.ROEHRENKOLLEKTOREN;
                        pSolarGeneration.kollektoren.kollektorengroesse += Utilities.dec(solar.fA_c, 1);

                        // Heating units feed both the heating and water sums, whereas DHW units
                        // feed only the water sums.
                        outgh += solar.fQ_outg_h_g.fValue;
                        outgw += solar.fQ_outg_w_g.fValue;
                        solsw += solar.fQ_w_sol.fValue;
                        solsh += solar.fQ_h_sol.fValue;
                    }
                }
            }
            // Coverage fractions are solar yield divided by generator output, so solsw 1200 and
            // outgw 4000 give 0.30. When an output sum is 0, the fraction keeps the 0 from
            // InitDatenObject and no division takes place.
            if (outgw > 0)
                pSolarGeneration.trinkwasserbereitung.deckungsanteil = Utilities.dec(solsw / outgw, 2);
            if (outgh > 0)
                pSolarGeneration.heizungsunterstuetzung.deckungsanteil = Utilities.dec(solsh / outgh, 2);
        }
    }
}
