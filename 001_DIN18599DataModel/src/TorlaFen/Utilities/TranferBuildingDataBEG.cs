/*
 * Fills a BEG/KfW antragsbestaetigung object from a DIN 18599 building's results. InitDatenObject
 * builds every nested sub-object with zero or fixed default values and then calls
 * AddResidentialData. AddResidentialData reads the GEG20 residential results and one heated
 * residential zone. It writes volumes, areas, specific primary energy, transmission losses,
 * savings, the thermal bridge value, renewable shares, photovoltaic data and battery capacity. It
 * relies on SumupAreas, CollectAllGenerators and GetHeizungsTemperatur, which add onto fields with
 * += or dereference sub-objects, so the initialization must run first and the data transfer should
 * run only once per object.
 */
using System;
using BEG_KfW_antragsbestaetigung;
using DIN18599DataModel;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.EnEVEnums;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.EnEV.Supplement2;
using DIN18599DataModel.EnEV.Supplement2.Measures;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P9Renewable;

namespace TorlaFen.Utilities
{
    /// <summary>
    /// Transfers building energy and geometry data to the BEG/KfW antragsbestaetigung object.
    /// </summary>
    public static class TranferBuildingDataBEG
    {
        /// <summary>
        /// Initializes the BEG antragsbestaetigung object with defaults and adds residential building data.
        /// </summary>
        public static bool InitDatenObject(ref antragsbestaetigung oantragsbestaetigung, DIN18599Building pBuilding)
        {
            // Returns false if building the default structure or the data transfer fails. Errors
            // inside the data transfer are printed in AddResidentialData and rethrown.
            try
            {
                // AddResidentialData never sets the efficiency level, construction type or
                // building type, so these defaults stay in the result.
                oantragsbestaetigung.effizienzhausniveau = EffizienzhausniveauTyp.EH_100;
                // The sub-objects must exist before any field is written, because
                // AddResidentialData and its helpers dereference them without null checks.
                oantragsbestaetigung.basisangaben = new basisAngabenType();
                oantragsbestaetigung.energieeffizienzangaben = new energieeffizienzAngabenType();
                oantragsbestaetigung.antragstellerangaben = new antragstellerAngabenType();

                oantragsbestaetigung.basisangaben.bauart = BauartType.LEICHT;
                oantragsbestaetigung.basisangaben.gebauedetyp = GebaudetypType.ANDERSGEBAUT;

                oantragsbestaetigung.basisangaben.softwareprodukt = "evdania";
                // Volume, net area and envelope area are later replaced with plain assignments.
                // Window and door areas are added onto these zeros by SumupAreas.
                oantragsbestaetigung.basisangaben.gebaeudevolumen = 0;
                oantragsbestaetigung.basisangaben.gebaeudenutzflaeche = 0;
                oantragsbestaetigung.basisangaben.umfassungsflaeche = 0;
                oantragsbestaetigung.basisangaben.fensterflaeche = 0;
                oantragsbestaetigung.basisangaben.aussentuerflaeche = 0;

                oantragsbestaetigung.energieeffizienzangaben.jahresprimaerenergiebedarf = new JahresPrimaerenergieBedarfType();
                oantragsbestaetigung.energieeffizienzangaben.transmissionswaermeverlust = new TransmissionsWaermeverlustType();
                oantragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz = new WaermebrueckenansatzType();

                oantragsbestaetigung.energieeffizienzangaben.jahresprimaerenergiebedarf.berechnungsobjekt = 0;
                oantragsbestaetigung.energieeffizienzangaben.jahresprimaerenergiebedarf.referenzgebaeude = 0;
                oantragsbestaetigung.energieeffizienzangaben.transmissionswaermeverlust.berechnungsobjekt = 0;
                oantragsbestaetigung.energieeffizienzangaben.transmissionswaermeverlust.referenzgebaeude = 0;
                // Item stays 0 when the zone's thermal bridge mode matches none of the cases in
                // AddResidentialData's switch.
                oantragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = 0M;

                // CollectAllGenerators writes straight into kollektoren, trinkwasserbereitung and
                // heizungsunterstuetzung, so all three are created here.
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage = new SolarthermischeAnlageType();
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung = new AnlagenStromerzeugungType();

                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.trinkwasserbereitung = new TrinkwasserbereitungType();
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.heizungsunterstuetzung = new HeizungsunterstuetzungsType();
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.kollektoren = new KollektorenType();

                // Both coverage shares keep 0 when CollectAllGenerators finds no solar generator
                // output to divide by.
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.trinkwasserbereitung.deckungsanteil = 0;
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.heizungsunterstuetzung.simulation = false;
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.heizungsunterstuetzung.deckungsanteil = 0;
                // This is only a default; each solar component found in CollectAllGenerators
                // overwrites the collector type, and the last one wins.
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.kollektoren.kollektorenart = KollektorenArtType.FLACHKOLLEKTOREN;
                // The zero matters: AddResidentialData treats a collector area still at 0 after
                // CollectAllGenerators as "no area in the units" and then takes the area from the
                // renewable measures.
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.kollektoren.kollektorengroesse = 0;
                // 0 is the starting value; CollectAllGenerators adds solar heat on top of it.
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.waermeabgabe = 0M;
                // AddResidentialData replaces this with the result of GetHeizungsTemperatur,
                // provided it gets past its early returns.
                oantragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.heizkreistemperatur = HeizkreistemperaturType.FUSSBODEN_WAND_35_28;

                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage = new PhotovoltaikanlageType();
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.windkraftanlage = new WindkraftanlageType();
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.kwkanlage = new KWKAnlageType();

                // Area, peak power and storage capacity are later accumulated with +=, so these
                // zeros are their starting values. The annual yields are later assigned outright.
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.simulation = false;
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.jahresertrag = 0;
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.flaeche = 0;
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.peakleistung = 0;
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.windkraftanlage.jahresertrag = 0;
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.kwkanlage.jahresertrag = 0;
                oantragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.stromspeicherkapazitaet = 0;

                // Applicant details are placeholders: a fixed salutation and empty names.
                // statistischedaten must exist because AddResidentialData writes the number of
                // dwelling units into it.
                oantragsbestaetigung.antragstellerangaben.anrede = Anrede.HERR;
                oantragsbestaetigung.antragstellerangaben.personendaten = new PersonenDatenType();
                oantragsbestaetigung.antragstellerangaben.statistischedaten = new StatistischeAntragstellerDaten();
                oantragsbestaetigung.antragstellerangaben.personendaten.vorname = "";
                oantragsbestaetigung.antragstellerangaben.personendaten.name = "";

                // The investment object is created empty and is not filled anywhere in this class.
                oantragsbestaetigung.investitionsobjekt = new InvestitionsobjektType();

                // Called last so that every sub-object exists. If AddResidentialData returns early
                // (no results or no heated residential zone), the defaults stay and this method
                // still returns true.
                AddResidentialData(ref oantragsbestaetigung, pBuilding);

                return true;
            }
            catch
            {
                // Any exception is swallowed here. The ref object may then hold defaults mixed
                // with values already written before the failure.
                return false;
            }
        }

        /// <summary>
        /// Populates the BEG antragsbestaetigung object with data from the simulation results.
        /// </summary>
        public static void AddResidentialData(ref antragsbestaetigung pAntragsbestaetigung, DIN18599Building pBuilding)
        {
            // This is set before the early returns, so the calculation type is DIN18599 even when
            // no results are present.
            pAntragsbestaetigung.basisangaben.berechnungsart = BerechnungsArtType.DIN18599;

            ResultsGEG20Building pResult = pBuilding.ResultsGEG20;
            // Without GEG20 results, everything except the calculation type keeps the defaults
            // from InitDatenObject.
            if (pResult == null)
            {
                return;
            }

            P0Zone aMainRefP0Zone = null;
            // The loop does not stop at the first match. It keeps the last heated residential zone
            // in the enumeration order of Zones.Values. Only that zone supplies door and window
            // areas and the thermal bridge mode.
            foreach (P0Zone aZone in pBuilding.Zones.Values)
            {
                if (!aZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    if (aZone.ResultsParameterZone.IsHeated)
                    {
                        aMainRefP0Zone = aZone;
                    }
                }
            }

            // With no heated residential zone, nothing further is written.
            if (aMainRefP0Zone == null)
            {
                return;
            }

            // f1 turns absolute primary energy into values per square metre of net area. It stays
            // 1 when fA_N is 0 or negative, and then absolute values are written. Example:
            // fQ_p_exist 15000 and fA_N 150 give f1 = 1/150 and 100.0.
            float f1 = 1.0F;

            ResultsGEG20BuildingResidential pResidential = pResult.Residential as ResultsGEG20BuildingResidential;

            try
            {

                // The second argument of Utilities.dec varies by field: 1 for volume and areas, 3
                // for transmission and PV values, 2 for shares and battery, 0 for savings.
                pAntragsbestaetigung.basisangaben.gebaeudevolumen = Utilities.dec(pResidential.fV_e, 1);
                pAntragsbestaetigung.basisangaben.gebaeudenutzflaeche = Utilities.dec(pResidential.fA_N, 1);
                pAntragsbestaetigung.basisangaben.umfassungsflaeche = Utilities.dec(pResidential.fA, 1);

                // SumupAreas adds onto the current window and door values, so a second call on the
                // same object would count the zone's areas twice.
                SumupAreas(pAntragsbestaetigung.basisangaben, aMainRefP0Zone);

                if (pResidential.fA_N > 0)
                {
                    f1 = 1F / pResidential.fA_N;
                }

                // Only the primary energy demand is scaled by 1/fA_N; the transmission heat loss
                // values below are written unscaled.
                pAntragsbestaetigung.energieeffizienzangaben.jahresprimaerenergiebedarf.berechnungsobjekt = Utilities.dec(pResidential.fQ_p_exist * f1, 1);
                pAntragsbestaetigung.energieeffizienzangaben.jahresprimaerenergiebedarf.referenzgebaeude = Utilities.dec(pResidential.fQ_p_ReferenceBuilding * f1, 1);
                pAntragsbestaetigung.energieeffizienzangaben.transmissionswaermeverlust.berechnungsobjekt = Utilities.dec(pResidential.fH_T_exist, 3);
                pAntragsbestaetigung.energieeffizienzangaben.transmissionswaermeverlust.referenzgebaeude = Utilities.dec(pResidential.fH_T_Ref_KfW, 3);

                pAntragsbestaetigung.energieeffizienzangaben.einsparungen = new EinsparungType();
                // End energy savings are 75 % of the reference building's value minus the
                // building's own value. Example: reference 20000 and actual 12000 give 15000 −
                // 12000 = 3000. The value is negative when the actual value exceeds 75 % of the
                // reference.
                pAntragsbestaetigung.energieeffizienzangaben.einsparungen.endenergie = Utilities.dec((pResidential.Qf_tot_Reference.fValue * 0.75F) - pResidential.Qf_tot.fValue, 0);
                // Primary energy savings compare the absolute demand with the maximum for existing
                // buildings, with no 0.75 factor and no division by area. CO2 savings below use
                // the same 0.75 scheme as end energy.
                pAntragsbestaetigung.energieeffizienzangaben.einsparungen.primaerenergie = Utilities.dec((pResidential.fQ_p_max_ExistingBuildings) - pResidential.fQ_p_exist, 0);
                pAntragsbestaetigung.energieeffizienzangaben.einsparungen.co2 = Utilities.dec((pResidential.CO2_tot_Reference.fValue * 0.75F) - pResidential.CO2_tot.fValue, 0);


                // Fixed surcharges of 0.03, 0.05, 0.10 and 0.15 are tagged pauschalerwert. A
                // calculated surcharge takes the zone's fDelta_U_WB, tagged differenzierterwert.
                // Any other mode leaves the defaults.
                switch (aMainRefP0Zone.enModeThermalBridge)
                {
                    case ConsiderationOfThermalBridges.Delta_U_wb_010:
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = ItemChoiceType.pauschalerwert;
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = 0.10m;
                        break;
                    case ConsiderationOfThermalBridges.Delta_U_wb_015:
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = ItemChoiceType.pauschalerwert;
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = 0.15m;
                        break;
                    case ConsiderationOfThermalBridges.Delta_U_wb_Calculated:
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = ItemChoiceType.differenzierterwert;
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = Utilities.dec(aMainRefP0Zone.ResultsParameterZone.fDelta_U_WB, 3);
                        break;
                    case ConsiderationOfThermalBridges.Delta_U_wb_005:
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = ItemChoiceType.pauschalerwert;
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = 0.05m;
                        break;
                    case ConsiderationOfThermalBridges.Delta_U_wb_003:
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.ItemElementName = ItemChoiceType.pauschalerwert;
                        pAntragsbestaetigung.energieeffizienzangaben.waermebrueckenansatz.Item = 0.03m;
                        break;
                }


                // This must run before dCollectorAreaUnits is read, because the area it sums
                // decides whether measure collector areas are added in the loop below.
                CollectAllGenerators(pBuilding, pAntragsbestaetigung.energieeffizienzangaben.solarthermischeanlage);

                pAntragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.heizkreistemperatur = GetHeizungsTemperatur(pBuilding);
                // f1 is reused as 1 divided by the total renewable output. When that output is 0
                // or less, f1 stays 0 and every share below adds 0. Example: a solar measure of
                // 3000 with total output 12000 gives 0.25.
                f1 = 0;
                if (pResidential.UseOfRenewableEnergies.fQ_outg > 0)
                {
                    f1 = 1F / pResidential.UseOfRenewableEnergies.fQ_outg;
                }

                pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile = new DeckungsanteileEeType();
                // A snapshot is taken before the loop. The loop itself adds to kollektorengroesse,
                // so checking the live field would let only the first solar measure add its area.
                decimal dCollectorAreaUnits = pAntragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.kollektoren.kollektorengroesse;
                // Each measure is matched to only one share type because of the continue
                // statements; measures of any other type add nothing. Biomass boilers count their
                // solid part as solid and their gas part as gaseous biomass, biogas CHP as gaseous
                // biomass.
                foreach (Supplement2Measure aMeasure in pResidential.UseOfRenewableEnergies.Measures)
                {
                    if (aMeasure is Supplement2MeasureSolar)
                    {
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.solarthermie += Utilities.dec(aMeasure.fQ_outg_renewable_BEG * f1, 2);
                        // The result is rounded per measure before adding up, so the total can
                        // differ slightly from rounding the sum once. Collector area from these
                        // measures is only used when CollectAllGenerators found none in the units.
                        if (dCollectorAreaUnits == 0m)
                            pAntragsbestaetigung.energieeffizienzangaben.solarthermischeanlage.kollektoren.kollektorengroesse += Utilities.dec((aMeasure as Supplement2MeasureSolar).fA_c_total, 1);
                        continue;
                    }
                    if (aMeasure is Supplement2MeasureBiomassBoiler)
                    {
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.verfeuerungfesterbiomasse += Utilities.dec((aMeasure as Supplement2MeasureBiomassBoiler).fQ_outg_Bio_fest * f1, 2);
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.verfeuerunggasfoermigebiomasse += Utilities.dec((aMeasure as Supplement2MeasureBiomassBoiler).fQ_outg_Bio_gas * f1, 2);
                        continue;
                    }
                    if (aMeasure is Supplement2MeasureCoGenBiogas)
                    {
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.verfeuerunggasfoermigebiomasse += Utilities.dec(aMeasure.fQ_outg_renewable_BEG * f1, 2);
                        continue;
                    }
                    // Other CHP measures are counted as solid biomass. Heat pumps below count as
                    // ambient heat, district heating as district heat and electricity measures as
                    // self-generated electricity.
                    if (aMeasure is Supplement2MeasureCoGenOther)
                    {
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.verfeuerungfesterbiomasse += Utilities.dec(aMeasure.fQ_outg_renewable_BEG * f1, 2);
                        continue;
                    }
                    if (aMeasure is Supplement2MeasureHeatPump)
                    {
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.umweltwaerme += Utilities.dec(aMeasure.fQ_outg_renewable_BEG * f1, 2);
                        continue;
                    }
                    if (aMeasure is Supplement2MeasureDistrictHeatingCooling)
                    {
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.fernwaerme += Utilities.dec(aMeasure.fQ_outg_renewable_BEG * f1, 2);
                        continue;
                    }
                    if (aMeasure is Supplement2MeasureElectricity)
                    {
                        pAntragsbestaetigung.energieeffizienzangaben.eedeckungsanteile.eigenerzeugungstrom += Utilities.dec(aMeasure.fQ_outg_renewable_BEG * f1, 2);
                        continue;
                    }
                }

                // Area and peak power are summed over all PV generators. The simulation flag is
                // overwritten for each generator, so the last one decides. It is true only when a
                // design production value exists and exceeds 0.1.
                foreach (P9RenewableGenerator pRenewableGenerator in pBuilding.UnitRenewable.Generators)
                {
                    if (pRenewableGenerator is P9RenewableGeneratorPV)
                    {
                        pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.simulation = ((pRenewableGenerator as P9RenewableGeneratorPV).Q_f_prod_PV_design != null &&
                            (pRenewableGenerator as P9RenewableGeneratorPV).Q_f_prod_PV_design.fValue > 0.1f);
                        pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.flaeche += Utilities.dec((pRenewableGenerator as P9RenewableGeneratorPV).fA, 3);
                        pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.peakleistung += Utilities.dec((pRenewableGenerator as P9RenewableGeneratorPV).fP_pk, 3);
                    }
                }

                // These yields are read without null checks; a missing value throws, is printed
                // below and rethrown.
                pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.photovoltaikanlage.jahresertrag = Utilities.dec(pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_prod.Q_f_prod_PV.fValue, 3);
                pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.windkraftanlage.jahresertrag = Utilities.dec(pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_prod.Q_f_prod_WEA.fValue, 3);
                pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.kwkanlage.jahresertrag = Utilities.dec(pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_prod.Q_f_prod_CHP.fValue, 3);
                // The battery is optional; when it is present, its effective capacity is added
                // onto the 0 set in InitDatenObject.
                if (pBuilding.UnitRenewable.Battery != null)
                {
                    pAntragsbestaetigung.energieeffizienzangaben.anlagenstromerzeugung.stromspeicherkapazitaet += Utilities.dec(pBuilding.UnitRenewable.Battery.fC_eff, 2);
                }

                // The number of dwelling units comes from the building geometry, not from the
                // zone.
                pAntragsbestaetigung.antragstellerangaben.statistischedaten.anzahlwohnungen = pBuilding.BuildingGeometry.sn_we;  //Anzahl der Wohneinheiten
            }
            catch (Exception ex)
            {
                // The message is printed and the exception is rethrown unchanged. InitDatenObject
                // catches it and returns false.
                Console.WriteLine(ex.Message);
                throw;
            }
        }


        /// <summary>
        /// Door area counts only elements of type ExternalDoor. Window area counts the fenestration
        /// systems of every element of the zone, whatever its type. Each total is summed as float
        /// and passed through Utilities.dec once, then added onto the current value.
        /// </summary>
        public static void SumupAreas(basisAngabenType pBasisAngaben, P0Zone pZone)
        {
            float f1 = 0;
            float f2 = 0;

            foreach (P0ConstructionElement aBuildingElement in pZone.ConstructionElements.Values)
            {
                if (aBuildingElement.enEnEV09ConstructionElementType == EnEV09ConstructionElementType.ExternalDoor)
                {
                    f1 = f1 + aBuildingElement.fA;
                }

                foreach (P0FenestrationSystem aFenestration in aBuildingElement.FenestrationSystems)
                {
                    f2 = f2 + aFenestration.fA;
                }

            }
            pBasisAngaben.aussentuerflaeche += Utilities.dec(f1, 1);
            pBasisAngaben.fensterflaeche += Utilities.dec(f2, 1);
        }




        /// <summary>
        /// Picks the heating circuit temperature class from the first emission component that
        /// matches, going through circuits and their emissions in enumeration order. Panel heating
        /// and TABS give floor/wall 35/28. A radiator gives 70 or 55 depending on the circuit's
        /// ftheta_VA. Components of any other type are skipped.
        /// </summary>
        private static HeizkreistemperaturType GetHeizungsTemperatur(DIN18599Building pBuilding)
        {
            foreach (P5HeatWaterCircuit aHeatingCircuit in pBuilding.CircuitHeatWater.Values)
            {
                foreach (P58EmissionComponent aComponent in aHeatingCircuit.Emissions)
                {
                    if (aComponent.Emission is P5HeatEmissionWaterPanel)
                        return HeizkreistemperaturType.FUSSBODEN_WAND_35_28;
                    if (aComponent.Emission is P5HeatEmissionTABS)
                        return HeizkreistemperaturType.FUSSBODEN_WAND_35_28;
                    if (aComponent.Emission is P5HeatEmissionWaterRadiator)
                    {
                        // Only a value strictly above 62 selects 70. Example: ftheta_VA 70 gives
                        // HEIZKOERPER_70, while exactly 62 or 55 gives HEIZKOERPER_55.
                        if (aHeatingCircuit.OperatingData.Configuration.ftheta_VA > 62.0)
                            return HeizkreistemperaturType.HEIZKOERPER_70;
                        else
                            return HeizkreistemperaturType.HEIZKOERPER_55;
                    }
                }
            }

            // When no circuit has a panel, TABS or radiator emitter, the floor/wall class is
            // returned, the same value InitDatenObject sets.
            return HeizkreistemperaturType.FUSSBODEN_WAND_35_28;
        }

        /// <summary>
        /// Sums solar-thermal output and collector area over all DHW and heating generation units
        /// into pSTA, which must already hold its sub-objects and its defaults.
        /// </summary>
        private static void CollectAllGenerators(DIN18599Building pBuilding, SolarthermischeAnlageType pSTA)
        {
            // f1 and f2 sum the generator output for hot water and heating; f3 and f4 sum the
            // solar heat used. The coverage shares at the end are f3/f1 and f4/f2.
            float f1 = 0;   // Wärmeabgabe Trinkwasser
            float f2 = 0;   // Wärmeabgabe Heizung

            float f3 = 0;   // Genutzte Wärme Trinkwasser
            float f4 = 0;   // Genutzte Wärme Heizung

            // DHW units add only their hot-water solar heat fQ_w_sol to waermeabgabe and feed only
            // the hot-water totals.
            foreach (P8DHWGenerationUnit aUnitDHW in pBuilding.UnitDHW.Values)
            {
                foreach (P58HeatGeneratorComponent aComponent in aUnitDHW.Generators)
                {
                    if (aComponent is P58HeatGeneratorSolarComponent)
                    {
                        P58HeatGeneratorSolarComponent aSolarComponent = aComponent as P58HeatGeneratorSolarComponent;
                        P58HeatGeneratorSolar aSolar = aComponent.Generator as P58HeatGeneratorSolar;

                        // waermeabgabe starts at 0 from InitDatenObject.
                        pSTA.waermeabgabe += Utilities.dec(aSolarComponent.fQ_w_sol.fValue, 0);

                        // The collector type is compared as a short. Any type other than flat
                        // plate is reported as tube collectors, and the last solar component found
                        // decides.
                        if (aSolar.enumCollectorType == (short)P58Enums.HgCollectorType.FlatPlateCollector)
                            pSTA.kollektoren.kollektorenart = KollektorenArtType.FLACHKOLLEKTOREN;
                        else
                            pSTA.kollektoren.kollektorenart = KollektorenArtType.ROEHRENKOLLEKTOREN;

                        // AddResidentialData adds the renewable measures' collector area only when
                        // no unit holds any.
                        pSTA.kollektoren.kollektorengroesse += Utilities.dec(aSolarComponent.fA_c, 1);

                        f1 += aSolarComponent.fQ_outg_w_g.fValue;
                        f3 += aSolarComponent.fQ_w_sol.fValue;
                    }
                }
            }

            // Heating units add both the heating and the hot-water solar heat, so their hot-water
            // part also counts towards the hot-water coverage share.
            foreach (P5HeatGenerationUnit aUnitHeating in pBuilding.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent aComponent in aUnitHeating.Generators)
                {
                    if (aComponent is P58HeatGeneratorSolarComponent)
                    {
                        P58HeatGeneratorSolarComponent aSolarComponent = aComponent as P58HeatGeneratorSolarComponent;
                        P58HeatGeneratorSolar aSolar = aComponent.Generator as P58HeatGeneratorSolar;

                        pSTA.waermeabgabe += Utilities.dec(aSolarComponent.fQ_h_sol.fValue + aSolarComponent.fQ_w_sol.fValue, 0);

                        if (aSolar.enumCollectorType == (short)P58Enums.HgCollectorType.FlatPlateCollector)
                            pSTA.kollektoren.kollektorenart = KollektorenArtType.FLACHKOLLEKTOREN;
                        else
                            pSTA.kollektoren.kollektorenart = KollektorenArtType.ROEHRENKOLLEKTOREN;

                        // The flag is overwritten for each solar component in heating units, so
                        // the last one decides. It stays false from InitDatenObject when there is
                        // none.
                        pSTA.heizungsunterstuetzung.simulation = (aSolarComponent.ExternalDataFromSimulation_Heating != null);

                        pSTA.kollektoren.kollektorengroesse += Utilities.dec(aSolarComponent.fA_c, 1);

                        f1 += aSolarComponent.fQ_outg_w_g.fValue;
                        f2 += aSolarComponent.fQ_outg_h_g.fValue;

                        f3 += aSolarComponent.fQ_w_sol.fValue;
                        f4 += aSolarComponent.fQ_h_sol.fValue;
                    }
                }
            }

            // Each share is divided only when its output sum is positive, so no division by zero
            // happens. Example: f3 = 1200 and f1 = 4000 give 0.30. Otherwise the 0 from
            // InitDatenObject stays.
            if (f1 > 0.0F)
                pSTA.trinkwasserbereitung.deckungsanteil = Utilities.dec(f3 / f1, 2);
            if (f2 > 0.0F)
                pSTA.heizungsunterstuetzung.deckungsanteil = Utilities.dec(f4 / f2, 2);
        }
    }
}
