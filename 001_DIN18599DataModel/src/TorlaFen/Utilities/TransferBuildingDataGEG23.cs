/*
 * Copies inputs and computed results of a DIN18599Building into the generated
 * Kontrollsystem_GEG_2023 classes. There is one entry point for residential and one for
 * nonresidential buildings. Each entry point creates the top-level containers, sets the issue
 * reason from InputEnEV.bIsExistingBuilding, and hands off to AddResidentialData or
 * AddNonResidentialData. Those two call the Add* and Get* helpers below to build arrays of
 * components, systems, zones and energy carriers, and to map model enums onto export enums.
 * Specific values are divided by a reference area, fA_N for residential and fA_NGF for
 * nonresidential, before they pass through Utilities.dec. The class keeps no state of its own and
 * reads everything from the building and its ResultsGEG20 object, so those results must be
 * computed before either entry point is called.
 */
using System;
using System.Collections.Generic;
using System.Text;
using DIN18599DataModel.P0GeneralModel;

namespace TorlaFen.Utilities
{
    /// <summary>Creates an Kontrollsystem_GEG_2023.GEGDaten object from a DIN18599Building. </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public static class TransferBuildingDataGEG23
    {
        #region Set Hauptstruktur
        /// <summary>
        /// Entry point for a nonresidential building. It replaces GebaeudebezogeneDaten and
        /// EnergieausweisDaten on pDataObject with new objects, so anything stored there before the
        /// call is lost. Both containers must exist before AddNonResidentialData runs. That method
        /// writes energy carrier names and ventilation flags into EnergieausweisDaten and a text
        /// field into GebaeudebezogeneDaten, besides filling oData.
        /// </summary>
        public static void SetGEGDataObjectFromDIN1899Building_NonResidential(Kontrollsystem_GEG_2023.GEGDaten pDataObject, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            // This line runs outside the try block, so a null pBuilding throws here without the
            // console message. A null ResultsGEG20 throws later, inside the try, at the first
            // access through pResults.
            DIN18599DataModel.EnEV.ResultsGEG20Building pResults = pBuilding.ResultsGEG20;
            // Every exception is caught, its message is printed and it is rethrown, so the caller
            // gets no partly filled object.
            try
            {
                pDataObject.GebaeudebezogeneDaten = new Kontrollsystem_GEG_2023.GebaeudebezDaten();

                // AddNWGDiagramm reads only the NonResidential results and divides every value by
                // fA_NGF. A zero area therefore gives non-finite quotients before Utilities.dec is
                // reached.
                pDataObject.GebaeudebezogeneDaten.NWGDiagrammDaten = AddNWGDiagramm(pBuilding, pResults);

                pDataObject.EnergieausweisDaten = new Kontrollsystem_GEG_2023.anonymeGEGDaten();
                // An existing building is issued as ModernisierungErweiterung and any other as
                // Neubau. The same flag later selects the limit values and the renewable-energy
                // branch inside AddNonResidentialData.
                if (pBuilding.InputEnEV.bIsExistingBuilding == true)
                {
                    pDataObject.EnergieausweisDaten.Ausstellungsanlass = Kontrollsystem_GEG_2023.Anlassenum.ModernisierungErweiterung;
                }
                else
                {
                    pDataObject.EnergieausweisDaten.Ausstellungsanlass = Kontrollsystem_GEG_2023.Anlassenum.Neubau;
                }
                // DatenerhebungAussteller is written as false on every export made through this
                // method.
                pDataObject.EnergieausweisDaten.DatenerhebungAussteller = false;
                Kontrollsystem_GEG_2023.NichtwohngebaeudeDaten oData = new Kontrollsystem_GEG_2023.NichtwohngebaeudeDaten();       //for nonresidential
                // oData is attached as Item first and only filled by the following call, which
                // works on the same object.
                pDataObject.EnergieausweisDaten.Item = oData;
                // pDataObject is passed along as well as oData because AddNonResidentialData also
                // writes Angabenerhaeltlich, the carrier name lists and the ventilation flags into
                // the top-level containers.
                AddNonResidentialData(pDataObject, oData, pBuilding, pResults);

            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
                // throw without an operand rethrows the caught exception with its original stack
                // trace, instead of starting a new trace at this line.
                throw;
            }
        }


        /// <summary>
        /// Entry point for a residential building. Unlike the nonresidential path, it fills no
        /// diagram data and passes only oData to AddResidentialData. EnergieausweisDaten therefore
        /// receives just the issue reason, the collection flag and Item.
        /// </summary>
        public static void SetGEGDataObjectFromDIN1899Building_Residential(Kontrollsystem_GEG_2023.GEGDaten pDataObject, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            // As in the nonresidential entry, this line sits outside the try block, so a null
            // pBuilding throws here without the console message.
            DIN18599DataModel.EnEV.ResultsGEG20Building pResults = pBuilding.ResultsGEG20;
            try
            {
                pDataObject.GebaeudebezogeneDaten = new Kontrollsystem_GEG_2023.GebaeudebezDaten();

                pDataObject.EnergieausweisDaten = new Kontrollsystem_GEG_2023.anonymeGEGDaten();
                // The issue-reason rule matches the nonresidential entry. AddResidentialData
                // checks bIsExistingBuilding again to choose which limit values and
                // renewable-energy fields it writes.
                if (pBuilding.InputEnEV.bIsExistingBuilding == true)
                {
                    pDataObject.EnergieausweisDaten.Ausstellungsanlass = Kontrollsystem_GEG_2023.Anlassenum.ModernisierungErweiterung;
                }
                else
                {
                    pDataObject.EnergieausweisDaten.Ausstellungsanlass = Kontrollsystem_GEG_2023.Anlassenum.Neubau;
                }
                pDataObject.EnergieausweisDaten.DatenerhebungAussteller = false;
                Kontrollsystem_GEG_2023.WohngebaeudeDaten oData = new Kontrollsystem_GEG_2023.WohngebaeudeDaten();       //for residential
                pDataObject.EnergieausweisDaten.Item = oData;

                // This returns null when no heated residential zone exists. Later zone access then
                // throws, and the catch below writes the message to the console and rethrows it.
                P0Zone pZone = GetFirstResidentialZone(pBuilding);      //we support only residential buildings with uniform residential units.

                // AddResidentialData takes geometry, components and monthly sinks and sources from
                // pZone alone. Heating, hot water and energy carriers come from the whole
                // building.
                AddResidentialData(oData, pBuilding, pZone, pResults);

            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
                throw;
            }
        }


        #endregion


        #region Wohnen
        /// <summary>
        /// Fills a WohngebaeudeDaten and its WohngebaeudeBedarfsDaten18599 item from one zone and
        /// the residential GEG results. The zone is wrapped in a one-element array so that the
        /// zone-array helpers shared with the nonresidential path can be reused. Systems and energy
        /// carriers are taken building-wide. Every specific value is divided by Residential.fA_N,
        /// so fA_N must be nonzero for the quotients to be finite.
        /// </summary>
        public static void AddResidentialData(Kontrollsystem_GEG_2023.WohngebaeudeDaten oWohngebaeudeDaten, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.EnEV.ResultsGEG20Building pGEGResults)
        {
            // The building type uses the building-wide sn_we, while AnzahlWohneinheiten below uses
            // the zone's sn_we. Example: 2 units give Einfamilienhaus and 3 give Mehrfamilienhaus.
            oWohngebaeudeDaten.Gebaeudetyp = pBuilding.BuildingGeometry.sn_we > 2 ? Kontrollsystem_GEG_2023.Gebaeudetypenum.Mehrfamilienhaus : Kontrollsystem_GEG_2023.Gebaeudetypenum.Einfamilienhaus;
            // Math.Round with zero digits rounds halves to even before the cast to int. So 120.5
            // becomes 120 and 121.5 becomes 122.
            oWohngebaeudeDaten.Gebaeudenutzflaeche = (int)Math.Round(pGEGResults.Residential.fA_N, 0);
            oWohngebaeudeDaten.AnzahlWohneinheiten = pZone.Geometry.sn_we;

            Kontrollsystem_GEG_2023.WohngebaeudeBedarfsDaten18599 oWGBedarfsdaten = new Kontrollsystem_GEG_2023.WohngebaeudeBedarfsDaten18599();
            oWohngebaeudeDaten.Item = oWGBedarfsdaten;

            // The attachment degree is always written as freistehend, and no input is consulted
            // for it.
            oWGBedarfsdaten.WohngebaeudeAnbaugrad = Kontrollsystem_GEG_2023.WohngebaeudeAnbaugradenum.freistehend;
            oWGBedarfsdaten.Bruttovolumen = (int)Math.Round(pGEGResults.Residential.fV_e, 0);
            // The storey height is read from the zone, not the building, and passed to
            // Utilities.dec with two digits.
            oWGBedarfsdaten.durchschnittlicheGeschosshoehe = Utilities.dec(pZone.Geometry.fh_G, 2);

            // Only this zone's construction elements reach the component lists below, because the
            // array holds just pZone.
            P0Zone[] arrZones = new P0Zone[] { pZone };
            oWGBedarfsdaten.BauteilOpak =     AddBauteileOpak(arrZones);
            oWGBedarfsdaten.BauteilTransparent = AddBauteileTransparent(arrZones);
            oWGBedarfsdaten.BauteilDach = AddBauteileRoof(arrZones);

            // Passing pZone selects the zone branch of GetHeatBridgeSurcharge. That branch maps
            // the zone's thermal-bridge mode to one surcharge instead of averaging over all zones.
            oWGBedarfsdaten.Waermebrueckenzuschlag = GetHeatBridgeSurcharge(pBuilding, pZone);

            // Each GetSinksOrSources call sums one monthly balance term over twelve months,
            // weights each month by d_nutz, and truncates the result to int.
            oWGBedarfsdaten.Transmissionswaermesenken = GetSinksOrSources(arrZones, 0);
            // Air tightness is read from this zone's ZoneVentilation only.
            oWGBedarfsdaten.Luftdichtheit = GetAirTightnessCategory(pZone);
            oWGBedarfsdaten.Lueftungswaermesenken = GetSinksOrSources(arrZones, 1);
            oWGBedarfsdaten.WaermequellendurchsolareEinstrahlung = GetSinksOrSources(arrZones, 2);
            oWGBedarfsdaten.InterneWaermequellen = GetSinksOrSources(arrZones, 3);

            // The heating and hot-water lists below cover every generator of every unit in the
            // building, not only those serving pZone.
            oWGBedarfsdaten.Heizsystem = AddHeatingSystem(pBuilding);
            oWGBedarfsdaten.PufferspeicherNenninhalt = GetTotalHeatingStorageVolume(pBuilding);
            oWGBedarfsdaten.Auslegungstemperatur = GetHeatCircuitMaxTemperature(pBuilding);
            oWGBedarfsdaten.HeizsysteminnerhalbHuelle = GetHeatingSystemInsideThermalHull(pBuilding);
            oWGBedarfsdaten.Warmwasserbereitungssystem = AddDHWSystem(pBuilding);
            oWGBedarfsdaten.TrinkwarmwasserspeicherNenninhalt = GetTotalDHWStorageVolume(pBuilding);
            oWGBedarfsdaten.TrinkwarmwasserverteilungZirkulation = GetIsDHWCirculation(pBuilding);

            // VereinfachteDatenaufnahme is set to false on every residential export.
            oWGBedarfsdaten.VereinfachteDatenaufnahme = false;            
            oWGBedarfsdaten.spezifischerTransmissionswaermetransferkoeffizientIst =
                Utilities.dec(pGEGResults.Residential.fH_T_exist,2);
            oWGBedarfsdaten.spezifischerTransmissionswaermetransferkoeffizientHoechstwert =
                Utilities.dec(pGEGResults.Residential.fH_T_max, 2);
            oWGBedarfsdaten.spezifischerTransmissionswaermetransferkoeffizientHoechstwertSpecified = true;
            // Passing true reads the residential table. The value is the rounded fQ_prod_x of the
            // id_Electrical entry, or 0 when that table has no such key.
            oWGBedarfsdaten.angerechneterlokalererneuerbarerStrom = GetLocalElectrictyResidential(pGEGResults, true);
            oWGBedarfsdaten.angerechneterlokalererneuerbarerStromSpecified = true;
            // A new building gets three limit values. ItemsElementName names the choice element
            // for each entry of Items at the same index, so the two arrays must keep the same
            // length and order.
            if (!pBuilding.InputEnEV.bIsExistingBuilding)  //neubau
            {
                // PrimaerenergiebedarfHoechstwertBestand is assigned in both branches and again
                // after them, each time from the same expression.
                oWGBedarfsdaten.PrimaerenergiebedarfHoechstwertBestand =
                                Utilities.dec(pGEGResults.Residential.fQ_p_max_ExistingBuildings / pGEGResults.Residential.fA_N, 2);
                oWGBedarfsdaten.ItemsElementName = new Kontrollsystem_GEG_2023.ItemsChoiceType3[3] { Kontrollsystem_GEG_2023.ItemsChoiceType3.PrimaerenergiebedarfHoechstwertNeubau
                        ,Kontrollsystem_GEG_2023.ItemsChoiceType3.EndenergiebedarfHoechstwertNeubau
                        ,Kontrollsystem_GEG_2023.ItemsChoiceType3.TreibhausgasemissionenHoechstwertNeubau};
                // Example: fQ_p_max_NewBuildings 12000 over fA_N 150 gives 80, which is passed to
                // Utilities.dec with two digits. The reference final energy and CO2 values are
                // divided the same way.
                oWGBedarfsdaten.Items = new decimal[3] {
                  Utilities.dec(pGEGResults.Residential.fQ_p_max_NewBuildings / pGEGResults.Residential.fA_N, 2),
                    Utilities.dec(pGEGResults.Residential.Qf_tot_Reference.fValue / pGEGResults.Residential.fA_N, 2),
                    Utilities.dec(pGEGResults.Residential.CO2_tot_Reference.fValue / pGEGResults.Residential.fA_N, 2) };
            }
            else
            {
                oWGBedarfsdaten.PrimaerenergiebedarfHoechstwertBestand =
                                Utilities.dec(pGEGResults.Residential.fQ_p_max_ExistingBuildings / pGEGResults.Residential.fA_N, 2);
                // An existing building gets only the two reference entries, without the
                // new-building primary energy limit, so Items has length two to match.
                oWGBedarfsdaten.ItemsElementName = new Kontrollsystem_GEG_2023.ItemsChoiceType3[2] { Kontrollsystem_GEG_2023.ItemsChoiceType3.EndenergiebedarfHoechstwertBestand
                        ,Kontrollsystem_GEG_2023.ItemsChoiceType3.TreibhausgasemissionenHoechstwertBestand };
                oWGBedarfsdaten.Items = new decimal[2] {   
                    Utilities.dec(pGEGResults.Residential.Qf_tot_Reference.fValue / pGEGResults.Residential.fA_N, 2),
                    Utilities.dec(pGEGResults.Residential.CO2_tot_Reference.fValue / pGEGResults.Residential.fA_N, 2) };
                    
            }

            // The bool overload lists one carrier per entry of Residential.htQfByEnergySource and
            // uses two digits.
            oWGBedarfsdaten.EnergietraegerListe = AddEnergyCarriers(pBuilding, true);
            //Tabelle 5 neu
            oWGBedarfsdaten.EndenergiebedarfWaermeAN =
                Utilities.dec((pGEGResults.Residential.Qf_tot.fHeating + pGEGResults.Residential.Qf_tot.fDHW + pGEGResults.Residential.Qf_tot.fCooling) / pGEGResults.Residential.fA_N, 1);
            oWGBedarfsdaten.EndenergiebedarfHilfsenergieAN =
                Utilities.dec((pGEGResults.Residential.Qf_tot.fAux_Cooling + pGEGResults.Residential.Qf_tot.fAux_DHW + pGEGResults.Residential.Qf_tot.fAux_Heating + pGEGResults.Residential.Qf_tot.fAux_Ventilation) / pGEGResults.Residential.fA_N, 1);
            // The total is taken from Qf_tot.fValue itself, not from adding the two values above.
            oWGBedarfsdaten.EndenergiebedarfGesamt =
                Utilities.dec((pGEGResults.Residential.Qf_tot.fValue) / pGEGResults.Residential.fA_N, 1);

            // Primary energy per area uses fQ_p_exist with one digit, while the limit values above
            // use two.
            oWGBedarfsdaten.PrimaerenergiebedarfAN =
                Utilities.dec(pGEGResults.Residential.fQ_p_exist / pGEGResults.Residential.fA_N, 1);

            // The class is chosen from final energy per area, not primary energy, and the
            // unrounded float is passed. Example: 99.6 gives C, since that class covers values
            // below 100.
            oWGBedarfsdaten.Energieeffizienzklasse = GetEnergieeffizienzklasse(pGEGResults.Residential.Qf_tot.fValue / pGEGResults.Residential.fA_N);

            oWGBedarfsdaten.PrimaerenergiebedarfHoechstwertBestand =
                Utilities.dec(pGEGResults.Residential.fQ_p_max_ExistingBuildings / pGEGResults.Residential.fA_N, 2);

            // For a new building, the renewable-energy details are written only when Supplement 2
            // is fulfilled. Otherwise a single true flag is written under
            // nichtverschaerftnachGEG34.
            if (!pBuilding.InputEnEV.bIsExistingBuilding)  //newbuilding
            {
                if (pGEGResults.Residential.UseOfRenewableEnergies.bSupplement2Fulfilled) AddWohngebaeudeEEWG(pGEGResults.Residential.UseOfRenewableEnergies, oWGBedarfsdaten, pGEGResults);
                else
                {
                oWGBedarfsdaten.verschaerftnachGEG45eingehalten = false;
                // Items1 and Items1ElementName are parallel arrays. Entry 0 of Items1 holds the
                // value, and entry 0 of the name array tells which choice element that value is.
                oWGBedarfsdaten.Items1 = new object[1];
                oWGBedarfsdaten.Items1ElementName = new Kontrollsystem_GEG_2023.Items1ChoiceType1[1];
                oWGBedarfsdaten.Items1[0] = true;
                oWGBedarfsdaten.Items1ElementName[0] = Kontrollsystem_GEG_2023.Items1ChoiceType1.nichtverschaerftnachGEG34;
                }
            }
            else //Bestand
            {
                // For an existing building, every renewable-energy field is marked as not
                // specified. Items1 still carries the nichtverschaerftnachGEG34 choice with true.
                oWGBedarfsdaten.AnteilderPflichterfuellung2Specified = false;
                oWGBedarfsdaten.AnteilderPflichterfuellung1Specified = false;
                oWGBedarfsdaten.Deckungsanteil1Specified = false;
                oWGBedarfsdaten.Deckungsanteil2Specified = false;
                oWGBedarfsdaten.ArtderNutzungerneuerbarenEnergie1Specified = false;
                oWGBedarfsdaten.ArtderNutzungerneuerbarenEnergie2Specified = false;
                oWGBedarfsdaten.verschaerftnachGEG45eingehaltenSpecified = false;
                oWGBedarfsdaten.spezifischerTransmissionswaermetransferkoeffizientverschaerftSpecified = false;
                oWGBedarfsdaten.verschaerftnachGEG45eingehalten = false;
                oWGBedarfsdaten.Items1 = new object[1];
                oWGBedarfsdaten.Items1ElementName = new Kontrollsystem_GEG_2023.Items1ChoiceType1[1];
                oWGBedarfsdaten.Items1[0] = true;
                oWGBedarfsdaten.Items1ElementName[0] = Kontrollsystem_GEG_2023.Items1ChoiceType1.nichtverschaerftnachGEG34;
            }

            // Summer heat protection is written as false for residential buildings and as true for
            // nonresidential ones, with no input consulted in either case.
            oWGBedarfsdaten.SommerlicherWaermeschutz = false;
            oWGBedarfsdaten.SommerlicherWaermeschutzSpecified = true;
        }

        #endregion
        #region Nonresidential

        /// <summary>
        /// Fills the nonresidential need data from every zone of the building and from the
        /// NonResidential GEG results. It then writes energy carrier names and ventilation flags
        /// into EnergieausweisDaten. It relies on pDataObject already holding both top-level
        /// containers. Per-area values are divided by NonResidential.fA_NGF.
        /// </summary>
        public static void AddNonResidentialData(Kontrollsystem_GEG_2023.GEGDaten pDataObject, Kontrollsystem_GEG_2023.NichtwohngebaeudeDaten oNichtwohngebaeudeDaten, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.EnEV.ResultsGEG20Building pGEGResults)
        {
            // The net floor area is the only value written directly onto oNichtwohngebaeudeDaten.
            // Everything else goes to the need-data item attached next.
            oNichtwohngebaeudeDaten.Nettogrundflaeche = (int)Math.Round(pGEGResults.NonResidential.fA_NGF, 0);
            Kontrollsystem_GEG_2023.NichtwohngebaeudeBedarfsDaten oNWGBedarfsdaten = new Kontrollsystem_GEG_2023.NichtwohngebaeudeBedarfsDaten();
            oNichtwohngebaeudeDaten.Item = oNWGBedarfsdaten;

            oNWGBedarfsdaten.Bruttovolumen = (int)Math.Round(pGEGResults.NonResidential.fV_e, 0);
            // Zones are copied in the order Zones.Values yields them, so arrZones[0] below is
            // whichever zone comes first in that collection.
            P0Zone[] arrZones = new P0Zone[pBuilding.Zones.Count];
            pBuilding.Zones.Values.CopyTo(arrZones, 0);
            oNWGBedarfsdaten.BauteilOpak =     AddBauteileOpak(arrZones);
            oNWGBedarfsdaten.BauteilTransparent = AddBauteileTransparent(arrZones);
            oNWGBedarfsdaten.BauteilDach = AddBauteileRoof(arrZones);

            // Called without a zone, GetHeatBridgeSurcharge averages every zone's surcharge,
            // weighting each by the zone's A.fValue.
            oNWGBedarfsdaten.Waermebrueckenzuschlag = GetHeatBridgeSurcharge(pBuilding); //must be average of zones!

            // This flag is copied straight from the results and marked as specified on the next
            // line.
            oNWGBedarfsdaten.mittlereWaermedurchgangskoeffizienten = pGEGResults.NonResidential.bIsMaxMeanUValueNotExceeded;
            oNWGBedarfsdaten.mittlereWaermedurchgangskoeffizientenSpecified = true;
            oNWGBedarfsdaten.Transmissionswaermesenken = GetSinksOrSources(arrZones, 0);
            // Air tightness is taken from the first zone only. An empty Zones collection leaves
            // arrZones empty, and this index then throws IndexOutOfRangeException.
            oNWGBedarfsdaten.Luftdichtheit = GetAirTightnessCategory(arrZones[0]);

            // AddZones exports only zones flagged bIsNonResidentialZone, sorted by descending
            // rounded net floor area.
            oNWGBedarfsdaten.Zone = AddZones(pBuilding, arrZones, pGEGResults);

            oNWGBedarfsdaten.Heizsystem = AddHeatingSystem(pBuilding);
            oNWGBedarfsdaten.PufferspeicherNenninhalt = GetTotalHeatingStorageVolume(pBuilding);
            oNWGBedarfsdaten.Auslegungstemperatur = GetHeatCircuitMaxTemperature(pBuilding);
            oNWGBedarfsdaten.HeizsysteminnerhalbHuelle = GetHeatingSystemInsideThermalHull(pBuilding);
            oNWGBedarfsdaten.Warmwasserbereitungssystem = AddDHWSystem(pBuilding);
            oNWGBedarfsdaten.TrinkwarmwasserspeicherNenninhalt = GetTotalDHWStorageVolume(pBuilding);
            // Circulation is reported when the first distribution of any DHW circuit has a
            // circulation mode other than NoCirculation.
            oNWGBedarfsdaten.TrinkwarmwasserverteilungZirkulation = GetIsDHWCirculation(pBuilding);  //zumindest in Teilen möglich

            oNWGBedarfsdaten.Kaelteanlage = AddChillerSystem(pBuilding);
            // Both cooling coverage shares are set to the constant 1, whatever systems are
            // installed.
            oNWGBedarfsdaten.DeckungsanteilRLTKuehlung = 1;
            oNWGBedarfsdaten.DeckungsanteilDirekteRaumkuehlung = 1;
            oNWGBedarfsdaten.RLTSystem = AddACSystem(pBuilding);
            // Both automation levels are area-weighted over nonresidential zones, the first from
            // the heating classes and the second from the cooling classes.
            oNWGBedarfsdaten.Automatisierungsgrad = AddAutomationLevel(pBuilding);
            oNWGBedarfsdaten.AutomatisierungsgradTechnischesGebaeudemanagement = AddAutomationLevelTGM(pBuilding);

            // Despite the method's name, false selects the nonresidential table
            // htFinalEnergyByEnergySource_Exist.
            oNWGBedarfsdaten.angerechneterlokalererneuerbarerStrom = GetLocalElectrictyResidential(pGEGResults, false); //=Stromgutschrift!
            oNWGBedarfsdaten.angerechneterlokalererneuerbarerStromSpecified = true;

            // This overload takes the results object rather than a bool. It skips carriers whose
            // energy source is not found and passes values to Utilities.dec with one digit instead
            // of two.
            oNWGBedarfsdaten.EnergietraegerListe = AddEnergyCarriers(pBuilding,pGEGResults); 
            decimal decWaerme, decStrom;
            // Each electrical carrier is split into a heat share and an electricity remainder, and
            // every other carrier is booked fully as heat. Both results are per fA_NGF.
            GetFinalEnergy_HeatElectricity(pGEGResults, pBuilding, out decWaerme, out decStrom);
            oNWGBedarfsdaten.EndenergiebedarfWaermeNGF = decWaerme;
            oNWGBedarfsdaten.EndenergiebedarfStromNGF = decStrom;

            // Primary energy per area uses fQ_p_exist. The limit for existing buildings on the
            // next statement is written for new and existing buildings alike.
            oNWGBedarfsdaten.PrimaerenergiebedarfNGF =
                Utilities.dec(pGEGResults.NonResidential.fQ_p_exist / pGEGResults.NonResidential.fA_NGF, 2);
            oNWGBedarfsdaten.PrimaerenergiebedarfHoechstwertBestand =
                Utilities.dec(pGEGResults.NonResidential.fQ_p_max_ExistingBuildings / pGEGResults.NonResidential.fA_NGF, 2);

            // The branch order is the opposite of the residential code, but the contents match it:
            // two reference entries for an existing building, and three for a new one.
            if (pBuilding.InputEnEV.bIsExistingBuilding)
            {
                oNWGBedarfsdaten.ItemsElementName = new Kontrollsystem_GEG_2023.ItemsChoiceType4[2] { Kontrollsystem_GEG_2023.ItemsChoiceType4.EndenergiebedarfHoechstwertBestand
                        ,Kontrollsystem_GEG_2023.ItemsChoiceType4.TreibhausgasemissionenHoechstwertBestand };
                oNWGBedarfsdaten.Items = new decimal[2] {
                    Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Reference.fValue / pGEGResults.NonResidential.fA_NGF, 2),
                    Utilities.dec(pGEGResults.NonResidential.CO2_Reference.fValue / pGEGResults.NonResidential.fA_NGF, 2) };
            }
            else
            {
                oNWGBedarfsdaten.ItemsElementName = new Kontrollsystem_GEG_2023.ItemsChoiceType4[3] { Kontrollsystem_GEG_2023.ItemsChoiceType4.PrimaerenergiebedarfHoechstwertNeubau
                        ,Kontrollsystem_GEG_2023.ItemsChoiceType4.EndenergiebedarfHoechstwertNeubau
                        ,Kontrollsystem_GEG_2023.ItemsChoiceType4.TreibhausgasemissionenHoechstwertNeubau};
                oNWGBedarfsdaten.Items = new decimal[3] {
                  Utilities.dec(pGEGResults.NonResidential.fQ_p_max_NewBuildings / pGEGResults.NonResidential.fA_NGF, 2),
                    Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Reference.fValue / pGEGResults.NonResidential.fA_NGF, 2),
                    Utilities.dec(pGEGResults.NonResidential.CO2_Reference.fValue / pGEGResults.NonResidential.fA_NGF, 2) };
            }

            // EinZonenModell mirrors whether the simplified nonresidential calculation was
            // applied.
            oNWGBedarfsdaten.EinZonenModell = pGEGResults.bSimplifiedCalculationForNRBuildingsIsApplied;
            oNWGBedarfsdaten.VereinfachteDatenaufnahme = false;

            // Vereinfachungen185991D is true only when a simplified geometry source exists and has
            // at least one construction element. The null test comes first, so Count is never read
            // on null.
            if (pBuilding.SimplifiedGeometryAssigningFromBuilding != null &&
                pBuilding.SimplifiedGeometryAssigningFromBuilding.ConstructionElements.Count > 0)
                oNWGBedarfsdaten.Vereinfachungen185991D = true;
            else oNWGBedarfsdaten.Vereinfachungen185991D = false;

            // Unlike the residential path, a new nonresidential building always goes through
            // AddNichtwohngebaeudeEEWG, with no check of bSupplement2Fulfilled.
            if (!pBuilding.InputEnEV.bIsExistingBuilding)  //newbuilding
            {
                AddNichtwohngebaeudeEEWG(pGEGResults.NonResidential.UseOfRenewableEnergies, oNWGBedarfsdaten, pGEGResults);
            }
            else //Bestand
            {
                oNWGBedarfsdaten.AnteilderPflichterfuellung2Specified = false;
                oNWGBedarfsdaten.AnteilderPflichterfuellung1Specified = false;
                oNWGBedarfsdaten.Deckungsanteil1Specified = false;
                oNWGBedarfsdaten.Deckungsanteil2Specified = false;
                oNWGBedarfsdaten.ArtderNutzungerneuerbarenEnergie1Specified = false;
                oNWGBedarfsdaten.ArtderNutzungerneuerbarenEnergie2Specified = false;
                oNWGBedarfsdaten.verschaerftnachGEG45eingehaltenSpecified = false;
                oNWGBedarfsdaten.verschaerftnachGEG45eingehalten = false;
                oNWGBedarfsdaten.Items1 = new object[1];
                oNWGBedarfsdaten.Items1ElementName = new Kontrollsystem_GEG_2023.Items1ChoiceType2[1];
                oNWGBedarfsdaten.Items1[0] = true;
                oNWGBedarfsdaten.Items1ElementName[0] = Kontrollsystem_GEG_2023.Items1ChoiceType2.nichtverschaerftnachGEG34;
            }


            oNWGBedarfsdaten.SommerlicherWaermeschutz = true;
            oNWGBedarfsdaten.SommerlicherWaermeschutzSpecified = true;

            // Angabenerhaeltlich receives the same fixed string on every nonresidential export.
            pDataObject.GebaeudebezogeneDaten.Angabenerhaeltlich = "http://www.meltavik-energieeinsparung.de";

            //Write energy sources
            StringBuilder oPutOutput = new StringBuilder();
            // Two builders collect source names for hot water and heating in one pass. Each name
            // is followed by a comma and a space.
            StringBuilder oDHWOutput = new StringBuilder();
            foreach (DIN18599DataModel.P1Navigator.P1FinalEnergyValues pFV in pBuilding.FinalEnergyHi.FinalEnergyByEnergySource.Values)
            {
                // Only sources of type In are considered. A source is named for hot water or for
                // heating when its final energy for that use, without auxiliary energy, is above
                // zero, so one source can appear in both lists.
                if (pFV.enTypeOfEnergySource == DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfEnergySource.In)
                {
                    if (pFV.Q_f_in.DHWWithoutAux.fValue > 0)
                    {
                        oDHWOutput.Append(pFV.strEnergySourceName); oDHWOutput.Append(", ");
                    }
                    if (pFV.Q_f_in.HeatingWithoutAux.fValue > 0)
                    {
                        oPutOutput.Append(pFV.strEnergySourceName); oPutOutput.Append(", ");
                    }
                }
            }
            string strDH = oDHWOutput.ToString();
            int n = strDH.Length;
            // Taking n - 2 characters cuts the trailing comma and space. Example: "Gas, " has
            // length 5 and becomes "Gas". An empty builder fails the check, and so does a single
            // entry whose name has fewer than two characters, since it yields at most 3
            // characters.
            if (n > 3)
                pDataObject.EnergieausweisDaten.wesentlicheEnergietraegerWarmwasser = strDH.Substring(0, n - 2);
            strDH = oPutOutput.ToString();
            // The heating list is trimmed by the same rule. A list that fails the check leaves
            // wesentlicheEnergietraegerHeizung unset.
            n = strDH.Length;
            if (n > 3)
                pDataObject.EnergieausweisDaten.wesentlicheEnergietraegerHeizung = strDH.Substring(0, n - 2);

            // Each zone that is heated or cooled sets one of three ventilation flags. The flags
            // accumulate over zones and are never reset, so several of them can be true for one
            // building.
            foreach (P0Zone pZone in pBuilding.Zones.Values)
            {
                if (!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    if (pZone.ResultsParameterZone.IsVentilated)
                    {
                        // A heat recovery rate above 0.1 counts as mechanical ventilation with
                        // recovery. A rate of exactly 0.1 or less counts as ventilation without
                        // recovery.
                        if (pZone.ResultsParameterZone.fHeatRecoveryRate > 0.1f)
                            pDataObject.EnergieausweisDaten.LueftungsartAnlagemWRG = true;
                        else
                            pDataObject.EnergieausweisDaten.LueftungsartAnlageoWRG = true;
                    }
                    else
                        pDataObject.EnergieausweisDaten.LueftungsartFensterlueftung = true;
                }
            }


        }
        #endregion
        #region Zonenspezifische Daten
        /// <summary>
        /// Builds one ZonenDaten per nonresidential zone in arrZones. Residential zones are
        /// skipped. The list is returned sorted by descending rounded net floor area.
        /// </summary>
        private static Kontrollsystem_GEG_2023.ZonenDaten[] AddZones(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone[] arrZones, DIN18599DataModel.EnEV.ResultsGEG20Building pGEGResults)
        {
            List<Kontrollsystem_GEG_2023.ZonenDaten> lstResults = new List<Kontrollsystem_GEG_2023.ZonenDaten>();
            foreach (P0Zone pZone in arrZones)
            {
                if (pZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    Kontrollsystem_GEG_2023.ZonenDaten oZone = new Kontrollsystem_GEG_2023.ZonenDaten();
                    // The name is cut to at most 40 characters. Math.Min keeps Substring within
                    // the string when the name is shorter.
                    oZone.Zonenbezeichnung = pZone.strName.Substring(0,Math.Min( pZone.strName.Length, 40));
                    // A profile ID starting with u is mapped through GetNutzung to a standard use,
                    // and any other profile is described by its name in Zonenbesonderheiten. With
                    // no profile, neither field is set.
                    if (pZone.BoundaryCondition.UserProfile != null)
                    {
                        if (pZone.BoundaryCondition.strUserProfileID.StartsWith("u"))
                            oZone.Nutzung = GetNutzung(pZone.BoundaryCondition.strUserProfileID);
                        else
                            oZone.Zonenbesonderheiten = pZone.BoundaryCondition.UserProfile.strName;
                    }
                    // Math.Round without digits returns a double with halves rounded to even,
                    // which is then cast to int.
                    oZone.NettogrundflaecheZone = (int)Math.Round(pZone.ResultsParameterZone.fA_NGF);
                    oZone.mittlerelichteRaumhoehe = Utilities.dec(pZone.Geometry.fh_G, 2);
                    oZone.SonnenschutzSystem = GetShadingSystems(pZone, pBuilding);
                    oZone.BeleuchtungsSystem = GetLightingSystem(pZone, pBuilding);
                    oZone.BeleuchtungsVerteilung = GetLightingType(pZone, pBuilding);
                    oZone.PraesenzkontrolleKunstlicht = GetIfPresenceControlOfArtificialLightingIsUsed(pZone, pBuilding);
                    oZone.TageslichtabhaengigeKontrollsysteme = GetIfDaylightDependentLightingControlSystemIsUsed(pZone, pBuilding);

                    // The zone values are absolute totals, rounded to int, not divided by area as
                    // the building-level values are.
                    DIN18599DataModel.P1Navigator.P1EnergySummary oEnergy = pZone.FinalEnergyHi.TotalFinalEnergy;
                    oZone.EndenergiebedarfHeizung = (int)Math.Round(oEnergy.Heating.fValue);
                    // The st part of cooling is subtracted here and written on its own as
                    // EndenergiebedarfBefeuchtung. Before rounding, the two therefore add up to
                    // Cooling.fValue.
                    oZone.EndenergiebedarfKuehlung = (int)Math.Round(oEnergy.Cooling.fValue - oEnergy.Cooling.st.fValue);
                    oZone.EndenergiebedarfBefeuchtung = (int)Math.Round(oEnergy.Cooling.st.fValue);
                    oZone.EndenergiebedarfTrinkwarmwasser = (int)Math.Round(oEnergy.DHW.fValue);
                    oZone.EndenergiebedarfBeleuchtung = (int)Math.Round(oEnergy.Lighting.fValue);
                    // Air transport adds the ventilation auxiliary energy to the ventilation
                    // value, and the auxiliary total below removes that same part, so it is
                    // counted only once. Example: Aux 50 with Aux.Ventilation 20 gives auxiliary
                    // energy of 30.
                    oZone.EndenergiebedarfLufttransport = (int)Math.Round(oEnergy.Ventilation.fValue + oEnergy.Aux.Ventilation.fValue);
                    oZone.EndenergiebedarfHilfsenergie = (int)Math.Round(oEnergy.Aux.fValue - oEnergy.Aux.Ventilation.fValue);
              
                    lstResults.Add(oZone);
                }
            }
            // y minus x sorts by descending net floor area. List.Sort is not stable, so zones with
            // equal rounded areas have no guaranteed order.
            lstResults.Sort(delegate(Kontrollsystem_GEG_2023.ZonenDaten x, Kontrollsystem_GEG_2023.ZonenDaten y)
            {
                return y.NettogrundflaecheZone -x.NettogrundflaecheZone;
            }
                
                );
            return lstResults.ToArray();
        }
        #endregion

        #region Energietraeger

        /// <summary>
        /// Builds one carrier record per entry of a per-source final energy table. It reads the
        /// residential htQfByEnergySource or the nonresidential htFinalEnergyByEnergySource_Exist,
        /// chosen by bIsResidential; this class calls it only with true. Each value is divided by
        /// the matching reference area and passed to Utilities.dec with two digits.
        /// </summary>
        private static Kontrollsystem_GEG_2023.EndenergieEnergietraegerDaten[] AddEnergyCarriers(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, bool bIsResidential)
        {
            List<Kontrollsystem_GEG_2023.EndenergieEnergietraegerDaten> lstEnergyCarries = new List<Kontrollsystem_GEG_2023.EndenergieEnergietraegerDaten>();
            if (bIsResidential)
            {
                DIN18599DataModel.EnEV.ResultsGEG20BuildingResidential pResults = pBuilding.ResultsGEG20.Residential;
                foreach (DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly pFinalEnergy in pResults.htQfByEnergySource.Values)
                {
                    Kontrollsystem_GEG_2023.EndenergieEnergietraegerDaten oEnergyResults = new Kontrollsystem_GEG_2023.EndenergieEnergietraegerDaten();
                    // pES is dereferenced for ff_p_notRenewable without the null check made in the
                    // overload that takes a results object.
                    DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pES = pBuilding.GetEnergySource(pFinalEnergy.strEnergySourceID);
                    oEnergyResults.Energietraegerbezeichnung = GetEnergySource(pES);
                    oEnergyResults.Primaerenergiefaktor = Utilities.dec(pES.ff_p_notRenewable, 2);
                    oEnergyResults.EndenergiebedarfTrinkwarmwasserspezifisch = Utilities.dec(pFinalEnergy.DHW.fValue / pResults.fA_N, 2);
                    oEnergyResults.EndenergiebedarfHeizungspezifisch = Utilities.dec(pFinalEnergy.Heating.fValue / pResults.fA_N, 2);
                    oEnergyResults.EndenergiebedarfKuehlungBefeuchtungspezifisch = Utilities.dec(pFinalEnergy.Cooling.fValue / pResults.fA_N, 2);
                    // For residential carriers, ventilation comes from Aux_Ventilation and
                    // lighting is fixed at 0.
                    oEnergyResults.EndenergiebedarfLueftungspezifisch = Utilities.dec(pFinalEnergy.Aux_Ventilation.fValue / pResults.fA_N, 2);
                    oEnergyResults.EndenergiebedarfBeleuchtungspezifisch = 0;
                    oEnergyResults.EndenergiebedarfEnergietraegerGesamtgebaeudespezifisch = Utilities.dec(pFinalEnergy.fValue / pResults.fA_N, 2);

                    lstEnergyCarries.Add(oEnergyResults);
                }

            }
            else
            {
                DIN18599DataModel.EnEV.ResultsGEG20BuildingNonResidential pResults = pBuilding.ResultsGEG20.NonResidential;

                foreach (DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy pFinalEnergy in pResults.htFinalEnergyByEnergySource_Exist.Values)
                {
                    Kontrollsystem_GEG_2023.EndenergieEnergietraegerDaten oEnergyResults = new Kontrollsystem_GEG_2023.EndenergieEnergietraegerDaten();
                    DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pES = pBuilding.GetEnergySource(pFinalEnergy.strEnergySourceID);
                    oEnergyResults.Energietraegerbezeichnung = GetEnergySource(pES);
                    oEnergyResults.Primaerenergiefaktor = Utilities.dec(pES.ff_p_notRenewable, 2);
                    oEnergyResults.EndenergiebedarfTrinkwarmwasserspezifisch = Utilities.dec(pFinalEnergy.DHW.fValue / pResults.fA_NGF, 2);
                    oEnergyResults.EndenergiebedarfHeizungspezifisch = Utilities.dec(pFinalEnergy.Heating.fValue / pResults.fA_NGF, 2);
                    oEnergyResults.EndenergiebedarfKuehlungBefeuchtungspezifisch = Utilities.dec(pFinalEnergy.Cooling.fValue / pResults.fA_NGF, 2);
                    // The nonresidential branch reads Ventilation and Lighting from the carrier's
                    // own values instead.
                    oEnergyResults.EndenergiebedarfLueftungspezifisch = Utilities.dec(pFinalEnergy.Ventilation.fValue / pResults.fA_NGF, 2);
                    oEnergyResults.EndenergiebedarfBeleuchtungspezifisch = Utilities.dec(pFinalEnergy.Lighting.fValue / pResults.fA_NGF, 2);
                    oEnergyResults.EndenergiebedarfEnergietraegerGesamtgebaeudespezifisch = Utilities.dec(pFinalEnergy.fValue / pResults.fA_NGF, 2);

                    lstEnergyCarries.Add(oEnergyResults);
                }
            }
            return lstEnergyCarries.ToArray();
        }
        #endregion
        #region Systeme

        /// <summary>
        /// Lists every generator of every heating unit as its own entry with Anzahlbaugleiche 1, so
        /// identical generators are not merged into a count.
        /// </summary>
        public static Kontrollsystem_GEG_2023.HeizungsanlageDaten[] AddHeatingSystem(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            List<Kontrollsystem_GEG_2023.HeizungsanlageDaten> lstHeat = new List<Kontrollsystem_GEG_2023.HeizungsanlageDaten>();
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit pG in pBuilding.UnitHeating.Values)
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent oGen in pG.Generators)
                {
                    Kontrollsystem_GEG_2023.HeizungsanlageDaten oHeatingSystem = new Kontrollsystem_GEG_2023.HeizungsanlageDaten();
                    DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pES = pBuilding.GetEnergySource(oGen.strEnergySource);
                    oHeatingSystem.Anzahlbaugleiche = 1;
                    oHeatingSystem.Energietraeger = GetEnergySource(pES);
                    oHeatingSystem.Item = GetHeatGeneratorType(oGen);
                    oHeatingSystem.Nennleistung = (int)Math.Round(oGen.fQdot_N);
                    // A missing energy source gives a primary energy factor of 0, while
                    // GetEnergySource maps the same null to the environmental-heat carrier.
                    if (pES == null) oHeatingSystem.Primaerenergiefaktor = 0;
                    else oHeatingSystem.Primaerenergiefaktor = Utilities.dec(pES.ff_p_notRenewable, 2);


                    // The year is read from the linked Generator only when strGeneratorID is
                    // non-empty. Otherwise a fixed default year string is written.
                    if (oGen.strGeneratorID != "" && oGen.strGeneratorID != null)
                        oHeatingSystem.WaermeerzeugerBaujahr = oGen.Generator.sGeneratorAge.ToString();
                    else
                        oHeatingSystem.WaermeerzeugerBaujahr = "2017"; //DIN/TR 998 Jahr bei unbestimmtem Datensatz

                    lstHeat.Add(oHeatingSystem);
                }

            return lstHeat.ToArray();
        }




        /// <summary>
        /// Collects hot-water generators in two passes. The first pass takes standalone generators
        /// from the DHW units. The second takes generators of heating units that also deliver hot
        /// water. Every entry has Anzahlbaugleiche 1.
        /// </summary>
        public static Kontrollsystem_GEG_2023.TrinkwarmwasseranlageDaten[] AddDHWSystem(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            List<Kontrollsystem_GEG_2023.TrinkwarmwasseranlageDaten> lstDHW = new List<Kontrollsystem_GEG_2023.TrinkwarmwasseranlageDaten>();
            //separate systems
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit pG in pBuilding.UnitDHW.Values)
            {
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent oGen in pG.Generators)
                {
                    Kontrollsystem_GEG_2023.TrinkwarmwasseranlageDaten oDHWSystem = new Kontrollsystem_GEG_2023.TrinkwarmwasseranlageDaten();
                    oDHWSystem.Anzahlbaugleiche = 1;

                    // P8DHWGeneratorLinkedToHeating entries are left out of the first pass. Heat
                    // generators that serve hot water are found in the second pass by their output
                    // instead.
                    if (!(oGen is DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorLinkedToHeating))
                    {
                        if (oGen.strGeneratorID != "" && oGen.strGeneratorID != null)
                            oDHWSystem.TrinkwarmwassererzeugerBaujahr = oGen.Generator.sGeneratorAge.ToString();
                        else
                            oDHWSystem.TrinkwarmwassererzeugerBaujahr = "2017"; //DIN/TR 998 Jahr bei unbestimmtem Datensatz

                        oDHWSystem.Item = GetDHWGeneratorType(oGen);
                        lstDHW.Add(oDHWSystem);
                    }

                }
            }

            //linkedtoheating
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit pG in pBuilding.UnitHeating.Values)
            {
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent oGen in pG.Generators)
                {
                    // A heating generator counts as serving hot water only when fQ_outg_w_g is
                    // above 0.0001. Values at or below that are treated as no hot-water output.
                    if (oGen.fQ_outg_w_g.fValue > 0.0001f) // participates in DHW production
                    {
                        Kontrollsystem_GEG_2023.TrinkwarmwasseranlageDaten oDHWSystem = new Kontrollsystem_GEG_2023.TrinkwarmwasseranlageDaten();
                        oDHWSystem.Anzahlbaugleiche = 1;
                        oDHWSystem.Item = GetDHWGeneratorType(oGen);
                        if (oGen.strGeneratorID != "" && oGen.strGeneratorID != null)
                            oDHWSystem.TrinkwarmwassererzeugerBaujahr = oGen.Generator.sGeneratorAge.ToString();
                        else
                            oDHWSystem.TrinkwarmwassererzeugerBaujahr = "2017"; //DIN/TR 998 Jahr bei unbestimmtem Datensatz

                        lstDHW.Add(oDHWSystem);
                    }
                }

            }
            return lstDHW.ToArray();
        }
        #endregion

        #region Chillers and Air Conditioning
        /// <summary>
        /// Creates one record per cold generation unit that has at least one generator. Only the
        /// unit's first generator is described, and units without generators are skipped.
        /// </summary>
        private static Kontrollsystem_GEG_2023.KaelteanlageDaten[] AddChillerSystem(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            List<Kontrollsystem_GEG_2023.KaelteanlageDaten> lstRES = new List<Kontrollsystem_GEG_2023.KaelteanlageDaten>();
            foreach (DIN18599DataModel.P7Cooling.P7ColdGenerationUnit pCGU in pBuilding.UnitCooling.Values)
            {
                if (pCGU.Generators.Count > 0)
                {

                    // The as cast gives null when the first generator is of another type. The
                    // type-testing helpers then return their defaults, but GetChillerTemperatur
                    // and the Generator access below throw.
                    DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent oGen = pCGU.Generators[0] as DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent;
                    Kontrollsystem_GEG_2023.KaelteanlageDaten oSystem = new Kontrollsystem_GEG_2023.KaelteanlageDaten();
                    oSystem.KaelteerzeugerBauweise = GetChillerBauweise(pCGU, oGen);
                    oSystem.KaelteerzeugerRegelung = GetChillerRegelung(pCGU, oGen);
                    oSystem.RueckkuehlungBauweise = GetChillerRueckkuehlung(pCGU, oGen);
                    oSystem.KaelteverteilungPrimaerkreisTemperatur = GetChillerTemperatur(pCGU, oGen);
                    // The nominal cooling power is taken from fQdot_c_x_max in the unit's
                    // operating data and rounded to int.
                    oSystem.Nennkaelteleistung = (int)Math.Round(pCGU.OperatingData.fQdot_c_x_max); // inferring from maximum request....
                    // Unlike the heating and hot-water lists, the year is read from the Generator
                    // with no check of the generator ID.
                    oSystem.KaelteerzeugerBaujahr = oGen.Generator.sGeneratorAge.ToString();
                    oSystem.Anzahlbaugleiche = 1;

                    // The carrier and the primary energy factor come from the chiller's energy source.
                    DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pES = pBuilding.GetEnergySource(oGen.strEnergySource);
                    oSystem.Energietraeger = GetEnergySource(pES);
                    oSystem.Primaerenergiefaktor = Utilities.dec(pES.ff_p_notRenewable, 2);


                    lstRES.Add(oSystem);
                }
            }
            return lstRES.ToArray();
        }

        /// <summary>
        /// Creates one record per AC unit. The supply and extraction flags are derived from the
        /// zones the unit serves, and the heating coil and humidifier flags from the unit itself.
        /// </summary>
        private static Kontrollsystem_GEG_2023.RLTAnlagenDaten[] AddACSystem(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            List<Kontrollsystem_GEG_2023.RLTAnlagenDaten> lstDHW = new List<Kontrollsystem_GEG_2023.RLTAnlagenDaten>();
            foreach (DIN18599DataModel.P7Cooling.P7ACSystemUnit pAC in pBuilding.UnitAC.Values)
            {
                Kontrollsystem_GEG_2023.RLTAnlagenDaten oSys = new Kontrollsystem_GEG_2023.RLTAnlagenDaten();
                oSys.FunktionZuluft = isSystemWithSupplyAir(pBuilding, pAC);
                oSys.FunktionAbluft = isSystemWithExtractionAir(pBuilding, pAC);
                // The percentage is truncated, not rounded. Example: a rate of 0.759 gives 75.
                oSys.WRGRueckwaermzahl = GetHeatRecoveryPercentage(pBuilding, pAC);
                oSys.WRGRueckwaermzahlSpecified = true;
                oSys.FunktionHeizregister = isHeatingCoil(pBuilding, pAC);
                oSys.FunktionDampfbefeuchter = isSteamMoistener(pBuilding, pAC);
                oSys.FunktionWasserbefeuchter = isWaterMoistener(pBuilding, pAC);
                oSys.EnergietraegerBefeuchtung = GetSteamMoistenerEnergySource(pBuilding, pAC);
                // The humidification carrier is always computed, but it is marked as specified
                // only when enTypeHumidification is not NoHumidification.
                oSys.EnergietraegerBefeuchtungSpecified = pAC.enTypeHumidification != DIN18599DataModel.DIN18599Enumerations.P3Enums.HumidificationSystem.NoHumidification;
                oSys.Anzahlbaugleiche = 1;
                lstDHW.Add(oSys);
            }

            return lstDHW.ToArray();
        }

        /// <summary>
        /// Falls back to grid electricity when there is no steam humidifier or when its source ID
        /// is null or empty. Otherwise the ID is looked up and mapped like any other carrier.
        /// </summary>
        private static Kontrollsystem_GEG_2023.Energietraegerenum GetSteamMoistenerEnergySource(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pAC)
        {
            if (pAC.SteamMoistener == null)
                return Kontrollsystem_GEG_2023.Energietraegerenum.Stromnetzbezogen;
            if (pAC.SteamMoistener.strEnergySource == null)
                return Kontrollsystem_GEG_2023.Energietraegerenum.Stromnetzbezogen;
            if (pAC.SteamMoistener.strEnergySource == "")
                return Kontrollsystem_GEG_2023.Energietraegerenum.Stromnetzbezogen;

            return GetEnergySource(pBuilding.GetEnergySource(pAC.SteamMoistener.strEnergySource));
        }

        private static bool isWaterMoistener(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pAC)
        {
            return pAC.WaterMoistener != null;
        }



        private static bool isHeatingCoil(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pAC)
        {
            // Any air zone relation at all counts as a heating coil. The coil itself is not
            // inspected.
            return pAC.OperatingData.ZoneRelationAir.Count > 0; //has supply air to any room -> has heating coil
        }

        private static bool isSteamMoistener(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pAC)
        {
            return pAC.SteamMoistener != null;
        }

        /// <summary>
        /// Returns true at the first served zone that extracts air. That is a nonresidential zone
        /// with ExtractionOnly or supply-and-exhaust ventilation, or a residential zone with an
        /// exhaust, supply-and-exhaust or air-heating domain. If no served zone qualifies,
        /// including when there are none, it returns false.
        /// </summary>
        private static bool isSystemWithExtractionAir(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pAC)
        {
            foreach (P0ZoneRelation pZR in pAC.OperatingData.ZoneRelationAir)
            {
                P0Zone pZone = pBuilding.GetZone(pZR.strZoneID);
                // A nonresidential zone without MechanicalVentilationForNonResZone is passed over,
                // because the null test guards the inner comparison.
                if (pZone.ResultsParameterZone.bIsNonResidentialZone &&
                    pZone.ZoneVentilation.MechanicalVentilationForNonResZone != null)
                    if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone ==
                        DIN18599DataModel.DIN18599Enumerations.P2Enums.MechanicalVentilationInZone.ExtractionOnly ||
                        pZone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone ==
                        DIN18599DataModel.DIN18599Enumerations.P2Enums.MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir)
                        return true;
                // Residential zones are checked through their list of ventilation domains, and a
                // null list adds nothing for that zone.
                if (!pZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    if (pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones != null)
                        foreach (DIN18599DataModel.P6ResidentialVentilation.P6RVDomain pDomain in pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                            switch (pDomain.enRVSystem)
                            {
                                case DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem.ExhaustSystem:
                                case DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem.SupplyAndExhaustVentilationSystem:
                                case DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem.AirHeatingSystem:
                                    return true;
                            }
                }
            }
            return false;
        }

        private static int GetHeatRecoveryPercentage(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pAC)
        {
            // With no heat exchange the result is 0 even if fHeatRecoveryRate holds a value.
            // Otherwise the rate is scaled by 100 and truncated.
            if (pAC.enumTypeHeatRecovery != (int)DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery.NoHeatExchange)
                return (int)(pAC.fHeatRecoveryRate * 100);
            return 0;
        }

        /// <summary>
        /// Mirrors isSystemWithExtractionAir on the supply side. It matches ProvidingOnlySupplyAir
        /// or supply-and-exhaust for nonresidential zones, and SupplySystem, supply-and-exhaust or
        /// air heating for residential domains.
        /// </summary>
        private static bool isSystemWithSupplyAir(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pAC)
        {
            foreach (P0ZoneRelation pZR in pAC.OperatingData.ZoneRelationAir)
            {
                P0Zone pZone = pBuilding.GetZone(pZR.strZoneID);
                if (pZone.ResultsParameterZone.bIsNonResidentialZone &&
                    pZone.ZoneVentilation.MechanicalVentilationForNonResZone != null)
                    if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone ==
                        DIN18599DataModel.DIN18599Enumerations.P2Enums.MechanicalVentilationInZone.ProvidingOnlySupplyAir ||
                        pZone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone ==
                        DIN18599DataModel.DIN18599Enumerations.P2Enums.MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir)
                        return true;
                if (!pZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    if (pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones != null)
                        foreach (DIN18599DataModel.P6ResidentialVentilation.P6RVDomain pDomain in pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                            switch (pDomain.enRVSystem)
                            {
                                case DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem.SupplySystem:
                                case DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem.SupplyAndExhaustVentilationSystem:
                                case DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem.AirHeatingSystem:
                                    return true;
                            }
                }
            }
            return false;
        }

        #endregion Chillers and Air Conditioning
        #region Opaque Bauteile
        /// <summary>
        /// Exports opaque elements that adjoin outside air, an unconditioned zone or the ground,
        /// for every zone given. System-boundary roofs are left to AddBauteileRoof. Elements with
        /// any other adjacency are skipped.
        /// </summary>
        public static Kontrollsystem_GEG_2023.BauteilOpakDaten[] AddBauteileOpak(P0Zone[] arrZones)
        {
            List<Kontrollsystem_GEG_2023.BauteilOpakDaten> lstOpakDaten = new List<Kontrollsystem_GEG_2023.BauteilOpakDaten>();
            foreach (P0Zone pZ in arrZones)
            {

                foreach (P0ConstructionElement pCE in pZ.ConstructionElements.Values)
                {
                        // The object is created for every element but added to the list only when
                        // both the adjacency test and the roof test pass.
                        Kontrollsystem_GEG_2023.BauteilOpakDaten oBauteil = new Kontrollsystem_GEG_2023.BauteilOpakDaten();

                        // Adjacency is read for this zone, through GetResultsForCe with the zone's
                        // strObjectID, using the heating case.
                        switch (pCE.GetResultsForCe(pZ.strObjectID).enAdjacentToCaseHeating)
                        {
                            case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside:
                            case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneUnconditionedZone:
                            case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround:
                                // Only Roof_SystemBoundary is excluded here, so any other element
                                // type is exported as opaque.
                                if(pCE.Fx.enumConstructionElementType!=(int)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Roof_SystemBoundary)
                                {
                                    oBauteil.Ausrichtung = GetOrientationEnum((DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations)pCE.enumOrientation);
                                    oBauteil.Flaeche = (int)Math.Round(pCE.fA);
                                    oBauteil.Flaechenbezeichnung = GetFlaechenbezeichnung(pCE.strName);
                                    // The U-value is passed to Utilities.dec with three digits,
                                    // and fA is rounded to int on the line above.
                                    oBauteil.UWert = Utilities.dec(pCE.ResultsParameter.fU, 3);
                                    lstOpakDaten.Add(oBauteil);
                                }
                                break;
                        }
                }
            }
            return lstOpakDaten.ToArray();
        }
        #endregion Opaque Bauteile
        #region Roof Bauteile
        /// <summary>
        /// Exports only Roof_SystemBoundary elements that border outside air. Such a roof next to
        /// an unconditioned zone or the ground appears in neither this list nor the opaque list.
        /// </summary>
        public static Kontrollsystem_GEG_2023.BauteilDachDaten[] AddBauteileRoof(P0Zone[] arrZones)
        {
            List<Kontrollsystem_GEG_2023.BauteilDachDaten> lstPitchedRoofDaten = new List<Kontrollsystem_GEG_2023.BauteilDachDaten>();
            foreach (P0Zone pZ in arrZones)
            {

                foreach (P0ConstructionElement pCE in pZ.ConstructionElements.Values)
                {
                    if (pCE.GetResultsForCe(pZ.strObjectID).enAdjacentToCaseHeating == DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside &&
                        pCE.Fx.enumConstructionElementType == (int)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Roof_SystemBoundary)
                    {
                        Kontrollsystem_GEG_2023.BauteilDachDaten oBauteil = new Kontrollsystem_GEG_2023.BauteilDachDaten();
                        oBauteil.Flaeche = (int)Math.Round(pCE.fA);
                        oBauteil.Flaechenbezeichnung = GetFlaechenbezeichnung(pCE.strName);
                        oBauteil.UWert = Utilities.dec(pCE.ResultsParameter.fU, 3);
                        lstPitchedRoofDaten.Add(oBauteil);
                    }
                }
            }
            return lstPitchedRoofDaten.ToArray();
        }
        #endregion
        #region Transparente Bauteile

        /// <summary>
        /// Exports every fenestration system of every construction element of the given zones,
        /// whatever the element's adjacency. The orientation comes from the element that holds the
        /// window.
        /// </summary>
        public static Kontrollsystem_GEG_2023.BauteilTransparentDaten[] AddBauteileTransparent(P0Zone[] arrZones)
        {
            List<Kontrollsystem_GEG_2023.BauteilTransparentDaten> lstWindows = new List<Kontrollsystem_GEG_2023.BauteilTransparentDaten>();
            foreach (P0Zone pZ in arrZones)
            {
                foreach (P0ConstructionElement pCE in pZ.ConstructionElements.Values)
                {
                    foreach (P0FenestrationSystem pFS in pCE.FenestrationSystems)
                    {
                        Kontrollsystem_GEG_2023.BauteilTransparentDaten oFW = new Kontrollsystem_GEG_2023.BauteilTransparentDaten();
                        // Without ResultsParameter, UWert and gWert are not set, while the name,
                        // fA and orientation are still written.
                        if (pFS.ResultsParameter != null)
                        {
                            oFW.UWert = Utilities.dec(pFS.ResultsParameter.fU, 3);
                            oFW.gWert = Utilities.dec(pFS.ResultsParameter.fg, 2);
                        }
                        // GetFlaechenbezeichnung trims the name and substitutes Bauteil when the
                        // trimmed name is empty.
                        oFW.Flaechenbezeichnung = GetFlaechenbezeichnung(pFS.strName);
                        oFW.Flaeche = (int)Math.Round(pFS.fA);
                        oFW.Ausrichtung = GetOrientationEnum((DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations)pCE.enumOrientation);
                        lstWindows.Add(oFW);
                    }
                }
            }
            return lstWindows.ToArray();
        }
        #endregion
        #region NWGDiagramm

        /// <summary>
        /// Builds the diagram values per fA_NGF, with one digit, for useful, final and primary
        /// energy in five uses each. Useful and final energy are taken as they are, while primary
        /// energy is also divided by q_Gutschrift_PV.
        /// </summary>
        private static Kontrollsystem_GEG_2023.NWGAushangDaten AddNWGDiagramm(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.EnEV.ResultsGEG20Building pGEGResults)
        {
            Kontrollsystem_GEG_2023.NWGAushangDaten oDiagr = new Kontrollsystem_GEG_2023.NWGAushangDaten();

            oDiagr.NutzenergiebedarfHeizungDiagramm = Utilities.dec(pGEGResults.NonResidential.NetEnergy_Exist.fHeating / pGEGResults.NonResidential.fA_NGF, 1);
            oDiagr.NutzenergiebedarfTrinkwarmwasserDiagramm = Utilities.dec(pGEGResults.NonResidential.NetEnergy_Exist.fDHW / pGEGResults.NonResidential.fA_NGF, 1);
            oDiagr.NutzenergiebedarfKuehlungBefeuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.NetEnergy_Exist.fCooling / pGEGResults.NonResidential.fA_NGF, 1);
            oDiagr.NutzenergiebedarfBeleuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.NetEnergy_Exist.fLighting / pGEGResults.NonResidential.fA_NGF, 1);
            oDiagr.NutzenergiebedarfLueftungDiagramm = Utilities.dec(pGEGResults.NonResidential.NetEnergy_Exist.fVentilation / pGEGResults.NonResidential.fA_NGF, 1);

            oDiagr.EndenergiebedarfHeizungDiagramm = Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Exist.fHeating / pGEGResults.NonResidential.fA_NGF, 1);
            oDiagr.EndenergiebedarfTrinkwarmwasserDiagramm = Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Exist.fDHW / pGEGResults.NonResidential.fA_NGF, 1);
            oDiagr.EndenergiebedarfKuehlungBefeuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Exist.fCooling / pGEGResults.NonResidential.fA_NGF, 1);
            oDiagr.EndenergiebedarfBeleuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Exist.fLighting / pGEGResults.NonResidential.fA_NGF, 1);
            oDiagr.EndenergiebedarfLueftungDiagramm = Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Exist.fVentilation / pGEGResults.NonResidential.fA_NGF, 1);

            // q_Gutschrift_PV stays 1 when the detailed PV method is used. Otherwise it is
            // (Q_p_exist.fValue + deduction) / Q_p_exist.fValue. Example: fValue 100 and a
            // deduction of 25 give 1.25, so a heating value of 50 per area is shown as 40. If
            // Q_p_exist.fValue is 0, the ratio is not finite.
            float q_Gutschrift_PV = 1;
            if (pBuilding.ResultsGEG20.NonResidential.PVResults.bUseDetailedMethod == false)
                q_Gutschrift_PV = (pGEGResults.NonResidential.Q_p_exist.fValue + pGEGResults.NonResidential.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG) / pGEGResults.NonResidential.Q_p_exist.fValue;

            oDiagr.PrimaerenergiebedarfHeizungDiagramm = Utilities.dec(pGEGResults.NonResidential.Q_p_exist.fHeating / pGEGResults.NonResidential.fA_NGF / q_Gutschrift_PV, 1);
            oDiagr.PrimaerenergiebedarfTrinkwarmwasserDiagramm = Utilities.dec(pGEGResults.NonResidential.Q_p_exist.fDHW / pGEGResults.NonResidential.fA_NGF / q_Gutschrift_PV, 1);
            oDiagr.PrimaerenergiebedarfKuehlungBefeuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.Q_p_exist.fCooling / pGEGResults.NonResidential.fA_NGF / q_Gutschrift_PV, 1);
            oDiagr.PrimaerenergiebedarfBeleuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.Q_p_exist.fLighting / pGEGResults.NonResidential.fA_NGF / q_Gutschrift_PV, 1);
            oDiagr.PrimaerenergiebedarfLueftungDiagramm = Utilities.dec(pGEGResults.NonResidential.Q_p_exist.fVentilation / pGEGResults.NonResidential.fA_NGF / q_Gutschrift_PV, 1);


            return oDiagr;
        }

        #endregion
        #region Get Final Energy 

        /// <summary>
        /// Splits final energy from the existing-building results into heat and electricity per
        /// fA_NGF. Non-electrical carriers go fully to heat. Electrical carriers are split by their
        /// share from FinalEnergyHi.FinalEnergyByEnergySource. Negative sums are raised to 0 before
        /// the division.
        /// </summary>
        private static void GetFinalEnergy_HeatElectricity(DIN18599DataModel.EnEV.ResultsGEG20Building pGEGResults, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, out decimal decWaerme, out decimal decStrom)
        {
            float nWaerme = 0, nStrom = 0;
            foreach (DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy data in pGEGResults.NonResidential.htFinalEnergyByEnergySource_Exist.Values)
            {
                DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pES = pBuilding.GetEnergySource(data.strEnergySourceID);
                DIN18599DataModel.P1Navigator.P1EnergyTotalValues oEnergies = null;
                // pES is dereferenced without a null check, and its category alone decides between
                // splitting the carrier and booking it fully as heat.
                if (pES.enumCategory == (int)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical)
                {
                    DIN18599DataModel.P1Navigator.P1FinalEnergyValues pFE = pBuilding.FinalEnergyHi.FinalEnergyByEnergySource[data.strEnergySourceID] as DIN18599DataModel.P1Navigator.P1FinalEnergyValues;
                    oEnergies = pFE.Q_f;
                    // This is the share of this carrier's final energy that goes to heating, air
                    // heating, residential ventilation heat, hot water and cooling. Ventilation
                    // and auxiliary energy are left out. Example: 60 of 100 kWh gives 0.6. Then
                    // 0.6 of the carrier's total is booked as heat and 0.4 as electricity. If
                    // oEnergies.fValue is zero, the ratio becomes NaN, and so do both sums.
                    float fFactorWithoutVenAux = (oEnergies.Q_h.fValue + oEnergies.Q_h_ac.fValue + oEnergies.Q_rv.fValue + oEnergies.Q_w.fValue + oEnergies.Q_c.fValue + oEnergies.Q_c_ac.fValue + oEnergies.Q_rc.fValue) / oEnergies.fValue;
                    nStrom += data.fValue * (1f - fFactorWithoutVenAux);
                    nWaerme += data.fValue * fFactorWithoutVenAux;
                }
                else
                    nWaerme += data.fValue;
            }
            // Math.Max returns NaN when one argument is NaN, so these lines lift only negative
            // sums to 0.
            nWaerme = Math.Max(0, nWaerme);
            nStrom = Math.Max(0, nStrom);
            decWaerme = Utilities.dec(nWaerme / pGEGResults.NonResidential.fA_NGF, 2);
            decStrom = Utilities.dec(nStrom / pGEGResults.NonResidential.fA_NGF, 2);
        }


        /// <summary>
        /// Overload used by the nonresidential path. It fills the same fields as the nonresidential
        /// branch of the bool overload. Carriers whose energy source is not found are left out, and
        /// values go to Utilities.dec with one digit.
        /// </summary>
        private static Kontrollsystem_GEG_2023.EndenergieEnergietraegerDaten[] AddEnergyCarriers(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.EnEV.ResultsGEG20Building pGEGResults)
        {
            List<Kontrollsystem_GEG_2023.EndenergieEnergietraegerDaten> lstEnergyCarries = new List<Kontrollsystem_GEG_2023.EndenergieEnergietraegerDaten>();

            foreach (DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy pFinalEnergy in pGEGResults.NonResidential.htFinalEnergyByEnergySource_Exist.Values)
            {
                Kontrollsystem_GEG_2023.EndenergieEnergietraegerDaten oEnergyCarrier = new Kontrollsystem_GEG_2023.EndenergieEnergietraegerDaten();
                DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pES = pBuilding.GetEnergySource(pFinalEnergy.strEnergySourceID);
                if (pES != null)
                {
                    oEnergyCarrier.Energietraegerbezeichnung = GetEnergySource(pES);
                    oEnergyCarrier.Primaerenergiefaktor = Utilities.dec(pES.ff_p_notRenewable, 2);
                    oEnergyCarrier.EndenergiebedarfHeizungspezifisch = Utilities.dec(pFinalEnergy.Heating.fValue / pGEGResults.NonResidential.fA_NGF, 1);
                    oEnergyCarrier.EndenergiebedarfKuehlungBefeuchtungspezifisch = Utilities.dec(pFinalEnergy.Cooling.fValue / pGEGResults.NonResidential.fA_NGF, 1); 
                    oEnergyCarrier.EndenergiebedarfTrinkwarmwasserspezifisch = Utilities.dec(pFinalEnergy.DHW.fValue / pGEGResults.NonResidential.fA_NGF, 1);
                    oEnergyCarrier.EndenergiebedarfBeleuchtungspezifisch = Utilities.dec(pFinalEnergy.Lighting.fValue / pGEGResults.NonResidential.fA_NGF, 1);
                    oEnergyCarrier.EndenergiebedarfLueftungspezifisch = Utilities.dec(pFinalEnergy.Ventilation.fValue / pGEGResults.NonResidential.fA_NGF, 1);
                    oEnergyCarrier.EndenergiebedarfEnergietraegerGesamtgebaeudespezifisch = Utilities.dec(pFinalEnergy.fValue / pGEGResults.NonResidential.fA_NGF, 1);

                    lstEnergyCarries.Add(oEnergyCarrier);
                }
            }
            return lstEnergyCarries.ToArray();
        }




        #endregion

        #region Eneuerbare Energien Land

        #region Residential
        /// <summary>
        /// Writes the two measures with the largest fDG into slots 1 and 2, then decides the Items1
        /// choice from the Supplement 2 shares. The Supplement2MeasureEnEV measure is held aside.
        /// District heating and cooling measures are merged into one. All other measures are
        /// ranked.
        /// </summary>
        public static void AddWohngebaeudeEEWG(DIN18599DataModel.EnEV.Supplement2.Supplement2Result pSupplement, Kontrollsystem_GEG_2023.WohngebaeudeBedarfsDaten18599 pDaten, DIN18599DataModel.EnEV.ResultsGEG20Building pBuildingResults)
        {
            // Sort measures to count only two most effective measures
            //return fDG and fPA in reversed order.
            List<DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2Measure> Measures = new List<DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2Measure>();

            // count from solar and according to GEG
            DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureEnEV measureEnEV = null;
            // measureDistrictHeatingCooling gathers all district measures into one new object. It
            // keeps the first measure's fPA and sums fDG. Example: fDG 0.3 and 0.25 become one
            // measure with 0.55.
            DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureDistrictHeatingCooling measureDistrictHeatingCooling = null;
            foreach (DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2Measure m in pSupplement.Measures)
            {
                // If several EnEV measures are present, the last one in pSupplement.Measures is
                // kept.
                if (m is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureEnEV)
                    measureEnEV = m as DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureEnEV;
                else if (m is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureDistrictHeatingCooling)
                {
                    if (measureDistrictHeatingCooling == null)
                    {
                        measureDistrictHeatingCooling = new DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureDistrictHeatingCooling();
                        measureDistrictHeatingCooling.fPA = m.fPA;
                        measureDistrictHeatingCooling.fDG = m.fDG;
                        // The merged object is added to Measures at the first district measure, so
                        // fDG added to it later still counts in the sort below.
                        Measures.Add(measureDistrictHeatingCooling);
                    }
                    else
                        measureDistrictHeatingCooling.fDG += m.fDG;
                }
                else
                    Measures.Add(m);
            }

            Measures.Sort(delegate(DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2Measure m1, DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2Measure m2)
            {
                // Comparing m2 with m1 orders the list by fDG, highest first.
                return m2.fDG.CompareTo(m1.fDG);
            });

            if (Measures.Count >= 1)
            {
                pDaten.ArtderNutzungerneuerbarenEnergie1 = GetRenewableUseAreaClass(Measures[0]);
                pDaten.ArtderNutzungerneuerbarenEnergie1Specified = true;
                // fDG is multiplied by 100 and rounded. Example: 0.456 gives 46.
                pDaten.Deckungsanteil1 = (int)Math.Round(Measures[0].fDG * 100);
                pDaten.Deckungsanteil1Specified = true;
                // Example: fDG 0.3 and fPA 0.5 give 60. fPA is not checked here, so an fPA of 0
                // makes the quotient non-finite before rounding.
                pDaten.AnteilderPflichterfuellung1 = (int)Math.Round((Measures[0].fDG / Measures[0].fPA) * 100);
                pDaten.AnteilderPflichterfuellung1Specified = true;
            }
            if (Measures.Count >= 2)
            {
                pDaten.ArtderNutzungerneuerbarenEnergie2 = GetRenewableUseAreaClass(Measures[1]);
                pDaten.ArtderNutzungerneuerbarenEnergie2Specified = true;
                pDaten.Deckungsanteil2 = (int)Math.Round(Measures[1].fDG * 100);
                pDaten.Deckungsanteil2Specified = true;
                pDaten.AnteilderPflichterfuellung2 = (int)Math.Round((Measures[1].fDG / Measures[1].fPA) * 100);
                pDaten.AnteilderPflichterfuellung2Specified = true;
            }
            // fEnEVAnelecbiokwkfw is 1 minus the sum of the listed fEG_ shares. Example: shares
            // summing to 0.4 give 0.6, and with all shares 0 it is 1.
            float fEnEVAnelecbiokwkfw = 1 - (pSupplement.fEG_Bio_fest + pSupplement.fEG_regK + pSupplement.fEG_WP + pSupplement.fEG_Bio_oel +
                pSupplement.fEG_KWK + pSupplement.fEG_WRG + pSupplement.fEG_Solar +
                pSupplement.fEG_Bio_gasKWK + pSupplement.fEG_FK + pSupplement.fEG_NFW + pSupplement.fEG_Electricity);
            // The cases are checked in order: no EnEV measure, then a full remaining share with
            // fEG_EnEV of at least 1, then a positive remaining share covered by fEG_EnEV, and
            // finally not met.
            if (measureEnEV == null)
            {
                pDaten.verschaerftnachGEG45eingehalten = false;
                pDaten.Items1 = new object[1];
                pDaten.Items1ElementName = new Kontrollsystem_GEG_2023.Items1ChoiceType1[1];
                pDaten.Items1[0] = true;
                pDaten.Items1ElementName[0] = Kontrollsystem_GEG_2023.Items1ChoiceType1.nichtverschaerftnachGEG34;
            }
            else if (fEnEVAnelecbiokwkfw >= 1.0f && pSupplement.fEG_EnEV >= 1.0f)
            {
                // In this case the flag is true, yet Items1 still holds a single true under
                // nichtverschaerftnachGEG34, unlike the next case, which reports two percentages.
                pDaten.verschaerftnachGEG45eingehalten = true;
                pDaten.verschaerftnachGEG45eingehaltenSpecified = true;
                pDaten.Items1 = new object[1];
                pDaten.Items1ElementName = new Kontrollsystem_GEG_2023.Items1ChoiceType1[1];
                pDaten.Items1[0] = true;
                pDaten.Items1ElementName[0] = Kontrollsystem_GEG_2023.Items1ChoiceType1.nichtverschaerftnachGEG34;
            }
            else if (fEnEVAnelecbiokwkfw > 0 && pSupplement.fEG_EnEV >= fEnEVAnelecbiokwkfw)
            {
                // oldEEWG is fDG / fPA and newEEWG is fDG, both in percent and capped at 100.
                // Example: fDG 0.6 and fPA 0.8 give 75 and 60.
                int oldEEWG = (int)Math.Round(Math.Min(100, measureEnEV.fDG / measureEnEV.fPA * 100));
                int newEEWG = (int)Math.Round(Math.Min(100, measureEnEV.fDG * 100));
                pDaten.verschaerftnachGEG45eingehalten = true;
                pDaten.verschaerftnachGEG45eingehaltenSpecified = true;
                // oldEEWG is stored under verschaerftnachGEG34 and newEEWG under
                // AnforderungnachGEG16unterschritten, in that order.
                pDaten.Items1 = new object[2];
                pDaten.Items1ElementName = new Kontrollsystem_GEG_2023.Items1ChoiceType1[2];
                pDaten.Items1[0] = oldEEWG;
                pDaten.Items1ElementName[0] = Kontrollsystem_GEG_2023.Items1ChoiceType1.verschaerftnachGEG34;
                pDaten.Items1[1] = newEEWG;
                pDaten.Items1ElementName[1] = Kontrollsystem_GEG_2023.Items1ChoiceType1.AnforderungnachGEG16unterschritten; //epe
            }
            else
            {
                // Every other case reports not met, for example when fEG_EnEV is below the
                // remaining share.
                pDaten.verschaerftnachGEG45eingehalten = false;
                pDaten.Items1 = new object[1];
                pDaten.Items1ElementName = new Kontrollsystem_GEG_2023.Items1ChoiceType1[1];
                pDaten.Items1[0] = true;
                pDaten.Items1ElementName[0] = Kontrollsystem_GEG_2023.Items1ChoiceType1.nichtverschaerftnachGEG34;
            }
        }
        #endregion Wohngeb

        #region Non-Residential
        /// <summary>
        /// Nonresidential counterpart of AddWohngebaeudeEEWG, with three differences. District
        /// measures are not merged. AnteilderPflichterfuellung is computed only when fPA is above
        /// 0. Two more cases handle a remaining share of 0 or below. Its choice names use
        /// Items1ChoiceType2 and AnforderungnachGEG19unterschritten.
        /// </summary>
        public static void AddNichtwohngebaeudeEEWG(DIN18599DataModel.EnEV.Supplement2.Supplement2Result pSupplement, Kontrollsystem_GEG_2023.NichtwohngebaeudeBedarfsDaten pDaten, DIN18599DataModel.EnEV.ResultsGEG20Building pBuildingResults)
        {
            // Sort measures to count only two most effective measures
            //return fDG and fPA in reversed order.
            List<DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2Measure> Measures = new List<DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2Measure>();

            // count from solar and according to GEG
            DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureEnEV measureEnEV = null;
            foreach (DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2Measure m in pSupplement.Measures)
            {
                if (m is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureEnEV)
                    measureEnEV = m as DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureEnEV;
                else
                    Measures.Add(m);
            }

            Measures.Sort(delegate(DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2Measure m1, DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2Measure m2)
            {
                return m2.fDG.CompareTo(m1.fDG);
            });
            if (Measures.Count >= 1)
            {
                pDaten.ArtderNutzungerneuerbarenEnergie1 = GetRenewableUseAreaClass(Measures[0]);
                pDaten.ArtderNutzungerneuerbarenEnergie1Specified = true;
                pDaten.Deckungsanteil1 = (int)Math.Round(Measures[0].fDG * 100);
                pDaten.Deckungsanteil1Specified = true;
                // With fPA at 0 or below, AnteilderPflichterfuellung1 is not computed, but it is
                // still marked as specified on the next line.
                if (Measures[0].fPA > 0)
                    pDaten.AnteilderPflichterfuellung1 = (int)Math.Round(Measures[0].fDG / Measures[0].fPA * 100);
                pDaten.AnteilderPflichterfuellung1Specified = true;
            }
            if (Measures.Count >= 2)
            {
                pDaten.ArtderNutzungerneuerbarenEnergie2 = GetRenewableUseAreaClass(Measures[1]);
                pDaten.ArtderNutzungerneuerbarenEnergie2Specified = true;
                pDaten.Deckungsanteil2 = (int)Math.Round(Measures[1].fDG * 100);
                pDaten.Deckungsanteil2Specified = true;
                if (Measures[1].fPA > 0)
                    pDaten.AnteilderPflichterfuellung2 = (int)Math.Round(Measures[1].fDG / Measures[1].fPA * 100);
                pDaten.AnteilderPflichterfuellung2Specified = true;
            }
            float fEnEVAnelecbiokwkfw = 1 - (pSupplement.fEG_Bio_fest + pSupplement.fEG_regK + pSupplement.fEG_WP + pSupplement.fEG_Bio_oel +
                pSupplement.fEG_KWK + pSupplement.fEG_WRG + pSupplement.fEG_Solar +
                pSupplement.fEG_Bio_gasKWK + pSupplement.fEG_FK + pSupplement.fEG_NFW + pSupplement.fEG_Electricity);
            if (measureEnEV == null)
            {
                pDaten.verschaerftnachGEG45eingehalten = false;
                pDaten.Items1 = new object[1];
                pDaten.Items1ElementName = new Kontrollsystem_GEG_2023.Items1ChoiceType2[1];
                pDaten.Items1[0] = true;
                pDaten.Items1ElementName[0] = Kontrollsystem_GEG_2023.Items1ChoiceType2.nichtverschaerftnachGEG34;
            }
            else if (fEnEVAnelecbiokwkfw >= 1.0f && pSupplement.fEG_EnEV >= 1.0f)
            {
                pDaten.verschaerftnachGEG45eingehalten = true;
                pDaten.verschaerftnachGEG45eingehaltenSpecified = true;
                pDaten.Items1 = new object[1];
                pDaten.Items1ElementName = new Kontrollsystem_GEG_2023.Items1ChoiceType2[1];
                pDaten.Items1[0] = true;
                pDaten.Items1ElementName[0] = Kontrollsystem_GEG_2023.Items1ChoiceType2.nichtverschaerftnachGEG34;
            }
            else if (fEnEVAnelecbiokwkfw > 0 && pSupplement.fEG_EnEV >= fEnEVAnelecbiokwkfw)
            {
                // These are the same capped percentages as in the residential method. fPA is not
                // checked here, so an fPA of 0 gives a non-finite quotient before Math.Min and
                // rounding.
                int oldEEWG = (int)Math.Round(Math.Min(100, measureEnEV.fDG / measureEnEV.fPA * 100));
                int newEEWG = (int)Math.Round(Math.Min(100, measureEnEV.fDG * 100));
                pDaten.verschaerftnachGEG45eingehalten = true;
                pDaten.verschaerftnachGEG45eingehaltenSpecified = true;
                pDaten.Items1 = new object[2];
                pDaten.Items1ElementName = new Kontrollsystem_GEG_2023.Items1ChoiceType2[2];
                pDaten.Items1[0] = oldEEWG;
                pDaten.Items1ElementName[0] = Kontrollsystem_GEG_2023.Items1ChoiceType2.verschaerftnachGEG34;
                pDaten.Items1[1] = newEEWG;
                pDaten.Items1ElementName[1] = Kontrollsystem_GEG_2023.Items1ChoiceType2.AnforderungnachGEG19unterschritten;
            }
            else if (fEnEVAnelecbiokwkfw <= 0 && pSupplement.fEG_EnEV >= 1.0f)
            {
                // When the other shares already reach or pass 1, the remaining share is 0 or
                // below. An fEG_EnEV of at least 1 then counts as met with the single flag choice.
                pDaten.verschaerftnachGEG45eingehalten = true;
                pDaten.verschaerftnachGEG45eingehaltenSpecified = true;
                pDaten.Items1 = new object[1];
                pDaten.Items1ElementName = new Kontrollsystem_GEG_2023.Items1ChoiceType2[1];
                pDaten.Items1[0] = true;
                pDaten.Items1ElementName[0] = Kontrollsystem_GEG_2023.Items1ChoiceType2.nichtverschaerftnachGEG34;
            }
            else if (fEnEVAnelecbiokwkfw <= 0 && pSupplement.fEG_EnEV > 0)
            {
                // With the remaining share at 0 or below and fEG_EnEV above 0 but below 1, both
                // percentages are reported as in the case with a positive remaining share.
                int oldEEWG = (int)Math.Round(Math.Min(100, measureEnEV.fDG / measureEnEV.fPA * 100));
                int newEEWG = (int)Math.Round(Math.Min(100, measureEnEV.fDG * 100));
                pDaten.verschaerftnachGEG45eingehalten = true;
                pDaten.verschaerftnachGEG45eingehaltenSpecified = true;
                pDaten.Items1 = new object[2];
                pDaten.Items1ElementName = new Kontrollsystem_GEG_2023.Items1ChoiceType2[2];
                pDaten.Items1[0] = oldEEWG;
                pDaten.Items1ElementName[0] = Kontrollsystem_GEG_2023.Items1ChoiceType2.verschaerftnachGEG34;
                pDaten.Items1[1] = newEEWG;
                pDaten.Items1ElementName[1] = Kontrollsystem_GEG_2023.Items1ChoiceType2.AnforderungnachGEG19unterschritten;
            }
            else
            {
                pDaten.verschaerftnachGEG45eingehalten = false;
                pDaten.Items1 = new object[1];
                pDaten.Items1ElementName = new Kontrollsystem_GEG_2023.Items1ChoiceType2[1];
                pDaten.Items1[0] = true;
                pDaten.Items1ElementName[0] = Kontrollsystem_GEG_2023.Items1ChoiceType2.nichtverschaerftnachGEG34;
            }
        }
        #endregion Nichtwohngeb

#endregion GEG

        /// <summary>
        /// Returns the rounded fQ_prod_x of the id_Electrical carrier, taken from the residential
        /// or the nonresidential table as bIsResidential selects, or 0 when that key is absent.
        /// </summary>
        private static int GetLocalElectrictyResidential(DIN18599DataModel.EnEV.ResultsGEG20Building pGEGResults, bool bIsResidential=false)
        {
            // Presence is checked in the table that is read.
            if (bIsResidential ? pGEGResults.Residential.htQfByEnergySource.ContainsKey("id_Electrical") : pGEGResults.NonResidential.htFinalEnergyByEnergySource_Exist.ContainsKey("id_Electrical"))
            {
                // The as cast gives null if the stored entry is of another type, and reading
                // fQ_prod_x then throws.
                if(bIsResidential)
                    return (int)Math.Round((pGEGResults.Residential.htQfByEnergySource["id_Electrical"] as DIN18599DataModel.EnEV.ResultsEnEVFinalEnergyMonthly).fQ_prod_x.fValue);
                else
                    return (int)Math.Round((pGEGResults.NonResidential.htFinalEnergyByEnergySource_Exist["id_Electrical"] as DIN18599DataModel.EnEV.ResultsEnEVEnergySummaryFinalEnergy).fQ_prod_x.fValue);
            }
            else
                return 0;
        }
        #region  Nonresidential Data

        /// <summary>
        /// Returns true only if every heating generator stands inside the building envelope or
        /// inside a zone, and true when there are no generators. Once the result is false,
        /// &amp;&amp; keeps it false and skips the test for the remaining generators.
        /// </summary>
        public static bool GetHeatingSystemInsideThermalHull(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            bool bResult = true;
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit pG in pBuilding.UnitHeating.Values)
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent oGen in pG.Generators)
                {
                    bResult = bResult && (oGen.AmbientTemperature.enumAmbientType == (int)DIN18599DataModel.DIN18599Enumerations.P5Enums.AmbientTemperatureType.InsideBuildingEnvelope ||
                    oGen.AmbientTemperature.enumAmbientType == (int)DIN18599DataModel.DIN18599Enumerations.P5Enums.AmbientTemperatureType.InsideZone);
                }
            return bResult;
        }



        /// <summary>
        /// Adds fV_s over all storages of all heating units and truncates the sum. Example: 299.9 +
        /// 200 gives 499.
        /// </summary>
        public static int GetTotalHeatingStorageVolume(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            float f = 0;
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit pG in pBuilding.UnitHeating.Values)
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58StorageComponent oS in pG.Storage)
                    f += oS.fV_s;
            return (int)f;
        }
        /// <summary>
        /// Same truncated sum as the heating storage volume, taken over the DHW units.
        /// </summary>
        public static int GetTotalDHWStorageVolume(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            float f = 0;
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit pG in pBuilding.UnitDHW.Values)
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58StorageComponent oS in pG.Storage)
                    f += oS.fV_s;
            return (int)f;
        }
        /// <summary>
        /// Looks only at the first distribution of each DHW circuit and skips circuits without
        /// distributions. One circuit with circulation makes the result true.
        /// </summary>
        public static bool GetIsDHWCirculation(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            bool bResult = false;
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit pCirc in pBuilding.CircuitDHW.Values)
            {
                if (pCirc.Distributions.Count > 0)
                {
                    // The as cast gives null when the first distribution is of another type, and
                    // reading enumCirculation then throws.
                    DIN18599DataModel.P58HeatingDHWSystems.P8DHWDistribution pDHWDist = pCirc.Distributions[0] as DIN18599DataModel.P58HeatingDHWSystems.P8DHWDistribution;

                    bResult = bResult || (pDHWDist.enumCirculation != (int)DIN18599DataModel.DIN18599Enumerations.P8Enums.DHWCirculation.NoCirculation);
                }
            }
            return bResult;
        }
        /// <summary>
        /// Takes the highest of ftheta_VA, ftheta_VL and the first monthly ftheta_VL over all
        /// hot-water heating circuits, then maps it to a design band. Each threshold adds 0.0001,
        /// so 60 gives Item7055 and exactly 55 gives Item5545.
        /// </summary>
        public static Kontrollsystem_GEG_2023.Heizkreisauslegungstemperaturenum GetHeatCircuitMaxTemperature(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            // The start value of -1 stays when there are no hot-water circuits, so the checks then
            // fall through to the air-heating and single-room cases.
            float f = -1;  //HT Heizung in C hier wird die höchste Temperatur genommen
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5Circuit pCirc in pBuilding.CircuitHeatWater.Values)
            {
                f = Math.Max(f, pCirc.ftheta_VA);
                f = Math.Max(f, pCirc.OperatingData.ftheta_VL);
                // Only the first entry of Monthly is read, so every circuit needs at least one
                // monthly entry.
                f = Math.Max(f, pCirc.OperatingData.Monthly[0].ftheta_VL); //least favourable assumption
            }
            if (f > 70.0001f)
                return Kontrollsystem_GEG_2023.Heizkreisauslegungstemperaturenum.Item9070;
            if (f > 55.0001f)
                return Kontrollsystem_GEG_2023.Heizkreisauslegungstemperaturenum.Item7055;
            if (f > 35.0001f)
                return Kontrollsystem_GEG_2023.Heizkreisauslegungstemperaturenum.Item5545;
            if (f > 0.0001f)
                return Kontrollsystem_GEG_2023.Heizkreisauslegungstemperaturenum.Item3528;
            // The air-heating check runs only when no water circuit is above 0.0001. With no
            // CircuitHeatAirRV either, only single-room heaters are reported.
            if (pBuilding.CircuitHeatAirRV.Count > 0)
                return Kontrollsystem_GEG_2023.Heizkreisauslegungstemperaturenum.Warmluftheizung;
            return Kontrollsystem_GEG_2023.Heizkreisauslegungstemperaturenum.nurEinzelraumHeizgeraete;
        }



        /// <summary>
        /// Sums one monthly heat balance term over all zones and twelve months, weights month i by
        /// d_nutz[i], and truncates the result to int. Zones without a Q_h_b_a result add nothing,
        /// and an sType outside the four codes returns 0.
        /// </summary>
        public static int GetSinksOrSources(DIN18599DataModel.P0GeneralModel.P0Zone[] arrZones, short sType)
        {
            //sType=0: transmission sinks, 1: ventilation sinks, 2: solar sources, 3: internal sources
            float fQ = 0;
            foreach (P0Zone pZ in arrZones)
            {
                if (pZ.P2Results.Q_h_b_a != null)
                {
                    // i runs from 0 to 11, so d_nutz and Q_b_mth need at least twelve entries
                    // each.
                    for (int i = 0; i < 12; i++)
                    {
                        float fd = pZ.ResultsParameterZone.d_nutz[i];
                        switch (sType)
                        {
                            case 0:
                                fQ += pZ.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_sink.Q_T.fValue * fd;
                                break;
                            case 1:
                                fQ += pZ.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_sink.Q_V.fValue * fd;
                                break;
                            case 2:
                                fQ += pZ.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_source.Q_S.fValue * fd;
                                break;
                            case 3:
                                fQ += pZ.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_source.Q_I_source.fValue * fd;
                                break;
                        }
                    }
                }
            }
            // The cast truncates toward zero. Example: 1234.9 gives 1234 and -0.5 gives 0.
            return (int)fQ;
        }

        /// <summary>
        /// Returns the smallest sGeneratorAge over all heating generators, starting from the
        /// current year. With no generators, the current year is returned. Generator is read
        /// without the ID check used in AddHeatingSystem.
        /// </summary>
        public static short GetAgeHeatGenerator(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            short sAge;
            DateTime DT = DateTime.Now;
            sAge = (short)(DT.Year);

            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit pG in pBuilding.UnitHeating.Values)
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent oGen in pG.Generators)
                {
                    sAge = Math.Min(sAge, oGen.Generator.sGeneratorAge);
                }
            return sAge;
        }
        #endregion
        #region Residential Data
        /// <summary>
        /// Returns the first zone that is residential and heated. When several zones qualify, the
        /// order of Zones.Values decides which one that is.
        /// </summary>
        public static P0Zone GetFirstResidentialZone(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            foreach (P0Zone pZone in pBuilding.Zones.Values)
            {
                if (!pZone.ResultsParameterZone.bIsNonResidentialZone && pZone.ResultsParameterZone.IsHeated)
                {
                    return pZone;
                }
            }
            return null;
        }
        #endregion



        #region Zonenspezifische Angaben
        /// <summary>
        /// Maps the lighting type of the zone's largest lighting domain. A zone without domains, or
        /// a type other than direct, direct-indirect or indirect, gets
        /// keineBewertungderBeleuchtungvorhandenZoneWohnen.
        /// </summary>
        private static Kontrollsystem_GEG_2023.Beleuchtungsartenum GetLightingType(DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            if (pZone.LightingDomains.Count == 0)
                return Kontrollsystem_GEG_2023.Beleuchtungsartenum.keineBewertungderBeleuchtungvorhandenZoneWohnen;  //only for residential; but there also only if none is existing...!
            DIN18599DataModel.P4Lighting.P4LightingDomain pLD = GetMainLightingDomain(pZone);
            if (pLD.ArtificialLighting.enumLigthingType == (int)DIN18599DataModel.DIN18599Enumerations.P4Enums.LightingType.Direct)
                return Kontrollsystem_GEG_2023.Beleuchtungsartenum.direkt;
            if (pLD.ArtificialLighting.enumLigthingType == (int)DIN18599DataModel.DIN18599Enumerations.P4Enums.LightingType.DirectIndirect)
                return Kontrollsystem_GEG_2023.Beleuchtungsartenum.direktindirekt;
            if (pLD.ArtificialLighting.enumLigthingType == (int)DIN18599DataModel.DIN18599Enumerations.P4Enums.LightingType.Indirect)
                return Kontrollsystem_GEG_2023.Beleuchtungsartenum.indirekt;

            return Kontrollsystem_GEG_2023.Beleuchtungsartenum.keineBewertungderBeleuchtungvorhandenZoneWohnen;
        }



        /// <summary>
        /// Presence control counts as used when the largest domain's enumC_prae_kon equals 1. A
        /// zone without domains gives false.
        /// </summary>
        public static bool GetIfPresenceControlOfArtificialLightingIsUsed(DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            if (pZone.LightingDomains.Count == 0)
                return false;  //only for residential; but there also only if none is existing...!
            DIN18599DataModel.P4Lighting.P4LightingDomain pLD = GetMainLightingDomain(pZone);
            return pLD.LightingControl.enumC_prae_kon == 1;
        }

        /// <summary>
        /// Any daylight control other than Manual counts as daylight-dependent. A zone without
        /// domains gives false.
        /// </summary>
        public static bool GetIfDaylightDependentLightingControlSystemIsUsed(DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            if (pZone.LightingDomains.Count == 0)
                return false;  //only for residential; but there also only if none is existing...!
            DIN18599DataModel.P4Lighting.P4LightingDomain pLD = GetMainLightingDomain(pZone);
            return pLD.LightingControl.enumDaylightDependingControl != (int)DIN18599DataModel.DIN18599Enumerations.P4Enums.DaylightDependingControl.Manual;
        }


        /// <summary>
        /// Collects the distinct shading kinds of all windows in the zone, in order of first
        /// occurrence. With none found, the array holds KeinSonnenundoderBlendschutz alone. A
        /// device that maps to that same value also adds it, so it can stand beside other kinds.
        /// </summary>
        private static Kontrollsystem_GEG_2023.Sonnenschutzenum[] GetShadingSystems(DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            List<Kontrollsystem_GEG_2023.Sonnenschutzenum> lstDevices = new List<Kontrollsystem_GEG_2023.Sonnenschutzenum>();
            foreach (P0ConstructionElement pCE in pZone.ConstructionElements.Values)
                foreach (P0FenestrationSystem pFS in pCE.FenestrationSystems)
                    if (pFS.ShadingSystem != null)
                    {
                        Kontrollsystem_GEG_2023.Sonnenschutzenum sun = GetShading(pFS.ShadingSystem);
                        if (!lstDevices.Contains(sun))
                            lstDevices.Add(sun);
                    }
            if (lstDevices.Count == 0) lstDevices.Add(Kontrollsystem_GEG_2023.Sonnenschutzenum.KeinSonnenundoderBlendschutz);
            return lstDevices.ToArray();
        }
        #endregion
        #region LightingData
        /// <summary>
        /// Returns the lighting domain with the largest fA, or null for a zone without domains. The
        /// search starts from LightingDomains[0] and replaces it only when a domain's fA is
        /// strictly larger, so on a tie the starting domain stays.
        /// </summary>
        private static DIN18599DataModel.P4Lighting.P4LightingDomain GetMainLightingDomain(DIN18599DataModel.P0GeneralModel.P0Zone pZone)
        {
            if (pZone.LightingDomains.Count == 0)
                return null;
            DIN18599DataModel.P4Lighting.P4LightingDomain pBest = pZone.LightingDomains[0] as DIN18599DataModel.P4Lighting.P4LightingDomain;
            foreach (DIN18599DataModel.P4Lighting.P4LightingDomain pDomain in pZone.LightingDomains.Values)
            {
                if (pDomain.fA > pBest.fA) pBest = pDomain;
            }
            return pBest;
        }
        #endregion
        #region Nutzungsart > use case (Building wide)
        /// <summary>
        /// With a zone, maps enumModeThermalBridge to one surcharge. It returns 0 when bridges are
        /// included or given as linear coefficients, a fixed value for each flat mode, or the
        /// zone's calculated value. Any other mode gives 0. Without a zone, it calls itself for
        /// each zone and averages the results.
        /// </summary>
        public static decimal GetHeatBridgeSurcharge(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone = null)
        {
            if (pZone != null)
            {
                switch (pZone.enumModeThermalBridge)
                {
                    case (int)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.HeatBridgesIncluded:
                        return 0;
                    case (int)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_010:
                        return 0.1m;
                    case (int)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_015:
                        return 0.15m;
                    case (int)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_005:
                        return 0.05m;
                    case (int)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_003:
                        return 0.03m;
                    case (int)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_Calculated:
                        // Formatting with n3 and parsing back rounds the value to three digits.
                        // Both steps use the current culture, and decimal.Parse accepts the group
                        // separators that n3 may add.
                        return decimal.Parse(pZone.fdelta_U_wb_calculated.ToString("n3"));
                    case (int)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.LinearThermalHeatCoefficients:
                        return 0;
                }
            }
            else
            {
                float fU = 0;
                float fA = 0;
                foreach (P0Zone pZ in pBuilding.Zones.Values)
                {
                    // Each zone's surcharge is weighted by its A.fValue. Example: 0.1 on 300 and
                    // 0.05 on 100 give (30 + 5) / 400 = 0.0875, passed to Utilities.dec with three
                    // digits.
                    fU += (float)GetHeatBridgeSurcharge(pBuilding, pZ) * pZ.ResultsParameterZone.A.fValue; //average over the surface A of zone
                    fA += pZ.ResultsParameterZone.A.fValue;
                }
                // With no zones, or a total A.fValue of 0, the method falls through and returns 0.
                if (fA > 0)
                    return Utilities.dec(fU / fA, 3);
            }
            return 0;
        }
        /// <summary>
        /// Maps a standard user-profile ID to the export's use enum by exact, case-sensitive match.
        /// Any ID not listed becomes Item17sonstigeAufenthaltsraeume, even one that starts with u.
        /// </summary>
        public static Kontrollsystem_GEG_2023.Nutzungenum GetNutzung(string pObjectID)
        {
            switch (pObjectID)
            {
                case "u01_Single_Office":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item1Einzelbuero;
                case "u02_office_small":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item2GruppenbuerozweibissechsArbeitsplaetze;
                case "u03_office_big":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item3GrossraumbueroabsiebenArbeitsplaetze;
                case "u04_meeting_room":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item4BesprechungSitzungSeminar;
                case "u05_counter_area":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item5Schalterhalle;
                case "u06_retail_store_no_cooling":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item6EinzelhandelKaufhaus;
                case "u07_retail_store_with_cooling":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item7EinzelhandelKaufhausLebAbteilungmitKuehlprodukten;
                case "u08_classroom_school":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item8KlassenzimmerSchuleGruppenraumKindergarten;
                case "u09_auditorium":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item9HoersaalAuditorium;
                case "u10_bed_room":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item10Bettenzimmer;
                case "u11_hotel_room":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item11Hotelzimmer;
                case "u12_canteen":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item12Kantine;
                case "u13_restaurant":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item13Restaurant;
                case "u14_kitchen_in_nonresidental_buildings":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item14KuecheninNichtwohngebaeuden;
                case "u15_kitchen_prearrangement_storage":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item15KuecheVorbereitungLager;
                case "u16_toilet_sanitary_facilities":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item16WCundSanitaerraeumeinNichtwohngebaeuden;
                case "u17_miscellaneous_lounge":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item17sonstigeAufenthaltsraeume;
                case "u18_auxiliary_spaces":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item18NebenflaechenohneAufenthaltsraeume;
                case "u19_circulation_area":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item19Verkehrsflaechen;
                case "u20_storage_plant_archive":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item20LagerTechnikArchiv;
                case "u21_computer_centre":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item21Rechenzentrum;
                case "u22_1_CommercialAndIndustrialHall_RoughWork":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item221GewerblicheundindustrielleHallenschwereArbeit;
                case "u22_2_CommercialAndIndustrialHall_FineWork":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item222GewerblicheundindustrielleHallenmittelschwereArbeit;
                // u22_workshop_assembly_production maps to the light-work hall value, alongside
                // the two u22_ variants above it.
                case "u22_workshop_assembly_production":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item223GewerblicheundindustrielleHallenleichteArbeit;
                case "u23_spectator_area":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item23Zuschauerbereich;
                case "u24_foyer":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item24TheaterFoyer;
                case "u25_stage":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item25Buehne;
                case "u26_fair_congress":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item26MesseKongress;
                case "u27_exhibition_room_museum":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item27AusstellungsraeumeundMuseum;
                case "u28_library_reading_room":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item28BibliothekLesesaal;
                case "u29_library_freehand":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item29BibliothekFreihandbereich;
                case "u30_library_repository":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item30BibliothekMagazinundDepot;
                case "u31_sports_hall":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item31Turnhalle;
                case "u32_parking_garage_private_office_use":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item32ParkhaeuserBueroundPrivatnutzung;
                case "u33_parking_garage_public_use":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item33ParkhaeuseroeffentlicheNutzung;
                case "u34_Sauna":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item34Saunabereich;
                case "u35_FitnessRoom":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item35Fitnessraum;
                case "u36_Laboratory":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item36Labor;
                case "u37_ExaminationAndTreatmentRooms":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item37UntersuchungsundBehandlungsraeume;
                case "u38_SpecialCare":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item38Spezialpflegebereiche;
                case "u39_CorridorsOfGeneralCareAreas":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item39FluredesallgemeinenPflegebereichs;
                case "u40_DoctorsSurgeriesAndTreatmentInstitutions":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item40ArztpraxenundTherapeutischePraxen;
                case "u41_StorehousesAndLogisticsBuildings":
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item41LagerhallenLogistikhallen;
                default:
                    return Kontrollsystem_GEG_2023.Nutzungenum.Item17sonstigeAufenthaltsraeume;
            }
        }
        #endregion
        #region EnergySources
        /// <summary>
        /// extract correct id for EnEV-Outputobject
        /// </summary>
        /// <param name="pES"></param>
        /// <returns></returns>
        public static Kontrollsystem_GEG_2023.Energietraegerenum GetEnergySource(DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pES)
        {
            if (pES == null) return Kontrollsystem_GEG_2023.Energietraegerenum.WaermeErdwaermeGeothermieSolarthermieUmgebungswaerme; //nur Pumpen/Geblaese
            if (pES.bIsStandardEnergySource)
            {
                switch (pES.strObjectID)
                {
                    case "id_FuelOil":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Heizoel;
                    case "id_NaturalGas":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Erdgas;
                    case "id_LiquidGas":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Fluessiggas;
                    case "id_MineralCoal":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Steinkohle;
                    case "id_BrownCoal":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Braunkohle;
                    case "id_Wood":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Holz;
                    case "id_CoGen_Fossil":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.NahFernwaermeausKWKfossilerBrennstoffGasfoermigeundfluessigeBrennstoffebzwEnergietraeger;
                    case "id_CoGen_Renewable":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.NahFernwaermeausKWKerneuerbarerBrennstoffbzwEnergietraeger;
                    case "id_HeatPlant_Fossil":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.NahFernwaermeausHeizwerkenfossilerBrennstoffGasfoermigeundfluessigeBrennstoffebzwEnergietraeger;
                    case "id_HeatPlant_Renewable":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.NahFernwaermeausHeizwerkenerneuerbarerBrennstoffbzwEnergietraeger;
                    case "id_Electrical":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Stromnetzbezogen;
                    case "id_Environmental":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.WaermeErdwaermeGeothermieSolarthermieUmgebungswaerme;
                    case "id_Biomass_Liquid":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Biooel;
                    case "id_Biomass_Gaseous":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Biogas;
                    // id_Biomass_EEWG and id_Biomass both map to Holz, the same as id_Wood.
                    case "id_Biomass_EEWG":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Holz;
                    // id_Electrical_EnEV09 and id_RenewableElectrical both map to grid
                    // electricity, the same as id_Electrical.
                    case "id_Electrical_EnEV09":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Stromnetzbezogen;
                    case "id_Biomass":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Holz;
                    case "id_RenewableElectrical":
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Stromnetzbezogen;
                }
            }
            else
            {
                switch (pES.enumCategory)
                {
                    case (int)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Biogas:
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Biogas;
                    case (int)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Biomass:
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Holz;
                    case (int)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Biooil:
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Biooel;
                    // User-defined district heating is always reported as the renewable variant,
                    // whether it comes from cogeneration or from a heat plant.
                    case (int)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.DistrictHeating_Cogeneration:
                        return Kontrollsystem_GEG_2023.Energietraegerenum.NahFernwaermeausKWKerneuerbarerBrennstoffbzwEnergietraeger;
                    case (int)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.DistrictHeating_HeatPlant:
                        return Kontrollsystem_GEG_2023.Energietraegerenum.NahFernwaermeausHeizwerkenerneuerbarerBrennstoffbzwEnergietraeger;
                    case (int)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical:
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Stromnetzbezogen;
                    case (int)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Environmental:
                        return Kontrollsystem_GEG_2023.Energietraegerenum.WaermeErdwaermeGeothermieSolarthermieUmgebungswaerme;
                    case (int)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Oil:
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Heizoel;
                    case (int)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Gas:
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Erdgas;
                    // Fuel maps to Heizoel, the same as Oil.
                    case (int)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Fuel:
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Heizoel;
                    case (int)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Renewable:
                        // Only a user-defined Renewable category maps to locally generated
                        // electricity. A standard source never gives that value.
                        return Kontrollsystem_GEG_2023.Energietraegerenum.StromgebaeudenaherzeugtausPhotovoltaikWindkraft;
                    case (int)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.SolidFossilFuel:
                        return Kontrollsystem_GEG_2023.Energietraegerenum.Steinkohle;
                    case (int)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.DistrictCooling:
                        return Kontrollsystem_GEG_2023.Energietraegerenum.KaelteErdkaelteUmgebungskaelte;
                }
            }
            return Kontrollsystem_GEG_2023.Energietraegerenum.Stromnetzbezogen;

        }
        #endregion
        #region Direction
        /// <summary>
        /// Maps model orientations to the export's compass codes. NotDefined and any unlisted value
        /// become N.
        /// </summary>
        public static Kontrollsystem_GEG_2023.Ausrichtungenum GetOrientationEnum(DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations pOrientation)
        {
            switch (pOrientation)
            {
                case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.East:
                    return Kontrollsystem_GEG_2023.Ausrichtungenum.O;
                case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.Horizontal:
                    return Kontrollsystem_GEG_2023.Ausrichtungenum.HOR;
                case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.North:
                    return Kontrollsystem_GEG_2023.Ausrichtungenum.N;
                case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.NorthEast:
                    return Kontrollsystem_GEG_2023.Ausrichtungenum.NO;
                case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.NorthWest:
                    return Kontrollsystem_GEG_2023.Ausrichtungenum.NW;
                case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.South:
                    return Kontrollsystem_GEG_2023.Ausrichtungenum.S;
                case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.SouthEast:
                    return Kontrollsystem_GEG_2023.Ausrichtungenum.SO;
                case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.SouthWest:
                    return Kontrollsystem_GEG_2023.Ausrichtungenum.SW;
                case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.West:
                    return Kontrollsystem_GEG_2023.Ausrichtungenum.W;
                case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.NotDefined:
                    return Kontrollsystem_GEG_2023.Ausrichtungenum.N;
            }
            return Kontrollsystem_GEG_2023.Ausrichtungenum.N;
        }
        #endregion
        #region Heatgenerators
        /// <summary>
        /// Classifies a generator by its runtime component type and then by fields of its
        /// Generator. The first matching is-test wins. Anything unmatched returns
        /// BrennwertkesselOelGas, and so does a null pGen, since every test then fails.
        /// </summary>
        public static Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum GetHeatGeneratorType(DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent pGen)
        {
            if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent)
            {
                DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent pGenBoiler = pGen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent;
                // pBoiler comes from an as cast and is used without a null check. Its
                // enumBoilerType picks the case below, and unlisted boiler types fall to the final
                // default.
                DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoiler pBoiler = pGen.Generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoiler;
                switch ((DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType)pBoiler.enumBoilerType)
                {
                    case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.CondensingBoiler:
                    case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.CondensingCirculatoryCombinationBoiler:
                        // Enhanced condensing and HTC burners give the improved condensing value,
                        // and other condensing burners give the plain one.
                        if (pBoiler.enumCondensingBurnerType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.CondensingBurnerType.EnhancedCondensingBoiler ||
                            pBoiler.enumCondensingBurnerType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.CondensingBurnerType.HTC)
                        {
                            return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.BrennwertkesselOelGasverbessert;
                        }
                        return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.BrennwertkesselOelGas;
                    // Pellet and chip boilers have their own values. Any other biomass burner is
                    // reported as a fan boiler for fossil and biogenic fuel.
                    case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.BiomassBoiler:
                        if (pBoiler.enumBiomassBurnerType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.BiomassBurnerType.PelletBoiler)
                        {
                            return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsPelletkessel;
                        }
                        if (pBoiler.enumBiomassBurnerType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.BiomassBurnerType.ChipBoiler)
                        {
                            return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsHackschnitzelkessel;
                        }
                        return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsGeblaesekesselfossilerundbiogenerBrennstoff; 
                    case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.VariableBoiler:
                        return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsUmstellWechselbrandkessel;
                    case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.SolidFuelBoiler:
                        return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsFeststoffkesselfossilerundbiogenerBrennstoff;

                    // Low-temperature combination boilers are split by enumBoilerTypeAdditional
                    // into Standard, NoChimney and, for anything else, the KSp variant.
                    case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.LowTemperatureCirculatoryCombinationBoiler:
                        if (pBoiler.enumBoilerTypeAdditional == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.BoilerTypeAdditional.Standard)
                            return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsUmlaufwasserheizer;
                        if (pBoiler.enumBoilerTypeAdditional == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.BoilerTypeAdditional.NoChimney)
                            return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsKombikesselDL;
                        return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsKombikesselKSp;
                    case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.LowTemperatureBoiler:
                        if (pBoiler.enumBoilerTypeAdditional == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.BoilerTypeAdditional.NoChimney)
                            return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsGeblaesekessel;
                        if (pBoiler.enumBoilerTypeAdditional == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.BoilerTypeAdditional.Exchange)
                            return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsGeblaesekesselmitBrennertausch;
                        return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsGasSpezialHeizkessel;
                    case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.StandardBoiler:
                        if (pBoiler.enumBoilerTypeAdditional == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.BoilerTypeAdditional.Exchange)
                            return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsGeblaesekesselmitBrennertausch;
                        return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsGasSpezialHeizkessel;
                }
            }
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrictComponent)
                return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.FernNahwaerme; //nur Übergabestationen von fernwärme, hier nicht geregelt
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P9CombinedHeatPowerGeneration)
                return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.DezentraleKWKSystememotorischeSysteme;
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHallHeatingComponent)
            {
                // Dark radiators and hot air generators are named, and every other hall heater is
                // reported as a bright radiator.
                DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorHallHeatingDecentral pHall = pGen.Generator as DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorHallHeatingDecentral;
                if (pHall.enumHallDecentralType == (int)DIN18599DataModel.DIN18599Enumerations.P5Enums.HallHeatingDecentralType.DarkRadiators)
                    return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.DezentraleHallenheizungdirekteAbgasabfuhrDunkelstrahler;
                else if (pHall.enumHallDecentralType == (int)DIN18599DataModel.DIN18599Enumerations.P5Enums.HallHeatingDecentralType.HotAirGenerator)
                    return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.DezentraleHallenheizungdirekteAbgasabfuhrWarmlufterzeuger;
                return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.DezentraleHallenheizungdirekteAbgasabfuhrHellstrahler;
            }
            else if (pGen is DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent)
                return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserHeizungswaermepumpe; //dezentrale Wohnungslüftung nur elektr. Gerät zur WRG, kein Genset
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent)
            {
                DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent pHP = pGen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent;
                DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump pHPGen = pGen.Generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump;
                // Gas drive is tested before the source type, so a gas-driven heat pump is always
                // reported as gas air/water, whatever its enumHeatPumpType.
                if (pHPGen.enumHeatPumpDrive == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatPumpDrive.Gas)
                    return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.GasmotorischangetriebeneLuftWasserHeizungswaermepumpe;
                if (pHPGen.enumHeatPumpType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatPumpType.AirAir)
                    return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneAussenluftRaumluftHeizungswaermepumpe;
                if (pHPGen.enumHeatPumpType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatPumpType.AirWater)
                    return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneLuftWasserHeizungswaermepumpe;
                if (pHPGen.enumHeatPumpType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatPumpType.BrineWater)
                    return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneSoleWasserHeizungswaermepumpe;
                if (pHPGen.enumHeatPumpType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatPumpType.WaterWater)
                    return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneWasserWasserHeizungswaermepumpe;
                return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserHeizungswaermepumpe;
            }
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent)
                return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.SolaranlagenzurTrinkwassererwaermungundHeizungsunterstuetzungSolareKombianlagen;
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPumpComponent)
                return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.SorptionsGaswaermepumpe;
            else if (pGen != null)
            {
                // The remaining generators are classified by enumGenerationType. A
                // fuel-distributed generator with an unlisted decentral type falls through to the
                // final default.
                if (pGen.enumGenerationType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatGeneratorType.FuelDestributed)
                { //FuelDecentralType
                    // This is a direct cast, so a Generator of another type throws
                    // InvalidCastException here.
                    DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorFuelDecentral pFuelDec = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorFuelDecentral)pGen.Generator;
                    switch (pFuelDec.enumFuelDecentralType)
                    {
                        case (int)DIN18599DataModel.DIN18599Enumerations.P5Enums.FuelDecentralType.GasRoomHeaterFlued:
                            return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.Gasraumheizerschornsteingebunden;
                        case (int)DIN18599DataModel.DIN18599Enumerations.P5Enums.FuelDecentralType.OilFiredIndividualStoveEvaporationBurner:
                            return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.OelbefeuerterEinzelofenmitVerdampfungsbrenner;
                        case (int)DIN18599DataModel.DIN18599Enumerations.P5Enums.FuelDecentralType.SolidFuelCastIron:
                            return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.KohlebefeuertereisenerOfen;
                        case (int)DIN18599DataModel.DIN18599Enumerations.P5Enums.FuelDecentralType.SolidFuelTiles:
                            return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.Kachelofen;
                        case (int)DIN18599DataModel.DIN18599Enumerations.P5Enums.FuelDecentralType.UnflueWallMountedGas:
                            return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.GasraumheizerAussenwandGeraet;
                    }
                }
                else if (pGen.enumGenerationType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatGeneratorType.ElectricalCentral)
                {
                    return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.ZentralelektrischbeheizteWaermeerzeuger;
                }


            }

            return Kontrollsystem_GEG_2023.HeizwaermeerzeugerTyp18599enum.BrennwertkesselOelGas;
        }
        #endregion
        #region EnergyResultsProcessing

        /// <summary>
        /// Maps a value per area to a class with strict upper bounds: below 30 gives A, below 50
        /// gives A1, and so on up to G below 250, with H above that. Example: exactly 30 gives A1.
        /// NaN fails every test and gives H.
        /// </summary>
        public static Kontrollsystem_GEG_2023.Energieeffizienzklasseenum GetEnergieeffizienzklasse(float fValue)
        {
            if (fValue < 30)
                return Kontrollsystem_GEG_2023.Energieeffizienzklasseenum.A;
            if (fValue < 50)
                return Kontrollsystem_GEG_2023.Energieeffizienzklasseenum.A1;
            if (fValue < 75)
                return Kontrollsystem_GEG_2023.Energieeffizienzklasseenum.B;
            if (fValue < 100)
                return Kontrollsystem_GEG_2023.Energieeffizienzklasseenum.C;
            if (fValue < 130)
                return Kontrollsystem_GEG_2023.Energieeffizienzklasseenum.D;
            if (fValue < 160)
                return Kontrollsystem_GEG_2023.Energieeffizienzklasseenum.E;
            if (fValue < 200)
                return Kontrollsystem_GEG_2023.Energieeffizienzklasseenum.F;
            if (fValue < 250)
                return Kontrollsystem_GEG_2023.Energieeffizienzklasseenum.G;
            return Kontrollsystem_GEG_2023.Energieeffizienzklasseenum.H;
        }


        #endregion
        #region From ENEV-Results
        #region WW Gen
        /// <summary>
        /// Follows the structure of GetHeatGeneratorType but returns hot-water values. It has no
        /// hall-heating branch. Before the default, it adds checks for an electric Generator and
        /// for electrically heated storage.
        /// </summary>
        public static Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum GetDHWGeneratorType(DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent pGen)
        {
            if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent)
            {
                DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent pGenBoiler = pGen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent;
                DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoiler pBoiler = pGen.Generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoiler;
                switch ((DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType)pBoiler.enumBoilerType)
                {
                    case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.CondensingBoiler:
                    case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.CondensingCirculatoryCombinationBoiler:
                        if (pBoiler.enumCondensingBurnerType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.CondensingBurnerType.EnhancedCondensingBoiler ||
                            pBoiler.enumCondensingBurnerType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.CondensingBurnerType.HTC)
                        {
                            return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.BrennwertkesselOelGasverbessert;
                        }
                        return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.BrennwertkesselOelGas;
                    case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.BiomassBoiler:
                        if (pBoiler.enumBiomassBurnerType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.BiomassBurnerType.PelletBoiler)
                        {
                            return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsPelletkessel;
                        }
                        if (pBoiler.enumBiomassBurnerType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.BiomassBurnerType.ChipBoiler)
                        {
                            return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsHackschnitzelkessel;
                        }
                        return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsGeblaesekesselfossilerundbiogenerBrennstoff; 
                        
                    case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.VariableBoiler:
                        return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsUmstellWechselbrandkessel;
                    case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.SolidFuelBoiler:
                        return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsFeststoffkesselfossilerundbiogenerBrennstoff;

                    case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.LowTemperatureCirculatoryCombinationBoiler:
                        if (pBoiler.enumBoilerTypeAdditional == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.BoilerTypeAdditional.Standard)
                            return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsUmlaufwasserheizer;
                        if (pBoiler.enumBoilerTypeAdditional == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.BoilerTypeAdditional.NoChimney)
                            return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsKombikesselDL;
                        return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsKombikesselKSp;
                    case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.LowTemperatureBoiler:
                        if (pBoiler.enumBoilerTypeAdditional == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.BoilerTypeAdditional.NoChimney)
                            return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsGeblaesekessel;
                        if (pBoiler.enumBoilerTypeAdditional == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.BoilerTypeAdditional.Exchange)
                            return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsGeblaesekesselmitBrennertausch;
                        return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsGasSpezialHeizkessel;
                    case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.StandardBoiler:
                        if (pBoiler.enumBoilerTypeAdditional == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.BoilerTypeAdditional.Exchange)
                            return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsGeblaesekesselmitBrennertausch;
                        return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsGasSpezialHeizkessel;
                }
            }
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrictComponent)
                return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.FernNahwaerme;
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P9CombinedHeatPowerGeneration)
                return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.DezentraleKraftWaermeKopplungmotorischeSysteme;
            else if (pGen is DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent)
                return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserWaermepumpe;
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent)
            {
                DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent pHP = pGen as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent;
                DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump pHPGen = pGen.Generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump;
                if (pHPGen.enumHeatPumpDrive == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatPumpDrive.Gas)
                    return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.GasmotorischangetriebeneLuftWasserWaermepumpe;
                // An air/air heat pump is reported here as exhaust-air/water, the same value as
                // the fallback at the end of this branch.
                if (pHPGen.enumHeatPumpType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatPumpType.AirAir)
                    return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserWaermepumpe;
                if (pHPGen.enumHeatPumpType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatPumpType.AirWater)
                    return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneLuftWasserWaermepumpe;
                if (pHPGen.enumHeatPumpType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatPumpType.BrineWater)
                    return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneSoleWasserWaermepumpe;
                if (pHPGen.enumHeatPumpType == (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatPumpType.WaterWater)
                    return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneWasserWasserWaermepumpe;
                return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserWaermepumpe;
            }
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent)
                return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.SolaranlagenzurTrinkwassererwaermung;
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPumpComponent)
                return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.SorptionsGaswaermepumpe;
            else if (pGen.Generator is DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorElectric)
                return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.ElektroDurchlauferhitzer;
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorHeatedStorageComponent)
                return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.ElektrischbeheizterTrinkwarmwasserspeicher;
           

            return Kontrollsystem_GEG_2023.TrinkwarmwassererzeugerTyp18599enum.BrennwertkesselOelGas;
        }
        #endregion
        public static Kontrollsystem_GEG_2023.Luftdichtheit18599enum GetAirTightnessCategory(DIN18599DataModel.P0GeneralModel.P0Zone pZone)
        {
            switch (pZone.ZoneVentilation.enumAirTightness)
            {
                case (int)DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Category_I:
                    return Kontrollsystem_GEG_2023.Luftdichtheit18599enum.GebaeudekategorieI;
                case (int)DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Category_II:
                    return Kontrollsystem_GEG_2023.Luftdichtheit18599enum.GebaeudekategorieII;
                case (int)DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Category_III:
                    return Kontrollsystem_GEG_2023.Luftdichtheit18599enum.GebaeudekategorieIII;
                case (int)DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Category_IV:
                    return Kontrollsystem_GEG_2023.Luftdichtheit18599enum.GebaeudekategorieIV;
            }
            return Kontrollsystem_GEG_2023.Luftdichtheit18599enum.GebaeudekategorieIV;
        }
        #endregion

        /// <summary>
        /// Tests the lower bounds from newest to oldest and returns the first class that sAge
        /// reaches. Anything below the lowest bound gives bis1918. Two consecutive tests return the
        /// same Item19952002 class, so values between those two bounds land in it either way.
        /// </summary>
        public static Kontrollsystem_GEG_2023.Altersklasseenum GetAltersklasseFromAge(short sAge)
        {
            if (sAge >= 2017)
                return Kontrollsystem_GEG_2023.Altersklasseenum.ab2017;
            if (sAge >= 2010)
                return Kontrollsystem_GEG_2023.Altersklasseenum.Item20102016;
            if (sAge >= 2003)
                return Kontrollsystem_GEG_2023.Altersklasseenum.Item20032009;
            if (sAge >= 2002)
                return Kontrollsystem_GEG_2023.Altersklasseenum.Item19952002;
            if (sAge >= 1995)
                return Kontrollsystem_GEG_2023.Altersklasseenum.Item19952002;
            if (sAge >= 1984)
                return Kontrollsystem_GEG_2023.Altersklasseenum.Item19841994;
            if (sAge >= 1979)
                return Kontrollsystem_GEG_2023.Altersklasseenum.Item19791983;
            if (sAge >= 1969)
                return Kontrollsystem_GEG_2023.Altersklasseenum.Item19691978;
            if (sAge >= 1958)
                return Kontrollsystem_GEG_2023.Altersklasseenum.Item19581968;
            if (sAge >= 1949)
                return Kontrollsystem_GEG_2023.Altersklasseenum.Item19491957;
            if (sAge >= 1919)
                return Kontrollsystem_GEG_2023.Altersklasseenum.Item19191948;
            return Kontrollsystem_GEG_2023.Altersklasseenum.bis1918;
        }




        #region EEWG helper 
        /// <summary>
        /// Returns the trimmed area name, or a default name if it is empty
        /// </summary>
        /// <param name="strIn"></param>
        /// <returns></returns>
        private static string GetFlaechenbezeichnung(string strIn)
        {
            // Trim on a null name throws NullReferenceException. An empty or whitespace-only name
            // becomes Bauteil.
            string str = strIn.Trim();
            if (str == "")
                return "Bauteil";
            return str;
        }

        /// <summary>
        /// Maps a measure's runtime type to its export class. Biomass boilers are split by
        /// fDG_fest, then fDG_gas, and otherwise count as liquid. Both cogeneration kinds map to
        /// KraftWaermeKopplunghocheffKWKAnlage. An unknown type falls back to Abwaerme.
        /// </summary>
        private static Kontrollsystem_GEG_2023.ArtderNutzungerneuerbarenEnergieenum GetRenewableUseAreaClass(DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2Measure pMeasure)
        {
            if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureBiomassBoiler)
            {
                if ((pMeasure as DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureBiomassBoiler).fDG_fest > 0)
                    return Kontrollsystem_GEG_2023.ArtderNutzungerneuerbarenEnergieenum.festeBiomasse;
                if ((pMeasure as DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureBiomassBoiler).fDG_gas > 0)
                    return Kontrollsystem_GEG_2023.ArtderNutzungerneuerbarenEnergieenum.gasfoermigeBiomasse;
                return Kontrollsystem_GEG_2023.ArtderNutzungerneuerbarenEnergieenum.fluessigeBiomasse;
            }
            else if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureCoGenBiogas)
                return Kontrollsystem_GEG_2023.ArtderNutzungerneuerbarenEnergieenum.KraftWaermeKopplunghocheffKWKAnlage;
            else if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureCoGenOther)
                return Kontrollsystem_GEG_2023.ArtderNutzungerneuerbarenEnergieenum.KraftWaermeKopplunghocheffKWKAnlage;
            else if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureHeatPump)
                return Kontrollsystem_GEG_2023.ArtderNutzungerneuerbarenEnergieenum.GeothermieoderUmweltwaerme;
            else if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureHeatRecovery)
                return Kontrollsystem_GEG_2023.ArtderNutzungerneuerbarenEnergieenum.Abwaerme;
            else if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureRegCooling)
                return Kontrollsystem_GEG_2023.ArtderNutzungerneuerbarenEnergieenum.FernwaermeoderFernkaelte;
            else if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureSolar)
                return Kontrollsystem_GEG_2023.ArtderNutzungerneuerbarenEnergieenum.solarthermischeAnlagen;
            else if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureDistrictHeatingCooling)
                return Kontrollsystem_GEG_2023.ArtderNutzungerneuerbarenEnergieenum.FernwaermeoderFernkaelte;
            else if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureEnEV)
                return Kontrollsystem_GEG_2023.ArtderNutzungerneuerbarenEnergieenum.MassnahmenzurEinsparungvonEnergie;
            else if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureElectricity)
                return Kontrollsystem_GEG_2023.ArtderNutzungerneuerbarenEnergieenum.StromauserneuerbarenEnergien;
            return Kontrollsystem_GEG_2023.ArtderNutzungerneuerbarenEnergieenum.Abwaerme;
        }
        #endregion
        #region ChillerInfo from DIN 18599 Data Model
        /// <summary>
        /// Only compression chillers are split by compressor kind. Other chiller types and unlisted
        /// compressors give Sonstiges.
        /// </summary>
        private static Kontrollsystem_GEG_2023.KaelteerzeugerTypenum GetChillerBauweise(DIN18599DataModel.P7Cooling.P7ColdGenerationUnit pUnit, DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent pGComp)
        {
            if (pGComp is DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller)
            {
                switch ((DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressor)pGComp.Generator.enumCompressor)
                {
                    case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressor.ReciprocatingScrollCompressor:
                        return Kontrollsystem_GEG_2023.KaelteerzeugerTypenum.KolbenundScrollverdichteranlagen;
                    case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressor.RotaryScrewCompressor:
                        return Kontrollsystem_GEG_2023.KaelteerzeugerTypenum.Schraubenverdichteranlagen;
                    case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressor.TurboCompressor:
                        return Kontrollsystem_GEG_2023.KaelteerzeugerTypenum.Turboverdichteranlagen;
                }
            }
            return Kontrollsystem_GEG_2023.KaelteerzeugerTypenum.Sonstiges;
        }

        /// <summary>
        /// Water-cooled compression chillers are split into dry and evaporative recooling. Other
        /// compression chillers count as air-cooled: compact for Compact or
        /// CompactPlusRecoolingSolar, and split otherwise. Non-compression chillers give Sonstiges.
        /// </summary>
        private static Kontrollsystem_GEG_2023.Rueckkuehlungenum GetChillerRueckkuehlung(DIN18599DataModel.P7Cooling.P7ColdGenerationUnit pUnit, DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent pGComp)
        {
            if (pGComp is DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller)
            {
                if (pGComp.Generator.enumCompressionChiller ==
                    (int)DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompression.WaterCooled)
                {
                    if (pGComp.Generator.enumRecooling ==
                        (int)DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerRecooling.Dry)
                        return Kontrollsystem_GEG_2023.Rueckkuehlungenum.WassergekuehltTrockenkuehler;
                    return Kontrollsystem_GEG_2023.Rueckkuehlungenum.WassergekuehltVerdunstungskuehler;
                }
                else
                {
                    if (pGComp.Generator.enumRoomSystem ==
                        (int)DIN18599DataModel.DIN18599Enumerations.P7Enums.RoomSystemType.Compact ||
                         pGComp.Generator.enumRoomSystem ==
                        (int)DIN18599DataModel.DIN18599Enumerations.P7Enums.RoomSystemType.CompactPlusRecoolingSolar)
                        return Kontrollsystem_GEG_2023.Rueckkuehlungenum.LuftgekuehltKompaktbauweise;
                    return Kontrollsystem_GEG_2023.Rueckkuehlungenum.LuftgekuehltSplitbauweise;
                }
            }
            return Kontrollsystem_GEG_2023.Rueckkuehlungenum.Sonstiges;
        }

        /// <summary>
        /// Room AC systems are reported as direct expansion. Otherwise a unit ftheta_VL above 6
        /// gives ueber612, and 6 or below gives Item612oderkaelter. The test above 8 returns the
        /// same value as the test above 6. Unlike the other chiller helpers, this reads
        /// pGComp.Generator without a type test.
        /// </summary>
        private static Kontrollsystem_GEG_2023.KaelteTemperaturniveauenum GetChillerTemperatur(DIN18599DataModel.P7Cooling.P7ColdGenerationUnit pUnit, DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent pGComp)
        {
            if (pGComp.Generator.enumCompressionChiller ==
                (int)DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompression.RoomACSystem )
                return Kontrollsystem_GEG_2023.KaelteTemperaturniveauenum.direktverdampfend;
            if (pUnit.ftheta_VL > 8f) return Kontrollsystem_GEG_2023.KaelteTemperaturniveauenum.ueber612;
            if (pUnit.ftheta_VL > 6f) return Kontrollsystem_GEG_2023.KaelteTemperaturniveauenum.ueber612;
            return Kontrollsystem_GEG_2023.KaelteTemperaturniveauenum.Item612oderkaelter;
        }

        /// <summary>
        /// Reads one int from the unit's configuration and interprets it through a different
        /// control enum for each compression-chiller kind. Unmatched values and non-compression
        /// chillers give einaus.
        /// </summary>
        private static Kontrollsystem_GEG_2023.KaelteerzeugerRegelungenum GetChillerRegelung(DIN18599DataModel.P7Cooling.P7ColdGenerationUnit pUnit, DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent pGComp)
        {
            if (pGComp is DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller)
            {
                DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller pReciprocatingChiller = pGComp as DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller;
                if (pReciprocatingChiller.Generator.enumCompressionChiller == (int)DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompression.WaterCooled)
                {
                    switch ((DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlWaterCooled)pUnit.OperatingData.Configuration.enumControlReciprocatingCompressor)
                    {
                        // CylinderCutoff on a water-cooled chiller is reported as
                        // invertergeregelt.
                        case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlWaterCooled.CylinderCutoff:
                            return Kontrollsystem_GEG_2023.KaelteerzeugerRegelungenum.invertergeregelt;
                        case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlWaterCooled.HotGasBypass:
                            return Kontrollsystem_GEG_2023.KaelteerzeugerRegelungenum.Heissgasbypassoderaehnliches;
                        case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlWaterCooled.MultistageOperation:
                            return Kontrollsystem_GEG_2023.KaelteerzeugerRegelungenum.mehrstufigschaltend;
                        case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlWaterCooled.TwoStepSychronized:
                            return Kontrollsystem_GEG_2023.KaelteerzeugerRegelungenum.einaus;
                    }
                }
                else if (pReciprocatingChiller.Generator.enumCompressionChiller == (int)DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompression.AirCooled)
                {
                    switch ((DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlAirCooled)pUnit.OperatingData.Configuration.enumControlReciprocatingCompressor)
                    {
                        case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlAirCooled.TwoStepSychronized:
                            return Kontrollsystem_GEG_2023.KaelteerzeugerRegelungenum.einaus;
                        case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlAirCooled.MultistageOperation:
                            return Kontrollsystem_GEG_2023.KaelteerzeugerRegelungenum.mehrstufigschaltend;
                    }
                }
                else
                {
                    switch ((DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlRoomACSystem)pUnit.OperatingData.Configuration.enumControlReciprocatingCompressor)
                    {
                        case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlRoomACSystem.TwoStepSychronizedOneZone:
                            return Kontrollsystem_GEG_2023.KaelteerzeugerRegelungenum.einaus;
                        case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlRoomACSystem.TwoStepSychronizedMultiZone:
                            return Kontrollsystem_GEG_2023.KaelteerzeugerRegelungenum.einaus;
                        case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlRoomACSystem.ContinousOneZone:
                        case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlRoomACSystem.ContinousMultiZone:
                            return Kontrollsystem_GEG_2023.KaelteerzeugerRegelungenum.invertergeregelt;
                    }
                }
            }
            return Kontrollsystem_GEG_2023.KaelteerzeugerRegelungenum.einaus;
        }
        #endregion
        #region Shading Device
        /// <summary>
        /// Maps the shading control type. None and any unlisted type give
        /// KeinSonnenundoderBlendschutz.
        /// </summary>
        private static Kontrollsystem_GEG_2023.Sonnenschutzenum GetShading(DIN18599DataModel.P0GeneralModel.P0ShadingSystem pSys)
        {
            switch ((DIN18599DataModel.DIN18599Enumerations.P4Enums.ShadingType)pSys.enumControlShadingDevice)
            {
                case DIN18599DataModel.DIN18599Enumerations.P4Enums.ShadingType.Automatic:
                    return Kontrollsystem_GEG_2023.Sonnenschutzenum.SonnenundoderBlendschutzautomatischbetrieben;
                case DIN18599DataModel.DIN18599Enumerations.P4Enums.ShadingType.Lightredirection:
                    return Kontrollsystem_GEG_2023.Sonnenschutzenum.NurBlendschutzlichtlenkend;
                case DIN18599DataModel.DIN18599Enumerations.P4Enums.ShadingType.None:
                    return Kontrollsystem_GEG_2023.Sonnenschutzenum.KeinSonnenundoderBlendschutz;
                case DIN18599DataModel.DIN18599Enumerations.P4Enums.ShadingType.OnlyGlareProtection:
                    return Kontrollsystem_GEG_2023.Sonnenschutzenum.NurBlendschutz;
            }
            return Kontrollsystem_GEG_2023.Sonnenschutzenum.KeinSonnenundoderBlendschutz;
        }
        #endregion Shading Device
        #region LightingType
        /// <summary>
        /// Adds one lamp value per lighting domain, so duplicates are kept: two fluorescent domains
        /// give the value twice. Unmapped lamp types add nothing, and an empty result gets
        /// keineBewertungderBeleuchtungZoneWohnen.
        /// </summary>
        private static Kontrollsystem_GEG_2023.Lampenartenum[] GetLightingSystem(DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            List<Kontrollsystem_GEG_2023.Lampenartenum> lstLuminaires = new List<Kontrollsystem_GEG_2023.Lampenartenum>();
            foreach (DIN18599DataModel.P4Lighting.P4LightingDomain pLD in pZone.LightingDomains.Values)
            {
                switch ((DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType)pLD.ArtificialLighting.enumLamp)
                {
                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.Incandescent:
                        lstLuminaires.Add(Kontrollsystem_GEG_2023.Lampenartenum.GluehlampenundHalogengluehlampe);
                        break;

                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.Halogen:
                        lstLuminaires.Add(Kontrollsystem_GEG_2023.Lampenartenum.GluehlampenundHalogengluehlampe);
                        break;

                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentTubeCB:
                        lstLuminaires.Add(Kontrollsystem_GEG_2023.Lampenartenum.LeuchtstofflampenstabfoermigKVGVVG);
                        break;

                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentTubeLLB:
                        lstLuminaires.Add(Kontrollsystem_GEG_2023.Lampenartenum.LeuchtstofflampenstabfoermigKVGVVG);
                        break;

                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentTubeEB:
                        lstLuminaires.Add(Kontrollsystem_GEG_2023.Lampenartenum.LeuchtstofflampenstabfoermigEVG);
                        break;

                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentCompactCB:
                        lstLuminaires.Add(Kontrollsystem_GEG_2023.Lampenartenum.LeuchtstofflampenkompaktexternesVGalleVG);
                        break;

                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentCompactLLB:
                        lstLuminaires.Add(Kontrollsystem_GEG_2023.Lampenartenum.LeuchtstofflampenkompaktexternesVGalleVG);
                        break;

                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentCompactEB:
                        lstLuminaires.Add(Kontrollsystem_GEG_2023.Lampenartenum.LeuchtstofflampenkompaktexternesVGalleVG);
                        break;

                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentCompactIntegratedEB:
                        lstLuminaires.Add(Kontrollsystem_GEG_2023.Lampenartenum.LeuchtstofflampenkompaktintegriertesEVG);
                        break;

                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.LED_RetrofitBulb:
                        lstLuminaires.Add(Kontrollsystem_GEG_2023.Lampenartenum.LEDErsatzlampenstabundkolbenfoermig); //ist ja quasi integriertes EVG
                        break;

                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.LEDinLEDLuminairesOthers:
                        lstLuminaires.Add(Kontrollsystem_GEG_2023.Lampenartenum.LEDLeuchten);
                        break;

                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.LED_RetrofitTube: //ist ja quasi integriertes EVG
                        lstLuminaires.Add(Kontrollsystem_GEG_2023.Lampenartenum.LEDErsatzlampenstabundkolbenfoermig);
                        break;

                    // Light-band LED luminaires are reported as retrofit lamps, not as
                    // LEDLeuchten.
                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.LEDinLEDLuminairesLightBand: //ist ja quasi integriertes Band
                        lstLuminaires.Add(Kontrollsystem_GEG_2023.Lampenartenum.LEDErsatzlampenstabundkolbenfoermig); //ist ja quasi integriertes EVG
                        break;
                }
            }
            if (lstLuminaires.Count == 0)
                lstLuminaires.Add(Kontrollsystem_GEG_2023.Lampenartenum.keineBewertungderBeleuchtungZoneWohnen);
            return lstLuminaires.ToArray();
        }
        #endregion LightingType

        #region AutomatisierungsGrad

        /// <summary>
        /// Takes the mean of enumAutomationClassHeating over nonresidential zones, weighted by
        /// fA_NGF, and maps it with thresholds 2.5, 1.5 and 0.5. Example: areas 100 at class 3 and
        /// 300 at class 1 give (300 + 300) / 400 = 1.5, which is not above 1.5, so the result is C.
        /// </summary>
        private static Kontrollsystem_GEG_2023.Automatisierungsgradenum AddAutomationLevel(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            float fAreaSum = 0; float f = 0;
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone pZone in pBuilding.Zones.Values)
            {
                if (pZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    fAreaSum += pZone.ResultsParameterZone.fA_NGF;
                    f += pZone.ResultsParameterZone.fA_NGF * pZone.AutomationClassForZone.enumAutomationClassHeating;
                }
            }
            // With no nonresidential zone, fAreaSum is 0 and f becomes NaN. Every comparison below
            // then fails, and D is returned.
            f /= fAreaSum;
            if (f > 2.5f) return Kontrollsystem_GEG_2023.Automatisierungsgradenum.A;  //autom. A vs B vs C!!!
            if (f > 1.5f) return Kontrollsystem_GEG_2023.Automatisierungsgradenum.B;
            if (f > 0.5f) return Kontrollsystem_GEG_2023.Automatisierungsgradenum.C;
            return Kontrollsystem_GEG_2023.Automatisierungsgradenum.D;
        }
        /// <summary>
        /// Uses the same area weighting over enumAutomationClassCooling but has only two outcomes.
        /// A mean above 2.5 gives A, and everything else, including NaN when there are no
        /// nonresidential zones, gives B.
        /// </summary>
        private static Kontrollsystem_GEG_2023.AutomatisierungsgradTechnischesGebaeudemanagementenum AddAutomationLevelTGM(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            float fAreaSum = 0; float f = 0;
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone pZone in pBuilding.Zones.Values)
            {
                if (pZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    fAreaSum += pZone.ResultsParameterZone.fA_NGF;
                    f += pZone.ResultsParameterZone.fA_NGF * pZone.AutomationClassForZone.enumAutomationClassCooling;
                }
            }
            f /= fAreaSum;
            if (f > 2.5f) return Kontrollsystem_GEG_2023.AutomatisierungsgradTechnischesGebaeudemanagementenum.A;  //autom. A vs B vs C!!!
            return Kontrollsystem_GEG_2023.AutomatisierungsgradTechnischesGebaeudemanagementenum.B;

        }
        #endregion
    }
}
