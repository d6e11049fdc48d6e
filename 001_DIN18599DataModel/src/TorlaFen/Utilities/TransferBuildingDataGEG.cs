/*
 * Copies a calculated DIN 18599 building model and its GEG 2020 results into a
 * Kontrollsystem_GEG_2020.GEGDaten object. Each of the two SetGEGDataObjectFromDIN1899Building_*
 * entry points first creates the top-level containers. It then calls AddNonResidentialData or
 * AddResidentialData, which fill the demand record from zones, construction elements, heating,
 * DHW, cooling and air-handling units, and from pBuilding.ResultsGEG20. The Get* helpers each read
 * one part of the model and translate it into a target enumeration, usually with a fallback value
 * when nothing matches. Most energy figures are divided by a reference area (fA_NGF or fA_N)
 * before they are stored. The class has no fields, so all output goes into the passed data object.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Text;
using static DIN18599DataModel.DIN18599Enumerations.P0Enums;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;
using static DIN18599DataModel.DIN18599Enumerations.P4Enums;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using static DIN18599DataModel.DIN18599Enumerations.P6Enums;
using static DIN18599DataModel.DIN18599Enumerations.P7Enums;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.EnEV.Supplement2;
using DIN18599DataModel.EnEV.Supplement2.Measures;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P4Lighting;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P7Cooling;
using Kontrollsystem_GEG_2020;

namespace TorlaFen.Utilities
{
    /// <summary>
    /// Provides methods to transfer DIN18599 building data to the GEG control system data object
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public static class TransferBuildingDataGEG
    {
        /// <summary>
        /// Entry point for non-residential buildings. GebaeudebezogeneDaten and EnergieausweisDaten
        /// are created here before AddNonResidentialData runs, because that method writes into both
        /// of them near its end. Calling AddNonResidentialData on a fresh GEGDaten without this
        /// setup would dereference null members.
        /// </summary>
        public static void SetGEGDataObjectFromDIN1899Building_NonResidential(Kontrollsystem_GEG_2020.GEGDaten pDataObject, DIN18599Building pBuilding)
        {
            // This line runs before the try block, so a null pBuilding throws here without the
            // console message that the catch below writes.
            ResultsGEG20Building pGEGResults = pBuilding.ResultsGEG20;
            try
            {
                pDataObject.GebaeudebezogeneDaten = new GebaeudebezDaten();
                // The diagram values are ratios over fA_NGF, so
                // pBuilding.ResultsGEG20.NonResidential must already hold computed results when
                // this runs.
                pDataObject.GebaeudebezogeneDaten.NWGDiagrammDaten = GetNWGAushangDaten(pBuilding, pGEGResults);


                pDataObject.EnergieausweisDaten = new anonymeGEGDaten();
                // Existing buildings are issued as ModernisierungErweiterung and all others as
                // Neubau. The same flag later decides which Hoechstwert values and which
                // renewable-energy block AddNonResidentialData writes.
                if (pBuilding.InputEnEV.bIsExistingBuilding)
                    pDataObject.EnergieausweisDaten.Ausstellungsanlass = Anlassenum.ModernisierungErweiterung;
                else
                    pDataObject.EnergieausweisDaten.Ausstellungsanlass = Anlassenum.Neubau;
                pDataObject.EnergieausweisDaten.DatenerhebungAussteller = false;

                NichtwohngebaeudeDaten oNichtwohngebaeudeDaten = new NichtwohngebaeudeDaten();
                // The non-residential record is attached as Item before it is filled.
                // AddNonResidentialData then fills the same object through its own reference, so
                // the attached record ends up complete.
                pDataObject.EnergieausweisDaten.Item = oNichtwohngebaeudeDaten;

                AddNonResidentialData(pDataObject, oNichtwohngebaeudeDaten, pBuilding, pGEGResults);
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
                // throw without an argument rethrows the caught exception with its original stack
                // trace, so callers still see the failure after it has been printed.
                throw;
            }
        }

        /// <summary>
        /// Residential counterpart of the method above; exceptions are likewise written to the
        /// console and rethrown.
        /// </summary>
        public static void SetGEGDataObjectFromDIN1899Building_Residential(Kontrollsystem_GEG_2020.GEGDaten pDataObject, DIN18599Building pBuilding)
        {
            // As in the non-residential path, the results reference is read outside the try block.
            ResultsGEG20Building pGEGResults = pBuilding.ResultsGEG20;
            try
            {
                // Both containers are replaced on each call. Unlike the non-residential path, no
                // NWGDiagrammDaten are set.
                pDataObject.GebaeudebezogeneDaten = new GebaeudebezDaten();
                pDataObject.EnergieausweisDaten = new anonymeGEGDaten();
                if (pBuilding.InputEnEV.bIsExistingBuilding)
                    pDataObject.EnergieausweisDaten.Ausstellungsanlass = Anlassenum.ModernisierungErweiterung;
                else
                    pDataObject.EnergieausweisDaten.Ausstellungsanlass = Anlassenum.Neubau;

                pDataObject.EnergieausweisDaten.DatenerhebungAussteller = false;

        
                WohngebaeudeDaten oWohngebaeudeDaten = new WohngebaeudeDaten();
                // The residential record occupies the same Item member, so the certificate carries
                // one kind of data, depending on which entry point ran.
                pDataObject.EnergieausweisDaten.Item = oWohngebaeudeDaten;
                // Only the first heated residential zone is exported. GetFirstResidentialZone
                // returns null when there is none, and the resulting exception in
                // AddResidentialData is then printed and rethrown below.
                P0Zone pZone = GetFirstResidentialZone(pBuilding);

                // pZone supplies the unit count, storey height, construction elements, heat-bridge
                // mode and heat balance sums. Systems, carriers and GEG results are still read
                // from the whole building.
                AddResidentialData(oWohngebaeudeDaten, pBuilding, pZone, pGEGResults);
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
                throw;
            }
        }


        /// <summary>
        /// Fills the non-residential demand record. It expects pDataObject.GebaeudebezogeneDaten
        /// and EnergieausweisDaten to exist already, since it writes the main energy carriers and
        /// the ventilation flags into them at the end. Almost every area-specific value is a total
        /// divided by pGEGResults.NonResidential.fA_NGF, so a zero area gives non-finite ratios
        /// before Utilities.dec receives them.
        /// </summary>
        public static void AddNonResidentialData(GEGDaten pDataObject, NichtwohngebaeudeDaten oNichtwohngebaeudeDaten, DIN18599Building pBuilding, ResultsGEG20Building pGEGResults)
        {
            //1.Gebaeudeteil
            oNichtwohngebaeudeDaten.Nettogrundflaeche = (int)Math.Round(pGEGResults.NonResidential.fA_NGF, 0);

            NichtwohngebaeudeBedarfsDaten oDaten = new NichtwohngebaeudeBedarfsDaten();
            oNichtwohngebaeudeDaten.Item = oDaten;

            // Math.Round without a mode rounds halves to the even neighbour: 1250.5 gives 1250 and
            // 1251.5 gives 1252. Both the gross volume here and the net area above are rounded
            // this way.
            oDaten.Bruttovolumen = (int)Math.Round(pGEGResults.NonResidential.fV_e, 0);


            // Zones are copied in the order the Zones collection enumerates its values. Later
            // steps such as Luftdichtheit read arrZones[0], so this order decides which zone they
            // use.
            P0Zone[] arrZones = new P0Zone[pBuilding.Zones.Count];
            pBuilding.Zones.Values.CopyTo(arrZones,0);
            // All zones are passed, so each envelope list holds the qualifying elements of every
            // zone. An element present in two zones' collections is listed once per zone.
            oDaten.BauteilOpak = AddBauteileOpak(arrZones);
            oDaten.BauteilTransparent = AddBauteileTransparent(arrZones);
            oDaten.BauteilDach = AddBauteileRoof(arrZones);

            // Without a zone argument, GetHeatBridgeSurcharge returns the surcharges of all zones
            // weighted by each zone's ResultsParameterZone.A.fValue.
            oDaten.Waermebrueckenzuschlag = GetHeatBridgeSurcharge(pBuilding);


            // The flag is copied as is from the results, and its Specified companion is set on the
            // next line.
            oDaten.mittlereWaermedurchgangskoeffizienten = pGEGResults.NonResidential.bIsMaxMeanUValueNotExceeded;
            oDaten.mittlereWaermedurchgangskoeffizientenSpecified = true;
            // Type 0 selects the transmission sink Q_T, weighted per month and summed over all
            // zones. The other three types are written only on the residential path.
            oDaten.Transmissionswaermesenken = GetSinksOrSources(arrZones, 0);
            // Only the first zone of arrZones decides the airtightness category. With no zones at
            // all, arrZones is empty and this index throws.
            oDaten.Luftdichtheit = GetAirTightnessCategory(arrZones[0]);

            // Zone records are built only for zones flagged bIsNonResidentialZone, and they come
            // back sorted by floor area, largest first.
            oDaten.Zone = GetZones(pBuilding, arrZones, pGEGResults);
            oDaten.Heizsystem = AddHeatingSystem(pBuilding);
            // Storage volumes are summed over all heating units and truncated to a whole number.
            oDaten.PufferspeicherNenninhalt = GetTotalHeatingStorageVolume(pBuilding);

            // The design temperature band comes from the hottest flow temperature of any water
            // heating circuit. The hull flag is true only when every heat generator sits in a
            // heated ambient.
            oDaten.Auslegungstemperatur = GetHeatCircuitMaxTemperature(pBuilding);
            oDaten.HeizsysteminnerhalbHuelle = GetHeatingSystemInsideThermalHull(pBuilding);

            // DHW generators are gathered from both DHW units and heating units; AddDHWSystem
            // describes the two passes.
            oDaten.Warmwasserbereitungssystem = AddDHWSystem(pBuilding);
            oDaten.TrinkwarmwasserspeicherNenninhalt = GetTotalDHWStorageVolume(pBuilding);

            // Circulation is true as soon as one DHW circuit's first distribution has circulation.
            oDaten.TrinkwarmwasserverteilungZirkulation = GetIsDHWCirculation(pBuilding);

            // A cooling record is produced only for units that have at least one generator. The
            // two coverage shares below are written as the constant 1 whatever cooling and RLT
            // systems exist.
            oDaten.Kaelteanlage = AddCoolingSystem(pBuilding);
            oDaten.DeckungsanteilRLTKuehlung = 1;
            oDaten.DeckungsanteilDirekteRaumkuehlung = 1;

            // One RLT record is produced per AC unit, even when the unit is linked to no zone.
            oDaten.RLTSystem = AddRLTSystem(pBuilding);

            // Both grades are area-weighted means over non-residential zones. The first uses each
            // zone's heating automation class with four bands; the second uses the cooling
            // automation class with two bands.
            oDaten.Automatisierungsgrad = GetAutomatisierungsgrad(pBuilding);
            oDaten.AutomatisierungsgradTechnischesGebaeudemanagement = GetAutomatisierunggsgradTGA(pBuilding);

            // Called without the residential flag, so the value comes from the non-residential
            // table. The key check inside uses the same table.
            oDaten.angerechneterlokalererneuerbarerStrom = GetLocalRenewableElectricity(pGEGResults);
            oDaten.angerechneterlokalererneuerbarerStromSpecified = true;

            // Carrier entries are skipped for energy source IDs that pBuilding.GetEnergySource
            // does not resolve, so the list can be shorter than the results table.
            oDaten.EnergietraegerListe = GetEnergietraegerListeNWG(pBuilding, pGEGResults);

            decimal dEndenergiebedarfWaermeNGF, dEndenergiebedarfStromNGF;
            // Splits each carrier's final energy into a heat part and an electricity part.
            // GetEnergieBedarfsdaten shows how electrical carriers are divided.
            GetEnergieBedarfsdaten(pGEGResults, pBuilding, out dEndenergiebedarfWaermeNGF, out dEndenergiebedarfStromNGF);

            // Both out values are already per fA_NGF with two digits, so they are stored
            // unchanged.
            oDaten.EndenergiebedarfWaermeNGF = dEndenergiebedarfWaermeNGF;
            oDaten.EndenergiebedarfStromNGF = dEndenergiebedarfStromNGF;

            // Primary energy uses fQ_p_exist. The existing-building maximum is written for new and
            // existing buildings alike.
            oDaten.PrimaerenergiebedarfNGF = Utilities.dec(pGEGResults.NonResidential.fQ_p_exist / pGEGResults.NonResidential.fA_NGF, 2);
            oDaten.PrimaerenergiebedarfHoechstwertBestand = Utilities.dec(pGEGResults.NonResidential.fQ_p_max_ExistingBuildings / pGEGResults.NonResidential.fA_NGF, 2);


            // ItemsElementName and Items are filled as index-aligned pairs: the name at position i
            // labels the value at position i. Both arrays must therefore keep the same length and
            // order when an entry is added or removed. Existing buildings get two limits and new
            // buildings three.
            if (pBuilding.InputEnEV.bIsExistingBuilding)
            {
                oDaten.ItemsElementName = new[] { ItemsChoiceType4.EndenergiebedarfHoechstwertBestand,
                                                    ItemsChoiceType4.TreibhausgasemissionenHoechstwertBestand,
                };
                // Each limit is a reference total over fA_NGF; for example, FinalEnergy_Reference
                // 150000 over an area of 1000 gives 150, which is passed to Utilities.dec with two
                // digits.
                oDaten.Items = new decimal[] { Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Reference.fValue / pGEGResults.NonResidential.fA_NGF, 2),
                                             Utilities.dec(pGEGResults.NonResidential.CO2_Reference.fValue / pGEGResults.NonResidential.fA_NGF, 2) };

            }
            else
            {


                // New buildings additionally carry PrimaerenergiebedarfHoechstwertNeubau. It is
                // placed first, and the value array below keeps the same order.
                oDaten.ItemsElementName = new[] { ItemsChoiceType4.PrimaerenergiebedarfHoechstwertNeubau,
                                                    ItemsChoiceType4.EndenergiebedarfHoechstwertNeubau,
                                                    ItemsChoiceType4.TreibhausgasemissionenHoechstwertNeubau,
                };

                oDaten.Items = new decimal[] { Utilities.dec(pGEGResults.NonResidential.fQ_p_max_NewBuildings / pGEGResults.NonResidential.fA_NGF, 2),
                                               Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Reference.fValue / pGEGResults.NonResidential.fA_NGF, 2),
                                               Utilities.dec(pGEGResults.NonResidential.CO2_Reference.fValue / pGEGResults.NonResidential.fA_NGF, 2)};
            }

            // EinZonenModell mirrors whether the simplified one-zone calculation was applied when
            // the results were computed.
            oDaten.EinZonenModell = pGEGResults.bSimplifiedCalculationForNRBuildingsIsApplied;

            oDaten.VereinfachteDatenaufnahme = false;

            // Vereinfachungen185991D is true only when a simplified geometry source is assigned
            // and it holds at least one construction element. An assigned source with zero
            // elements gives false.
            if(pBuilding.SimplifiedGeometryAssigningFromBuilding != null && pBuilding.SimplifiedGeometryAssigningFromBuilding.ConstructionElements.Count > 0)
                oDaten.Vereinfachungen185991D = true;
            else
                oDaten.Vereinfachungen185991D = false;



            // New buildings get the renewable-energy block from the Supplement2 results. Existing
            // buildings do not consult those results: every related Specified flag is cleared, and
            // Items1 holds a single entry.
            if (!pBuilding.InputEnEV.bIsExistingBuilding)
                AddNichtwohngebaeudeEEWG(pGEGResults.NonResidential.UseOfRenewableEnergies, oDaten, pGEGResults);
            else
            {
                oDaten.AnteilderPflichterfuellung2Specified = false;
                oDaten.AnteilderPflichterfuellung1Specified = false;
                oDaten.Deckungsanteil1Specified = false;
                oDaten.Deckungsanteil2Specified = false;
                oDaten.ArtderNutzungerneuerbarenEnergie1Specified = false;
                oDaten.ArtderNutzungerneuerbarenEnergie2Specified = false;
                oDaten.verschaerftnachGEG45eingehaltenSpecified = false;
                oDaten.verschaerftnachGEG45eingehalten = false;
                // Items1 and Items1ElementName are index-aligned like Items and ItemsElementName;
                // here they hold one value, true, named nichtverschaerftnachGEG34.
                oDaten.Items1 = new object[1];
                oDaten.Items1ElementName = new Items1ChoiceType2[1];
                oDaten.Items1[0] = true;
                oDaten.Items1ElementName[0] = Items1ChoiceType2.nichtverschaerftnachGEG34;

            }

            // SommerlicherWaermeschutz and its Specified flag are both fixed to true here, whereas
            // the residential path writes false.
            oDaten.SommerlicherWaermeschutz = true;
            oDaten.SommerlicherWaermeschutzSpecified = true;

            pDataObject.GebaeudebezogeneDaten.Angabenerhaeltlich = "http://www.meltavik-energieeinsparung.de";

            StringBuilder oSBHeating = new StringBuilder();
            StringBuilder oSBDHW = new StringBuilder();
            // Collects the names of energy sources whose type value is 0 and whose final energy
            // without auxiliary energy is positive, separately for DHW and heating. Each name is
            // followed by ", ", and the last separator is removed further down.
            foreach (P1FinalEnergyValues oFinalEnergy in pBuilding.FinalEnergyHi.FinalEnergyByEnergySource.Values)
            {
                if ((short)oFinalEnergy.enTypeOfEnergySource == 0)//nutzenergie
                {
                    if (oFinalEnergy.Q_f_in.DHWWithoutAux.fValue > 0)
                    {
                        oSBDHW.Append(oFinalEnergy.strEnergySourceName);
                        oSBDHW.Append(", ");
                    }
                    if (oFinalEnergy.Q_f_in.HeatingWithoutAux.fValue > 0)
                    {
                        oSBHeating.Append(oFinalEnergy.strEnergySourceName);
                        oSBHeating.Append(", ");
                    }
                }
            }

            // The trailing ", " is cut by keeping all but the last two characters: "Gas, Oil, "
            // has length 10 and becomes "Gas, Oil". A string of 3 characters or fewer, such as an
            // empty one or a single one-letter name, is not written, and the field keeps its
            // earlier value.
            string resultDHW = oSBDHW.ToString();
            int length = resultDHW.Length;
            if (length > 3)
                pDataObject.EnergieausweisDaten.wesentlicheEnergietraegerWarmwasser = resultDHW.Substring(0, length - 2);

            // resultDHW is reused for the heating list, with the same trimming rule.
            resultDHW = oSBHeating.ToString();
            length = resultDHW.Length;
            if (length > 3)
                pDataObject.EnergieausweisDaten.wesentlicheEnergietraegerHeizung = resultDHW.Substring(0, length - 2);

            // Sets the ventilation flags from every heated or cooled zone; zones that are neither
            // are ignored. The flags are only ever set to true, so several can end up set
            // together. For example, one zone with fHeatRecoveryRate 0.75 and one unventilated
            // zone set both LueftungsartAnlagemWRG and LueftungsartFensterlueftung.
            foreach (P0Zone oZone in pBuilding.Zones.Values)
            {
                if (!oZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    if (oZone.ResultsParameterZone.IsVentilated)
                    {
                        // The 0.1 threshold is strict: a recovery rate of exactly 0.1 sets the
                        // flag for a system without heat recovery.
                        if (oZone.ResultsParameterZone.fHeatRecoveryRate > 0.1f)
                            pDataObject.EnergieausweisDaten.LueftungsartAnlagemWRG = true;
                        else
                            pDataObject.EnergieausweisDaten.LueftungsartAnlageoWRG = true;
                    }
                    else
                        pDataObject.EnergieausweisDaten.LueftungsartFensterlueftung = true;
                }
            }
        }


        /// <summary>
        /// Fills the residential demand record for one zone. Geometry, envelope and heat balance
        /// data come only from pZone, while systems, carriers and GEG results are read
        /// building-wide. pZone must be non-null, since its Geometry is read at once. Area-specific
        /// values divide by pGEGResults.Residential.fA_N.
        /// </summary>
        public static void AddResidentialData(WohngebaeudeDaten oWohngebaeudeDaten, DIN18599Building pBuilding, P0Zone pZone, ResultsGEG20Building pGEGResults)
        {
            //1.Gebaeudeteil


            oWohngebaeudeDaten.Gebaeudetyp = ((pBuilding.BuildingGeometry.sn_we > 2) ? Gebaeudetypenum.Mehrfamilienhaus : Gebaeudetypenum.Einfamilienhaus);
            oWohngebaeudeDaten.Gebaeudenutzflaeche = (int)Math.Round(pGEGResults.Residential.fA_N);
            // AnzahlWohneinheiten takes sn_we from the exported zone, whereas Gebaeudetyp above
            // uses the building-level sn_we. More than two gives Mehrfamilienhaus, so 3 gives
            // Mehrfamilienhaus and 2 gives Einfamilienhaus.
            oWohngebaeudeDaten.AnzahlWohneinheiten = pZone.Geometry.sn_we;


            WohngebaeudeBedarfsDaten18599 oDaten = new WohngebaeudeBedarfsDaten18599();
            oWohngebaeudeDaten.Item = oDaten;

            // The attachment degree is always written as freistehend; nothing in the model is
            // consulted for it.
            oDaten.WohngebaeudeAnbaugrad = WohngebaeudeAnbaugradenum.freistehend;

            oDaten.Bruttovolumen = (int)Math.Round(pGEGResults.Residential.fV_e);
            // The average storey height is the zone's fh_G, passed to Utilities.dec with two
            // digits.
            oDaten.durchschnittlicheGeschosshoehe = Utilities.dec(pZone.Geometry.fh_G, 2);

            // A one-element array lets the residential path reuse the envelope and heat balance
            // helpers of the non-residential path, restricted to the exported zone.
            P0Zone[] arrZones = new P0Zone[] { pZone };
            oDaten.BauteilOpak = AddBauteileOpak(arrZones);
            oDaten.BauteilTransparent = AddBauteileTransparent(arrZones);
            oDaten.BauteilDach = AddBauteileRoof(arrZones);

            // With a zone argument, the surcharge comes directly from that zone's thermal-bridge
            // mode rather than from an area-weighted mean.
            oDaten.Waermebrueckenzuschlag = GetHeatBridgeSurcharge(pBuilding, pZone);

            oDaten.Transmissionswaermesenken = GetSinksOrSources(arrZones, 0);
            oDaten.Luftdichtheit = GetAirTightnessCategory(arrZones[0]);
            // Types 1, 2 and 3 select Q_V, Q_S and Q_I_source. Each is summed over twelve months,
            // with each month weighted by the zone's d_nutz value.
            oDaten.Lueftungswaermesenken = GetSinksOrSources(arrZones, 1);
            oDaten.WaermequellendurchsolareEinstrahlung = GetSinksOrSources(arrZones, 2);
            oDaten.InterneWaermequellen = GetSinksOrSources(arrZones, 3);


            // Heating, storage, design temperature and hull location are read from all units of
            // the building, not only from those linked to pZone.
            oDaten.Heizsystem = AddHeatingSystem(pBuilding);
            oDaten.PufferspeicherNenninhalt = GetTotalHeatingStorageVolume(pBuilding);

            oDaten.Auslegungstemperatur = GetHeatCircuitMaxTemperature(pBuilding);
            oDaten.HeizsysteminnerhalbHuelle = GetHeatingSystemInsideThermalHull(pBuilding);

            oDaten.Warmwasserbereitungssystem = AddDHWSystem(pBuilding);
            oDaten.TrinkwarmwasserspeicherNenninhalt = GetTotalDHWStorageVolume(pBuilding);

            oDaten.TrinkwarmwasserverteilungZirkulation = GetIsDHWCirculation(pBuilding);

            // VereinfachteDatenaufnahme is fixed to false, as on the non-residential path.
            oDaten.VereinfachteDatenaufnahme = false;
            // The actual and maximum transmission coefficients come from fH_T_exist and fH_T_max;
            // only the maximum has its Specified flag set here.
            oDaten.spezifischerTransmissionswaermetransferkoeffizientIst = Utilities.dec(pGEGResults.Residential.fH_T_exist, 2);
            oDaten.spezifischerTransmissionswaermetransferkoeffizientHoechstwert = Utilities.dec(pGEGResults.Residential.fH_T_max, 2);
            oDaten.spezifischerTransmissionswaermetransferkoeffizientHoechstwertSpecified = true;

            // The residential flag makes GetLocalRenewableElectricity read htQfByEnergySource
            // instead of the non-residential table.
            oDaten.angerechneterlokalererneuerbarerStrom = GetLocalRenewableElectricity(pGEGResults, true);
            oDaten.angerechneterlokalererneuerbarerStromSpecified = true;

            oDaten.PrimaerenergiebedarfHoechstwertBestand = Utilities.dec(pGEGResults.Residential.fQ_p_max_ExistingBuildings / pGEGResults.Residential.fA_N, 2);
            // The limits are index-aligned pairs as on the non-residential path: two values for
            // existing buildings and three for new ones. Each value is a reference total over
            // fA_N.
            if (pBuilding.InputEnEV.bIsExistingBuilding)
            {
                oDaten.ItemsElementName = new[] { ItemsChoiceType3.EndenergiebedarfHoechstwertBestand,
                                                ItemsChoiceType3.TreibhausgasemissionenHoechstwertBestand,
                };
                oDaten.Items = new decimal[] { Utilities.dec(pGEGResults.Residential.Qf_tot_Reference.fValue / pGEGResults.Residential.fA_N, 2),
                                               Utilities.dec(pGEGResults.Residential.CO2_tot_Reference.fValue / pGEGResults.Residential.fA_N, 2) };
            }
            else
            {
                oDaten.ItemsElementName = new[] { ItemsChoiceType3.PrimaerenergiebedarfHoechstwertNeubau,
                                                ItemsChoiceType3.EndenergiebedarfHoechstwertNeubau,
                                                ItemsChoiceType3.TreibhausgasemissionenHoechstwertNeubau,
                };
                oDaten.Items = new decimal[] { Utilities.dec(pGEGResults.Residential.fQ_p_max_NewBuildings / pGEGResults.Residential.fA_N, 2),
                                               Utilities.dec(pGEGResults.Residential.Qf_tot_Reference.fValue / pGEGResults.Residential.fA_N, 2),
                                               Utilities.dec(pGEGResults.Residential.CO2_tot_Reference.fValue / pGEGResults.Residential.fA_N, 2)};
            }

            // Passing true selects the residential per-carrier table htQfByEnergySource.
            oDaten.EnergietraegerListe = GetEnergietraegerListeWG(pBuilding, true);

            // For example, heating 9000, DHW 3000 and cooling 0 over fA_N 150 give 80, passed with
            // one digit. Auxiliary energy is kept out of this sum and stored separately below.
            oDaten.EndenergiebedarfWaermeAN = Utilities.dec((pGEGResults.Residential.Qf_tot.fHeating + pGEGResults.Residential.Qf_tot.fDHW + pGEGResults.Residential.Qf_tot.fCooling
                                              ) / pGEGResults.Residential.fA_N, 1);

            // Tatsächlich werden aber nicht nur die HV-Anteile von Lüftung und Befeuchtung erfasst, sondern alle Anteile an der Hilfsenergie
            oDaten.EndenergiebedarfHilfsenergieAN = Utilities.dec((pGEGResults.Residential.Qf_tot.fAux_Cooling + pGEGResults.Residential.Qf_tot.fAux_DHW + pGEGResults.Residential.Qf_tot.fAux_Heating
                                                  + pGEGResults.Residential.Qf_tot.fAux_Ventilation
                                                  ) / pGEGResults.Residential.fA_N, 1);


            // Total final energy per fA_N. The same ratio, unrounded, grades the efficiency class
            // a few lines below.
            oDaten.EndenergiebedarfGesamt = Utilities.dec(pGEGResults.Residential.Qf_tot.fValue / pGEGResults.Residential.fA_N, 1);

            oDaten.PrimaerenergiebedarfAN = Utilities.dec(pGEGResults.Residential.fQ_p_exist / pGEGResults.Residential.fA_N, 1);
            // A ratio of 82.4 is not below 75 but is below 100, so GetEnergieeffizienzklasse
            // returns C.
            oDaten.Energieeffizienzklasse = GetEnergieeffizienzklasse(pGEGResults.Residential.Qf_tot.fValue / pGEGResults.Residential.fA_N);


            oDaten.PrimaerenergiebedarfHoechstwertBestand = Utilities.dec(pGEGResults.Residential.fQ_p_max_ExistingBuildings / pGEGResults.Residential.fA_N, 2);

            // New buildings take the Supplement2 branch only when bSupplement2Fulfilled is set.
            // Otherwise, and for all existing buildings, Items1 holds the single pair true /
            // nichtverschaerftnachGEG34. Existing buildings also have every renewable-use
            // Specified flag cleared.
            if (!pBuilding.InputEnEV.bIsExistingBuilding)
            {
                if (pGEGResults.Residential.UseOfRenewableEnergies.bSupplement2Fulfilled)
                {
                    AddWohngebaeudeEEWG(pGEGResults.Residential.UseOfRenewableEnergies, oDaten, pGEGResults);
                }
                else
                {
                    //1. Unterschreitung
                    oDaten.verschaerftnachGEG45eingehalten = false;
                    oDaten.Items1 = new object[] { true };
                    oDaten.Items1ElementName = new[] { Items1ChoiceType1.nichtverschaerftnachGEG34 };
                }
            }
            else
            {
                oDaten.AnteilderPflichterfuellung2Specified = false;
                oDaten.AnteilderPflichterfuellung1Specified = false;
                oDaten.Deckungsanteil1Specified = false;
                oDaten.Deckungsanteil2Specified = false;
                oDaten.ArtderNutzungerneuerbarenEnergie1Specified = false;
                oDaten.ArtderNutzungerneuerbarenEnergie2Specified = false;
                oDaten.verschaerftnachGEG45eingehaltenSpecified = false;
                oDaten.spezifischerTransmissionswaermetransferkoeffizientverschaerftSpecified = false;
                oDaten.verschaerftnachGEG45eingehalten = false;
                oDaten.Items1 = new object[] { true };
                oDaten.Items1ElementName = new[] { Items1ChoiceType1.nichtverschaerftnachGEG34 };
            }

            // Summer heat protection is written as false for residential buildings, with its
            // Specified flag set.
            oDaten.SommerlicherWaermeschutz = false;
            oDaten.SommerlicherWaermeschutzSpecified = true;
        }



        /// <summary>
        /// Builds one ZonenDaten per non-residential zone and returns them ordered by
        /// NettogrundflaecheZone, largest first. When the profile ID starts with "u", usage is
        /// mapped from it; otherwise the profile's name goes into Zonenbesonderheiten and Nutzung
        /// keeps its default. Zones without a user profile get neither.
        /// </summary>
        private static ZonenDaten[] GetZones(DIN18599Building pBuilding, P0Zone[] arrZones, ResultsGEG20Building pGEGResults)
        {
            List<ZonenDaten> lstZonenDaten = new List<ZonenDaten>();
            foreach (P0Zone oZone in arrZones)
            {
                //nur Nutzungszonen zählen
                if (oZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    ZonenDaten oZonenDaten = new ZonenDaten();
                    // Names are cut to at most 40 characters. Math.Min keeps Substring within
                    // range for shorter names: a 6-character name is copied whole, and a
                    // 55-character name loses its last 15.
                    oZonenDaten.Zonenbezeichnung = oZone.strName.Substring(0, Math.Min(oZone.strName.Length, 40));

                    if (oZone.BoundaryCondition.UserProfile != null)
                    {
                        if (oZone.BoundaryCondition.strUserProfileID.StartsWith("u"))
                        {
                            oZonenDaten.Nutzung = GetNutzung(oZone.BoundaryCondition.strUserProfileID);
                        }
                        else
                            oZonenDaten.Zonenbesonderheiten = oZone.BoundaryCondition.UserProfile.strName;
                    }

                    // The zone area is rounded half to even, and this integer is also the sort key
                    // used after the loop.
                    oZonenDaten.NettogrundflaecheZone = (int)Math.Round(oZone.ResultsParameterZone.fA_NGF);
                    oZonenDaten.mittlerelichteRaumhoehe = Utilities.dec(oZone.Geometry.fh_G, 2);

                    // Shading and lamp types are read from all of the zone's elements and lighting
                    // domains. Lighting distribution and both control flags come from the domain
                    // with the greatest fA only.
                    oZonenDaten.SonnenschutzSystem = GetSonnenschutz(oZone, pBuilding);
                    oZonenDaten.BeleuchtungsSystem = GetArtderBeleuchtung(oZone, pBuilding);
                    oZonenDaten.BeleuchtungsVerteilung = getBeleuchtungsart(oZone, pBuilding);
                    oZonenDaten.PraesenzkontrolleKunstlicht = getBewegungsmelderInZone(oZone, pBuilding);
                    oZonenDaten.TageslichtabhaengigeKontrollsysteme = getBewegungsmelderAmFenster(oZone, pBuilding);

                    // The energy fields below are zone totals from FinalEnergyHi, rounded to whole
                    // numbers and not divided by area.
                    P1EnergySummary oEnergy = oZone.FinalEnergyHi.TotalFinalEnergy;

                    //die Werte müssen/können nicht mehr abgezogen werden
                    oZonenDaten.EndenergiebedarfHeizung = (int)Math.Round(oEnergy.Heating.fValue);
                    // Cooling.st.fValue is taken out of the cooling figure and stored on its own
                    // as EndenergiebedarfBefeuchtung, so the two fields together equal the zone's
                    // cooling total, up to rounding.
                    oZonenDaten.EndenergiebedarfKuehlung = (int)Math.Round(oEnergy.Cooling.fValue - oEnergy.Cooling.st.fValue);
                    oZonenDaten.EndenergiebedarfBefeuchtung = (int)Math.Round(oEnergy.Cooling.st.fValue);

                    oZonenDaten.EndenergiebedarfTrinkwarmwasser = (int)Math.Round(oEnergy.DHW.fValue);
                    oZonenDaten.EndenergiebedarfBeleuchtung = (int)Math.Round(oEnergy.Lighting.fValue);
                    // Aux.Ventilation is added to air transport and subtracted from auxiliary
                    // energy, so it is counted once. For example, Ventilation 800 and Aux 500, of
                    // which Aux.Ventilation is 200, give Lufttransport 1000 and Hilfsenergie 300.
                    oZonenDaten.EndenergiebedarfLufttransport = (int)Math.Round(oEnergy.Ventilation.fValue + oEnergy.Aux.Ventilation.fValue);
                    oZonenDaten.EndenergiebedarfHilfsenergie = (int)Math.Round(oEnergy.Aux.fValue - oEnergy.Aux.Ventilation.fValue);

                    lstZonenDaten.Add(oZonenDaten);
                }
            }
            // The comparison returns second minus first, which sorts in descending order: for
            // areas 120 and 80 it returns -40 and places 120 first. List.Sort is not stable, so
            // zones of equal area can appear in either order.
            lstZonenDaten.Sort(delegate(ZonenDaten oObject1, ZonenDaten oObject2) { return oObject2.NettogrundflaecheZone - oObject1.NettogrundflaecheZone; });
            return lstZonenDaten.ToArray();
        }

        /// <summary>
        /// Builds one carrier entry per row of a per-carrier results table, with each demand
        /// divided by the reference area. With bInclElectrical true, it reads the residential table
        /// htQfByEnergySource, fixes lighting at 0 and takes ventilation from Aux_Ventilation.
        /// Otherwise it reads htFinalEnergyByEnergySource_Exist over fA_NGF. Entries follow the
        /// table's enumeration order.
        /// </summary>
        private static EndenergieEnergietraegerDaten[] GetEnergietraegerListeWG(DIN18599Building pBuilding, bool bInclElectrical)
        {
            List<EndenergieEnergietraegerDaten> lstOut = new List<EndenergieEnergietraegerDaten>();

            if (bInclElectrical)
            {
                ResultsGEG20BuildingResidential oResidential = pBuilding.ResultsGEG20.Residential;
                foreach (ResultsEnEVFinalEnergyMonthly oEnergyMonthly in oResidential.htQfByEnergySource.Values)
                {
                    EndenergieEnergietraegerDaten oEETD = new EndenergieEnergietraegerDaten();
                    P1EnergySource pES = pBuilding.GetEnergySource(oEnergyMonthly.strEnergySourceID);

                    oEETD.Energietraegerbezeichnung = GetEnergySource(pES);
                    // The primary energy factor is the source's ff_p_notRenewable, passed with two
                    // digits. The demands below are per fA_N with two digits.
                    oEETD.Primaerenergiefaktor = Utilities.dec(pES.ff_p_notRenewable, 2);
                    oEETD.EndenergiebedarfTrinkwarmwasserspezifisch = Utilities.dec(oEnergyMonthly.DHW.fValue / oResidential.fA_N, 2);
                    oEETD.EndenergiebedarfHeizungspezifisch = Utilities.dec(oEnergyMonthly.Heating.fValue / oResidential.fA_N, 2);
                    oEETD.EndenergiebedarfKuehlungBefeuchtungspezifisch = Utilities.dec(oEnergyMonthly.Cooling.fValue / oResidential.fA_N, 2);
                    oEETD.EndenergiebedarfLueftungspezifisch = Utilities.dec(oEnergyMonthly.Aux_Ventilation.fValue / oResidential.fA_N, 2);
                    // The residential table carries no lighting demand, so this branch writes 0.
                    oEETD.EndenergiebedarfBeleuchtungspezifisch = 0;
                    oEETD.EndenergiebedarfEnergietraegerGesamtgebaeudespezifisch = Utilities.dec(oEnergyMonthly.fValue / oResidential.fA_N, 2);
                    lstOut.Add(oEETD);
                }
            }
            else
            {
                // The non-residential branch passes two digits, whereas GetEnergietraegerListeNWG
                // passes one digit for the same quantities.
                ResultsGEG20BuildingNonResidential oNonResidential = pBuilding.ResultsGEG20.NonResidential;
                foreach (ResultsEnEVEnergySummaryFinalEnergy oEnergyDIN18599 in oNonResidential.htFinalEnergyByEnergySource_Exist.Values)
                {
                    EndenergieEnergietraegerDaten oEETD = new EndenergieEnergietraegerDaten();
                    P1EnergySource pES = pBuilding.GetEnergySource(oEnergyDIN18599.strEnergySourceID);

                    oEETD.Energietraegerbezeichnung = GetEnergySource(pES);
                    oEETD.Primaerenergiefaktor = Utilities.dec(pES.ff_p_notRenewable, 2);
                    oEETD.EndenergiebedarfTrinkwarmwasserspezifisch = Utilities.dec(oEnergyDIN18599.DHW.fValue / oNonResidential.fA_NGF, 2);
                    oEETD.EndenergiebedarfHeizungspezifisch = Utilities.dec(oEnergyDIN18599.Heating.fValue / oNonResidential.fA_NGF, 2);
                    oEETD.EndenergiebedarfKuehlungBefeuchtungspezifisch = Utilities.dec(oEnergyDIN18599.Cooling.fValue / oNonResidential.fA_NGF, 2);
                    oEETD.EndenergiebedarfLueftungspezifisch = Utilities.dec(oEnergyDIN18599.Ventilation.fValue / oNonResidential.fA_NGF, 2);
                    oEETD.EndenergiebedarfBeleuchtungspezifisch = Utilities.dec(oEnergyDIN18599.Lighting.fValue / oNonResidential.fA_NGF, 2);
                    oEETD.EndenergiebedarfEnergietraegerGesamtgebaeudespezifisch = Utilities.dec(oEnergyDIN18599.fValue / oNonResidential.fA_NGF, 2);
                    lstOut.Add(oEETD);
                }
            }

            return lstOut.ToArray();
        }

        /// <summary>
        /// Get all HeatingSystems from building
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <returns></returns>
        public static HeizungsanlageDaten[] AddHeatingSystem(DIN18599Building pBuilding)
        {
            List<HeizungsanlageDaten> lstOut = new List<HeizungsanlageDaten>();

            // One record is produced per generator of every heating unit, so a unit with two
            // generators yields two records, each with Anzahlbaugleiche 1.
            foreach (P5HeatGenerationUnit oUnit in pBuilding.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent oGenerator in oUnit.Generators)
                {
                    HeizungsanlageDaten oHeaterDaten = new HeizungsanlageDaten();

                    // The carrier comes from the generator's own energy source ID. When that ID
                    // resolves to nothing, GetEnergySource returns its null fallback and the
                    // primary energy factor below is written as 0.
                    P1EnergySource pES = pBuilding.GetEnergySource(oGenerator.strEnergySource);

                    oHeaterDaten.Anzahlbaugleiche = 1;
                    oHeaterDaten.Energietraeger = GetEnergySource(pES);
                    oHeaterDaten.Item = GetHeatGeneratorType(oGenerator);
                    // The rated output fQdot_N is rounded half to even to a whole number.
                    oHeaterDaten.Nennleistung = (int)Math.Round(oGenerator.fQdot_N);



                    if (pES == null)
                    {
                        oHeaterDaten.Primaerenergiefaktor = 0;
                    }
                    else
                        oHeaterDaten.Primaerenergiefaktor = Utilities.dec(pES.ff_p_notRenewable, 2);

                    // The construction year is read from the linked generator only when
                    // strGeneratorID is neither empty nor null. Otherwise the fixed year "2017" is
                    // written.
                    if (oGenerator.strGeneratorID != "" && oGenerator.strGeneratorID != null)
                        oHeaterDaten.WaermeerzeugerBaujahr = oGenerator.Generator.sGeneratorAge.ToString();
                    else
                        oHeaterDaten.WaermeerzeugerBaujahr = "2017"; //one modern heating System

                    lstOut.Add(oHeaterDaten);
                }
            }

            return lstOut.ToArray();
        }

        /// <summary>
        /// Lists DHW generators in two passes. The first pass takes each generator of every DHW
        /// unit except those of type P8DHWGeneratorLinkedToHeating. The second takes each heating
        /// generator whose fQ_outg_w_g value exceeds 0.0001. Both passes use the same
        /// construction-year rule as AddHeatingSystem and write Anzahlbaugleiche 1 without grouping
        /// identical generators.
        /// </summary>
        public static TrinkwarmwasseranlageDaten[] AddDHWSystem(DIN18599Building pBuilding)
        {
            List<TrinkwarmwasseranlageDaten> lstOut = new List<TrinkwarmwasseranlageDaten>();

            //DHW Generation
            foreach (P8DHWGenerationUnit oUnit in pBuilding.UnitDHW.Values)
            {
                foreach (P58HeatGeneratorComponent oGenerator in oUnit.Generators)
                {
                    TrinkwarmwasseranlageDaten oDaten = new TrinkwarmwasseranlageDaten();
                    oDaten.Anzahlbaugleiche = 1;

                    if (!(oGenerator is P8DHWGeneratorLinkedToHeating))
                    {
                        if (oGenerator.strGeneratorID != "" && oGenerator.strGeneratorID != null)
                            oDaten.TrinkwarmwassererzeugerBaujahr = oGenerator.Generator.sGeneratorAge.ToString();
                        else
                            oDaten.TrinkwarmwassererzeugerBaujahr = "2017"; //one modern DHW System
                        // The type comes from GetDHWGeneratorType; generators that match none of
                        // its tests get BrennwertkesselOelGas.
                        oDaten.Item = GetDHWGeneratorType(oGenerator);

                        lstOut.Add(oDaten);
                    }
                }
            }

            //Heating Generation for DHW
            foreach (P5HeatGenerationUnit oUnit in pBuilding.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent oGenerator in oUnit.Generators)
                {
                    // The small threshold treats a heating generator with practically no DHW
                    // output, such as 0.00005, as not serving DHW.
                    if (oGenerator.fQ_outg_w_g.fValue > 0.0001f)
                    {
                        TrinkwarmwasseranlageDaten oDaten = new TrinkwarmwasseranlageDaten();
                        oDaten.Anzahlbaugleiche = 1;
                        oDaten.Item = GetDHWGeneratorType(oGenerator);
                        if (oGenerator.strGeneratorID != "" && oGenerator.strGeneratorID != null)
                            oDaten.TrinkwarmwassererzeugerBaujahr = oGenerator.Generator.sGeneratorAge.ToString();
                        else
                            oDaten.TrinkwarmwassererzeugerBaujahr = "2017"; //one modern DHW System
                        lstOut.Add(oDaten);
                    }
                }
            }

            return lstOut.ToArray();
        }

        /// <summary>
        /// Produces one cooling record per unit that has at least one generator. Only the first
        /// generator, cast to P7ColdGeneratorComponent, describes the unit, so further generators
        /// of the same unit are not reported.
        /// </summary>
        private static KaelteanlageDaten[] AddCoolingSystem(DIN18599Building pBuilding)
        {
            List<KaelteanlageDaten> lstDaten = new List<KaelteanlageDaten>();
            foreach (P7ColdGenerationUnit oUnitDaten in pBuilding.UnitCooling.Values)
            {
                if (oUnitDaten.Generators.Count > 0)
                {
                    P7ColdGeneratorComponent oCooler = oUnitDaten.Generators[0] as P7ColdGeneratorComponent;
                    KaelteanlageDaten oDaten = new KaelteanlageDaten();
                    oDaten.KaelteerzeugerBauweise = GetKaelteerzeugerTypen(oUnitDaten, oCooler);
                    oDaten.KaelteerzeugerRegelung = GetKaelteerzeugerRegelungen(oUnitDaten, oCooler);
                    oDaten.RueckkuehlungBauweise = GetRueckkuehlungen(oUnitDaten, oCooler);
                    oDaten.KaelteverteilungPrimaerkreisTemperatur = GetKaelteTemperaturniveau(oUnitDaten, oCooler);
                    // Nennkaelteleistung comes from the unit's OperatingData.fQdot_c_x_max, not
                    // from the generator, rounded half to even.
                    oDaten.Nennkaelteleistung = (int)Math.Round(oUnitDaten.OperatingData.fQdot_c_x_max);
                    // Unlike heating and DHW, the cooling construction year is always read from
                    // the generator, with no fallback year.
                    oDaten.KaelteerzeugerBaujahr = oCooler.Generator.sGeneratorAge.ToString();
                    oDaten.Anzahlbaugleiche = 1;
                    // The carrier and the primary energy factor come from the generator's actual carrier.
                    P1EnergySource pES = pBuilding.GetEnergySource(oCooler.strEnergySource);
                    oDaten.Energietraeger = GetEnergySource(pES);
                    oDaten.Primaerenergiefaktor = Utilities.dec(pES.ff_p_notRenewable, 2);
                    lstDaten.Add(oDaten);
                }
            }
            return lstDaten.ToArray();
        }

        /// <summary>
        /// Each AC unit becomes one RLT record. Supply and exhaust flags are derived from the zones
        /// linked through OperatingData.ZoneRelationAir; the humidifier flags come from the unit's
        /// own members.
        /// </summary>
        private static RLTAnlagenDaten[] AddRLTSystem(DIN18599Building pBuilding)
        {
            List<RLTAnlagenDaten> lstDaten = new List<RLTAnlagenDaten>();
            foreach (P7ACSystemUnit oUnit in pBuilding.UnitAC.Values)
            {
                RLTAnlagenDaten oDaten = new RLTAnlagenDaten();
                oDaten.FunktionZuluft = GetRLTFunction_zuluft(pBuilding, oUnit);
                oDaten.FunktionAbluft = GetRLTFunction_abluft(pBuilding, oUnit);
                oDaten.WRGRueckwaermzahl = GetRLTWRGRueckwaermzahl(pBuilding, oUnit);
                oDaten.WRGRueckwaermzahlSpecified = true;
                oDaten.FunktionHeizregister = GetRLTFunction_heizregister(pBuilding, oUnit);
                oDaten.FunktionDampfbefeuchter = GetRLTFunction_dampfbefeuchter(pBuilding, oUnit);
                oDaten.FunktionWasserbefeuchter = GetRLTFunction_wasserbefeuchter(pBuilding, oUnit);
                oDaten.EnergietraegerBefeuchtung = GetRLTTraeger(pBuilding, oUnit);
                // The humidification carrier is always computed, but its Specified flag is set
                // only when the unit's humidification type is not NoHumidification.
                oDaten.EnergietraegerBefeuchtungSpecified = oUnit.enTypeHumidification != DIN18599DataModel.DIN18599Enumerations.P3Enums.HumidificationSystem.NoHumidification;
                oDaten.Anzahlbaugleiche = 1;
                lstDaten.Add(oDaten);
            }
            return lstDaten.ToArray();
        }

        /// <summary>
        /// Returns Stromnetzbezogen when the unit has no steam humidifier, or when the humidifier's
        /// energy source ID is null or empty. Otherwise the ID is resolved and mapped through
        /// GetEnergySource.
        /// </summary>
        private static Energietraegerenum GetRLTTraeger(DIN18599Building pBuilding, P7ACSystemUnit oUnit)
        {
            if (oUnit.SteamMoistener == null)
                return Energietraegerenum.Stromnetzbezogen;

            if (oUnit.SteamMoistener.strEnergySource == null)
                return Energietraegerenum.Stromnetzbezogen;

            if (oUnit.SteamMoistener.strEnergySource == String.Empty)
                return Energietraegerenum.Stromnetzbezogen;

            P1EnergySource pES = pBuilding.GetEnergySource(oUnit.SteamMoistener.strEnergySource);
            return GetEnergySource(pES);
        }

        private static bool GetRLTFunction_wasserbefeuchter(DIN18599Building pBuilding, P7ACSystemUnit oUnit)
        {
            // The water humidifier flag is true whenever a WaterMoistener object is present.
            return oUnit.WaterMoistener != null;
        }

        private static bool GetRLTFunction_heizregister(DIN18599Building pBuilding, P7ACSystemUnit oUnit)
        {
            // This flag depends only on the number of zone air relations: one or more gives true.
            return oUnit.OperatingData.ZoneRelationAir.Count > 0;
        }

        private static bool GetRLTFunction_dampfbefeuchter(DIN18599Building pBuilding, P7ACSystemUnit oUnit)
        {
            return oUnit.SteamMoistener != null;
        }

        /// <summary>
        /// Returns true as soon as one linked zone has exhaust air. A non-residential zone
        /// qualifies with ExtractionOnly or VentilationSystemWithSupplyAndExhaustAir. A residential
        /// zone qualifies when any of its mechanical ventilation domains has an enRVSystem whose
        /// underlying value is 0, 1 or 2.
        /// </summary>
        private static bool GetRLTFunction_abluft(DIN18599Building pBuilding, P7ACSystemUnit oUnit)
        {
            bool bRet = false;
            foreach(P0ZoneRelation oRelation in oUnit.OperatingData.ZoneRelationAir)
            {
                P0Zone pZone = pBuilding.GetZone(oRelation.strZoneID);
                if(pZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    if(pZone.ZoneVentilation.MechanicalVentilationForNonResZone != null)
                    {
                        if(pZone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == MechanicalVentilationInZone.ExtractionOnly ||
                            pZone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir)
                        {
                            return true;
                        }
                    }
                }
                if(!pZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    if(pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones != null)
                    {
                        foreach(P6RVDomain oDomian in pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                        {
                            RVSystem enRVSystem = oDomian.enRVSystem;
                            // Casting to uint and comparing with 2 accepts exactly the underlying
                            // values 0 to 2; a negative value would become a large unsigned number
                            // and fail.
                            if ((uint)enRVSystem <= 2u)
                            {
                                return true;
                            }
                        }
                    }
                }
            }

            return bRet;
        }

        /// <summary>
        /// Returns the recovery rate as a truncated whole percentage, so 0.75 gives 75. Units with
        /// NoHeatExchange report 0 whatever their fHeatRecoveryRate.
        /// </summary>
        private static int GetRLTWRGRueckwaermzahl(DIN18599Building pBuilding, P7ACSystemUnit oUnit)
        {
            if(oUnit.enumTypeHeatRecovery != (short)DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery.NoHeatExchange)
            {
                return (int) (oUnit.fHeatRecoveryRate * 100);
            }
            return 0;
        }

        /// <summary>
        /// Counterpart of GetRLTFunction_abluft for supply air. Non-residential zones qualify with
        /// ProvidingOnlySupplyAir or VentilationSystemWithSupplyAndExhaustAir; residential domains
        /// qualify with an enRVSystem value of 1, 2 or 3.
        /// </summary>
        private static bool GetRLTFunction_zuluft(DIN18599Building pBuilding, P7ACSystemUnit oUnit)
        {
            foreach (P0ZoneRelation oRelation in oUnit.OperatingData.ZoneRelationAir)
            {
                P0Zone pZone = pBuilding.GetZone(oRelation.strZoneID);
                if (pZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone != null)
                    {
                        if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == MechanicalVentilationInZone.ProvidingOnlySupplyAir ||
                            pZone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir)
                        {
                            return true;
                        }
                    }
                }
                if (!pZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    if (pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones != null)
                    {
                        foreach (P6RVDomain oDomian in pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                        {
                            RVSystem enRVSystem = oDomian.enRVSystem;
                            // Subtracting 1 before the unsigned comparison accepts 1, 2 and 3.
                            // Value 0 becomes -1, which as a uint is far above 2, and value 4
                            // becomes 3, which fails.
                            if ((uint)(enRVSystem - 1) <= 2u)
                            {
                                return true;
                            }
                        }
                    }
                }
            }

            return false;
        }

        /// <summary>
        /// Lists the non-roof elements of each zone whose heating-case neighbour, as seen from that
        /// zone, is outside, an unconditioned zone or ground. Elements of type Roof_SystemBoundary
        /// are left to AddBauteileRoof, which accepts them only next to outside. Such an element
        /// next to ground or an unconditioned zone therefore appears in neither list.
        /// </summary>
        public static BauteilOpakDaten[] AddBauteileOpak(P0Zone[] arrZones)
        {
            List<BauteilOpakDaten> lstDaten = new List<BauteilOpakDaten>();
            foreach (P0Zone oZone in arrZones)
            {
                foreach (P0ConstructionElement oCE in oZone.ConstructionElements.Values)
                {
                    BauteilOpakDaten oDaten = new BauteilOpakDaten();
                    // Adjacency is requested per zone through GetResultsForCe(oZone.strObjectID),
                    // so the same element can be classified differently for two zones.
                    DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo enAdjacentTo = oCE.GetResultsForCe(oZone.strObjectID).enAdjacentToCaseHeating;

                    switch (enAdjacentTo)
                    {
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside:
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneUnconditionedZone:
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround:
                            if (oCE.Fx.enumConstructionElementType != (short)ConstructionElementType.Roof_SystemBoundary)
                            {
                                // Orientation is converted by casting the stored short to
                                // Orientations; values outside the listed cases become N in
                                // GetOrientationEnum.
                                oDaten.Ausrichtung = GetOrientationEnum((Orientations)oCE.enumOrientation);
                                oDaten.Flaeche = (int)Math.Round(oCE.fA);
                                oDaten.Flaechenbezeichnung = GetCEName(oCE.strName);
                                // The U-value is passed with three digits, and the area above is
                                // rounded half to even to a whole number.
                                oDaten.UWert = Utilities.dec(oCE.ResultsParameter.fU, 3);
                                lstDaten.Add(oDaten);
                            }
                            break;
                    }
                }
            }
            return lstDaten.ToArray();
        }

        /// <summary>
        /// Collects roof entries that satisfy two conditions: the heating-case neighbour is outside
        /// and the element type is Roof_SystemBoundary. Roof records carry no orientation.
        /// </summary>
        public static BauteilDachDaten[] AddBauteileRoof(P0Zone[] arrZones)
        {
            List<BauteilDachDaten> lstDaten = new List<BauteilDachDaten>();
            foreach (P0Zone oZone in arrZones)
            {
                foreach (P0ConstructionElement oCE in oZone.ConstructionElements.Values)
                {
                    if (oCE.GetResultsForCe(oZone.strObjectID).enAdjacentToCaseHeating == DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside &&
                        oCE.Fx.enumConstructionElementType == (short)ConstructionElementType.Roof_SystemBoundary)
                    {
                        BauteilDachDaten oDaten = new BauteilDachDaten();
                        oDaten.Flaeche = (int)Math.Round(oCE.fA);
                        oDaten.Flaechenbezeichnung = GetCEName(oCE.strName);
                        oDaten.UWert = Utilities.dec(oCE.ResultsParameter.fU, 3);
                        lstDaten.Add(oDaten);
                    }
                }
            }
            return lstDaten.ToArray();
        }

        /// <summary>
        /// Lists every fenestration system of every element of each zone, whatever the element's
        /// adjacency. The orientation is the parent element's. U and g values are set only when the
        /// fenestration system has ResultsParameter; otherwise they keep their defaults.
        /// </summary>
        public static BauteilTransparentDaten[] AddBauteileTransparent(P0Zone[] arrZones)
        {
            List<BauteilTransparentDaten> lstDaten = new List<BauteilTransparentDaten>();
            foreach (P0Zone oZone in arrZones)
            {
                foreach (P0ConstructionElement oCE in oZone.ConstructionElements.Values)
                {
                    foreach (P0FenestrationSystem oFS in oCE.FenestrationSystems)
                    {
                        BauteilTransparentDaten oDaten = new BauteilTransparentDaten();
                        if (oFS.ResultsParameter != null)
                        {
                            oDaten.UWert = Utilities.dec(oFS.ResultsParameter.fU, 3);
                            oDaten.gWert = Utilities.dec(oFS.ResultsParameter.fg, 2);
                        }
                        oDaten.Flaechenbezeichnung = GetCEName(oFS.strName);
                        oDaten.Flaeche = (int)Math.Round(oFS.fA);
                        oDaten.Ausrichtung = GetOrientationEnum((Orientations)oCE.enumOrientation);
                        lstDaten.Add(oDaten);
                    }
                }
            }
            return lstDaten.ToArray();
        }

        /// <summary>
        /// Builds the diagram values per fA_NGF for net, final and primary energy by end use, each
        /// with one digit. Net and final values are plain ratios, while primary values are also
        /// divided by a PV factor.
        /// </summary>
        private static NWGAushangDaten GetNWGAushangDaten(DIN18599Building pBuilding, ResultsGEG20Building pGEGResults)
        {
            NWGAushangDaten oOut = new NWGAushangDaten();
            oOut.NutzenergiebedarfHeizungDiagramm = Utilities.dec(pGEGResults.NonResidential.NetEnergy_Exist.fHeating / pGEGResults.NonResidential.fA_NGF, 1);
            oOut.NutzenergiebedarfTrinkwarmwasserDiagramm = Utilities.dec(pGEGResults.NonResidential.NetEnergy_Exist.fDHW / pGEGResults.NonResidential.fA_NGF, 1);
            oOut.NutzenergiebedarfKuehlungBefeuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.NetEnergy_Exist.fCooling / pGEGResults.NonResidential.fA_NGF, 1);
            oOut.NutzenergiebedarfBeleuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.NetEnergy_Exist.fLighting / pGEGResults.NonResidential.fA_NGF, 1);
            oOut.NutzenergiebedarfLueftungDiagramm = Utilities.dec(pGEGResults.NonResidential.NetEnergy_Exist.fVentilation / pGEGResults.NonResidential.fA_NGF, 1);

            oOut.EndenergiebedarfHeizungDiagramm = Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Exist.fHeating / pGEGResults.NonResidential.fA_NGF, 1);
            oOut.EndenergiebedarfTrinkwarmwasserDiagramm = Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Exist.fDHW / pGEGResults.NonResidential.fA_NGF, 1);
            oOut.EndenergiebedarfKuehlungBefeuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Exist.fCooling / pGEGResults.NonResidential.fA_NGF, 1);
            oOut.EndenergiebedarfBeleuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Exist.fLighting / pGEGResults.NonResidential.fA_NGF, 1);
            oOut.EndenergiebedarfLueftungDiagramm = Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Exist.fVentilation / pGEGResults.NonResidential.fA_NGF, 1);

            // With the detailed PV method, the factor is 1. Otherwise it is (Q_p_exist +
            // fDeductionPVFromAdditionalCalculationOfGEG) / Q_p_exist. For example, Q_p_exist
            // 100000 and a deduction of 25000 give 1.25, so heating primary energy of 50000 over
            // an area of 1000 becomes 50 / 1.25 = 40. A Q_p_exist of 0 makes the factor
            // non-finite.
            float fRateOfPVElectricityToBeAccounted = (pBuilding.ResultsGEG20.NonResidential.PVResults.bUseDetailedMethod) ? 1.0f : ((pGEGResults.NonResidential.Q_p_exist.fValue + pGEGResults.NonResidential.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG) / pGEGResults.NonResidential.Q_p_exist.fValue);

            oOut.PrimaerenergiebedarfHeizungDiagramm = Utilities.dec(pGEGResults.NonResidential.Q_p_exist.fHeating / pGEGResults.NonResidential.fA_NGF / fRateOfPVElectricityToBeAccounted, 1);
            oOut.PrimaerenergiebedarfTrinkwarmwasserDiagramm = Utilities.dec(pGEGResults.NonResidential.Q_p_exist.fDHW / pGEGResults.NonResidential.fA_NGF / fRateOfPVElectricityToBeAccounted, 1);
            oOut.PrimaerenergiebedarfKuehlungBefeuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.Q_p_exist.fCooling / pGEGResults.NonResidential.fA_NGF / fRateOfPVElectricityToBeAccounted, 1);
            oOut.PrimaerenergiebedarfBeleuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.Q_p_exist.fLighting / pGEGResults.NonResidential.fA_NGF / fRateOfPVElectricityToBeAccounted, 1);
            oOut.PrimaerenergiebedarfLueftungDiagramm = Utilities.dec(pGEGResults.NonResidential.Q_p_exist.fVentilation / pGEGResults.NonResidential.fA_NGF / fRateOfPVElectricityToBeAccounted, 1);

            return oOut;
        }

        /// <summary>
        /// Splits the non-residential final energy of each carrier into heat and electricity, sums
        /// over carriers and divides by fA_NGF. Non-electrical carriers count entirely as heat. For
        /// an electrical carrier, the share of the heating, ventilation, DHW and cooling components
        /// in its building-wide total is counted as heat and the rest as electricity.
        /// </summary>
        private static void GetEnergieBedarfsdaten(ResultsGEG20Building pGEGResults, DIN18599Building pBuilding, out decimal dEndenergiebedarfWaermeNGF, out decimal dEndenergiebedarfStromNGF)
        {
            float fHeat, fElectric;

            fHeat = 0;
            fElectric = 0;
            foreach (ResultsEnEVEnergySummaryFinalEnergy data in pGEGResults.NonResidential.htFinalEnergyByEnergySource_Exist.Values)
            {
                P1EnergySource pES = pBuilding.GetEnergySource(data.strEnergySourceID);
                P1EnergyTotalValues oEnergies = null;
                if (pES.enumCategory == (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical)
                {
                    // The per-carrier breakdown is looked up in pBuilding.FinalEnergyHi under the
                    // same energy source ID and cast with as.
                    P1FinalEnergyValues oEnergyByEnergySource = pBuilding.FinalEnergyHi.FinalEnergyByEnergySource[data.strEnergySourceID] as P1FinalEnergyValues;
                    oEnergies = oEnergyByEnergySource.Q_f;
                    // For example, components summing to 600 out of a total of 1000 give
                    // fRatioComp 0.6, so a carrier value of 2000 adds 1200 to heat and 800 to
                    // electricity. The ratio comes from FinalEnergyHi, while the value it scales
                    // comes from the GEG results table.
                    float fRatioComp = (oEnergies.Q_h.fValue + oEnergies.Q_h_ac.fValue + oEnergies.Q_rv.fValue + oEnergies.Q_w.fValue + oEnergies.Q_c.fValue + oEnergies.Q_c_ac.fValue + oEnergies.Q_rc.fValue) / oEnergies.fValue;
                    fElectric += data.fValue * (1 - fRatioComp);
                    fHeat += data.fValue * fRatioComp;
                }
                else
                    fHeat += data.fValue;
            }

            // Negative totals are raised to 0 before they are divided by the area.
            fHeat = Math.Max(fHeat, 0);
            fElectric = Math.Max(fElectric, 0);
            // Both totals are divided by fA_NGF and passed with two digits; the caller stores them
            // as EndenergiebedarfWaermeNGF and EndenergiebedarfStromNGF.
            dEndenergiebedarfWaermeNGF = Utilities.dec(fHeat / pGEGResults.NonResidential.fA_NGF, 2);
            dEndenergiebedarfStromNGF = Utilities.dec(fElectric / pGEGResults.NonResidential.fA_NGF, 2);
        }

        /// <summary>
        /// Produces one entry per carrier in the non-residential existing-building table, with
        /// demands per fA_NGF and one digit. Carriers whose ID GetEnergySource cannot resolve are
        /// skipped, so the list can be shorter than the table. Entries follow the table's
        /// enumeration order.
        /// </summary>
        private static EndenergieEnergietraegerDaten[] GetEnergietraegerListeNWG(DIN18599Building pBuilding, ResultsGEG20Building pGEGResults)
        {
            List<EndenergieEnergietraegerDaten> lstOut = new List<EndenergieEnergietraegerDaten>();

            foreach (ResultsEnEVEnergySummaryFinalEnergy oEnergyDIN18599 in pGEGResults.NonResidential.htFinalEnergyByEnergySource_Exist.Values)
            {
                EndenergieEnergietraegerDaten oEETD = new EndenergieEnergietraegerDaten();
                P1EnergySource pES = pBuilding.GetEnergySource(oEnergyDIN18599.strEnergySourceID);
                if (pES != null)
                {
                    oEETD.Energietraegerbezeichnung = GetEnergySource(pES);
                    oEETD.Primaerenergiefaktor = Utilities.dec(pES.ff_p_notRenewable, 2);
                    oEETD.EndenergiebedarfHeizungspezifisch = Utilities.dec(oEnergyDIN18599.Heating.fValue / pGEGResults.NonResidential.fA_NGF, 1);
                    oEETD.EndenergiebedarfKuehlungBefeuchtungspezifisch = Utilities.dec(oEnergyDIN18599.Cooling.fValue / pGEGResults.NonResidential.fA_NGF, 1);
                    oEETD.EndenergiebedarfTrinkwarmwasserspezifisch = Utilities.dec(oEnergyDIN18599.DHW.fValue / pGEGResults.NonResidential.fA_NGF, 1);
                    oEETD.EndenergiebedarfBeleuchtungspezifisch = Utilities.dec(oEnergyDIN18599.Lighting.fValue / pGEGResults.NonResidential.fA_NGF, 1);
                    oEETD.EndenergiebedarfLueftungspezifisch = Utilities.dec(oEnergyDIN18599.Ventilation.fValue / pGEGResults.NonResidential.fA_NGF, 1);
                    oEETD.EndenergiebedarfEnergietraegerGesamtgebaeudespezifisch = Utilities.dec(oEnergyDIN18599.fValue / pGEGResults.NonResidential.fA_NGF, 1);
                    lstOut.Add(oEETD);
                }
            }

            return lstOut.ToArray();
        }

        /// <summary>
        /// Computes the area-weighted mean of the cooling automation class over non-residential
        /// zones: above 2.5 gives A, anything else B. For example, areas of 100 at class 3 and 100
        /// at class 2 average 2.5, which is not above 2.5, so the result is B. With no
        /// non-residential area, the float division is 0/0, which yields NaN, and NaN &gt; 2.5 is
        /// false, so the result is also B.
        /// </summary>
        private static AutomatisierungsgradTechnischesGebaeudemanagementenum GetAutomatisierunggsgradTGA(DIN18599Building pBuilding)
        {
            float fSumAreas = 0;
            float fSumValues = 0;
            foreach (P0Zone oZone in pBuilding.Zones.Values)
            {
                if (oZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    fSumAreas += oZone.ResultsParameterZone.fA_NGF;
                    fSumValues += oZone.ResultsParameterZone.fA_NGF * oZone.AutomationClassForZone.enumAutomationClassCooling;
                }
            }
            fSumValues /= fSumAreas;
            if (fSumValues > 2.5f)
                return AutomatisierungsgradTechnischesGebaeudemanagementenum.A;
            else
                return AutomatisierungsgradTechnischesGebaeudemanagementenum.B;
        }

        /// <summary>
        /// Area-weighted mean of the heating automation class over non-residential zones, with
        /// bands above 2.5 for A, above 1.5 for B and above 0.5 for C, else D. For example, 200 at
        /// class 3 and 100 at class 1 average 700 / 300 ≈ 2.33, which gives B. With zero area the
        /// mean is NaN, every comparison fails and the result is D.
        /// </summary>
        private static Automatisierungsgradenum GetAutomatisierungsgrad(DIN18599Building pBuilding)
        {
            float fSumAreas = 0;
            float fSumValues = 0;
            foreach (P0Zone oZone in pBuilding.Zones.Values)
            {
                if (oZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    fSumAreas += oZone.ResultsParameterZone.fA_NGF;
                    fSumValues += oZone.ResultsParameterZone.fA_NGF * oZone.AutomationClassForZone.enumAutomationClassHeating;
                }
            }
            fSumValues /= fSumAreas;
            if (fSumValues > 2.5f)
                return Automatisierungsgradenum.A;
            else if (fSumValues > 1.5f)
                return Automatisierungsgradenum.B;
            else if (fSumValues > 0.5f)
                return Automatisierungsgradenum.C;
            else
                return Automatisierungsgradenum.D;
        }

        /// <summary>
        /// Checks the name for empty strings
        /// </summary>
        /// <param name="strName">Name of the chk.</param>
        /// <returns></returns>
        private static String GetCEName(string strName)
        {
            // Trim is called on strName directly, so the name must not be null. A name consisting
            // only of spaces becomes "Bauteil".
            string strNameTrimmed = strName.Trim();
            if (strNameTrimmed == "")
                return "Bauteil";
            return strNameTrimmed;
        }

        /// <summary>
        /// Returns one zone's thermal-bridge surcharge when pZone is given, or the building-wide
        /// mean when it is null. In the zone case, each fixed mode maps to its constant;
        /// HeatBridgesIncluded and LinearThermalHeatCoefficients give 0, and unlisted modes fall
        /// through to the final 0.
        /// </summary>
        public static decimal GetHeatBridgeSurcharge(DIN18599Building pBuilding, P0Zone pZone = null)
        {
            if (pZone != null)
            {
                switch (pZone.enumModeThermalBridge)
                {
                    case (short)ConsiderationOfThermalBridges.HeatBridgesIncluded:
                        return 0.0m;
                    case (short)ConsiderationOfThermalBridges.Delta_U_wb_010:
                        return 0.1m;
                    case (short)ConsiderationOfThermalBridges.Delta_U_wb_015:
                        return 0.15m;
                    case (short)ConsiderationOfThermalBridges.Delta_U_wb_005:
                        return 0.05m;
                    case (short)ConsiderationOfThermalBridges.Delta_U_wb_003:
                        return 0.03m;
                    case (short)ConsiderationOfThermalBridges.Delta_U_wb_Calculated:
                        float f = pZone.fdelta_U_wb_calculated;
                        // The calculated value is formatted with three decimals and parsed back,
                        // with the current culture on both sides. For example, 0.0834 gives
                        // "0.083" and then 0.083m.
                        return decimal.Parse(f.ToString("n3"));
                    case (short)ConsiderationOfThermalBridges.LinearThermalHeatCoefficients:
                        return 0.0m;
                }
            }
            else
            {
                // Each zone's surcharge is weighted by ResultsParameterZone.A.fValue. For example,
                // 0.05 with weight 300 and 0.10 with weight 100 give (15 + 10) / 400 = 0.0625,
                // which is passed to Utilities.dec with three digits. If the weights sum to 0 or
                // less, the method returns 0.
                float fAreaSum = 0;
                float fSum = 0;
                foreach (P0Zone oZone in pBuilding.Zones.Values)
                {
                    fSum += (float) GetHeatBridgeSurcharge(pBuilding, oZone) * oZone.ResultsParameterZone.A.fValue;
                    fAreaSum += oZone.ResultsParameterZone.A.fValue;
                }
                if (fAreaSum > 0)
                    return Utilities.dec(fSum / fAreaSum, 3);
            }
            return 0.0m;
        }

        /// <summary>
        /// Maps a user-profile ID to a usage value by exact, case-sensitive string match. Any other
        /// ID, including a listed one with different casing, gets Item17sonstigeAufenthaltsraeume.
        /// GetZones calls this only for IDs that start with "u".
        /// </summary>
        public static Nutzungenum GetNutzung(string pObjectID)
        {
            switch (pObjectID)
            {
                case "u01_Single_Office":
                    return Nutzungenum.Item1Einzelbuero;
                case "u02_office_small":
                    return Nutzungenum.Item2GruppenbuerozweibissechsArbeitsplaetze;
                case "u03_office_big":
                    return Nutzungenum.Item3GrossraumbueroabsiebenArbeitsplaetze;
                case "u04_meeting_room":
                    return Nutzungenum.Item4BesprechungSitzungSeminar;
                case "u05_counter_area":
                    return Nutzungenum.Item5Schalterhalle;
                case "u06_retail_store_no_cooling":
                    return Nutzungenum.Item6EinzelhandelKaufhaus;
                case "u07_retail_store_with_cooling":
                    return Nutzungenum.Item7EinzelhandelKaufhausLebAbteilungmitKuehlprodukten;
                case "u08_classroom_school":
                    return Nutzungenum.Item8KlassenzimmerSchuleGruppenraumKindergarten;
                case "u09_auditorium":
                    return Nutzungenum.Item9HoersaalAuditorium;
                case "u10_bed_room":
                    return Nutzungenum.Item10Bettenzimmer;
                case "u11_hotel_room":
                    return Nutzungenum.Item11Hotelzimmer;
                case "u12_canteen":
                    return Nutzungenum.Item12Kantine;
                case "u13_restaurant":
                    return Nutzungenum.Item13Restaurant;
                case "u14_kitchen_in_nonresidental_buildings":
                    return Nutzungenum.Item14KuecheninNichtwohngebaeuden;
                case "u15_kitchen_prearrangement_storage":
                    return Nutzungenum.Item15KuecheVorbereitungLager;
                case "u16_toilet_sanitary_facilities":
                    return Nutzungenum.Item16WCundSanitaerraeumeinNichtwohngebaeuden;
                case "u17_miscellaneous_lounge":
                    return Nutzungenum.Item17sonstigeAufenthaltsraeume;
                case "u18_auxiliary_spaces":
                    return Nutzungenum.Item18NebenflaechenohneAufenthaltsraeume;
                case "u19_circulation_area":
                    return Nutzungenum.Item19Verkehrsflaechen;
                case "u20_storage_plant_archive":
                    return Nutzungenum.Item20LagerTechnikArchiv;
                case "u21_computer_centre":
                    return Nutzungenum.Item21Rechenzentrum;
                case "u22_1_CommercialAndIndustrialHall_RoughWork":
                    return Nutzungenum.Item221GewerblicheundindustrielleHallenschwereArbeit;
                case "u22_2_CommercialAndIndustrialHall_FineWork":
                    return Nutzungenum.Item222GewerblicheundindustrielleHallenmittelschwereArbeit;
                case "u22_workshop_assembly_production":
                    return Nutzungenum.Item223GewerblicheundindustrielleHallenleichteArbeit;
                case "u23_spectator_area":
                    return Nutzungenum.Item23Zuschauerbereich;
                case "u24_foyer":
                    return Nutzungenum.Item24TheaterFoyer;
                case "u25_stage":
                    return Nutzungenum.Item25Buehne;
                case "u26_fair_congress":
                    return Nutzungenum.Item26MesseKongress;
                case "u27_exhibition_room_museum":
                    return Nutzungenum.Item27AusstellungsraeumeundMuseum;
                case "u28_library_reading_room":
                    return Nutzungenum.Item28BibliothekLesesaal;
                case "u29_library_freehand":
                    return Nutzungenum.Item29BibliothekFreihandbereich;
                case "u30_library_repository":
                    return Nutzungenum.Item30BibliothekMagazinundDepot;
                case "u31_sports_hall":
                    return Nutzungenum.Item31Turnhalle;
                case "u32_parking_garage_private_office_use":
                    return Nutzungenum.Item32ParkhaeuserBueroundPrivatnutzung;
                case "u33_parking_garage_public_use":
                    return Nutzungenum.Item33ParkhaeuseroeffentlicheNutzung;
                case "u34_Sauna":
                    return Nutzungenum.Item34Saunabereich;
                case "u35_FitnessRoom":
                    return Nutzungenum.Item35Fitnessraum;
                case "u36_Laboratory":
                    return Nutzungenum.Item36Labor;
                case "u37_ExaminationAndTreatmentRooms":
                    return Nutzungenum.Item37UntersuchungsundBehandlungsraeume;
                case "u38_SpecialCare":
                    return Nutzungenum.Item38Spezialpflegebereiche;
                case "u39_CorridorsOfGeneralCareAreas":
                    return Nutzungenum.Item39FluredesallgemeinenPflegebereichs;
                case "u40_DoctorsSurgeriesAndTreatmentInstitutions":
                    return Nutzungenum.Item40ArztpraxenundTherapeutischePraxen;
                case "u41_StorehousesAndLogisticsBuildings":
                    return Nutzungenum.Item41LagerhallenLogistikhallen;
                default:
                    return Nutzungenum.Item17sonstigeAufenthaltsraeume;
            }
        }

        /// <summary>
        /// Maps an energy source to a carrier value. A null source gives
        /// WaermeErdwaermeGeothermieSolarthermieUmgebungswaerme. A standard source is matched by
        /// strObjectID, and a user-defined one by enumCategory. Anything unmatched, including an
        /// unknown standard ID, falls through to Stromnetzbezogen.
        /// </summary>
        public static Energietraegerenum GetEnergySource(P1EnergySource pES)
        {
            if (pES == null) return Energietraegerenum.WaermeErdwaermeGeothermieSolarthermieUmgebungswaerme;
            if (pES.bIsStandardEnergySource)
            {
                switch (pES.strObjectID)
                {
                    // Several IDs share a target: id_Wood, id_Biomass_EEWG and id_Biomass give
                    // Holz, and id_Electrical, id_Electrical_EnEV09 and id_RenewableElectrical
                    // give Stromnetzbezogen.
                    case "id_FuelOil":
                        return Energietraegerenum.Heizoel;
                    case "id_NaturalGas":
                        return Energietraegerenum.Erdgas;
                    case "id_LiquidGas":
                        return Energietraegerenum.Fluessiggas;
                    case "id_MineralCoal":
                        return Energietraegerenum.Steinkohle;
                    case "id_BrownCoal":
                        return Energietraegerenum.Braunkohle;
                    case "id_Wood":
                        return Energietraegerenum.Holz;
                    case "id_CoGen_Fossil":
                        return Energietraegerenum.NahFernwaermeausKWKfossilerBrennstoffGasfoermigeundfluessigeBrennstoffebzwEnergietraeger;
                    case "id_CoGen_Renewable":
                        return Energietraegerenum.NahFernwaermeausKWKerneuerbarerBrennstoffbzwEnergietraeger;
                    case "id_HeatPlant_Fossil":
                        return Energietraegerenum.NahFernwaermeausHeizwerkenfossilerBrennstoffGasfoermigeundfluessigeBrennstoffebzwEnergietraeger;
                    case "id_HeatPlant_Renewable":
                        return Energietraegerenum.NahFernwaermeausHeizwerkenerneuerbarerBrennstoffbzwEnergietraeger;
                    case "id_Electrical":
                        return Energietraegerenum.Stromnetzbezogen;
                    case "id_Environmental":
                        return Energietraegerenum.WaermeErdwaermeGeothermieSolarthermieUmgebungswaerme;
                    case "id_Biomass_Liquid":
                        return Energietraegerenum.Biooel;
                    case "id_Biomass_Gaseous":
                        return Energietraegerenum.Biogas;
                    case "id_Biomass_EEWG":
                        return Energietraegerenum.Holz;
                    case "id_Electrical_EnEV09":
                        return Energietraegerenum.Stromnetzbezogen;
                    case "id_Biomass":
                        return Energietraegerenum.Holz;
                    case "id_RenewableElectrical":
                        return Energietraegerenum.Stromnetzbezogen;
                }
            }
            else
            {
                // For user-defined sources, both district heating categories map to their
                // erneuerbarer variants, Fuel maps to Heizoel like Oil, and SolidFossilFuel maps
                // to Steinkohle.
                switch (pES.enumCategory)
                {
                    case (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Biogas:
                        return Energietraegerenum.Biogas;
                    case (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Biomass:
                        return Energietraegerenum.Holz;
                    case (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Biooil:
                        return Energietraegerenum.Biooel;
                    case (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.DistrictHeating_Cogeneration:
                        return Energietraegerenum.NahFernwaermeausKWKerneuerbarerBrennstoffbzwEnergietraeger;
                    case (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.DistrictHeating_HeatPlant:
                        return Energietraegerenum.NahFernwaermeausHeizwerkenerneuerbarerBrennstoffbzwEnergietraeger;
                    case (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical:
                        return Energietraegerenum.Stromnetzbezogen;
                    case (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Environmental:
                        return Energietraegerenum.WaermeErdwaermeGeothermieSolarthermieUmgebungswaerme;
                    case (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Oil:
                        return Energietraegerenum.Heizoel;
                    case (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Gas:
                        return Energietraegerenum.Erdgas;
                    case (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Fuel:
                        return Energietraegerenum.Heizoel;
                    case (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Renewable:
                        return Energietraegerenum.StromgebaeudenaherzeugtausPhotovoltaikWindkraft;
                    case (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.SolidFossilFuel:
                        return Energietraegerenum.Steinkohle;
                    case (short)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.DistrictCooling:
                        return Energietraegerenum.KaelteErdkaelteUmgebungskaelte;
                }
            }
            // Reached for unknown standard IDs and for unlisted categories.
            return Energietraegerenum.Stromnetzbezogen;
        }

        /// <summary>
        /// Each listed orientation maps to its own value; NotDefined and any value outside the enum
        /// return N.
        /// </summary>
        public static Ausrichtungenum GetOrientationEnum(Orientations pOrientation)
        {
            switch (pOrientation)
            {
                case Orientations.East:
                    return Ausrichtungenum.O;
                case Orientations.Horizontal:
                    return Ausrichtungenum.HOR;
                case Orientations.North:
                    return Ausrichtungenum.N;
                case Orientations.NorthEast:
                    return Ausrichtungenum.NO;
                case Orientations.NorthWest:
                    return Ausrichtungenum.NW;
                case Orientations.South:
                    return Ausrichtungenum.S;
                case Orientations.SouthEast:
                    return Ausrichtungenum.SO;
                case Orientations.SouthWest:
                    return Ausrichtungenum.SW;
                case Orientations.West:
                    return Ausrichtungenum.W;
                case Orientations.NotDefined:
                    return Ausrichtungenum.N;
                default:
                    return Ausrichtungenum.N;
            }
        }

        /// <summary>
        /// Maps a heat generator component to the heating generator type. The type tests run in
        /// order and the first match returns, so a component matching several tested types gets the
        /// earlier result. Boilers are refined by their boiler and burner fields, heat pumps by
        /// drive and then source type, and other generators by enumGenerationType. Anything
        /// unmatched, including a null pGen, ends at BrennwertkesselOelGas.
        /// </summary>
        public static HeizwaermeerzeugerTyp18599enum GetHeatGeneratorType(P58HeatGeneratorComponent pGen)
        {
            if (pGen is P58HeatGeneratorBoilerComponent)
            {
                P58HeatGeneratorBoilerComponent oBoiler = pGen as P58HeatGeneratorBoilerComponent;
                P58HeatGeneratorBoiler oBoilerGen = pGen.Generator as P58HeatGeneratorBoiler;
                // The boiler fields are read from pGen.Generator after an as-cast to
                // P58HeatGeneratorBoiler; enumBoilerType is cast to HgBoilerType for the switch.
                switch((HgBoilerType)oBoilerGen.enumBoilerType)
                {
                    case HgBoilerType.CondensingBoiler:
                    case HgBoilerType.CondensingCirculatoryCombinationBoiler:
                        {
                            // Enhanced and HTC condensing burners both give the verbessert
                            // condensing type; every other burner gives the plain condensing type.
                            if (oBoilerGen.enumCondensingBurnerType == (short)CondensingBurnerType.EnhancedCondensingBoiler || oBoilerGen.enumCondensingBurnerType == (short)CondensingBurnerType.HTC)
                                return HeizwaermeerzeugerTyp18599enum.BrennwertkesselOelGasverbessert;
                            return HeizwaermeerzeugerTyp18599enum.BrennwertkesselOelGas;
                        }
                    case HgBoilerType.BiomassBoiler:
                        {
                            if (oBoilerGen.enumBiomassBurnerType == (short)BiomassBurnerType.PelletBoiler)
                                return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsPelletkessel;
                            if (oBoilerGen.enumBiomassBurnerType == (short)BiomassBurnerType.ChipBoiler)
                                return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsHackschnitzelkessel;
                            return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsGeblaesekesselfossilerundbiogenerBrennstoff;
                        }
                    case HgBoilerType.VariableBoiler:
                        return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsUmstellWechselbrandkessel;
                    case HgBoilerType.SolidFuelBoiler:
                        return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsFeststoffkesselfossilerundbiogenerBrennstoff;
                    case HgBoilerType.LowTemperatureCirculatoryCombinationBoiler:
                        {
                            // For this boiler type, Standard and NoChimney have their own values,
                            // and every other enumBoilerTypeAdditional value gives
                            // NiedertemperaturHeizkesselalsKombikesselKSp.
                            if(oBoilerGen.enumBoilerTypeAdditional == (short)BoilerTypeAdditional.Standard)
                                return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsUmlaufwasserheizer;
                            if (oBoilerGen.enumBoilerTypeAdditional == (short)BoilerTypeAdditional.NoChimney)
                                return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsKombikesselDL;
                            return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsKombikesselKSp;
                        }
                    case HgBoilerType.LowTemperatureBoiler:
                        {
                            if(oBoilerGen.enumBoilerTypeAdditional == (short)BoilerTypeAdditional.NoChimney)
                                return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsGeblaesekessel;
                            if(oBoilerGen.enumBoilerTypeAdditional == (short)BoilerTypeAdditional.Exchange)
                                return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsGeblaesekesselmitBrennertausch;
                            return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsGasSpezialHeizkessel;
                        }
                    case HgBoilerType.StandardBoiler:
                        {
                            if(oBoilerGen.enumBoilerTypeAdditional == (short)BoilerTypeAdditional.Exchange)
                                return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsGeblaesekesselmitBrennertausch;
                            return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsGasSpezialHeizkessel;
                        }
                    default:
                        return HeizwaermeerzeugerTyp18599enum.BrennwertkesselOelGas;
                }
            }
            // District components and combined heat and power components map directly, without
            // reading any generator fields.
            if(pGen is P58HeatGeneratorDistrictComponent)
            {
                return HeizwaermeerzeugerTyp18599enum.FernNahwaerme;
            }
            if(pGen is P9CombinedHeatPowerGeneration)
            {
                return HeizwaermeerzeugerTyp18599enum.DezentraleKWKSystememotorischeSysteme;
            }
            // Hall heaters are split by enumHallDecentralType. DunkelstrahlerZU and WarmluftZU
            // have their own values, and every other type gives the Hellstrahler value.
            if (pGen is P58HeatGeneratorHallHeatingComponent)
            {
                P5HeatGeneratorHallHeatingDecentral oHallHeat =  pGen.Generator as P5HeatGeneratorHallHeatingDecentral;
                if(oHallHeat.enumHallDecentralType == (short)HallDecentralType.DunkelstrahlerZU)
                    return HeizwaermeerzeugerTyp18599enum.DezentraleHallenheizungdirekteAbgasabfuhrDunkelstrahler;
                if(oHallHeat.enumHallDecentralType == (short)HallDecentralType.WarmluftZU)
                    return HeizwaermeerzeugerTyp18599enum.DezentraleHallenheizungdirekteAbgasabfuhrWarmlufterzeuger;

                return HeizwaermeerzeugerTyp18599enum.DezentraleHallenheizungdirekteAbgasabfuhrHellstrahler;

            }

            // P6HeatGeneratorHeatPumpComponent is tested before P58HeatGeneratorHeatPumpComponent
            // and always maps to ElektrischangetriebeneAbluftWasserHeizungswaermepumpe.
            if(pGen is P6HeatGeneratorHeatPumpComponent)
            {
                return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserHeizungswaermepumpe;
            }

            if(pGen is P58HeatGeneratorHeatPumpComponent)
            {
                P58HeatGeneratorHeatPumpComponent oHP = pGen as P58HeatGeneratorHeatPumpComponent;
                P58HeatGeneratorHeatPump oHPGenerator = pGen.Generator as P58HeatGeneratorHeatPump;
                // Gas drive is checked first, so a gas-driven heat pump gets
                // GasmotorischangetriebeneLuftWasserHeizungswaermepumpe whatever its
                // enumHeatPumpType. Unlisted source types fall back to the Abluft value.
                if(oHPGenerator.enumHeatPumpDrive == (short)HeatPumpDrive.Gas)
                {
                    return HeizwaermeerzeugerTyp18599enum.GasmotorischangetriebeneLuftWasserHeizungswaermepumpe;
                }
                if(oHPGenerator.enumHeatPumpType == (short)HeatPumpType.AirAir)
                {
                    return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneAussenluftRaumluftHeizungswaermepumpe;
                }
                if (oHPGenerator.enumHeatPumpType == (short)HeatPumpType.AirWater)
                {
                    return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneLuftWasserHeizungswaermepumpe;
                }
                if (oHPGenerator.enumHeatPumpType == (short)HeatPumpType.BrineWater)
                {
                    return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneSoleWasserHeizungswaermepumpe;
                }
                if(oHPGenerator.enumHeatPumpType == (short)HeatPumpType.WaterWater)
                {
                    return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneWasserWasserHeizungswaermepumpe;
                }
                return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserHeizungswaermepumpe;
            }
            if(pGen is P58HeatGeneratorSolarComponent)
            {
                return HeizwaermeerzeugerTyp18599enum.SolaranlagenzurTrinkwassererwaermungundHeizungsunterstuetzungSolareKombianlagen;
            }
            if(pGen is P58HeatGeneratorSorptionHeatPumpComponent)
            {
                return HeizwaermeerzeugerTyp18599enum.SorptionsGaswaermepumpe;
            }
            if (pGen != null)
            {
                if (pGen.enumGenerationType == (short)P5HeatGenerationUnit.GenerationType.DecentralHeatingDevice)
                {
                    // Decentral devices use a direct cast of pGen.Generator to
                    // P5HeatGeneratorFuelDecentral, which throws InvalidCastException for a
                    // generator of another type. Decentral types not listed below fall through to
                    // the final default.
                    P5HeatGeneratorFuelDecentral oFuel = (P5HeatGeneratorFuelDecentral) pGen.Generator;
                    switch ((FuelDecentralType)oFuel.enumFuelDecentralType)
                    {
                        case FuelDecentralType.GAS_WALL_CHIMNEY:
                            return HeizwaermeerzeugerTyp18599enum.Gasraumheizerschornsteingebunden;
                        case FuelDecentralType.OIL_VAPORIZER:
                            return HeizwaermeerzeugerTyp18599enum.OelbefeuerterEinzelofenmitVerdampfungsbrenner;
                        case FuelDecentralType.IRON_OVEN:
                            return HeizwaermeerzeugerTyp18599enum.KohlebefeuertereisenerOfen;
                        case FuelDecentralType.TILE_OVEN:
                            return HeizwaermeerzeugerTyp18599enum.Kachelofen;
                        case FuelDecentralType.GAS_WALL_NO_CHIMNEY:
                            return HeizwaermeerzeugerTyp18599enum.GasraumheizerAussenwandGeraet;
                    }
                }
                else if (pGen.enumGenerationType == (short)P5HeatGenerationUnit.GenerationType.ElectricHeating)
                {
                    // Electric heating maps to one value without looking at the generator object.
                    return HeizwaermeerzeugerTyp18599enum.ZentralelektrischbeheizteWaermeerzeuger;

                }

            }
            
            return HeizwaermeerzeugerTyp18599enum.BrennwertkesselOelGas;
        }

        /// <summary>
        /// Grades with strict upper bounds: below 30 gives A, below 50 A1, and so on up to below
        /// 250 for G, else H. A value exactly on a bound goes to the next class, so 75.0 gives C,
        /// not B.
        /// </summary>
        public static Energieeffizienzklasseenum GetEnergieeffizienzklasse(float fValue)
        {
            if (fValue < 30.0f)
                return Energieeffizienzklasseenum.A;
            if (fValue < 50.0f)
                return Energieeffizienzklasseenum.A1;
            if (fValue < 75.0f)
                return Energieeffizienzklasseenum.B;
            if (fValue < 100.0f)
                return Energieeffizienzklasseenum.C;
            if (fValue < 130.0f)
                return Energieeffizienzklasseenum.D;
            if (fValue < 160.0f)
                return Energieeffizienzklasseenum.E;
            if (fValue < 200.0f)
                return Energieeffizienzklasseenum.F;
            if (fValue < 250.0f)
                return Energieeffizienzklasseenum.G;
            return Energieeffizienzklasseenum.H;
        }

        /// <summary>
        /// DHW counterpart of GetHeatGeneratorType, with the same order-dependent type tests and
        /// the same boiler refinements. Hall heaters and decentral devices are not tested. Near the
        /// end it checks whether pGen.Generator is P8DHWGeneratorElectric and whether the component
        /// is P8DHWGeneratorHeatedStorageComponent. Unmatched generators fall back to
        /// BrennwertkesselOelGas.
        /// </summary>
        public static TrinkwarmwassererzeugerTyp18599enum GetDHWGeneratorType(P58HeatGeneratorComponent pGen)
        {
            if (pGen is P58HeatGeneratorBoilerComponent)
            {
                P58HeatGeneratorBoilerComponent oBoiler = pGen as P58HeatGeneratorBoilerComponent;
                P58HeatGeneratorBoiler oBoilerGen = pGen.Generator as P58HeatGeneratorBoiler;
                switch ((HgBoilerType)oBoilerGen.enumBoilerType)
                {
                    case HgBoilerType.CondensingBoiler:
                    case HgBoilerType.CondensingCirculatoryCombinationBoiler:
                        {
                            if (oBoilerGen.enumCondensingBurnerType == (short)CondensingBurnerType.EnhancedCondensingBoiler || oBoilerGen.enumCondensingBurnerType == (short)CondensingBurnerType.HTC)
                                return TrinkwarmwassererzeugerTyp18599enum.BrennwertkesselOelGasverbessert;
                            return TrinkwarmwassererzeugerTyp18599enum.BrennwertkesselOelGas;
                        }
                    case HgBoilerType.BiomassBoiler:
                        {
                            if (oBoilerGen.enumBiomassBurnerType == (short)BiomassBurnerType.PelletBoiler)
                                return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsPelletkessel;
                            if (oBoilerGen.enumBiomassBurnerType == (short)BiomassBurnerType.ChipBoiler)
                                return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsHackschnitzelkessel;
                            return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsGeblaesekesselfossilerundbiogenerBrennstoff;
                        }
                    case HgBoilerType.VariableBoiler:
                        return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsUmstellWechselbrandkessel;
                    case HgBoilerType.SolidFuelBoiler:
                        return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsFeststoffkesselfossilerundbiogenerBrennstoff;
                    case HgBoilerType.LowTemperatureCirculatoryCombinationBoiler:
                        {
                            if (oBoilerGen.enumBoilerTypeAdditional == (short)BoilerTypeAdditional.Standard)
                                return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsUmlaufwasserheizer;
                            if (oBoilerGen.enumBoilerTypeAdditional == (short)BoilerTypeAdditional.NoChimney)
                                return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsKombikesselDL;
                            return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsKombikesselKSp;
                        }
                    case HgBoilerType.LowTemperatureBoiler:
                        {
                            if (oBoilerGen.enumBoilerTypeAdditional == (short)BoilerTypeAdditional.NoChimney)
                                return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsGeblaesekessel;
                            if (oBoilerGen.enumBoilerTypeAdditional == (short)BoilerTypeAdditional.Exchange)
                                return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsGeblaesekesselmitBrennertausch;
                            return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsGasSpezialHeizkessel;
                        }
                    case HgBoilerType.StandardBoiler:
                        {
                            if (oBoilerGen.enumBoilerTypeAdditional == (short)BoilerTypeAdditional.Exchange)
                                return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsGeblaesekesselmitBrennertausch;
                            return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsGasSpezialHeizkessel;
                        }
                    default:
                        return TrinkwarmwassererzeugerTyp18599enum.BrennwertkesselOelGas;
                }
            }
            if (pGen is P58HeatGeneratorDistrictComponent)
            {
                return TrinkwarmwassererzeugerTyp18599enum.FernNahwaerme;
            }
            if (pGen is P9CombinedHeatPowerGeneration)
            {
                return TrinkwarmwassererzeugerTyp18599enum.DezentraleKraftWaermeKopplungmotorischeSysteme;
            }

            if (pGen is P6HeatGeneratorHeatPumpComponent)
            {
                return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserWaermepumpe;
            }

            if (pGen is P58HeatGeneratorHeatPumpComponent)
            {
                P58HeatGeneratorHeatPumpComponent oHP = pGen as P58HeatGeneratorHeatPumpComponent;
                P58HeatGeneratorHeatPump oHPGenerator = pGen.Generator as P58HeatGeneratorHeatPump;
                if (oHPGenerator.enumHeatPumpDrive == (short)HeatPumpDrive.Gas)
                {
                    return TrinkwarmwassererzeugerTyp18599enum.GasmotorischangetriebeneLuftWasserWaermepumpe;
                }
                // For DHW, air/air heat pumps map to
                // ElektrischangetriebeneAbluftWasserWaermepumpe, which is also the value for
                // unlisted source types.
                if (oHPGenerator.enumHeatPumpType == (short)HeatPumpType.AirAir)
                {
                    return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserWaermepumpe;
                }
                if (oHPGenerator.enumHeatPumpType == (short)HeatPumpType.AirWater)
                {
                    return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneLuftWasserWaermepumpe;
                }
                if (oHPGenerator.enumHeatPumpType == (short)HeatPumpType.BrineWater)
                {
                    return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneSoleWasserWaermepumpe;
                }
                if (oHPGenerator.enumHeatPumpType == (short)HeatPumpType.WaterWater)
                {
                    return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneWasserWasserWaermepumpe;
                }
                return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserWaermepumpe;
            }
            if (pGen is P58HeatGeneratorSolarComponent)
            {
                return TrinkwarmwassererzeugerTyp18599enum.SolaranlagenzurTrinkwassererwaermung;
            }
            if (pGen is P58HeatGeneratorSorptionHeatPumpComponent)
            {
                return TrinkwarmwassererzeugerTyp18599enum.SorptionsGaswaermepumpe;
            }
            // This is the first test that reads a member of pGen, so a null generator throws
            // NullReferenceException here instead of reaching the default.
            if (pGen.Generator is P8DHWGeneratorElectric)
            {
                return TrinkwarmwassererzeugerTyp18599enum.ElektroDurchlauferhitzer;
            }
            if (pGen is P8DHWGeneratorHeatedStorageComponent)
            {
                return TrinkwarmwassererzeugerTyp18599enum.ElektrischbeheizterTrinkwarmwasserspeicher;
            }

            return TrinkwarmwassererzeugerTyp18599enum.BrennwertkesselOelGas;
        }


        public static Luftdichtheit18599enum GetAirTightnessCategory(P0Zone pZone)
        {
            switch (pZone.ZoneVentilation.enumAirTightness)
            {
                case (short)AirTightness.Category_I:
                    return Luftdichtheit18599enum.GebaeudekategorieI;
                case (short)AirTightness.Category_II:
                    return Luftdichtheit18599enum.GebaeudekategorieII;
                case (short)AirTightness.Category_III:
                    return Luftdichtheit18599enum.GebaeudekategorieIII;
                case (short)AirTightness.Category_IV:
                    return Luftdichtheit18599enum.GebaeudekategorieIV;
                default:
                    return Luftdichtheit18599enum.GebaeudekategorieIV;
            }
        }

        /// <summary>
        /// Maps a year to an age class through descending lower bounds, and the first bound the
        /// year reaches wins. For example, 1999 is below 2002 but at least 1995, so it gives
        /// Item19952002; 2002 itself also gives Item19952002, and 1900 gives bis1918.
        /// </summary>
        public static Altersklasseenum GetAltersklasseFromAge(short sAge)
        {
            if (sAge >= 2017)
                return Altersklasseenum.ab2017;
            if (sAge >= 2010)
                return Altersklasseenum.Item20102016;
            if (sAge >= 2003)
                return Altersklasseenum.Item20032009;
            if (sAge >= 2002)
                return Altersklasseenum.Item19952002;
            if (sAge >= 1995)
                return Altersklasseenum.Item19952002;
            if (sAge >= 1984)
                return Altersklasseenum.Item19841994;
            if (sAge >= 1979)
                return Altersklasseenum.Item19791983;
            if (sAge >= 1969)
                return Altersklasseenum.Item19691978;
            if (sAge >= 1958)
                return Altersklasseenum.Item19581968;
            if (sAge >= 1949)
                return Altersklasseenum.Item19491957;
            if (sAge >= 1919)
                return Altersklasseenum.Item19191948;
            return Altersklasseenum.bis1918;
        }

        /// <summary>
        /// Fills the residential renewable-energy fields from the Supplement2 measures. The EnEV
        /// measure is kept apart, all district heating/cooling measures are merged into one, and
        /// the rest are ranked by fDG, largest first, to fill slots 1 and 2. Items1 is then chosen
        /// from the remaining share and fEG_EnEV.
        /// </summary>
        public static void AddWohngebaeudeEEWG(Supplement2Result pSupplement, WohngebaeudeBedarfsDaten18599 pDaten, ResultsGEG20Building pBuildingResults)
        {
            List<Supplement2Measure> lstDatenEEWG = new List<Supplement2Measure>();

            Supplement2MeasureEnEV pScEnev = null;
            Supplement2MeasureDistrictHeatingCooling pDistrictHeatingNew = null;
            foreach (Supplement2Measure oMeasure in pSupplement.Measures)
            {
                if (!(oMeasure is Supplement2MeasureEnEV))
                {
                    if (oMeasure is Supplement2MeasureDistrictHeatingCooling)
                    {
                        // District heating measures are merged: the first one seen supplies fPA
                        // and the starting fDG, and each later one only adds its fDG. For example,
                        // fDG 0.2 and 0.15 become one entry with fDG 0.35. A new object holds the
                        // sum, so the measures in pSupplement stay unchanged.
                        if (pDistrictHeatingNew == null)
                        {
                            pDistrictHeatingNew = new Supplement2MeasureDistrictHeatingCooling();
                            pDistrictHeatingNew.fPA = oMeasure.fPA;
                            pDistrictHeatingNew.fDG = oMeasure.fDG;
                            lstDatenEEWG.Add(pDistrictHeatingNew);
                        }
                        else
                            pDistrictHeatingNew.fDG += oMeasure.fDG;
                    }
                    else
                        lstDatenEEWG.Add(oMeasure);
                }
                else
                    pScEnev = oMeasure as Supplement2MeasureEnEV;
            }

            // Sorts in descending order of fDG, because CompareTo is called on the second
            // argument. Sort is not stable for equal fDG values.
            lstDatenEEWG.Sort(delegate(Supplement2Measure pM1, Supplement2Measure pM2) { return pM2.fDG.CompareTo(pM1.fDG); });

            // Slot 1 is filled when there is at least one non-EnEV measure and slot 2 when there
            // are two or more; any further measures are not reported.
            if (lstDatenEEWG.Count >= 1)
            {
                pDaten.ArtderNutzungerneuerbarenEnergie1 = GetArtderNutzung(lstDatenEEWG[0]);
                pDaten.ArtderNutzungerneuerbarenEnergie1Specified = true;
                // Shares are fractions turned into whole percentages. For example, fDG 0.463 gives
                // 46, and fDG 0.3 with fPA 0.5 gives 60 for AnteilderPflichterfuellung1.
                pDaten.Deckungsanteil1 = (int)Math.Round(lstDatenEEWG[0].fDG * 100);
                pDaten.Deckungsanteil1Specified = true;
                pDaten.AnteilderPflichterfuellung1 = (int)Math.Round(lstDatenEEWG[0].fDG / lstDatenEEWG[0].fPA * 100);
                pDaten.AnteilderPflichterfuellung1Specified = true;
            }

            if (lstDatenEEWG.Count >= 2)
            {
                pDaten.ArtderNutzungerneuerbarenEnergie2 = GetArtderNutzung(lstDatenEEWG[1]);
                pDaten.ArtderNutzungerneuerbarenEnergie2Specified = true;
                pDaten.Deckungsanteil2 = (int)Math.Round(lstDatenEEWG[1].fDG * 100);
                pDaten.Deckungsanteil2Specified = true;
                pDaten.AnteilderPflichterfuellung2 = (int)Math.Round(lstDatenEEWG[1].fDG / lstDatenEEWG[1].fPA * 100);
                pDaten.AnteilderPflichterfuellung2Specified = true;
            }

            // The remaining share is 1 minus the sum of all fEG_* contributions except fEG_EnEV.
            // For example, contributions totalling 0.6 leave 0.4.
            float fRestMoeglichkeit;
            fRestMoeglichkeit = 1 - (pSupplement.fEG_Bio_fest + pSupplement.fEG_regK + pSupplement.fEG_WP + pSupplement.fEG_Bio_oel +
                                     pSupplement.fEG_KWK + pSupplement.fEG_WRG + pSupplement.fEG_Solar + pSupplement.fEG_Bio_gasKWK +
                                     pSupplement.fEG_FK + pSupplement.fEG_NFW + pSupplement.fEG_Electricity);
            // Without an EnEV measure, the flag is false and Items1 is the single pair true /
            // nichtverschaerftnachGEG34, whatever the remaining share.
            if (pScEnev == null)  //garnicht 
            {
                //2. nichterfuellung
                pDaten.verschaerftnachGEG45eingehalten = false;
                pDaten.Items1 = new object[] { true };
                pDaten.Items1ElementName = new[] { Items1ChoiceType1.nichtverschaerftnachGEG34 };
            }
            else
            {
                // Three outcomes are possible when an EnEV measure exists. A remaining share of at
                // least 1 with fEG_EnEV of at least 1 gives the single pair true /
                // nichtverschaerftnachGEG34. A positive remaining share that fEG_EnEV reaches,
                // such as 0.4 with fEG_EnEV 0.5, gives two integers. Anything else, such as
                // fEG_EnEV 0.3 against a remaining share of 0.4, writes false.
                if (fRestMoeglichkeit >= 1 && pSupplement.fEG_EnEV >= 1)  //verschaerft (100% und alle Massnahmen reingesetzt)
                {
                    pDaten.verschaerftnachGEG45eingehalten = true;
                    pDaten.verschaerftnachGEG45eingehaltenSpecified = true;
                    pDaten.Items1 = new object[] { true };
                    pDaten.Items1ElementName = new[] { Items1ChoiceType1.nichtverschaerftnachGEG34 };
                }
                else if (fRestMoeglichkeit > 0 && pSupplement.fEG_EnEV >= fRestMoeglichkeit) //verschaerft (weniger als 100% und Massnahmen)
                {
                    pDaten.verschaerftnachGEG45eingehalten = true;
                    pDaten.verschaerftnachGEG45eingehaltenSpecified = true;
                    // Both percentages are capped at 100 before rounding. For example, fDG 0.6
                    // with fPA 0.5 gives 120, which is capped to 100, and fDG 0.6 alone gives 60.
                    // They are named verschaerftnachGEG34 and AnforderungnachGEG16unterschritten,
                    // in that order.
                    pDaten.Items1 = new object[] { (int)Math.Round(Math.Min(100.0f, pScEnev.fDG / pScEnev.fPA * 100)),
                                                   (int)Math.Round(Math.Min(100.0f, pScEnev.fDG * 100))};
                    pDaten.Items1ElementName = new[] { Items1ChoiceType1.verschaerftnachGEG34,
                                                       Items1ChoiceType1.AnforderungnachGEG16unterschritten};

                }
                else
                {
                    //2. unterschreitung (alles rein gesetzt was ging aber es reicht immer noch nicht)
                    pDaten.verschaerftnachGEG45eingehalten = false;
                    pDaten.Items1 = new object[] { true };
                    pDaten.Items1ElementName = new[] { Items1ChoiceType1.nichtverschaerftnachGEG34 };
                }
            }
        }

        /// <summary>
        /// Non-residential counterpart of AddWohngebaeudeEEWG, with the same ranking into two slots
        /// and the same three-way choice for Items1.
        /// </summary>
        public static void AddNichtwohngebaeudeEEWG(Supplement2Result pSupplement, NichtwohngebaeudeBedarfsDaten pDaten, ResultsGEG20Building pBuildingResults)
        {
            // Every non-EnEV measure is listed on its own here, with no merging, so two district
            // heating measures can fill both slots.
            List<Supplement2Measure> lstSupplement2Measure = new List<Supplement2Measure>();

            Supplement2MeasureEnEV pScEnev = null;
            foreach (Supplement2Measure oMeasure in pSupplement.Measures)
            {
                if (!(oMeasure is Supplement2MeasureEnEV))
                {
                    lstSupplement2Measure.Add(oMeasure);
                }
                else
                    pScEnev = oMeasure as Supplement2MeasureEnEV;
            }
            // Same descending order by fDG as the residential method.
            lstSupplement2Measure.Sort(delegate(Supplement2Measure pM1, Supplement2Measure pM2) { return pM2.fDG.CompareTo(pM1.fDG); });

            if (lstSupplement2Measure.Count >= 1)
            {
                pDaten.ArtderNutzungerneuerbarenEnergie1 = GetArtderNutzung(lstSupplement2Measure[0]);
                pDaten.ArtderNutzungerneuerbarenEnergie1Specified = true;
                pDaten.Deckungsanteil1 = (int)Math.Round(lstSupplement2Measure[0].fDG * 100);
                pDaten.Deckungsanteil1Specified = true;
                // The ratio is computed only for a positive fPA, which keeps zero out of the
                // divisor.
                if (lstSupplement2Measure[0].fPA > 0)
                    pDaten.AnteilderPflichterfuellung1 = (int)Math.Round(lstSupplement2Measure[0].fDG / lstSupplement2Measure[0].fPA * 100);
                pDaten.AnteilderPflichterfuellung1Specified = true;
            }

            if (lstSupplement2Measure.Count >= 2)
            {
                pDaten.ArtderNutzungerneuerbarenEnergie2 = GetArtderNutzung(lstSupplement2Measure[1]);
                pDaten.ArtderNutzungerneuerbarenEnergie2Specified = true;
                pDaten.Deckungsanteil2 = (int)Math.Round(lstSupplement2Measure[1].fDG * 100);
                pDaten.Deckungsanteil2Specified = true;
                if(lstSupplement2Measure[1].fPA > 0)
                    pDaten.AnteilderPflichterfuellung2 = (int)Math.Round(lstSupplement2Measure[1].fDG / lstSupplement2Measure[1].fPA * 100);
                pDaten.AnteilderPflichterfuellung2Specified = true;
            }

            // The remaining share is computed from the same fEG_* contributions as on the
            // residential path.
            float fRestMoeglichkeit;
            fRestMoeglichkeit = 1 - (pSupplement.fEG_Bio_fest + pSupplement.fEG_regK + pSupplement.fEG_WP + pSupplement.fEG_Bio_oel +
                                     pSupplement.fEG_KWK+ pSupplement.fEG_WRG + pSupplement.fEG_Solar + pSupplement.fEG_Bio_gasKWK +
                                     pSupplement.fEG_FK + pSupplement.fEG_NFW + pSupplement.fEG_Electricity);
            if (pScEnev == null)  //garnicht 
            {
                //2. nichterfuellung
                pDaten.verschaerftnachGEG45eingehalten = false;
                pDaten.Items1 = new object[] { true };
                pDaten.Items1ElementName = new[] { Items1ChoiceType2.nichtverschaerftnachGEG34 };
            }
            else
            {
                // The thresholds match the residential method. In the middle outcome, the second
                // name is AnforderungnachGEG19unterschritten instead of the residential GEG16
                // name.
                if (fRestMoeglichkeit >= 1 && pSupplement.fEG_EnEV >= 1)  //verschaerft (100% und alle Massnahmen reingesetzt)
                {
                    pDaten.verschaerftnachGEG45eingehalten = true;
                    pDaten.verschaerftnachGEG45eingehaltenSpecified = true;
                    pDaten.Items1 = new object[] { false };
                    pDaten.Items1ElementName = new[] { Items1ChoiceType2.nichtverschaerftnachGEG34 };
                }
                else if (fRestMoeglichkeit > 0 && pSupplement.fEG_EnEV >= fRestMoeglichkeit) //verschaerft (weniger als 100% und Massnahmen)
                {
                    pDaten.verschaerftnachGEG45eingehalten = true;
                    pDaten.verschaerftnachGEG45eingehaltenSpecified = true;
                    pDaten.Items1 = new object[] { (int)Math.Round(Math.Min(100.0f, pScEnev.fDG / pScEnev.fPA * 100)),
                                                   (int)Math.Round(Math.Min(100.0f, pScEnev.fDG * 100))};
                    pDaten.Items1ElementName = new[] { Items1ChoiceType2.verschaerftnachGEG34,
                                                       Items1ChoiceType2.AnforderungnachGEG19unterschritten};

                }
                else
                {
                    //2. unterschreitung (alles rein gesetzt was ging aber es reicht immer noch nicht)
                    pDaten.verschaerftnachGEG45eingehalten = false;
                    pDaten.Items1 = new object[] { true };
                    pDaten.Items1ElementName = new[] { Items1ChoiceType2.nichtverschaerftnachGEG34 };
                }
            }
        }

        /// <summary>
        /// Maps a measure to a kind of renewable use by testing its runtime type in order. For
        /// biomass boilers, a positive fDG_fest takes precedence over a positive fDG_gas, and when
        /// neither is positive the result is fluessigeBiomasse. Both co-generation types share one
        /// value, and an unknown measure type gets Abwaerme.
        /// </summary>
        private static ArtderNutzungerneuerbarenEnergieenum GetArtderNutzung(Supplement2Measure pMeasure)
        {
            if (pMeasure is Supplement2MeasureBiomassBoiler)
            {
                if ((pMeasure as Supplement2MeasureBiomassBoiler).fDG_fest > 0)
                    return ArtderNutzungerneuerbarenEnergieenum.festeBiomasse;
                if ((pMeasure as Supplement2MeasureBiomassBoiler).fDG_gas > 0)
                    return ArtderNutzungerneuerbarenEnergieenum.gasfoermigeBiomasse;
                return ArtderNutzungerneuerbarenEnergieenum.fluessigeBiomasse;
            }
            if (pMeasure is Supplement2MeasureCoGenBiogas)
                return ArtderNutzungerneuerbarenEnergieenum.KraftWaermeKopplunghocheffKWKAnlage;
            if (pMeasure is Supplement2MeasureCoGenOther)
                return ArtderNutzungerneuerbarenEnergieenum.KraftWaermeKopplunghocheffKWKAnlage;
            if (pMeasure is Supplement2MeasureHeatPump)
                return ArtderNutzungerneuerbarenEnergieenum.GeothermieoderUmweltwaerme;
            if (pMeasure is Supplement2MeasureHeatRecovery)
                return ArtderNutzungerneuerbarenEnergieenum.Abwaerme;
            if (pMeasure is Supplement2MeasureRegCooling)
                return ArtderNutzungerneuerbarenEnergieenum.FernwaermeoderFernkaelte;
            if (pMeasure is Supplement2MeasureSolar)
                return ArtderNutzungerneuerbarenEnergieenum.solarthermischeAnlagen;
            if (pMeasure is Supplement2MeasureDistrictHeatingCooling)
                return ArtderNutzungerneuerbarenEnergieenum.FernwaermeoderFernkaelte;
            if (pMeasure is Supplement2MeasureEnEV)
                return ArtderNutzungerneuerbarenEnergieenum.MassnahmenzurEinsparungvonEnergie;
            if(pMeasure is Supplement2MeasureElectricity)
                return ArtderNutzungerneuerbarenEnergieenum.StromauserneuerbarenEnergien;
            return ArtderNutzungerneuerbarenEnergieenum.Abwaerme;
        }

        /// <summary>
        /// Locally generated electricity that is credited, rounded to whole kWh. The key check
        /// uses the same table that is read.
        /// </summary>
        private static int GetLocalRenewableElectricity(ResultsGEG20Building pBuilding, bool bResidential = false)
        {
            // If "id_Electrical" is absent, the method returns 0.
            if (bResidential ? pBuilding.Residential.htQfByEnergySource.ContainsKey("id_Electrical") : pBuilding.NonResidential.htFinalEnergyByEnergySource_Exist.ContainsKey("id_Electrical"))
            {
                if (bResidential)
                {
                    // The entry is cast with as, and its fQ_prod_x is rounded half to even; for
                    // example, 1234.5 gives 1234.
                    return (int)Math.Round((pBuilding.Residential.htQfByEnergySource["id_Electrical"] as ResultsEnEVFinalEnergyMonthly).fQ_prod_x.fValue);
                }
                else
                {
                    return (int)Math.Round((pBuilding.NonResidential.htFinalEnergyByEnergySource_Exist["id_Electrical"] as ResultsEnEVEnergySummaryFinalEnergy).fQ_prod_x.fValue);
                }
            }

            return 0;
        }


        /// <summary>
        /// True only when every generator of every heating unit has ambient type
        /// StandardBoundaryHeated or WithinZoneOrZones. With no generators at all, the result stays
        /// true.
        /// </summary>
        public static bool GetHeatingSystemInsideThermalHull(DIN18599Building pBuilding)
        {
            bool bAllInside = true;
            foreach (P5HeatGenerationUnit oUnitHeat in pBuilding.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent oGenComp in oUnitHeat.Generators)
                {
                    bAllInside = bAllInside && (oGenComp.AmbientTemperature.enumAmbientType == (short)HAmbientType.StandardBoundaryHeated ||
                                                oGenComp.AmbientTemperature.enumAmbientType == (short)HAmbientType.WithinZoneOrZones);
                }
            }
            return bAllInside;
        }

        /// <summary>
        /// Sums fV_s over all storage components of all heating units and truncates toward zero, so
        /// 150.6 plus 150.6 gives 301, not 301.2. With no storage the result is 0.
        /// </summary>
        public static int GetTotalHeatingStorageVolume(DIN18599Building pBuilding)
        {
            float fVolume = 0;
            foreach (P5HeatGenerationUnit oGenUnit in pBuilding.UnitHeating.Values)
            {
                foreach (P58StorageComponent oStorageCOmp in oGenUnit.Storage)
                {
                    fVolume += oStorageCOmp.fV_s;
                }
            }
            return (int)fVolume;
        }

        /// <summary>
        /// Same as the heating total, but over the storage components of the DHW units.
        /// </summary>
        public static int GetTotalDHWStorageVolume(DIN18599Building pBuilding)
        {
            float fVolume = 0;
            foreach (P8DHWGenerationUnit oGenUnit in pBuilding.UnitDHW.Values)
            {
                foreach (P58StorageComponent oStorageCOmp in oGenUnit.Storage)
                {
                    fVolume += oStorageCOmp.fV_s;
                }
            }
            return (int)fVolume;
        }

        /// <summary>
        /// True when any DHW circuit's first distribution has a circulation type other than
        /// WithoutCirculation. Further distributions of a circuit are not examined, and circuits
        /// without distributions are skipped.
        /// </summary>
        public static bool GetIsDHWCirculation(DIN18599Building pBuilding)
        {
            bool bRes = false;
            foreach (P8DHWCircuit oDWHCircuit in pBuilding.CircuitDHW.Values)
            {
                if (oDWHCircuit.Distributions.Count > 0)
                {
                    P8DHWDistribution pDist = oDWHCircuit.Distributions[0] as P8DHWDistribution;
                    bRes = bRes || (pDist.enumCirculation != (short)HdCirculationType.WithoutCirculation);
                }
            }
            return bRes;
        }

        /// <summary>
        /// Takes the highest of ftheta_VA, the operating flow temperature and the first monthly
        /// flow temperature over all water heating circuits, starting from -1. The bands are strict
        /// with a 0.0001 margin: 75 gives Item9070, exactly 70 gives Item7055, exactly 55 gives
        /// Item5545 and 30 gives Item3528. At 0.0001 or below, the result is Warmluftheizung when
        /// air heating circuits exist, else nurEinzelraumHeizgeraete.
        /// </summary>
        public static Heizkreisauslegungstemperaturenum GetHeatCircuitMaxTemperature(DIN18599Building pBuilding)
        {
            float fVlMax = -1.0f;

            foreach (P5Circuit oDWHCircuit in pBuilding.CircuitHeatWater.Values)
            {
                fVlMax = Math.Max(fVlMax, oDWHCircuit.ftheta_VA);
                fVlMax = Math.Max(fVlMax, oDWHCircuit.OperatingData.ftheta_VL);
                fVlMax = Math.Max(fVlMax, oDWHCircuit.OperatingData.Monthly[0].ftheta_VL);
            }

            if (fVlMax > 70.0001f)
            {
                return Heizkreisauslegungstemperaturenum.Item9070;
            }
            else if (fVlMax > 55.0001f)
            {
                return Heizkreisauslegungstemperaturenum.Item7055;
            }
            else if (fVlMax > 35.0001f)
            {
                return Heizkreisauslegungstemperaturenum.Item5545;
            }
            else if (fVlMax > 0.0001f)
            {
                return Heizkreisauslegungstemperaturenum.Item3528;
            }

            if (pBuilding.CircuitHeatAirRV.Count > 0)
                return Heizkreisauslegungstemperaturenum.Warmluftheizung;

            return Heizkreisauslegungstemperaturenum.nurEinzelraumHeizgeraete;
        }

        /// <summary>
        /// Sums one heat balance term over the twelve months of each zone, weighting month i by
        /// ResultsParameterZone.d_nutz[i], and truncates the total. sType 0 to 3 selects Q_T, Q_V,
        /// Q_S or Q_I_source; any other value adds nothing, so the result is 0. Zones without
        /// Q_h_b_a are skipped. For example, Q_T 100 in every month with weight 30 gives 12 × 3000
        /// = 36000.
        /// </summary>
        public static int GetSinksOrSources(P0Zone[] arrZones, short sType)
        {
            float fSum = 0;
            foreach (P0Zone oZone in arrZones)
            {
                if (oZone.P2Results.Q_h_b_a != null)
                {
                    for (int i = 0; i < 12; i++)
                    {
                        float fTime = oZone.ResultsParameterZone.d_nutz[i];
                        switch (sType)
                        {
                            case 0:
                                fSum += oZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_sink.Q_T.fValue * fTime;
                                break;
                            case 1:
                                fSum += oZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_sink.Q_V.fValue * fTime;
                                break;
                            case 2:
                                fSum += oZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_source.Q_S.fValue * fTime;
                                break;
                            case 3:
                                fSum += oZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_source.Q_I_source.fValue * fTime;
                                break;
                        }
                    }
                }
            }
            return (int)fSum;
        }

        /// <summary>
        /// Returns the smallest sGeneratorAge over all heating generators, never above the current
        /// year. With no generators, the result is the current year.
        /// </summary>
        public static short GetAgeHeatGenerator(DIN18599Building pBuilding)
        {
            short sOut;
            // DateTime.Now uses the local clock, so the starting value depends on the year in
            // which the code runs.
            DateTime localDate = DateTime.Now;
            sOut = (short)localDate.Year;
            foreach (P5HeatGenerationUnit oGenUnit in pBuilding.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent oGenerator in oGenUnit.Generators)
                {
                    sOut = Math.Min(sOut, oGenerator.Generator.sGeneratorAge);
                }
            }
            return sOut;
        }

        /// <summary>
        /// Returns the first zone, in the Zones enumeration order, that is both residential and
        /// heated, or null when none matches.
        /// </summary>
        public static P0Zone GetFirstResidentialZone(DIN18599Building pBuilding)
        {
            foreach (P0Zone oZone in pBuilding.Zones.Values)
            {
                if (!oZone.ResultsParameterZone.bIsNonResidentialZone && oZone.ResultsParameterZone.IsHeated)
                {
                    return oZone;
                }
            }
            return null;
        }

        /// <summary>
        /// Uses only the lighting domain with the greatest fA. Direct, DirectIndirect and Indirect
        /// map to their values; a zone without domains, or any other lighting type, gives
        /// keineBewertungderBeleuchtungvorhandenZoneWohnen.
        /// </summary>
        private static Beleuchtungsartenum getBeleuchtungsart(P0Zone pZone, DIN18599Building pBuilding)
        {
            if (pZone.LightingDomains.Count == 0)
                return Beleuchtungsartenum.keineBewertungderBeleuchtungvorhandenZoneWohnen;

            P4LightingDomain pLightingDomain = getLargestLightingDomain(pZone);

            if (pLightingDomain.ArtificialLighting.enumLigthingType == (short)LightingType.Direct)
                return Beleuchtungsartenum.direkt;
            if (pLightingDomain.ArtificialLighting.enumLigthingType == (short)LightingType.DirectIndirect)
                return Beleuchtungsartenum.direktindirekt;
            if (pLightingDomain.ArtificialLighting.enumLigthingType == (short)LightingType.Indirect)
                return Beleuchtungsartenum.indirekt;
            return Beleuchtungsartenum.keineBewertungderBeleuchtungvorhandenZoneWohnen;
        }

        /// <summary>
        /// Adds one lamp value per lighting domain, so the array can contain duplicates: two
        /// domains of type LEDinLEDLuminairesOthers give LEDLeuchten twice. Lamp types not listed
        /// add nothing, and an empty result becomes the single value
        /// keineBewertungderBeleuchtungZoneWohnen.
        /// </summary>
        private static Lampenartenum[] GetArtderBeleuchtung(P0Zone pZone, DIN18599Building pBuilding)
        {
            List<Lampenartenum> lstArtderBeleuchtung = new List<Lampenartenum>();
            foreach (P4LightingDomain oMyLightingDomain in pZone.LightingDomains.Values)
            {
                switch ((LampType)oMyLightingDomain.ArtificialLighting.enumLamp)
                {
                    case LampType.Incandescent:
                        lstArtderBeleuchtung.Add(Lampenartenum.GluehlampenundHalogengluehlampe);
                        break;
                    case LampType.Halogen:
                        lstArtderBeleuchtung.Add(Lampenartenum.GluehlampenundHalogengluehlampe);
                        break;
                    case LampType.FluorescentTubeCB:
                        lstArtderBeleuchtung.Add(Lampenartenum.LeuchtstofflampenstabfoermigKVGVVG);
                        break;
                    case LampType.FluorescentTubeLLB:
                        lstArtderBeleuchtung.Add(Lampenartenum.LeuchtstofflampenstabfoermigKVGVVG);
                        break;
                    case LampType.FluorescentTubeEB:
                        lstArtderBeleuchtung.Add(Lampenartenum.LeuchtstofflampenstabfoermigEVG);
                        break;
                    case LampType.FluorescentCompactCB:
                        lstArtderBeleuchtung.Add(Lampenartenum.LeuchtstofflampenkompaktexternesVGalleVG);
                        break;
                    case LampType.FluorescentCompactLLB:
                        lstArtderBeleuchtung.Add(Lampenartenum.LeuchtstofflampenkompaktexternesVGalleVG);
                        break;
                    case LampType.FluorescentCompactEB:
                        lstArtderBeleuchtung.Add(Lampenartenum.LeuchtstofflampenkompaktexternesVGalleVG);
                        break;
                    case LampType.FluorescentCompactIntegratedEB:
                        lstArtderBeleuchtung.Add(Lampenartenum.LeuchtstofflampenkompaktintegriertesEVG);
                        break;
                    case LampType.LED_RetrofitBulb:
                        lstArtderBeleuchtung.Add(Lampenartenum.LEDErsatzlampenstabundkolbenfoermig);
                        break;
                    case LampType.LEDinLEDLuminairesOthers:
                        lstArtderBeleuchtung.Add(Lampenartenum.LEDLeuchten);
                        break;
                    case LampType.LED_RetrofitTube:
                        lstArtderBeleuchtung.Add(Lampenartenum.LEDErsatzlampenstabundkolbenfoermig);
                        break;
                    case LampType.LEDinLEDLuminairesLightBand:
                        lstArtderBeleuchtung.Add(Lampenartenum.LEDErsatzlampenstabundkolbenfoermig);
                        break;
                }
            }
            if (lstArtderBeleuchtung.Count == 0)
            {
                lstArtderBeleuchtung.Add(Lampenartenum.keineBewertungderBeleuchtungZoneWohnen);
            }
            return lstArtderBeleuchtung.ToArray();
        }

        /// <summary>
        /// True when the largest lighting domain uses automatic presence control; zones without
        /// lighting domains give false.
        /// </summary>
        private static bool getBewegungsmelderInZone(P0Zone pZone, DIN18599Building pBuilding)
        {
            if (pZone.LightingDomains.Count == 0)
                return false;

            P4LightingDomain pLightingDomain = getLargestLightingDomain(pZone);

            return (pLightingDomain.LightingControl.enumC_prae_kon == (short)PresenceControlType.Automatic);
        }

        /// <summary>
        /// True when the largest lighting domain's daylight control is anything other than Manual;
        /// zones without lighting domains give false.
        /// </summary>
        private static bool getBewegungsmelderAmFenster(P0Zone pZone, DIN18599Building pBuilding)
        {
            if (pZone.LightingDomains.Count == 0)
                return false;

            P4LightingDomain pLightingDomain = getLargestLightingDomain(pZone);

            return (pLightingDomain.LightingControl.enumDaylightDependingControl != (short)DaylightDependingControl.Manual);
        }


        /// <summary>
        /// Collects the distinct shading values of all fenestration systems in the zone, using
        /// Contains to keep each value once. Systems without a ShadingSystem are ignored, and an
        /// empty result becomes KeinSonnenundoderBlendschutz.
        /// </summary>
        private static Sonnenschutzenum[] GetSonnenschutz(P0Zone pZone, DIN18599Building pBuilding)
        {
            List<Sonnenschutzenum> oDaten = new List<Sonnenschutzenum>();

            foreach (P0ConstructionElement oCE in pZone.ConstructionElements.Values)
            {
                foreach (P0FenestrationSystem oFS in oCE.FenestrationSystems)
                {
                    if (oFS.ShadingSystem != null)
                    {
                        Sonnenschutzenum enum2Add = GetSonnenschutz(oFS.ShadingSystem);
                        if (!oDaten.Contains(enum2Add))
                            oDaten.Add(enum2Add);
                    }
                }
            }

            if (oDaten.Count == 0)
                oDaten.Add(Sonnenschutzenum.KeinSonnenundoderBlendschutz);

            return oDaten.ToArray();
        }


        /// <summary>
        /// Starts from LightingDomains[0] and switches to another domain only when its fA is
        /// strictly greater, so on ties the earlier candidate is kept. Returns null for an empty
        /// collection, and its callers check Count before calling.
        /// </summary>
        private static P4LightingDomain getLargestLightingDomain(P0Zone pZone)
        {
            if (pZone.LightingDomains.Count == 0)
                return null;

            P4LightingDomain pLightingDomainOut = pZone.LightingDomains[0] as P4LightingDomain;

            foreach (P4LightingDomain pLightingDomain in pZone.LightingDomains.Values)
            {
                if (pLightingDomain.fA > pLightingDomainOut.fA)
                    pLightingDomainOut = pLightingDomain;
            }

            return pLightingDomainOut;
        }

        /// <summary>
        /// Automatic, Lightredirection and OnlyGlareProtection map to their values; None and any
        /// other control type give KeinSonnenundoderBlendschutz.
        /// </summary>
        private static Sonnenschutzenum GetSonnenschutz(P0ShadingSystem pShadingSystem)
        {
            switch ((ShadingType)pShadingSystem.enumControlShadingDevice)
            {
                case ShadingType.Automatic:
                    return Sonnenschutzenum.SonnenundoderBlendschutzautomatischbetrieben;
                case ShadingType.Lightredirection:
                    return Sonnenschutzenum.NurBlendschutzlichtlenkend;
                case ShadingType.None:
                    return Sonnenschutzenum.KeinSonnenundoderBlendschutz;
                case ShadingType.OnlyGlareProtection:
                    return Sonnenschutzenum.NurBlendschutz;
                default:
                    return Sonnenschutzenum.KeinSonnenundoderBlendschutz;
            }
        }

        /// <summary>
        /// Only compression chillers are refined by compressor kind; other generators and unlisted
        /// compressors give Sonstiges.
        /// </summary>
        private static KaelteerzeugerTypenum GetKaelteerzeugerTypen(P7ColdGenerationUnit pGenUnit, P7ColdGeneratorComponent pGen)
        {
            if (pGen is P7ColdGeneratorComponentCompressionChiller)
            {
                switch ((ChillerCompressor)pGen.Generator.enumCompressor)
                {
                    case ChillerCompressor.ReciprocatingScrollCompressor:
                        return KaelteerzeugerTypenum.KolbenundScrollverdichteranlagen;
                    case ChillerCompressor.RotaryScrewCompressor:
                        return KaelteerzeugerTypenum.Schraubenverdichteranlagen;
                    case ChillerCompressor.TurboCompressor:
                        return KaelteerzeugerTypenum.Turboverdichteranlagen;
                }
            }

            return KaelteerzeugerTypenum.Sonstiges;
        }

        /// <summary>
        /// Water-cooled compression chillers give WassergekuehltTrockenkuehler for Dry recooling
        /// and WassergekuehltVerdunstungskuehler for any other recooling. All other compression
        /// chillers give Kompaktbauweise for Compact or CompactPlusRecoolingSolar room systems and
        /// Splitbauweise otherwise. Generators that are not compression chillers give Sonstiges.
        /// </summary>
        private static Rueckkuehlungenum GetRueckkuehlungen(P7ColdGenerationUnit pGenUnit, P7ColdGeneratorComponent pGen)
        {
            if (pGen is P7ColdGeneratorComponentCompressionChiller)
            {
                if (pGen.Generator.enumCompressionChiller == (short)ChillerCompression.WaterCooled)
                {
                    if (pGen.Generator.enumRecooling == (short)ChillerRecooling.Dry)
                        return Rueckkuehlungenum.WassergekuehltTrockenkuehler;
                    else
                        return Rueckkuehlungenum.WassergekuehltVerdunstungskuehler;
                }
                if (pGen.Generator.enumRoomSystem == (short)RoomSystemType.Compact || pGen.Generator.enumRoomSystem == (short)RoomSystemType.CompactPlusRecoolingSolar)
                    return Rueckkuehlungenum.LuftgekuehltKompaktbauweise;
                else
                    return Rueckkuehlungenum.LuftgekuehltSplitbauweise;
            }

            return Rueckkuehlungenum.Sonstiges;
        }

        /// <summary>
        /// Room AC systems are direktverdampfend. Otherwise, a unit flow temperature above 6 gives
        /// ueber612, and 6 or below gives Item612oderkaelter; for example, 7 gives ueber612 and 6
        /// gives Item612oderkaelter.
        /// </summary>
        private static KaelteTemperaturniveauenum GetKaelteTemperaturniveau(P7ColdGenerationUnit pGenUnit, P7ColdGeneratorComponent pGen)
        {
            if (pGen.Generator.enumCompressionChiller == (short)ChillerCompression.RoomACSystem)
                return KaelteTemperaturniveauenum.direktverdampfend;

            if (pGenUnit.ftheta_VL > 8.0f)
                return KaelteTemperaturniveauenum.ueber612;

            if (pGenUnit.ftheta_VL > 6.0f)
                return KaelteTemperaturniveauenum.ueber612;

            return KaelteTemperaturniveauenum.Item612oderkaelter;
        }

        /// <summary>
        /// The control value is read from the unit's configuration and cast to the enum that
        /// matches the chiller's cooling kind: water-cooled, air-cooled, or otherwise the room AC
        /// enum. For water-cooled chillers, CylinderCutoff maps to invertergeregelt. Values not
        /// listed for a kind, and all generators that are not compression chillers, give einaus.
        /// </summary>
        private static KaelteerzeugerRegelungenum GetKaelteerzeugerRegelungen(P7ColdGenerationUnit pGenUnit, P7ColdGeneratorComponent pGen)
        {
            if (pGen is P7ColdGeneratorComponentCompressionChiller)
            {
                P7ColdGeneratorComponentCompressionChiller oComp = pGen as P7ColdGeneratorComponentCompressionChiller;
                if (oComp.Generator.enumCompressionChiller == (short)ChillerCompression.WaterCooled)
                {
                    switch ((ChillerCompressorControlWaterCooled)pGenUnit.OperatingData.Configuration.enumControlReciprocatingCompressor)
                    {
                        case ChillerCompressorControlWaterCooled.CylinderCutoff:
                            return KaelteerzeugerRegelungenum.invertergeregelt;
                        case ChillerCompressorControlWaterCooled.HotGasBypass:
                            return KaelteerzeugerRegelungenum.Heissgasbypassoderaehnliches;
                        case ChillerCompressorControlWaterCooled.MultistageOperation:
                            return KaelteerzeugerRegelungenum.mehrstufigschaltend;
                        case ChillerCompressorControlWaterCooled.TwoStepSychronized:
                            return KaelteerzeugerRegelungenum.einaus;
                    }
                }
                else if (oComp.Generator.enumCompressionChiller == (short)ChillerCompression.AirCooled)
                {
                    switch ((ChillerCompressorControlAirCooled)pGenUnit.OperatingData.Configuration.enumControlReciprocatingCompressor)
                    {
                        case ChillerCompressorControlAirCooled.TwoStepSychronized:
                            return KaelteerzeugerRegelungenum.einaus;
                        case ChillerCompressorControlAirCooled.MultistageOperation:
                            return KaelteerzeugerRegelungenum.mehrstufigschaltend;
                    }
                }
                else
                {
                    switch ((ChillerCompressorControlRoomACSystem)pGenUnit.OperatingData.Configuration.enumControlReciprocatingCompressor)
                    {
                        case ChillerCompressorControlRoomACSystem.TwoStepSychronizedOneZone:
                            return KaelteerzeugerRegelungenum.einaus;
                        case ChillerCompressorControlRoomACSystem.TwoStepSychronizedMultiZone:
                            return KaelteerzeugerRegelungenum.einaus;
                        case ChillerCompressorControlRoomACSystem.ContinousOneZone:
                        case ChillerCompressorControlRoomACSystem.ContinousMultiZone:
                            return KaelteerzeugerRegelungenum.invertergeregelt;
                    }
                }
            }

            return KaelteerzeugerRegelungenum.einaus;
        }
    }
}
