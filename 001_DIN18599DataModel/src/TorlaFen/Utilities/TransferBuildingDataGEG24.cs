/*
 * Fills a GEG 2024 certificate object (GEGDaten) from a DIN 18599 building model whose results are
 * already calculated. The two public entry points, one for non-residential and one for residential
 * buildings, create the building-related and certificate sub-objects and set the issue reason from
 * the existing-building flag. They then hand off to AddNonResidentialData or AddResidentialData.
 * Those methods read pBuilding.ResultsGEG20 plus the zones, units and circuits of the model, and
 * call private converters that map model enums and component classes to schema enums and build
 * arrays of envelope parts, generators, zones and energy carriers. Most energy totals are divided
 * by the reference area (fA_NGF or fA_N) before they are stored. The class is static and has no
 * fields, so all output goes into the objects passed in.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Runtime.InteropServices;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.EnEV;
using Kontrollsystem_GEG_2024;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;

namespace TorlaFen.Utilities
{

    /// <summary>
    /// ComVisible(true) exposes the static class to COM, and ClassInterfaceType.AutoDual asks the
    /// runtime for a generated dual class interface, so the public methods below are part of that
    /// interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public static class TransferBuildingDataGEG24
    {
        /// <summary>
        /// AddDataToDatasetNonResBuilding
        /// </summary>
        public static void SetGEGDataObjectFromDIN1899Building_NonResidential(GEGDaten pDataObject, DIN18599Building pBuilding)
        {
            // Both entry points write into pDataObject step by step; an exception stops partway,
            // is written to the console and is rethrown.
            var gegResult = pBuilding.ResultsGEG20;
            // The results object is read once and passed down. Every per-area value written later
            // divides a field of its NonResidential part by fA_NGF, so these results must be
            // calculated before this method runs.
            try
            {
                // Gebaeudebezogene Daten
                pDataObject.GebaeudebezogeneDaten = new GebaeudebezDaten();
                // The notice diagram data are built first and come only from the non-residential
                // results; the residential entry point never sets NWGDiagrammDaten.
                pDataObject.GebaeudebezogeneDaten.NWGDiagrammDaten = GetNWGAushangDaten(pBuilding, gegResult);

                // Energieausweisdaten
                pDataObject.EnergieausweisDaten = new anonymeGEGDaten();
                // The issue reason depends only on the existing-building flag: an existing
                // building is reported as modernisation or extension, every other building as new
                // construction.
                if (pBuilding.InputEnEV.bIsExistingBuilding)
                {
                    pDataObject.EnergieausweisDaten.Ausstellungsanlass = Anlassenum.ModernisierungErweiterung;
                }
                else
                {
                    pDataObject.EnergieausweisDaten.Ausstellungsanlass = Anlassenum.Neubau;
                }
                // DatenerhebungAussteller is written as false here, and the residential entry
                // point writes the same value.
                pDataObject.EnergieausweisDaten.DatenerhebungAussteller = false;

                // The non-residential data object is linked into Item before it is filled, so
                // AddNonResidentialData fills the instance the certificate already points to.
                NichtwohngebaeudeDaten nichtWohngebDaten = new NichtwohngebaeudeDaten();
                pDataObject.EnergieausweisDaten.Item = nichtWohngebDaten;
                // pDataObject is passed as well because AddNonResidentialData also writes into
                // GebaeudebezogeneDaten and EnergieausweisDaten, which both exist at this point.
                AddNonResidentialData(pDataObject, nichtWohngebDaten, pBuilding, gegResult, pDataObject.EnergieausweisDaten);
            }
            catch (Exception e)
            {
                // Only the message goes to the console; the bare throw rethrows the same exception
                // with its original stack trace, and anything already written into pDataObject
                // stays there.
                System.Console.WriteLine(e.Message);
                throw;
            }
        }

        /// <summary>
        /// Residential counterpart of the entry point above. The certificate setup is the same, but
        /// the demand data are built around one zone, the first heated residential zone, and no
        /// notice diagram data are produced.
        /// </summary>
        public static void SetGEGDataObjectFromDIN1899Building_Residential(GEGDaten pDataObject, DIN18599Building pBuilding)
        {
            var gegResult = pBuilding.ResultsGEG20;

            try
            {
                // Gebaeudebezogene Daten
                pDataObject.GebaeudebezogeneDaten = new GebaeudebezDaten();

                // Energieausweisdaten
                pDataObject.EnergieausweisDaten = new anonymeGEGDaten();
                if (pBuilding.InputEnEV.bIsExistingBuilding)
                {
                    pDataObject.EnergieausweisDaten.Ausstellungsanlass = Anlassenum.ModernisierungErweiterung;
                }
                else
                {
                    pDataObject.EnergieausweisDaten.Ausstellungsanlass = Anlassenum.Neubau;
                }
                pDataObject.EnergieausweisDaten.DatenerhebungAussteller = false;

                // The residential data object is linked through Item before it is filled, as on
                // the non-residential path.
                var wohngebDaten = new WohngebaeudeDaten();
                pDataObject.EnergieausweisDaten.Item = wohngebDaten;

                // GetFirstResidentialZone returns null when no zone is both residential and
                // heated. AddResidentialData then throws a NullReferenceException on its first
                // access to pZone, and the catch below prints and rethrows it.
                P0Zone pZone = GetFirstResidentialZone(pBuilding);
                AddResidentialData(wohngebDaten, pBuilding, pZone, gegResult, pDataObject.EnergieausweisDaten);
            }
            catch (Exception e)
            {
                System.Console.WriteLine(e.Message);
                throw;
            }
        }

        /// <summary>
        /// Fills the non-residential demand data and several shared certificate fields. Totals come
        /// from pGEGResults.NonResidential and are divided by fA_NGF. Envelope, zone and plant
        /// arrays are built from all zones and units of pBuilding. At the end, fuel names and
        /// ventilation flags are set on the certificate. pDataObject.GebaeudebezogeneDaten must
        /// already exist when this is called.
        /// </summary>
        public static void AddNonResidentialData(GEGDaten pDataObject, NichtwohngebaeudeDaten oNichtwohngebaeudeDaten,
            DIN18599Building pBuilding, ResultsGEG20Building pGEGResults, anonymeGEGDaten energieausweisDaten)
        {
            // Emissions per m² of net floor area. For example, 25000 kg over 1000 m² gives 25,
            // which is passed to Utilities.dec with two digits.
            energieausweisDaten.Treibhausgasemissionen = Utilities.dec(pGEGResults.NonResidential.fCO2_exist / pGEGResults.NonResidential.fA_NGF, 2);
            
            // Math.Round with zero digits uses banker's rounding by default, so 1234.5 m² becomes
            // 1234 and 1235.5 becomes 1236 before the int cast.
            oNichtwohngebaeudeDaten.Nettogrundflaeche = (int)Math.Round(pGEGResults.NonResidential.fA_NGF, 0);

            // Bedarfsberechnung
            NichtwohngebaeudeBedarfsDaten oBedarfsConfig = new NichtwohngebaeudeBedarfsDaten();
            // The demand configuration is linked into Item first and then filled in place field by
            // field.
            oNichtwohngebaeudeDaten.Item = oBedarfsConfig;
            // Gross volume is rounded to a whole number in the same way as the floor area.
            oBedarfsConfig.Bruttovolumen = (int)Math.Round(pGEGResults.NonResidential.fV_e, 0);

            // Bauteilliste Opak
            P0Zone[] arrZones = new P0Zone[pBuilding.Zones.Count];
            // The zone dictionary is copied to an array in its enumeration order. The envelope,
            // sink and zone helpers below all take this array, and index 0 supplies the air
            // tightness.
            pBuilding.Zones.Values.CopyTo(arrZones, 0);
            // Opaque parts of every zone go into one list, so the non-residential record describes
            // the envelope of all zones together.
            oBedarfsConfig.BauteilOpak = AddBauteileOpak(arrZones);

            // Bauteilliste transparent
            oBedarfsConfig.BauteilTransparent = AddBauteileTransparent(arrZones);

            // Bauteil Dach
            oBedarfsConfig.BauteilDach = AddBauteileRoof(arrZones);

            // Called without a zone, GetHeatBridgeSurcharge returns the surcharge averaged over
            // all zones and weighted by each zone's area A.
            oBedarfsConfig.Waermebrueckenzuschlag = GetHeatBridgeSurcharge(pBuilding);
            // Stores whether the maximum mean U-values are kept. The Specified flag on the next
            // line makes the serializer write the value even when it is false.
            oBedarfsConfig.mittlereWaermedurchgangskoeffizienten = pGEGResults.NonResidential.bIsMaxMeanUValueNotExceeded;
            oBedarfsConfig.mittlereWaermedurchgangskoeffizientenSpecified = true;

            // Type 0 selects transmission sinks. The residential path also asks for types 1 to 3,
            // while this path writes only transmission.
            oBedarfsConfig.Transmissionswaermesenken = GetSinksOrSources(arrZones, 0);
            // Air tightness comes from the first zone of the array alone. With no zones the array
            // is empty and indexing it throws.
            oBedarfsConfig.Luftdichtheit = GetAirTightnessCategory(arrZones[0]);

            // In-/exklusivberechnung nicht-wohngeb van zonen
            oBedarfsConfig.Zone = GetZoneArray(pBuilding, arrZones, pGEGResults);

            // Überführung Heizsystem
            oBedarfsConfig.Heizsystem = AddHeatingSystem(pBuilding);
            // Heating storage volume, design temperature class and location inside the thermal
            // envelope are summarised over all heating units and circuits of the building at once.
            oBedarfsConfig.PufferspeicherNenninhalt = GetTotalHeatingStorageVolume(pBuilding);
            oBedarfsConfig.Auslegungstemperatur = GetHeatCircuitMaxTemperature(pBuilding);
            oBedarfsConfig.HeizsysteminnerhalbHuelle = GetHeatingSystemInsideThermalHull(pBuilding);

            // Überführung DHW
            oBedarfsConfig.Warmwasserbereitungssystem = AddDHWSystem(pBuilding);
            // DHW storage is summed over DHW units only. Storage that belongs to heating units is
            // already counted in PufferspeicherNenninhalt.
            oBedarfsConfig.TrinkwarmwasserspeicherNenninhalt = GetTotalDHWStorageVolume(pBuilding);
            oBedarfsConfig.TrinkwarmwasserverteilungZirkulation = GetIsDHWCirculation(pBuilding);

            // Überführung Kälte
            oBedarfsConfig.Kaelteanlage = AddKaelteanlageDaten(pBuilding);
            // Überführung Lufttechnik
            oBedarfsConfig.DeckungsanteilRLTKuehlung = 1;
            // Like the ventilation cooling share set just above, the direct room cooling share is
            // a fixed 1 and is not derived from the model.
            oBedarfsConfig.DeckungsanteilDirekteRaumkuehlung = 1;
            // One RLT entry is produced for each air-conditioning unit in UnitAC.
            oBedarfsConfig.RLTSystem = AddRLTAnlagenDaten(pBuilding);

            // Both automation grades are area-weighted over the non-residential zones: the first
            // uses each zone's heating automation class, the second its cooling automation class.
            oBedarfsConfig.Automatisierungsgrad = GetAutomatisierungsgrad(pBuilding);
            oBedarfsConfig.AutomatisierungsgradTechnischesGebaeudemanagement = GetAutomatisierungsgradTGA(pBuilding);

            // false selects the non-residential final energy table for the credited PV
            // electricity, which comes back as a whole number.
            oBedarfsConfig.angerechneterlokalererneuerbarerStrom = GetPVResult(pGEGResults, false);
            oBedarfsConfig.angerechneterlokalererneuerbarerStromSpecified = true;

            // Überführung EnergietraegerListe
            oBedarfsConfig.EnergietraegerListe = GetEnergietraegerListeNWG(pBuilding, pGEGResults);

            // The two outputs split the final energy into a heat-related part and an electricity
            // part, each per m² of net floor area; GetEmmisionsfaktoren shows how each electrical
            // source is divided between them.
            decimal emissionsfaktorWoodAndBiofuel, emissionsfaktorElectricity;
            GetEmmisionsfaktoren(pGEGResults, pBuilding, out emissionsfaktorWoodAndBiofuel, out emissionsfaktorElectricity);
            // The first output, named for wood and biofuel, holds the heat-related share and feeds
            // the heat final-energy field. The second feeds the electricity field.
            oBedarfsConfig.EndenergiebedarfWaermeNGF = emissionsfaktorWoodAndBiofuel;
            oBedarfsConfig.EndenergiebedarfStromNGF = emissionsfaktorElectricity;

            // Überführung EinZonenModell
            oBedarfsConfig.EinZonenModell = pGEGResults.bSimplifiedCalculationForNRBuildingsIsApplied;

            // Simplified data collection is never claimed on this path.
            oBedarfsConfig.VereinfachteDatenaufnahme = false;
            // Actual primary energy and the existing-building maximum are both per m² and are
            // written for every building. The new-building maximum appears only in the Items list
            // below.
            oBedarfsConfig.PrimaerenergiebedarfNGF = Utilities.dec(pGEGResults.NonResidential.fQ_p_exist / pGEGResults.NonResidential.fA_NGF,2);
            oBedarfsConfig.PrimaerenergiebedarfHoechstwertBestand = Utilities.dec(pGEGResults.NonResidential.fQ_p_max_ExistingBuildings / pGEGResults.NonResidential.fA_NGF, 2);
            // ItemsElementName and Items are paired by position for the serializer's choice
            // handling. Each name must sit at the same index as its value, and both arrays must
            // have the same length.
            if (pBuilding.InputEnEV.bIsExistingBuilding)
            {
                // Existing buildings get two reference values, final energy and emissions, each
                // divided by fA_NGF.
                oBedarfsConfig.ItemsElementName = new ItemsChoiceType3[]
                {
                    ItemsChoiceType3.EndenergiebedarfHoechstwertBestand,
                    ItemsChoiceType3.TreibhausgasemissionenHoechstwertBestand
                };
                oBedarfsConfig.Items = new decimal[]
                {
                    Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Reference.fValue / pGEGResults.NonResidential.fA_NGF, 2),
                    Utilities.dec(pGEGResults.NonResidential.CO2_Reference.fValue / pGEGResults.NonResidential.fA_NGF, 2)
                };
            }
            else
            {
                // New buildings get three values. The final energy and emission values are the
                // same reference results as above; only the new-building primary energy maximum is
                // added in front.
                oBedarfsConfig.ItemsElementName = new ItemsChoiceType3[]
                {
                    ItemsChoiceType3.PrimaerenergiebedarfHoechstwertNeubau,
                    ItemsChoiceType3.EndenergiebedarfHoechstwertNeubau,
                    ItemsChoiceType3.TreibhausgasemissionenHoechstwertNeubau
                };
                oBedarfsConfig.Items = new decimal[]
                {
                    Utilities.dec(pGEGResults.NonResidential.fQ_p_max_NewBuildings / pGEGResults.NonResidential.fA_NGF, 2),
                    Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Reference.fValue / pGEGResults.NonResidential.fA_NGF, 2),
                    Utilities.dec(pGEGResults.NonResidential.CO2_Reference.fValue / pGEGResults.NonResidential.fA_NGF, 2)
                };
            }

            // Simplifications to part 1 are flagged when simplified geometry assigning exists and
            // holds at least one construction element. A null object counts as no simplification.
            if (pBuilding.SimplifiedGeometryAssigningFromBuilding != null && pBuilding.SimplifiedGeometryAssigningFromBuilding.ConstructionElements.Count > 0)
            {
                oBedarfsConfig.Vereinfachungen185991D = true;
            }
            else
            {
                oBedarfsConfig.Vereinfachungen185991D = false;
            }

            // Unlike the residential path, the renewable-energy block is written for every
            // non-residential building, whether or not Supplement 2 is fulfilled.
            AddNichtwohngebaeudeEEWG(pBuilding, pGEGResults.NonResidential.UseOfRenewableEnergies, oBedarfsConfig,
                pGEGResults, energieausweisDaten);
            // Summer heat protection is reported as met for every non-residential building; the
            // residential path writes false instead.
            oBedarfsConfig.SommerlicherWaermeschutz = true;
            oBedarfsConfig.SommerlicherWaermeschutzSpecified = true;

            // A fixed address string is stored as the place where further information is
            // available.
            pDataObject.GebaeudebezogeneDaten.Angabenerhaeltlich = "http://www.meltavik-energieeinsparung.de";

            // more data for energieausweisDaten
            {
                // Two builders collect the names of input energy sources, one for DHW and one for
                // heating. Each name is followed by a comma and a space.
                StringBuilder heatingFuelBuilder = new StringBuilder();
                StringBuilder dhwFuelBuilder = new StringBuilder();

                // Sources are read from the building-wide final energy table in its enumeration
                // order, and only entries of type In are considered.
                foreach (P1FinalEnergyValues value in pBuilding.FinalEnergyHi.FinalEnergyByEnergySource.Values)
                {
                    if (value.enTypeOfEnergySource == TypeOfEnergySource.In)
                    {
                        // A source is listed for a use only if its final energy for that use,
                        // without auxiliary energy, is above zero. One source can appear in both
                        // lists.
                        if (value.Q_f_in.DHWWithoutAux.fValue > 0)
                        {
                            dhwFuelBuilder.Append(value.strEnergySourceName);
                            dhwFuelBuilder.Append(", ");
                        }
                        if (value.Q_f_in.HeatingWithoutAux.fValue > 0)
                        {
                            heatingFuelBuilder.Append(value.strEnergySourceName);
                            heatingFuelBuilder.Append(", ");
                        }
                    }
                }

                // The trailing comma and space are cut off. For example, "Gas, Oil, " has length
                // 10, so Substring(0, 8) gives "Gas, Oil". With no source the string is empty and
                // the field stays unset, and so does a single one-character name, whose string has
                // length exactly 3.
                string st = dhwFuelBuilder.ToString();
                int m = st.Length;
                if (m > 3)
                {
                    pDataObject.EnergieausweisDaten.wesentlicheEnergietraegerWarmwasser = st.Substring(0, m - 2);
                }
                st = heatingFuelBuilder.ToString();
                m = st.Length;
                if (m > 3)
                {
                    pDataObject.EnergieausweisDaten.wesentlicheEnergietraegerHeizung = st.Substring(0, m - 2);
                }

            }

            // Ventilation flags are combined over all zones, so several flags can be true at once.
            // Zones that are neither heated nor cooled are ignored, and no flag is ever reset to
            // false here.
            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                if (!zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    if (zone.ResultsParameterZone.IsVentilated)
                    {
                        // A heat recovery rate above 0.1 counts as ventilation with heat recovery;
                        // a rate of 0.1 or less is reported as a system without it.
                        if (zone.ResultsParameterZone.fHeatRecoveryRate > 0.1f)
                        {
                            pDataObject.EnergieausweisDaten.LueftungsartAnlagemWRG = true;
                        }
                        else
                        {
                            pDataObject.EnergieausweisDaten.LueftungsartAnlageoWRG = true;
                        }
                    }
                    else
                    {
                        // A conditioned zone without mechanical ventilation marks window
                        // ventilation.
                        pDataObject.EnergieausweisDaten.LueftungsartFensterlueftung = true;
                    }
                }
            }

        }

        /// <summary>
        /// Fills the residential demand data from the single zone pZone plus building-wide plant
        /// data. Per-area values divide by pGEGResults.Residential.fA_N. Envelope, sinks and
        /// sources come from pZone only, while heating, DHW and energy carriers cover the whole
        /// building. The method also decides the renewable-energy block and sets the ventilation
        /// and cooling flags on the certificate.
        /// </summary>
        public static void AddResidentialData(WohngebaeudeDaten oWohngebaeudeDaten, DIN18599Building pBuilding, 
            P0Zone pZone, ResultsGEG20Building pGEGResults, anonymeGEGDaten energieausweisDaten)
        {

            // Set per m² here, and again per m² further below from the building's CO2 total.
            energieausweisDaten.Treibhausgasemissionen = Utilities.dec(pGEGResults.Residential.fCO2_exist / pGEGResults.Residential.fA_N, 2);

            // More than two dwelling units in the building geometry gives a multi-family house;
            // one or two gives a single-family house.
            oWohngebaeudeDaten.Gebaeudetyp = (pBuilding.BuildingGeometry.sn_we > 2) ? Gebaeudetypenum.Mehrfamilienhaus : Gebaeudetypenum.Einfamilienhaus;
            // Usable area A_N is rounded to a whole number, with half values going to the even
            // neighbour as with the default Math.Round.
            oWohngebaeudeDaten.Gebaeudenutzflaeche = (int)Math.Round(pGEGResults.Residential.fA_N);
            // The dwelling count here comes from the zone, while the house type above uses the
            // building's count.
            oWohngebaeudeDaten.AnzahlWohneinheiten = pZone.Geometry.sn_we;

            // Bedarfsberechnung
            var oBedarfsconfig = new WohngebaeudeBedarfsDaten18599();
            oWohngebaeudeDaten.Item = oBedarfsconfig;
            // The attachment degree is always reported as detached.
            oBedarfsconfig.WohngebaeudeAnbaugrad = Kontrollsystem_GEG_2024.WohngebaeudeAnbaugradenum.freistehend;
            oBedarfsconfig.Bruttovolumen = (int)Math.Round(pGEGResults.Residential.fV_e);
            // Average storey height is the zone's fh_G, passed with two digits.
            oBedarfsconfig.durchschnittlicheGeschosshoehe = Utilities.dec(pZone.Geometry.fh_G,2);

            // Bauteilliste Opak
            P0Zone[] arrZones = new P0Zone[] { pZone };
            // Only pZone is wrapped in the array, so the envelope lists and the sinks and sources
            // cover this zone alone.
            oBedarfsconfig.BauteilOpak = AddBauteileOpak(arrZones);

            oBedarfsconfig.BauteilTransparent = AddBauteileTransparent(arrZones);

            // Bauteil Dach
            oBedarfsconfig.BauteilDach = AddBauteileRoof(arrZones);

            // Passing pZone makes GetHeatBridgeSurcharge return this zone's own surcharge instead
            // of the building average.
            oBedarfsconfig.Waermebrueckenzuschlag = GetHeatBridgeSurcharge(pBuilding, pZone);

            oBedarfsconfig.Transmissionswaermesenken = GetSinksOrSources(arrZones, 0);
            oBedarfsconfig.Luftdichtheit = GetAirTightnessCategory(pZone);

            // Additional sinks and sources
            oBedarfsconfig.Lueftungswaermesenken = GetSinksOrSources(arrZones, 1);
            // Types 1, 2 and 3 select ventilation sinks, solar gains and internal gains. Each is
            // summed over twelve months, and every month is weighted by the zone's usage factor.
            oBedarfsconfig.WaermequellendurchsolareEinstrahlung = GetSinksOrSources(arrZones, 2);
            oBedarfsconfig.InterneWaermequellen = GetSinksOrSources(arrZones, 3);

            // Überführung Heizsystem
            oBedarfsconfig.Heizsystem = AddHeatingSystem(pBuilding);
            // Plant data are not limited to pZone: all heating units, DHW units and heating
            // circuits of the building are read.
            oBedarfsconfig.PufferspeicherNenninhalt = GetTotalHeatingStorageVolume(pBuilding);
            oBedarfsconfig.Auslegungstemperatur = GetHeatCircuitMaxTemperature(pBuilding);
            oBedarfsconfig.HeizsysteminnerhalbHuelle = GetHeatingSystemInsideThermalHull(pBuilding);

            // Überführung DHW
            oBedarfsconfig.Warmwasserbereitungssystem = AddDHWSystem(pBuilding);
            oBedarfsconfig.TrinkwarmwasserspeicherNenninhalt = GetTotalDHWStorageVolume(pBuilding);
            oBedarfsconfig.TrinkwarmwasserverteilungZirkulation = GetIsDHWCirculation(pBuilding);

            oBedarfsconfig.VereinfachteDatenaufnahme = false;
            // Actual and maximum specific transmission heat transfer coefficients are written with
            // two digits; only the maximum has a Specified flag to set.
            oBedarfsconfig.spezifischerTransmissionswaermetransferkoeffizientIst = Utilities.dec(pGEGResults.Residential.fH_T_exist, 2);
            oBedarfsconfig.spezifischerTransmissionswaermetransferkoeffizientHoechstwert = Utilities.dec(pGEGResults.Residential.fH_T_max, 2);
            oBedarfsconfig.spezifischerTransmissionswaermetransferkoeffizientHoechstwertSpecified = true;

            // true selects the residential table when the credited PV electricity is looked up.
            oBedarfsconfig.angerechneterlokalererneuerbarerStrom = GetPVResult(pGEGResults, true);
            oBedarfsconfig.angerechneterlokalererneuerbarerStromSpecified = true;
            // The existing-building maximum per m² is set here and set again with the same
            // expression further below.
            oBedarfsconfig.PrimaerenergiebedarfHoechstwertBestand = Utilities.dec(pGEGResults.Residential.fQ_p_max_ExistingBuildings / pGEGResults.Residential.fA_N, 2);
            // The choice arrays follow the same position rule as on the non-residential path: two
            // reference values for existing buildings and three for new ones.
            if (pBuilding.InputEnEV.bIsExistingBuilding)
            {
                oBedarfsconfig.ItemsElementName = new ItemsChoiceType2[]
                {
                    ItemsChoiceType2.EndenergiebedarfHoechstwertBestand,
                    ItemsChoiceType2.TreibhausgasemissionenHoechstwertBestand
                };
                oBedarfsconfig.Items = new decimal[]
                {
                    Utilities.dec(pGEGResults.Residential.Qf_tot_Reference.fValue / pGEGResults.Residential.fA_N, 2),
                    Utilities.dec(pGEGResults.Residential.CO2_tot_Reference.fValue / pGEGResults.Residential.fA_N, 2)
                };
            }
            else
            {
                oBedarfsconfig.ItemsElementName = new ItemsChoiceType2[]
                {
                    ItemsChoiceType2.PrimaerenergiebedarfHoechstwertNeubau,
                    ItemsChoiceType2.EndenergiebedarfHoechstwertNeubau,
                    ItemsChoiceType2.TreibhausgasemissionenHoechstwertNeubau
                };
                oBedarfsconfig.Items = new decimal[]
                {
                    Utilities.dec(pGEGResults.Residential.fQ_p_max_NewBuildings / pGEGResults.Residential.fA_N, 2),
                    Utilities.dec(pGEGResults.Residential.Qf_tot_Reference.fValue / pGEGResults.Residential.fA_N, 2),
                    Utilities.dec(pGEGResults.Residential.CO2_tot_Reference.fValue / pGEGResults.Residential.fA_N, 2)
                };
            }

            // Energy carriers come from the residential per-source table, with each value divided
            // by A_N.
            oBedarfsconfig.EnergietraegerListe = GetEnergietraegerListe(pBuilding, true);

            // Heat-related final energy per m² adds heating, DHW and cooling. For example, 9000 +
            // 3000 + 0 kWh over 150 m² gives 80, passed with one digit.
            oBedarfsconfig.EndenergiebedarfWaermeAN = Utilities.dec((pGEGResults.Residential.Qf_tot.fHeating 
                                                    + pGEGResults.Residential.Qf_tot.fDHW
                                                    + pGEGResults.Residential.Qf_tot.fCooling) / pGEGResults.Residential.fA_N, 1);

            // Auxiliary energy per m² adds the four auxiliary parts for cooling, DHW, heating and
            // ventilation.
            oBedarfsconfig.EndenergiebedarfHilfsenergieAN = Utilities.dec((pGEGResults.Residential.Qf_tot.fAux_Cooling 
                                                          + pGEGResults.Residential.Qf_tot.fAux_DHW 
                                                          + pGEGResults.Residential.Qf_tot.fAux_Heating 
                                                          + pGEGResults.Residential.Qf_tot.fAux_Ventilation) / pGEGResults.Residential.fA_N, 1);

            // Total final energy per m² with one digit; the same quotient, before any rounding,
            // picks the efficiency class below.
            oBedarfsconfig.EndenergiebedarfGesamt = Utilities.dec(pGEGResults.Residential.Qf_tot.fValue / pGEGResults.Residential.fA_N, 1);

            oBedarfsconfig.PrimaerenergiebedarfAN = Utilities.dec(pGEGResults.Residential.fQ_p_exist / pGEGResults.Residential.fA_N, 1);
            // For example, 120 kWh/m² is below 130 but not below 100, so the class is D.
            oBedarfsconfig.Energieeffizienzklasse = GetEnergieeffizienzklasse(pGEGResults.Residential.Qf_tot.fValue / pGEGResults.Residential.fA_N);
            oBedarfsconfig.PrimaerenergiebedarfHoechstwertBestand = Utilities.dec(pGEGResults.Residential.fQ_p_max_ExistingBuildings / pGEGResults.Residential.fA_N, 2);

            // The renewable-energy details are only written when Supplement 2 is fulfilled.
            // Otherwise both arrays are cleared and the certificate gets the single flag for no
            // flat-rate fulfilment option.
            if (pGEGResults.Residential.UseOfRenewableEnergies.bSupplement2Fulfilled)
            {
                AddWohngebaeudeEEWG(pBuilding, pGEGResults.Residential.UseOfRenewableEnergies, oBedarfsconfig, pGEGResults, energieausweisDaten);
            }
            else
            {
                oBedarfsconfig.AngabenerneuerbareEnergien65EERegel = null;
                oBedarfsconfig.AngabenerneuerbareEnergienkeine65EERegel = null;
                energieausweisDaten.Items1 = new bool[]
                {
                    true
                };
                energieausweisDaten.Items1ElementName = new Items1ChoiceType[]
                {
                    Items1ChoiceType.KeinePauschaleErfuellungsoptionenAnlagentyp
                };
            }

            // Summer heat protection is reported as not met for residential buildings; the
            // Specified flag makes sure the false value is still written.
            oBedarfsconfig.SommerlicherWaermeschutz = false;
            oBedarfsconfig.SommerlicherWaermeschutzSpecified = true;
            // Sets the per-area value again, from the building's total CO2 value.
            energieausweisDaten.Treibhausgasemissionen = Utilities.dec(pGEGResults.Residential.CO2_tot.fValue / pGEGResults.Residential.fA_N, 2);

            // Ventilation flags come from pZone's mechanical domains alone. Each domain linked to
            // a ventilation unit sets the with-heat-exchanger or the without flag, so both can end
            // up true, and domains with no linked unit add nothing. A zone that is not ventilated
            // marks window ventilation.
            if (pZone.ResultsParameterZone.IsVentilated)
            {
                foreach (P6RVDomain domain in pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                {
                    if (domain.ResultsParameterRVDomain.LinkedRVUnit != null)
                    {
                        if (domain.ResultsParameterRVDomain.LinkedRVUnit.bRVHeatExchanger)
                        {
                            energieausweisDaten.LueftungsartAnlagemWRG = true;
                        }
                        else
                        {
                            energieausweisDaten.LueftungsartAnlageoWRG = true;
                        }
                    }
                }
            }
            else
            {
                energieausweisDaten.LueftungsartFensterlueftung = true;
            }

            // Cooling types are only reported when the zone is statically cooled, alone or
            // together with heating. All cooling units of the building are then scanned, each
            // through its first generator only.
            if (pZone.enConditioningByStaticSystems == P2Enums.ConditioningStatic.Only_Cooled
                || pZone.enConditioningByStaticSystems == P2Enums.ConditioningStatic.HeatedAndCooled)
            {
                foreach (DIN18599DataModel.P7Cooling.P7ColdGenerationUnit unit in pBuilding.UnitCooling.Values)
                {
                    if (unit.Generators.Count > 0)
                    {
                        // The as-cast yields null for other generator types, and then none of the
                        // type checks below match.
                        var gen = unit.Generators[0] as DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent;

                        // An absorption chiller marks heat-driven cooling.
                        if (gen is DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentAbsorptionChiller)
                        {
                            energieausweisDaten.KuehlungsartWaerme = true;
                        }
                        if (gen is DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller)
                        {
                            // A compression chiller marks delivered cold when it stands for
                            // district cooling, and electric cooling otherwise.
                            if ((gen as DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller).bIsDistrictCooling)
                            {
                                energieausweisDaten.KuehlungsartgelieferteKaelte = true;
                            }
                            else
                            {
                                energieausweisDaten.KuehlungsartStrom = true;
                            }
                        }
                        if (gen is DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentRV)
                        {
                            // Generators tied to ventilation units are sorted by their chiller
                            // kind; any kind outside the three cases sets no flag.
                            switch ((P6Enums.ChillerRV)(gen as DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentRV).enumChillerRV)
                            {
                                case P6Enums.ChillerRV.CompressionChiller:
                                    energieausweisDaten.KuehlungsartStrom = true;
                                    break;
                                case P6Enums.ChillerRV.AbsorptionChiller:
                                    energieausweisDaten.KuehlungsartWaerme = true;
                                    break;
                                case P6Enums.ChillerRV.PassiveCooling:
                                    energieausweisDaten.KuehlungsartpassiveKuehlung = true;
                                    break;
                                default:
                                    break;
                            }
                        }

                    }

                }
            }

        }

        /// <summary>
        /// Builds one ZonenDaten per non-residential zone and skips residential ones. The final
        /// energy values are per zone, rounded to whole numbers, and not divided by area.
        /// </summary>
        private static ZonenDaten[] GetZoneArray(DIN18599Building pBuilding, P0Zone[] arrZones, ResultsGEG20Building pGEGResults)
        {
            List<ZonenDaten> listZoneDaten = new List<ZonenDaten>();

            foreach (P0Zone zone in arrZones)
            {
                if (zone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    ZonenDaten zonenDaten = new ZonenDaten();
                    // Zone names are cut to at most 40 characters; Math.Min keeps Substring in
                    // range for shorter names.
                    zonenDaten.Zonenbezeichnung = zone.strName.Substring(0, Math.Min(zone.strName.Length, 40));
                    // Without a user profile, neither Nutzung nor Zonenbesonderheiten is set.
                    if (zone.BoundaryCondition.UserProfile != null)
                    {
                        // Profile IDs starting with "u" are mapped by GetNutzung; any other
                        // profile is described by its name in Zonenbesonderheiten instead.
                        if (zone.BoundaryCondition.strUserProfileID.StartsWith("u"))
                        {
                            zonenDaten.Nutzung = GetNutzung(zone.BoundaryCondition.strUserProfileID);
                        }
                        else
                        {
                            zonenDaten.Zonenbesonderheiten = zone.BoundaryCondition.UserProfile.strName;
                        }
                    }
                    zonenDaten.NettogrundflaecheZone = (int)Math.Round(zone.ResultsParameterZone.fA_NGF);
                    // Clear room height reuses the zone's fh_G, the same field the residential
                    // path writes as storey height.
                    zonenDaten.mittlerelichteRaumhoehe = Utilities.dec(zone.Geometry.fh_G,2);
                    // Each distinct shading type found on the zone's windows is listed once.
                    zonenDaten.SonnenschutzSystem = GetSonnenschutzSystem(zone, pBuilding);

                    // Lamp types are listed once per lighting domain, while the lighting
                    // distribution and both control flags come from the largest domain only.
                    zonenDaten.BeleuchtungsSystem = GetBeleuchtungsSystem(zone, pBuilding);
                    zonenDaten.BeleuchtungsVerteilung = GetBeleuchtungsVerteilung(zone, pBuilding);

                    zonenDaten.PraesenzkontrolleKunstlicht = GetPraesenzkontrolleKunstlicht(zone, pBuilding);
                    zonenDaten.TageslichtabhaengigeKontrollsysteme = GetTageslichtabhaengigeKontrollsysteme(zone, pBuilding);

                    P1EnergySummary finalEnergyByZone = zone.FinalEnergyHi.TotalFinalEnergy;
                    zonenDaten.EndenergiebedarfHeizung = (int)Math.Round(finalEnergyByZone.Heating.fValue);
                    // Cooling is split: the st part of cooling final energy is reported as
                    // humidification and the rest as cooling, so the two fields add up to the
                    // zone's cooling total.
                    zonenDaten.EndenergiebedarfKuehlung = (int)Math.Round(finalEnergyByZone.Cooling.fValue - finalEnergyByZone.Cooling.st.fValue);
                    zonenDaten.EndenergiebedarfBefeuchtung = (int)Math.Round(finalEnergyByZone.Cooling.st.fValue);
                    zonenDaten.EndenergiebedarfTrinkwarmwasser = (int)Math.Round(finalEnergyByZone.DHW.fValue);
                    zonenDaten.EndenergiebedarfBeleuchtung = (int)Math.Round(finalEnergyByZone.Lighting.fValue);
                    // Air transport adds ventilation final energy and its auxiliary part. That
                    // auxiliary part is then taken out of the general auxiliary energy so it is
                    // not counted twice; for example, Aux 500 with 120 for ventilation gives 380.
                    zonenDaten.EndenergiebedarfLufttransport = (int) Math.Round(finalEnergyByZone.Ventilation.fValue + finalEnergyByZone.Aux.Ventilation.fValue);
                    zonenDaten.EndenergiebedarfHilfsenergie = (int) Math.Round(finalEnergyByZone.Aux.fValue - finalEnergyByZone.Aux.Ventilation.fValue);

                    listZoneDaten.Add(zonenDaten);
                }
            }

            // Sorted by size of zoene
            listZoneDaten.Sort(delegate(ZonenDaten left, ZonenDaten right) { return right.NettogrundflaecheZone - left.NettogrundflaecheZone; });

            // The list was sorted just above with a delegate that returns right minus left, which
            // orders by area from largest to smallest. For areas 120 and 300 it returns 180, so
            // 300 comes first. List.Sort is not stable, so zones of equal area may change order.
            return listZoneDaten.ToArray();
        }

        /// <summary>
        /// Builds one carrier entry per energy source in the chosen results table. The residential
        /// branch reads the per-source monthly table and divides by A_N, reporting lighting as zero
        /// and ventilation from the auxiliary ventilation energy. The other branch reads the
        /// non-residential table and divides by fA_NGF. All values carry two digits.
        /// </summary>
        private static EndenergieEnergietraegerDaten[] GetEnergietraegerListe(DIN18599Building pBuilding, bool bIsResidential)
        {
            List<EndenergieEnergietraegerDaten> listEnergietraeger = new List<EndenergieEnergietraegerDaten>();

            if (bIsResidential)
            {
                var pRes = pBuilding.ResultsGEG20.Residential;
                foreach (ResultsEnEVFinalEnergyMonthly monthly in pRes.htQfByEnergySource.Values)
                {

                    EndenergieEnergietraegerDaten endenergieEnergietraeger = new EndenergieEnergietraegerDaten();
                    // The looked-up source's primary energy factor is read on the next lines
                    // without a check, so every source ID in the table must resolve to a source.
                    var source = pBuilding.GetEnergySource(monthly.strEnergySourceID);
                    endenergieEnergietraeger.Energietraegerbezeichnung = GetEnergySource(source);
                    endenergieEnergietraeger.Primaerenergiefaktor = Utilities.dec(source.ff_p_notRenewable, 2);
                    endenergieEnergietraeger.EndenergiebedarfTrinkwarmwasserspezifisch = Utilities.dec(monthly.DHW.fValue / pRes.fA_N, 2);
                    endenergieEnergietraeger.EndenergiebedarfHeizungspezifisch = Utilities.dec(monthly.Heating.fValue / pRes.fA_N, 2);
                    endenergieEnergietraeger.EndenergiebedarfKuehlungBefeuchtungspezifisch = Utilities.dec(monthly.Cooling.fValue / pRes.fA_N, 2);
                    // Ventilation is taken from the source's auxiliary ventilation energy.
                    endenergieEnergietraeger.EndenergiebedarfLueftungspezifisch = Utilities.dec(monthly.Aux_Ventilation.fValue / pRes.fA_N, 2);
                    // The residential results carry no lighting share here, so it is written as
                    // zero.
                    endenergieEnergietraeger.EndenergiebedarfBeleuchtungspezifisch = decimal.Zero;
                    endenergieEnergietraeger.EndenergiebedarfEnergietraegerGesamtgebaeudespezifisch =
                        Utilities.dec(monthly.fValue / pRes.fA_N, 2);
                    listEnergietraeger.Add(endenergieEnergietraeger);
                }
            }
            else
            {
                // Non-residential branch: the same fields come from the existing-building table
                // and are divided by fA_NGF, and lighting has a real value here.
                var pNonRes = pBuilding.ResultsGEG20.NonResidential;
                foreach (ResultsEnEVEnergySummaryFinalEnergy fe in pNonRes.htFinalEnergyByEnergySource_Exist.Values)
                {

                    EndenergieEnergietraegerDaten endenergieEnergietraeger = new EndenergieEnergietraegerDaten();
                    var source = pBuilding.GetEnergySource(fe.strEnergySourceID);
                    endenergieEnergietraeger.Energietraegerbezeichnung = GetEnergySource(source);
                    endenergieEnergietraeger.Primaerenergiefaktor = Utilities.dec(source.ff_p_notRenewable, 2);

                    endenergieEnergietraeger.EndenergiebedarfTrinkwarmwasserspezifisch = Utilities.dec(fe.DHW.fValue / pNonRes.fA_NGF, 2);
                    endenergieEnergietraeger.EndenergiebedarfHeizungspezifisch = Utilities.dec(fe.Heating.fValue / pNonRes.fA_NGF, 2);
                    endenergieEnergietraeger.EndenergiebedarfKuehlungBefeuchtungspezifisch = Utilities.dec(fe.Cooling.fValue / pNonRes.fA_NGF, 2);
                    endenergieEnergietraeger.EndenergiebedarfLueftungspezifisch = Utilities.dec(fe.Ventilation.fValue / pNonRes.fA_NGF, 2);

                    endenergieEnergietraeger.EndenergiebedarfBeleuchtungspezifisch = Utilities.dec(fe.Lighting.fValue / pNonRes.fA_NGF, 2);
                    endenergieEnergietraeger.EndenergiebedarfEnergietraegerGesamtgebaeudespezifisch = Utilities.dec(fe.fValue / pNonRes.fA_NGF, 2);

                    listEnergietraeger.Add(endenergieEnergietraeger);
                }
            }

            return listEnergietraeger.ToArray();
        }

        /// <summary>
        /// Lists every generator of every heating unit as its own entry with a count of one, so two
        /// identical boilers appear twice. The energy carrier and both factors come from the
        /// generator's energy source.
        /// </summary>
        public static HeizungsanlageDaten[] AddHeatingSystem(DIN18599Building pBuilding)
        {
            List<HeizungsanlageDaten> listHeizungsanlageDaten = new List<HeizungsanlageDaten>();
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit unit in pBuilding.UnitHeating.Values)
            {
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent gen in unit.Generators)
                {
                    HeizungsanlageDaten heating = new HeizungsanlageDaten();
                    // The lookup can give null. The carrier mapping then yields environmental
                    // heat, and both factors below fall back to zero.
                    var source = pBuilding.GetEnergySource(gen.strEnergySource);
                    heating.Anzahlbaugleiche = 1;
                    heating.Energietraeger = GetEnergySource(source);
                    heating.WaermeerzeugerBauweise18599 = GetHeatGeneratorType(gen);

                    // Nominal power is rounded to a whole number.
                    heating.Nennleistung = (int)Math.Round(gen.fQdot_N);
                    if (source == null)
                    {
                        heating.Primaerenergiefaktor = decimal.Zero;
                    }
                    else
                    {
                        heating.Primaerenergiefaktor = Utilities.dec(source.ff_p_notRenewable,2);
                    }
                    if (source == null)
                    {
                        heating.Emissionsfaktor = 0;
                    }
                    else
                    {
                        // The CO2 factor is cast to int, which drops the fraction, so 201.9
                        // becomes 201.
                        heating.Emissionsfaktor = (int)source.fCO2;
                    }
                    // The build year comes from the generator's age only when a generator ID is
                    // set; otherwise the fixed year 2017 is written.
                    if (gen.strGeneratorID != "" && gen.strGeneratorID != null)
                    {
                        heating.WaermeerzeugerBaujahr = "" + gen.Generator.sGeneratorAge;
                    }
                    else
                    {
                        heating.WaermeerzeugerBaujahr = "2017";
                    }
                    listHeizungsanlageDaten.Add(heating);
                }
            }

            return listHeizungsanlageDaten.ToArray();
        }

        /// <summary>
        /// Collects DHW generators in two passes. The first takes the generators of DHW units,
        /// skipping those linked to heating. The second takes heating generators that deliver DHW
        /// output, so a heating boiler that also heats water is listed there, once per generator.
        /// </summary>
        public static TrinkwarmwasseranlageDaten[] AddDHWSystem(DIN18599Building pBuilding)
        {
            List<TrinkwarmwasseranlageDaten> listTrinkwarmwasseranlageDaten = new List<TrinkwarmwasseranlageDaten>();
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit unit in pBuilding.UnitDHW.Values)
            {
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent gen in unit.Generators)
                {
                    TrinkwarmwasseranlageDaten dhw = new TrinkwarmwasseranlageDaten();
                    dhw.Anzahlbaugleiche = 1;

                    if (!(gen is DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorLinkedToHeating))
                    {
                        if (gen.strGeneratorID != "" && gen.strGeneratorID != null)
                        {
                            dhw.TrinkwarmwassererzeugerBaujahr = "" + gen.Generator.sGeneratorAge;
                        }
                        else
                        {
                            dhw.TrinkwarmwassererzeugerBaujahr = "2017";
                        }
                        // The type mapping follows GetDHWGeneratorType's rules for component class
                        // and detailed settings.
                        dhw.TrinkwarmwassererzeugerBauweise18599 = GetDHWGeneratorType(gen);
                        listTrinkwarmwasseranlageDaten.Add(dhw);
                    }
                }
            }

            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit unit in pBuilding.UnitHeating.Values)
            {
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent gen in unit.Generators)
                {
                    // The 0.0001 threshold treats tiny float values as no DHW output.
                    if (gen.fQ_outg_w_g.fValue > 0.0001f)
                    {
                        var dhw = new TrinkwarmwasseranlageDaten();
                        dhw.Anzahlbaugleiche = 1;
                        dhw.TrinkwarmwassererzeugerBauweise18599 = GetDHWGeneratorType(gen);
                        if (gen.strGeneratorID != "" && gen.strGeneratorID != null)
                        {
                            dhw.TrinkwarmwassererzeugerBaujahr = "" + gen.Generator.sGeneratorAge;
                        }
                        else
                        {
                            dhw.TrinkwarmwassererzeugerBaujahr = "2017";
                        }
                        listTrinkwarmwasseranlageDaten.Add(dhw);
                    }
                }
            }

            return listTrinkwarmwasseranlageDaten.ToArray();
        }

        /// <summary>
        /// Produces one entry per cooling unit that has at least one generator and describes it by
        /// its first generator only; units without generators are left out.
        /// </summary>
        private static KaelteanlageDaten[] AddKaelteanlageDaten(DIN18599Building pBuilding)
        {
            List<KaelteanlageDaten> listKaelteanlageDaten = new List<KaelteanlageDaten>();
            foreach (DIN18599DataModel.P7Cooling.P7ColdGenerationUnit unit in pBuilding.UnitCooling.Values)
            {
                if (unit.Generators.Count > 0)
                {
                    var gen = unit.Generators[0] as DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent;
                    KaelteanlageDaten kaelteanlagenDaten = new KaelteanlageDaten();
                    kaelteanlagenDaten.KaelteerzeugerBauweise = GetCoolGeneratorType(unit, gen);
                    kaelteanlagenDaten.KaelteerzeugerRegelung = GetCoolGeneratorControl(unit, gen);
                    kaelteanlagenDaten.RueckkuehlungBauweise = GetCoolGeneratorRecooling(unit, gen);
                    kaelteanlagenDaten.KaelteverteilungPrimaerkreisTemperatur = GetCoolGeneratorTemperatureLevel(unit, gen);
                    // Nominal cooling power is the unit's maximum from its operating data, rounded
                    // to a whole number.
                    kaelteanlagenDaten.Nennkaelteleistung = (int)Math.Round(unit.OperatingData.fQdot_c_x_max);
                    // The build year is written from the generator's age with no fallback year,
                    // unlike the heating and DHW lists.
                    kaelteanlagenDaten.KaelteerzeugerBaujahr = "" + gen.Generator.sGeneratorAge;
                    kaelteanlagenDaten.Anzahlbaugleiche = 1;
                    // The carrier and the primary energy factor come from the generator's own source.
                    var source = pBuilding.GetEnergySource(gen.strEnergySource);
                    kaelteanlagenDaten.Energietraeger = GetEnergySource(source);
                    kaelteanlagenDaten.Primaerenergiefaktor = Utilities.dec(source.ff_p_notRenewable, 2);
                    listKaelteanlageDaten.Add(kaelteanlagenDaten);
                }
            }
            return listKaelteanlageDaten.ToArray();
        }

        /// <summary>
        /// One RLT entry per air-conditioning unit; the helpers derive each function from the unit
        /// itself and from the zones it supplies with air.
        /// </summary>
        private static RLTAnlagenDaten[] AddRLTAnlagenDaten(DIN18599Building pBuilding)
        {
            List<RLTAnlagenDaten> listRLTAnlageDaten = new List<RLTAnlagenDaten>();
            foreach (DIN18599DataModel.P7Cooling.P7ACSystemUnit unit in pBuilding.UnitAC.Values)
            {
                RLTAnlagenDaten rlt = new RLTAnlagenDaten();
                rlt.FunktionZuluft = GetFunctionAirSupply(pBuilding, unit);
                rlt.FunktionAbluft = GetFunctionAirRemove(pBuilding, unit);
                rlt.WRGRueckwaermzahl = GetWRGRueckwaermzahl(pBuilding, unit);
                // The heat recovery figure is always marked as specified, so a unit without heat
                // recovery reports 0.
                rlt.WRGRueckwaermzahlSpecified = true;
                rlt.FunktionHeizregister = GetFunctionAirHeataterElement(pBuilding, unit);
                rlt.FunktionDampfbefeuchter = GetFunctionAirSteamMoistener(pBuilding, unit);
                rlt.FunktionWasserbefeuchter = GetFunctionAirWaterMoistener(pBuilding, unit);
                rlt.EnergietraegerBefeuchtung = GetHumidifierEnergy(pBuilding, unit);
                // The humidification carrier is only written when the unit has a humidification
                // type other than none.
                rlt.EnergietraegerBefeuchtungSpecified = unit.enTypeHumidification != P3Enums.HumidificationSystem.NoHumidification;
                rlt.Anzahlbaugleiche = 1;
                listRLTAnlageDaten.Add(rlt);
            }

            return listRLTAnlageDaten.ToArray();
        }

        /// <summary>
        /// A missing steam humidifier, or one whose source ID is null or empty, is reported as grid
        /// electricity; any other source ID is mapped like every other energy source.
        /// </summary>
        private static Energietraegerenum GetHumidifierEnergy(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pUnit)
        {
            if (pUnit.SteamMoistener == null) return Energietraegerenum.Stromnetzbezogen;

            if (pUnit.SteamMoistener.strEnergySource == null) return Energietraegerenum.Stromnetzbezogen;

            if (pUnit.SteamMoistener.strEnergySource == "") return Energietraegerenum.Stromnetzbezogen;

            return GetEnergySource(pBuilding.GetEnergySource(pUnit.SteamMoistener.strEnergySource));
        }

        /// <summary>
        /// Water and steam humidifiers are detected only by whether the component exists on the
        /// unit.
        /// </summary>
        private static bool GetFunctionAirWaterMoistener(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pUnit)
        {
            return (pUnit.WaterMoistener != null);
        }

        /// <summary>
        /// The heating coil counts as present whenever the unit serves at least one zone by air.
        /// </summary>
        private static bool GetFunctionAirHeataterElement(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pUnit)
        {
            return (pUnit.OperatingData.ZoneRelationAir.Count > 0);
        }

        private static bool GetFunctionAirSteamMoistener(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pUnit)
        {
            return (pUnit.SteamMoistener != null);
        }

        /// <summary>
        /// Returns true as soon as any zone served by the unit has exhaust air. That is a
        /// non-residential zone with extraction-only or supply-and-exhaust ventilation, or a
        /// residential zone with a domain whose system is exhaust, supply-and-exhaust or air
        /// heating. With no zone relations the result is false.
        /// </summary>
        private static bool GetFunctionAirRemove(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pUnit)
        {
            foreach (P0ZoneRelation relation in pUnit.OperatingData.ZoneRelationAir)
            {
                // The zone returned for the relation's ID is dereferenced directly, so every
                // related zone ID must resolve to a zone.
                var zone = pBuilding.GetZone(relation.strZoneID);
                if (zone.ResultsParameterZone.bIsNonResidentialZone &&
                    zone.ZoneVentilation.MechanicalVentilationForNonResZone != null)
                {
                    if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone ==
                        P2Enums.MechanicalVentilationInZone.ExtractionOnly
                        || zone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone ==
                        P2Enums.MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir)
                    {
                        return true;
                    }
                }
                if (!zone.ResultsParameterZone.bIsNonResidentialZone &&
                    zone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones != null)
                {
                    foreach (P6RVDomain subZone in zone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                    {
                        switch (subZone.enRVSystem)
                        {
                            case P6Enums.RVSystem.ExhaustSystem:
                            case P6Enums.RVSystem.SupplyAndExhaustVentilationSystem:
                            case P6Enums.RVSystem.AirHeatingSystem:
                                return true;
                            default:
                                break;
                        }
                    }
                }
            }

            return false;
        }

        /// <summary>
        /// An enumTypeHeatRecovery of 0 gives 0. Otherwise the rate is scaled to percent and
        /// truncated, so 0.756 gives 75.
        /// </summary>
        private static int GetWRGRueckwaermzahl(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pUnit)
        {
            if (pUnit.enumTypeHeatRecovery != 0)
            {
                return (int)(pUnit.fHeatRecoveryRate * 100.0f);
            }
            return 0;
        }

        /// <summary>
        /// Supply-air counterpart of GetFunctionAirRemove. It is true for non-residential zones
        /// with supply-only or supply-and-exhaust ventilation, and for residential domains with
        /// supply-and-exhaust, air heating or supply systems.
        /// </summary>
        private static bool GetFunctionAirSupply(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pUnit)
        {
            foreach (P0ZoneRelation relation in pUnit.OperatingData.ZoneRelationAir)
            {
                var zone = pBuilding.GetZone(relation.strZoneID);
                if (zone.ResultsParameterZone.bIsNonResidentialZone && 
                    zone.ZoneVentilation.MechanicalVentilationForNonResZone != null)
                {
                    if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == P2Enums.MechanicalVentilationInZone.ProvidingOnlySupplyAir 
                        || zone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == P2Enums.MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir)
                    {
                        return true;
                    }

                }
                if (!zone.ResultsParameterZone.bIsNonResidentialZone && zone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones != null)
                {
                    foreach (P6RVDomain subZone in zone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                    {
                        switch (subZone.enRVSystem)
                        {
                            case P6Enums.RVSystem.SupplyAndExhaustVentilationSystem:
                            case P6Enums.RVSystem.AirHeatingSystem:
                            case P6Enums.RVSystem.SupplySystem:
                                return true;
                            default:
                                break;
                        }
                    }
                }
            }
               
            return false;
        }

        /// <summary>
        /// Static conversion from the DIN18599 data model to the Kontrollsystem_GEG_2024 (XSD-derived) data structure
        /// </summary>
        /// <param name="arrZones">Array of zones whose opaque construction elements are converted</param>
        /// <returns>Array of bauteil-opaque data objects owned by Kontrollsystem_GEG_2024</returns>
        public static BauteilOpakDaten[] AddBauteileOpak(P0Zone[] arrZones)
        {
            // Elements below 0.0001 m² are skipped. The rest are classified by what they border in
            // the heating case, and elements bordering anything other than ground, outside air or
            // an unconditioned zone are skipped.
            List<BauteilOpakDaten> listBauteileOpak = new List<BauteilOpakDaten>();
            foreach (P0Zone zone in arrZones)
            {

                foreach (P0ConstructionElement ce in zone.ConstructionElements.Values)
                {
                    if (ce.fA < 0.0001f)
                        continue;

                    BauteilOpakDaten bauteilOpakDaten = new BauteilOpakDaten();
                    // GetResultsForCe is given the zone's object ID, so the adjacency is read for
                    // this zone.
                    switch (ce.GetResultsForCe(zone.strObjectID).enAdjacentToCaseHeating)
                    {
                        case P2Enums.AdjacentTo.ZoneGround:
                            bauteilOpakDaten.grenztAn = Mediumenum.Erdreich;
                            break;
                        case P2Enums.AdjacentTo.ZoneOutside:
                            bauteilOpakDaten.grenztAn = Mediumenum.Aussenluft;
                            break;
                        case P2Enums.AdjacentTo.ZoneUnconditionedZone:
                            bauteilOpakDaten.grenztAn = Mediumenum.Raumluft;
                            break;
                        default:
                            // continue inside the switch moves on to the next construction element
                            // of the foreach, so no entry is added.
                            continue;
                    }
                    // Roof elements at the system boundary are left to AddBauteileRoof; every
                    // other element type is added here. A boundary roof that borders ground or an
                    // unconditioned zone therefore appears in neither list.
                    if (ce.Fx.enumConstructionElementType != (short)ConstructionElementType.Roof_SystemBoundary) //Also for UnknownConstructionElement
                    {
                        bauteilOpakDaten.Ausrichtung = GetOrientationEnum((P0Enums.Orientations)ce.enumOrientation);
                        // Area is rounded to whole m² and the U-value is passed with three digits.
                        // The name goes through ValidateStr, so a blank name becomes the default
                        // label.
                        bauteilOpakDaten.Flaeche = (int)Math.Round(ce.fA);
                        bauteilOpakDaten.Flaechenbezeichnung = ValidateStr(ce.strName);
                        bauteilOpakDaten.UWert = Utilities.dec(ce.ResultsParameter.fU, 3);
                        listBauteileOpak.Add(bauteilOpakDaten);
                    }
                }
            }
            return listBauteileOpak.ToArray();
        }

        /// <summary>
        /// Static conversion from the DIN18599 data model to the Kontrollsystem_GEG_2024 (XSD-derived) data structure
        /// </summary>
        /// <param name="arrZones">Array of zones whose roof elements are converted</param>
        /// <returns>Array of bauteil-roof-data objects owned by Kontrollsystem_GEG_2024</returns>
        public static BauteilDachDaten[] AddBauteileRoof(P0Zone[] arrZones)
        {
            // Only boundary roof elements that border outside air become roof entries, and areas
            // below 0.0001 m² are skipped as in the opaque list.
            List<BauteilDachDaten> listBauteileDach = new List<BauteilDachDaten>();
            foreach (P0Zone zone in arrZones)
            {

                foreach (P0ConstructionElement ce in zone.ConstructionElements.Values)
                {
                    if (ce.fA < 0.0001f)
                        continue;

                    if (ce.GetResultsForCe(zone.strObjectID).enAdjacentToCaseHeating != P2Enums.AdjacentTo.ZoneOutside ||
                        ce.Fx.enumConstructionElementType != (short)ConstructionElementType.Roof_SystemBoundary)
                        continue;

                    BauteilDachDaten bauteilDachDaten = new BauteilDachDaten();

                    bauteilDachDaten.Flaeche = (int)Math.Round(ce.fA);
                    bauteilDachDaten.Flaechenbezeichnung = ValidateStr(ce.strName);
                    bauteilDachDaten.UWert = Utilities.dec(ce.ResultsParameter.fU, 3);

                    listBauteileDach.Add(bauteilDachDaten);
                }
            }
            return listBauteileDach.ToArray();
        }

        /// <summary>
        /// Static conversion from the DIN18599 data model to the Kontrollsystem_GEG_2024 (XSD-derived) data structure
        /// </summary>
        /// <param name="arrZones">Array of zones whose fenestration systems are converted</param>
        /// <returns>Array of bauteil-transparent data objects owned by Kontrollsystem_GEG_2024</returns>
        public static BauteilTransparentDaten[] AddBauteileTransparent(P0Zone[] arrZones)
        {
            // Every fenestration system of every construction element becomes one entry, with no
            // area filter and regardless of what the host element borders.
            List<BauteilTransparentDaten> listBauteileTransparent = new List<BauteilTransparentDaten>();
            foreach (P0Zone zone in arrZones)
            {

                foreach (P0ConstructionElement ce in zone.ConstructionElements.Values)
                {
                    foreach (P0FenestrationSystem wndType in ce.FenestrationSystems)
                    {
                        BauteilTransparentDaten bauteilTransparentDaten = new BauteilTransparentDaten();

                        // U- and g-values are only set when window results exist; otherwise those
                        // fields keep their default values.
                        if (wndType.ResultsParameter != null)
                        {
                            bauteilTransparentDaten.UWert = Utilities.dec(wndType.ResultsParameter.fU, 3);
                            bauteilTransparentDaten.gWert = Utilities.dec(wndType.ResultsParameter.fg, 2);
                        }

                        bauteilTransparentDaten.Flaechenbezeichnung = ValidateStr(wndType.strName);
                        bauteilTransparentDaten.Flaeche = (int)Math.Round(wndType.fA);
                        // Orientation comes from the host construction element, since the window
                        // itself is not asked for one.
                        bauteilTransparentDaten.Ausrichtung = GetOrientationEnum((P0Enums.Orientations)ce.enumOrientation);

                        listBauteileTransparent.Add(bauteilTransparentDaten);
                    }
                }
            }
            return listBauteileTransparent.ToArray();
        }

        /// <summary>
        /// Static conversion from the DIN18599 data model to the Kontrollsystem_GEG_2024 (XSD-derived) data structure
        /// </summary>
        /// <param name="pBuilding">DIN18599 building object, stuffed with its results</param>
        /// <param name="pGEGResults">GEG results of the building</param>
        /// <returns>Data object for projecting nonres building configuration owned by Kontrollsystem_GEG_2024 (XSD-derived)</returns>
        private static NWGAushangDaten GetNWGAushangDaten(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.EnEV.ResultsGEG20Building pGEGResults)
        {
            // Diagram values are per m² of net floor area with one digit, covering net, final and
            // primary energy for heating, DHW, cooling with humidification, lighting and
            // ventilation.
            NWGAushangDaten nwgPreviewData = new NWGAushangDaten();

            nwgPreviewData.NutzenergiebedarfHeizungDiagramm = Utilities.dec(pGEGResults.NonResidential.NetEnergy_Exist.fHeating / pGEGResults.NonResidential.fA_NGF, 1);
            nwgPreviewData.NutzenergiebedarfTrinkwarmwasserDiagramm = Utilities.dec(pGEGResults.NonResidential.NetEnergy_Exist.fDHW / pGEGResults.NonResidential.fA_NGF, 1);
            nwgPreviewData.NutzenergiebedarfKuehlungBefeuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.NetEnergy_Exist.fCooling / pGEGResults.NonResidential.fA_NGF, 1);
            nwgPreviewData.NutzenergiebedarfBeleuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.NetEnergy_Exist.fLighting / pGEGResults.NonResidential.fA_NGF, 1);
            nwgPreviewData.NutzenergiebedarfLueftungDiagramm = Utilities.dec(pGEGResults.NonResidential.NetEnergy_Exist.fVentilation / pGEGResults.NonResidential.fA_NGF, 1);

            nwgPreviewData.EndenergiebedarfHeizungDiagramm = Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Exist.fHeating / pGEGResults.NonResidential.fA_NGF, 1);
            nwgPreviewData.EndenergiebedarfTrinkwarmwasserDiagramm = Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Exist.fDHW / pGEGResults.NonResidential.fA_NGF, 1);
            nwgPreviewData.EndenergiebedarfKuehlungBefeuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Exist.fCooling / pGEGResults.NonResidential.fA_NGF, 1);
            nwgPreviewData.EndenergiebedarfBeleuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Exist.fLighting / pGEGResults.NonResidential.fA_NGF, 1);
            nwgPreviewData.EndenergiebedarfLueftungDiagramm = Utilities.dec(pGEGResults.NonResidential.FinalEnergy_Exist.fVentilation / pGEGResults.NonResidential.fA_NGF, 1);

            // With the detailed PV method the divisor fA is 1. Otherwise fA is (Q_p + PV
            // deduction) / Q_p, and each primary energy part below is divided by it. For example,
            // Q_p 90000 with deduction 10000 gives fA 1.111, and a heating part of 45000 over 1000
            // m² becomes 45 / 1.111 = 40.5.
            float fA = pBuilding.ResultsGEG20.NonResidential.PVResults.bUseDetailedMethod ? 1f 
                : (pGEGResults.NonResidential.Q_p_exist.fValue 
                    + pGEGResults.NonResidential.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG) / pGEGResults.NonResidential.Q_p_exist.fValue;

            nwgPreviewData.PrimaerenergiebedarfHeizungDiagramm = Utilities.dec(pGEGResults.NonResidential.Q_p_exist.fHeating / pGEGResults.NonResidential.fA_NGF / fA, 1);
            nwgPreviewData.PrimaerenergiebedarfTrinkwarmwasserDiagramm = Utilities.dec(pGEGResults.NonResidential.Q_p_exist.fDHW / pGEGResults.NonResidential.fA_NGF / fA, 1);
            nwgPreviewData.PrimaerenergiebedarfKuehlungBefeuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.Q_p_exist.fCooling / pGEGResults.NonResidential.fA_NGF / fA, 1);
            nwgPreviewData.PrimaerenergiebedarfBeleuchtungDiagramm = Utilities.dec(pGEGResults.NonResidential.Q_p_exist.fLighting / pGEGResults.NonResidential.fA_NGF / fA, 1);
            nwgPreviewData.PrimaerenergiebedarfLueftungDiagramm = Utilities.dec(pGEGResults.NonResidential.Q_p_exist.fVentilation / pGEGResults.NonResidential.fA_NGF / fA, 1);

            return nwgPreviewData;
        }

        /// <summary>
        /// Splits the non-residential final energy into a heat part and an electricity part, each
        /// per m² of net floor area. Non-electrical sources go wholly to the first output. For an
        /// electrical source, the share of its building-wide final energy spent on heating, air
        /// heating, ventilation, DHW and cooling is worked out, and that share of its value goes to
        /// the first output while the rest goes to electricity.
        /// </summary>
        private static void GetEmmisionsfaktoren(DIN18599DataModel.EnEV.ResultsGEG20Building pGegResults, 
            DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, out decimal outWoodAndBiofuel, out decimal outElectricity)
        {
            float fWoodAndBiofuel = 0f;
            float fElectricity = 0f;
            
            foreach (ResultsEnEVEnergySummaryFinalEnergy value in pGegResults.NonResidential.htFinalEnergyByEnergySource_Exist.Values)
            {
                var energySource = pBuilding.GetEnergySource(value.strEnergySourceID);

                // Strom
                P1EnergyTotalValues totalEnergy = null;
                // For example, an electrical source of 1000 kWh whose heating and cooling parts
                // are 600 of its building-wide total of 1500 gives a factor of 0.4, so 400 goes to
                // the first output and 600 to electricity.
                if (energySource.enumCategory == (short)CategoryEnergySource.Electrical)
                {
                    // The building-wide final energy table is read with the same source ID that
                    // the non-residential results use.
                    P1FinalEnergyValues finalEnergyValue = (pBuilding.FinalEnergyHi.FinalEnergyByEnergySource[value.strEnergySourceID] as P1FinalEnergyValues);

                    totalEnergy = finalEnergyValue.Q_f;

                    float factor = (totalEnergy.Q_h.fValue + totalEnergy.Q_h_ac.fValue + totalEnergy.Q_rv.fValue + totalEnergy.Q_w.fValue +
                                   totalEnergy.Q_c.fValue + totalEnergy.Q_c_ac.fValue + totalEnergy.Q_rc.fValue) / totalEnergy.fValue;

                    fElectricity += value.fValue * (1f - factor);
                    fWoodAndBiofuel += value.fValue * factor;
                }
                else
                {
                    // Holz, Pellets, etc.
                    fWoodAndBiofuel += value.fValue;
                }
            }

            // Negative sums are clamped to zero before they are divided by the floor area.
            fWoodAndBiofuel = Math.Max(0f, fWoodAndBiofuel);
            fElectricity = Math.Max(0f, fElectricity);

            outWoodAndBiofuel = Utilities.dec(fWoodAndBiofuel / pGegResults.NonResidential.fA_NGF , 2);
            outElectricity    = Utilities.dec(fElectricity / pGegResults.NonResidential.fA_NGF , 2);
        }
                

        /// <summary>
        /// Static conversion from the DIN18599 data model to the Kontrollsystem_GEG_2024 (XSD-derived) data structure
        /// </summary>
        /// <param name="pBuilding">DIN18599 building object, stuffed with its results</param>
        /// <param name="pGEGResults">GEG results of the building</param>
        /// <returns>Final energy data per energy carrier of the nonres building owned by Kontrollsystem_GEG_2024 (XSD-derived)</returns>
        private static EndenergieEnergietraegerDaten[] GetEnergietraegerListeNWG(
            DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding,
            DIN18599DataModel.EnEV.ResultsGEG20Building pGEGResults)
        {
            // Builds the non-residential carrier list in the same way as the other branch of
            // GetEnergietraegerListe, except that sources which do not resolve are skipped and
            // values carry one digit instead of two.
            List<EndenergieEnergietraegerDaten> listEnergietraeger = new List<EndenergieEnergietraegerDaten>();
            
            foreach (ResultsEnEVEnergySummaryFinalEnergy data in pGEGResults.NonResidential.htFinalEnergyByEnergySource_Exist.Values)
            {
                EndenergieEnergietraegerDaten endenergieEnergietraeger = new EndenergieEnergietraegerDaten();
                DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource energySource = pBuilding.GetEnergySource(data.strEnergySourceID);

                // A source ID that resolves to no source is left out of the list rather than
                // written without a carrier.
                if (energySource == null) continue;

                endenergieEnergietraeger.Energietraegerbezeichnung = GetEnergySource(energySource);
                endenergieEnergietraeger.Primaerenergiefaktor = Utilities.dec(energySource.ff_p_notRenewable, 2);

                endenergieEnergietraeger.EndenergiebedarfHeizungspezifisch = Utilities.dec(
                            data.Heating.fValue / pGEGResults.NonResidential.fA_NGF, 1);
                endenergieEnergietraeger.EndenergiebedarfKuehlungBefeuchtungspezifisch = Utilities.dec(
                            data.Cooling.fValue / pGEGResults.NonResidential.fA_NGF, 1);
                endenergieEnergietraeger.EndenergiebedarfTrinkwarmwasserspezifisch = Utilities.dec(
                            data.DHW.fValue / pGEGResults.NonResidential.fA_NGF, 1);
                endenergieEnergietraeger.EndenergiebedarfBeleuchtungspezifisch = Utilities.dec(
                            data.Lighting.fValue / pGEGResults.NonResidential.fA_NGF, 1);
                endenergieEnergietraeger.EndenergiebedarfLueftungspezifisch = Utilities.dec(
                            data.Ventilation.fValue / pGEGResults.NonResidential.fA_NGF, 1);

                endenergieEnergietraeger.EndenergiebedarfEnergietraegerGesamtgebaeudespezifisch = Utilities.dec(
                            data.fValue / pGEGResults.NonResidential.fA_NGF, 1);

                listEnergietraeger.Add(endenergieEnergietraeger);
            }

            return listEnergietraeger.ToArray();
        }

        /// <summary>
        /// Residential renewable-energy block. AddCommonEEWG fills the two lists and the
        /// certificate flags, and the lists are then stored as arrays. For existing buildings with
        /// the unchanged-HVAC exception, the flags set by AddCommonEEWG are overwritten to report
        /// use in existing plants only.
        /// </summary>
        public static void AddWohngebaeudeEEWG(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding,
            DIN18599DataModel.EnEV.Supplement2.Supplement2Result pSupplement, WohngebaeudeBedarfsDaten18599 pDaten, 
            DIN18599DataModel.EnEV.ResultsGEG20Building pBuildingResults, anonymeGEGDaten energieausweisDaten)
        {

            List<AngabenerneuerbareEnergien65EERegelDaten> listAngabenerneuerbareEnergien65EERegelDaten = new List<AngabenerneuerbareEnergien65EERegelDaten>();
            List<AngabenerneuerbareEnergienDaten> listAngabenerneuerbareEnergienDaten = new List<AngabenerneuerbareEnergienDaten>();

            AddCommonEEWG(pSupplement, listAngabenerneuerbareEnergien65EERegelDaten, 
                listAngabenerneuerbareEnergienDaten, 
                energieausweisDaten);

            pDaten.AngabenerneuerbareEnergien65EERegel = listAngabenerneuerbareEnergien65EERegelDaten.ToArray();
            pDaten.AngabenerneuerbareEnergienkeine65EERegel = listAngabenerneuerbareEnergienDaten.ToArray();

            if (pBuilding.InputEnEV.bIsExistingBuilding && pBuilding.InputEnEV.Supplement2.bGEG24ExceptionExistingBuildingsWithUnchangedHVAC)
            {
                energieausweisDaten.NutzungzurErfuellungvonEEneueAnlage = false;
                energieausweisDaten.EEAngabeHeizung = false;
                energieausweisDaten.EEAngabeWarmwasser = false;
                energieausweisDaten.NutzungbeiBestandsanlagen = true;
            }

            // The heat-demand share flag is set in every case here, whereas the non-residential
            // method returns before setting it under the exception.
            pDaten.AnteilanWaermeenergiebedarfBerechnung = true;
        }

        /// <summary>
        /// Non-residential counterpart of AddWohngebaeudeEEWG, with the same steps on
        /// NichtwohngebaeudeBedarfsDaten.
        /// </summary>
        public static void AddNichtwohngebaeudeEEWG(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, 
            DIN18599DataModel.EnEV.Supplement2.Supplement2Result pSupplement,
            NichtwohngebaeudeBedarfsDaten pDaten, DIN18599DataModel.EnEV.ResultsGEG20Building pBuildingResults, anonymeGEGDaten energieausweisDaten)
        {
            
            List<AngabenerneuerbareEnergien65EERegelDaten> listAngabenerneuerbareEnergien65EERegelDaten = new List<AngabenerneuerbareEnergien65EERegelDaten>();
            List<AngabenerneuerbareEnergienDaten> listAngabenerneuerbareEnergienDaten = new List<AngabenerneuerbareEnergienDaten>();

            AddCommonEEWG(pSupplement, listAngabenerneuerbareEnergien65EERegelDaten, 
                listAngabenerneuerbareEnergienDaten, 
                energieausweisDaten);

            pDaten.AngabenerneuerbareEnergien65EERegel = listAngabenerneuerbareEnergien65EERegelDaten.ToArray();
            pDaten.AngabenerneuerbareEnergienkeine65EERegel = listAngabenerneuerbareEnergienDaten.ToArray();

            if (pBuilding.InputEnEV.bIsExistingBuilding && pBuilding.InputEnEV.Supplement2.bGEG24ExceptionExistingBuildingsWithUnchangedHVAC)
            {
                energieausweisDaten.NutzungzurErfuellungvonEEneueAnlage = false;
                energieausweisDaten.EEAngabeHeizung = false;
                energieausweisDaten.EEAngabeWarmwasser = false;
                energieausweisDaten.NutzungbeiBestandsanlagen = true;
                // Returning here leaves AnteilanWaermeenergiebedarfBerechnung unset for the
                // exception case.
                return;
            }

            pDaten.AnteilanWaermeenergiebedarfBerechnung = true;
        }
                
        /// <summary>
        /// Fills the renewable-energy details shared by both building types. The DHW and heating
        /// flags follow from positive output, and the new-plant flag from the Supplement 2 result.
        /// Each heat generator result becomes a pair of entries, of which at most one is kept
        /// depending on the overall fulfilment result, and a fixed table of option flags is filled
        /// for the Complete case.
        /// </summary>
        private static void AddCommonEEWG(DIN18599DataModel.EnEV.Supplement2.Supplement2Result pSupplement,
            List<AngabenerneuerbareEnergien65EERegelDaten> listAngabenerneuerbareEnergien65EERegelDaten,
            List<AngabenerneuerbareEnergienDaten> listAngabenerneuerbareEnergienDaten, anonymeGEGDaten energieausweisDaten)
        {
            // A flag is true only when the matching output is strictly above zero.
            energieausweisDaten.EEAngabeWarmwasser = pSupplement.fQ_w_outg > 0;
            energieausweisDaten.EEAngabeHeizung = pSupplement.fQ_h_outg > 0;
            energieausweisDaten.NutzungzurErfuellungvonEEneueAnlage = pSupplement.bSupplement2Fulfilled;

            // The eight option flags start false in a fixed insertion order. A Dictionary
            // enumerates Keys and Values in matching order, so the two arrays written at the end
            // stay paired.
            Dictionary<Items1ChoiceType, bool> dictHeatGenFulfills = new Dictionary<Items1ChoiceType, bool>();
            dictHeatGenFulfills.Add(Items1ChoiceType.Hausuebergabestation, false);
            dictHeatGenFulfills.Add(Items1ChoiceType.Waermepumpe, false);
            dictHeatGenFulfills.Add(Items1ChoiceType.Stromdirektheizung, false);
            dictHeatGenFulfills.Add(Items1ChoiceType.SolarthermischeAnlage, false);
            dictHeatGenFulfills.Add(Items1ChoiceType.HeizungsanlageBiomasseWasserstoffWasserstoffderivale, false);
            dictHeatGenFulfills.Add(Items1ChoiceType.WaermepumpenHybridheizung, false);
            dictHeatGenFulfills.Add(Items1ChoiceType.SolarthermieHybridheizung, false);
            dictHeatGenFulfills.Add(Items1ChoiceType.DezentralelektrischeWarmwasserbereitung, false);

            foreach (DIN18599DataModel.EnEV.Supplement2.GEGResultHeatGenerator res in pSupplement.ResultsGEG24HeatGeneration)
            {
                AngabenerneuerbareEnergienDaten angabenerneuerbareEnergienDaten = new AngabenerneuerbareEnergienDaten();
                AngabenerneuerbareEnergien65EERegelDaten angabenerneuerbareEnergien65EERegelDaten = new AngabenerneuerbareEnergien65EERegelDaten();
                // Shares are percentages rounded to whole numbers, with half values going to the
                // even neighbour. For example, generator output 6000, total 10000 and renewable
                // 4500 give 60 for the plant share, 75 for the plant's own fulfilment and 45 for
                // the overall fulfilment.
                angabenerneuerbareEnergienDaten.AnteilEEAnlage = (int)Math.Round(100 * res.fQ_outg_total / pSupplement.fQ_outg, 0);
                angabenerneuerbareEnergien65EERegelDaten.Deckungsanteil = angabenerneuerbareEnergienDaten.AnteilEEAnlage;
                angabenerneuerbareEnergien65EERegelDaten.AnteilderPflichterfuellungAnlage = (int)Math.Round(100 * res.fQ_outg_renewable / res.fQ_outg_total, 0);
                angabenerneuerbareEnergien65EERegelDaten.AnteilderPflichterfuellungGesamt = (int)Math.Round(100 * res.fQ_outg_renewable / pSupplement.fQ_outg, 0);

                // The fulfilment type sets the kind of renewable energy and the generator type on
                // both entries of the pair and marks the matching option flag. Biomass and biogas
                // share one flag and one generator type, and None skips the generator entirely.
                switch (res.enumFulfillsGEG65PercentType)
                {
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.DistrictHeating:
                        // District heating is reported as district heat or cold with a house
                        // transfer station as the generator type.
                        angabenerneuerbareEnergien65EERegelDaten.ArtderNutzungerneuerbarenEnergie = angabenerneuerbareEnergienDaten.ArtderNutzungerneuerbarenEnergie = ArtderNutzungerneuerbarenEnergieenum.FernwaermeoderFernkaelte;
                        angabenerneuerbareEnergien65EERegelDaten.WaermeerzeugerBauweise18599 = angabenerneuerbareEnergienDaten.WaermeerzeugerBauweise18599 = HeizwaermeerzeugerTyp18599enum.HausuebergabestationzumAnschlussaneinWaermenetz;
                        dictHeatGenFulfills[Items1ChoiceType.Hausuebergabestation] = true;
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.ElectricHeatPump:
                        // Electric heat pumps are reported as geothermal or ambient heat with an
                        // outdoor-air heat pump as the generator type.
                        angabenerneuerbareEnergien65EERegelDaten.ArtderNutzungerneuerbarenEnergie = angabenerneuerbareEnergienDaten.ArtderNutzungerneuerbarenEnergie = ArtderNutzungerneuerbarenEnergieenum.GeothermieoderUmweltwaerme;
                        angabenerneuerbareEnergien65EERegelDaten.WaermeerzeugerBauweise18599 = angabenerneuerbareEnergienDaten.WaermeerzeugerBauweise18599 = HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneAussenluftRaumluftHeizungswaermepumpe;
                        dictHeatGenFulfills[Items1ChoiceType.Waermepumpe] = true;
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.DirectElectricHeating:
                        angabenerneuerbareEnergien65EERegelDaten.ArtderNutzungerneuerbarenEnergie = angabenerneuerbareEnergienDaten.ArtderNutzungerneuerbarenEnergie = ArtderNutzungerneuerbarenEnergieenum.GeothermieoderUmweltwaerme;
                        angabenerneuerbareEnergien65EERegelDaten.WaermeerzeugerBauweise18599 = angabenerneuerbareEnergienDaten.WaermeerzeugerBauweise18599 = HeizwaermeerzeugerTyp18599enum.DezentraleelektrischeDirektheizung;
                        dictHeatGenFulfills[Items1ChoiceType.Stromdirektheizung] = true;
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.SolarThermal:
                        angabenerneuerbareEnergien65EERegelDaten.ArtderNutzungerneuerbarenEnergie = angabenerneuerbareEnergienDaten.ArtderNutzungerneuerbarenEnergie = ArtderNutzungerneuerbarenEnergieenum.solarthermischeAnlagen;
                        angabenerneuerbareEnergien65EERegelDaten.WaermeerzeugerBauweise18599 = angabenerneuerbareEnergienDaten.WaermeerzeugerBauweise18599 = HeizwaermeerzeugerTyp18599enum.SolarthermischeAnlage;
                        dictHeatGenFulfills[Items1ChoiceType.SolarthermischeAnlage] = true;
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.Biomass:
                        angabenerneuerbareEnergien65EERegelDaten.ArtderNutzungerneuerbarenEnergie = angabenerneuerbareEnergienDaten.ArtderNutzungerneuerbarenEnergie = ArtderNutzungerneuerbarenEnergieenum.festeBiomasse;
                        angabenerneuerbareEnergien65EERegelDaten.WaermeerzeugerBauweise18599 = angabenerneuerbareEnergienDaten.WaermeerzeugerBauweise18599 = HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsPelletkessel;
                        dictHeatGenFulfills[Items1ChoiceType.HeizungsanlageBiomasseWasserstoffWasserstoffderivale] = true;
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.Biogas:
                        angabenerneuerbareEnergien65EERegelDaten.ArtderNutzungerneuerbarenEnergie = angabenerneuerbareEnergienDaten.ArtderNutzungerneuerbarenEnergie = ArtderNutzungerneuerbarenEnergieenum.gasfoermigeBiomasse;
                        angabenerneuerbareEnergien65EERegelDaten.WaermeerzeugerBauweise18599 = angabenerneuerbareEnergienDaten.WaermeerzeugerBauweise18599 = HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsPelletkessel;
                        dictHeatGenFulfills[Items1ChoiceType.HeizungsanlageBiomasseWasserstoffWasserstoffderivale] = true;
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.HeatpumpHybrid:
                        angabenerneuerbareEnergien65EERegelDaten.ArtderNutzungerneuerbarenEnergie = angabenerneuerbareEnergienDaten.ArtderNutzungerneuerbarenEnergie = ArtderNutzungerneuerbarenEnergieenum.GeothermieoderUmweltwaerme;
                        angabenerneuerbareEnergien65EERegelDaten.WaermeerzeugerBauweise18599 = angabenerneuerbareEnergienDaten.WaermeerzeugerBauweise18599 = HeizwaermeerzeugerTyp18599enum.WaermepumpenHybridheizungauselektrischangetriebenenWaermepumpeinKombinationmiteinerGasbrennstofffeuerung;
                        dictHeatGenFulfills[Items1ChoiceType.WaermepumpenHybridheizung] = true;
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.SolarthermalHybrid:
                        angabenerneuerbareEnergien65EERegelDaten.ArtderNutzungerneuerbarenEnergie = angabenerneuerbareEnergienDaten.ArtderNutzungerneuerbarenEnergie = ArtderNutzungerneuerbarenEnergieenum.solarthermischeAnlagen;
                        angabenerneuerbareEnergien65EERegelDaten.WaermeerzeugerBauweise18599 = angabenerneuerbareEnergienDaten.WaermeerzeugerBauweise18599 = HeizwaermeerzeugerTyp18599enum.SolarthermieHybridheizungaussolarthermischenAnlageinKombinationmiteinerGasbrennstofffeuerung;
                        dictHeatGenFulfills[Items1ChoiceType.SolarthermieHybridheizung] = true;
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.DHWDecentralElectric:
                        // Decentral electric DHW is reported as electricity from renewables, with
                        // decentral direct electric heating as the generator type.
                        angabenerneuerbareEnergien65EERegelDaten.ArtderNutzungerneuerbarenEnergie = angabenerneuerbareEnergienDaten.ArtderNutzungerneuerbarenEnergie = ArtderNutzungerneuerbarenEnergieenum.StromauserneuerbarenEnergien;
                        angabenerneuerbareEnergien65EERegelDaten.WaermeerzeugerBauweise18599 = angabenerneuerbareEnergienDaten.WaermeerzeugerBauweise18599 = HeizwaermeerzeugerTyp18599enum.DezentraleelektrischeDirektheizung;
                        dictHeatGenFulfills[Items1ChoiceType.DezentralelektrischeWarmwasserbereitung] = true;
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.None:
                        continue;
                }

                // An Excepted result keeps the entry for the list without the 65 % rule, and a
                // Partial result keeps the entry for the 65 % list. For Complete or any other
                // result, neither list grows.
                switch (pSupplement.enGEG65PercentFulfillmentResult)
                {
                    case EnEVEnums.GEG65PercentFulfillmentResult.Excepted:
                        listAngabenerneuerbareEnergienDaten.Add(angabenerneuerbareEnergienDaten);
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentResult.Partial:
                        listAngabenerneuerbareEnergien65EERegelDaten.Add(angabenerneuerbareEnergien65EERegelDaten);
                        break;
                    default:
                        break;
                }
            }

            // Only a Complete result writes all eight option flags. Any other result writes the
            // single flag for no flat-rate option, as the residential path does when Supplement 2
            // is not fulfilled.
            if (pSupplement.enGEG65PercentFulfillmentResult == EnEVEnums.GEG65PercentFulfillmentResult.Complete)
            {
                energieausweisDaten.Items1 = dictHeatGenFulfills.Values.ToArray();
                energieausweisDaten.Items1ElementName = dictHeatGenFulfills.Keys.ToArray();
            }
            else
            {
                energieausweisDaten.Items1 = new bool[]
                {
                    true
                };
                energieausweisDaten.Items1ElementName = new Items1ChoiceType[]
                {
                    Items1ChoiceType.KeinePauschaleErfuellungsoptionenAnlagentyp
                };
            }
        }

        /// <summary>
        /// Helper method to assemble the locally produced renewable electricity credited in the calculation
        /// </summary>
        /// <param name="pBuildingResults"></param>
        /// <param name="pIsResidential"></param>
        /// <returns></returns>
        private static int GetPVResult(DIN18599DataModel.EnEV.ResultsGEG20Building pBuildingResults, bool pIsResidential)
        {
            // The presence of the grid-electricity key in the table that is read decides whether
            // any PV credit is returned at all. Without it the result is 0.
            if (pIsResidential ? pBuildingResults.Residential.htQfByEnergySource.ContainsKey("id_Electrical") : pBuildingResults.NonResidential.htFinalEnergyByEnergySource_Exist.ContainsKey("id_Electrical"))
            {
                // For non-residential buildings the value is read from the non-residential table.
                // The cast returns null if the entry is of another type.
                if (pIsResidential)
                    return (int)Math.Round((pBuildingResults.Residential.htQfByEnergySource["id_Electrical"] as ResultsEnEVFinalEnergyMonthly).fQ_prod_x.fValue);
                else
                    return (int)Math.Round((pBuildingResults.NonResidential.htFinalEnergyByEnergySource_Exist["id_Electrical"] as ResultsEnEVEnergySummaryFinalEnergy).fQ_prod_x.fValue);
            }

            return 0;
        }

        #region helpers

        /// <summary>
        /// True only when every heating generator's ambient type is one of the two heated-boundary
        /// types or the within-zone type. With no generators the result stays true.
        /// </summary>
        public static bool GetHeatingSystemInsideThermalHull(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            bool result = true;
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit unit in pBuilding.UnitHeating.Values)
            {
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent gen in unit.Generators)
                {
                    result = result && (gen.AmbientTemperature.enumAmbientType == (short)P58Enums.HAmbientType.StandardBoundaryHeated ||
                               gen.AmbientTemperature.enumAmbientType == (short)P58Enums.HAmbientType.StandardBoundaryHeatedWithDistributionOfInternalGainsWithinBuilding ||
                               gen.AmbientTemperature.enumAmbientType == (short)P58Enums.HAmbientType.WithinZoneOrZones);
                }
            }
            return result;
        }

        /// <summary>
        /// Sums the storage volume of all heating units and truncates at the end, so 300.7 + 200.6
        /// = 501.3 gives 501.
        /// </summary>
        public static int GetTotalHeatingStorageVolume(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            float fStorageVolume = 0;
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit unit in pBuilding.UnitHeating.Values)
            {
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58StorageComponent storage in unit.Storage)
                {
                    fStorageVolume += storage.fV_s;
                }
            }

            return (int)fStorageVolume;
        }

        /// <summary>
        /// Same sum and truncation for the storage of DHW units.
        /// </summary>
        public static int GetTotalDHWStorageVolume(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            float fStorageVolume = 0;
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit unit in pBuilding.UnitDHW.Values)
            {
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58StorageComponent storage in unit.Storage)
                {
                    fStorageVolume += storage.fV_s;
                }
            }

            return (int)fStorageVolume;
        }

        /// <summary>
        /// True if the first distribution of any DHW circuit has a circulation value other than 1.
        /// Circuits without distributions are ignored, and later distributions of a circuit are not
        /// checked.
        /// </summary>
        public static bool GetIsDHWCirculation(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            bool bCirculation = false;
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit dhwCircuit in pBuilding.CircuitDHW.Values)
            {
                if (dhwCircuit.Distributions.Count > 0)
                {
                    // The as-cast gives null if the first distribution is of another type, and
                    // reading enumCirculation would then throw.
                    DIN18599DataModel.P58HeatingDHWSystems.P8DHWDistribution distribution = dhwCircuit.Distributions[0] as DIN18599DataModel.P58HeatingDHWSystems.P8DHWDistribution;
                    bCirculation = bCirculation || (distribution.enumCirculation != 1); //No circulation
                }
            }

            return bCirculation;
        }

        /// <summary>
        /// Getter for the heat circuit type level.
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <returns></returns>
        public static Kontrollsystem_GEG_2024.Heizkreisauslegungstemperaturenum GetHeatCircuitMaxTemperature(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            // The start value of -1 lets a building with no water circuits fall through to the
            // checks for air heating.
            float maxTemp = -1;

            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5Circuit circuit in pBuilding.CircuitHeatWater.Values)
            {
                maxTemp = Math.Max(maxTemp, circuit.ftheta_VA);
                maxTemp = Math.Max(maxTemp, circuit.OperatingData.ftheta_VL);

                // The maximum covers the circuit's design flow temperature, its operating flow
                // temperature and the flow temperature of the first monthly entry.
                maxTemp = Math.Max(maxTemp, circuit.OperatingData.Monthly[0].ftheta_VL);
            }

            // The maximum flow temperature picks the design class: above 70 gives 90/70, above 55
            // gives 70/55, above 35 gives 55/45 and above 0 gives 35/28. For example, 60 °C lands
            // in 70/55. The 0.0001 margins put exactly 70, 55 and 35 into the lower class.
            if (maxTemp > 70.0001f)
            {
                return Kontrollsystem_GEG_2024.Heizkreisauslegungstemperaturenum.Item9070;
            }
            if (maxTemp > 55.0001f)
            {
                return Kontrollsystem_GEG_2024.Heizkreisauslegungstemperaturenum.Item7055;
            }
            if (maxTemp > 35.0001f)
            {
                return Kontrollsystem_GEG_2024.Heizkreisauslegungstemperaturenum.Item5545;
            }
            if (maxTemp > 0.0001f)
            {
                return Kontrollsystem_GEG_2024.Heizkreisauslegungstemperaturenum.Item3528;
            }
            // Without a positive water flow temperature, any air heating circuit gives warm-air
            // heating; otherwise only single-room heaters are reported.
            if (pBuilding.CircuitHeatAirRV.Count > 0)
            {
                return Kontrollsystem_GEG_2024.Heizkreisauslegungstemperaturenum.Warmluftheizung;
            }
            return Kontrollsystem_GEG_2024.Heizkreisauslegungstemperaturenum.nurEinzelraumHeizgeraete;
        }

        /// <summary>
        /// Summing up monthly heat sinks or sources of the given zones, 
        /// each monthly value multiplied by the zone's usage factor of that month. 
        /// </summary>
        /// <param name="arrZones"></param>
        /// <param name="sType">
        ///     0: Transmission; 
        ///     1: Ventilation;
        ///     2: Solar gains;
        ///     3: Internal gains
        /// </param>
        /// <returns></returns>
        public static int GetSinksOrSources(P0Zone[] arrZones, short sType)
        {
            // The float sum is cast to int at the end, so the fraction is dropped.
            float sumOfSinksOrSources = 0;

            for (int i = 0; i < arrZones.Length; i++)
            {
                P0Zone zone = arrZones[i];
                // Zones without a monthly heating balance add nothing.
                if (zone.P2Results.Q_h_b_a == null)
                    continue;

                // Each of the twelve monthly values is weighted by the zone's usage factor d_nutz
                // for that month. For example, a transmission sink of 1000 in a month with factor
                // 0.5 adds 500.
                for (int j = 0; j < 12; j++)
                {
                    float factor = zone.ResultsParameterZone.d_nutz[j];
                    switch (sType)
                    {
                        case 0:
                            sumOfSinksOrSources += zone.P2Results.Q_h_b_a.Q_b_mth[j].Q_b_nutz.Q_sink.Q_T.fValue * factor;
                            break;
                        case 1:
                            sumOfSinksOrSources += zone.P2Results.Q_h_b_a.Q_b_mth[j].Q_b_nutz.Q_sink.Q_V.fValue * factor;
                            break;
                        case 2:
                            sumOfSinksOrSources += zone.P2Results.Q_h_b_a.Q_b_mth[j].Q_b_nutz.Q_source.Q_S.fValue * factor;
                            break;
                        case 3:
                            sumOfSinksOrSources += zone.P2Results.Q_h_b_a.Q_b_mth[j].Q_b_nutz.Q_source.Q_I_source.fValue * factor;
                            break;
                        // An unknown type adds nothing, so the result for it is 0.
                        default:
                            break;
                    }
                }
            }

            return (int)sumOfSinksOrSources;
        }

        /// <summary>
        /// Returns the smallest generator age over all heating generators, starting from the
        /// current year; with no generators the current year comes back.
        /// </summary>
        public static short GetAgeHeatGenerator(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            short nMinAge;

            DateTime now = System.DateTime.Now;
            nMinAge = (short)now.Year;

            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit unit in pBuilding.UnitHeating.Values)
            {
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent gen in unit.Generators)
                {
                    nMinAge = Math.Min(nMinAge, gen.Generator.sGeneratorAge);
                }
            }

            return nMinAge;
        }

        /// <summary>
        /// Picks the first zone in the zone dictionary's enumeration order that is residential and
        /// heated; null when there is none.
        /// </summary>
        public static P0Zone GetFirstResidentialZone(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                if (!zone.ResultsParameterZone.bIsNonResidentialZone && zone.ResultsParameterZone.IsHeated)
                {
                    return zone;
                }
            }
            return null;
        }

        private static Kontrollsystem_GEG_2024.Beleuchtungsartenum GetBeleuchtungsVerteilung
            (P0Zone pZone, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            // No lighting domains means no lighting assessment; otherwise the type of the largest
            // domain decides.
            if (pZone.LightingDomains.Count == 0)
            {
                return Kontrollsystem_GEG_2024.Beleuchtungsartenum.keineBewertungderBeleuchtungvorhandenZoneWohnen;
            }

            var lightingDomain = GetMainLightingDomain(pZone);

            if (lightingDomain.ArtificialLighting.enumLigthingType == (short)P4Enums.LightingType.Direct)
            {
                return Kontrollsystem_GEG_2024.Beleuchtungsartenum.direkt;
            }
            else if (lightingDomain.ArtificialLighting.enumLigthingType == (short)P4Enums.LightingType.DirectIndirect)
            {
                return Kontrollsystem_GEG_2024.Beleuchtungsartenum.direktindirekt;
            }
            else if (lightingDomain.ArtificialLighting.enumLigthingType == (short)P4Enums.LightingType.Indirect)
            {
                return Kontrollsystem_GEG_2024.Beleuchtungsartenum.indirekt;
            }

            // Any lighting type other than direct, direct-indirect or indirect also maps to no
            // assessment.
            return Kontrollsystem_GEG_2024.Beleuchtungsartenum.keineBewertungderBeleuchtungvorhandenZoneWohnen;
        }

        /// <summary>
        /// Presence control counts only when the largest domain's control is automatic; a zone
        /// without domains gives false.
        /// </summary>
        private static bool GetPraesenzkontrolleKunstlicht(P0Zone pZone, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            if (pZone.LightingDomains.Count == 0)
            {
                return false;
            }

            var lightingDomain = GetMainLightingDomain(pZone);
            return (lightingDomain.LightingControl.enumC_prae_kon == (short)P4Enums.PresenceControlType.Automatic);
        }

        /// <summary>
        /// Daylight-dependent control counts when the largest domain's setting is anything but
        /// manual; a zone without domains gives false.
        /// </summary>
        private static bool GetTageslichtabhaengigeKontrollsysteme(P0Zone pZone, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            if (pZone.LightingDomains.Count == 0)
            {
                return false;
            }

            var lightingDomain = GetMainLightingDomain(pZone);
            return (lightingDomain.LightingControl.enumDaylightDependingControl != (short)P4Enums.DaylightDependingControl.Manual);
        }

        /// <summary>
        /// Collects the distinct shading types over all windows of the zone. Windows without a
        /// shading system are skipped, and an empty result becomes the single value for no sun or
        /// glare protection.
        /// </summary>
        private static Kontrollsystem_GEG_2024.Sonnenschutzenum[] GetSonnenschutzSystem(P0Zone pZone, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            List<Kontrollsystem_GEG_2024.Sonnenschutzenum> listSonnenschutzenum = new List<Kontrollsystem_GEG_2024.Sonnenschutzenum>();
            foreach (P0ConstructionElement ce in pZone.ConstructionElements.Values)
            {
                foreach (P0FenestrationSystem window in ce.FenestrationSystems)
                {
                    if (window.ShadingSystem == null)
                        continue;
                    Kontrollsystem_GEG_2024.Sonnenschutzenum value = GetSun(window.ShadingSystem);
                    // Contains keeps each value once, in the order it is first seen.
                    if (!listSonnenschutzenum.Contains(value))
                        listSonnenschutzenum.Add(value);
                }
            }

            if (listSonnenschutzenum.Count == 0)
            {
                listSonnenschutzenum.Add(Kontrollsystem_GEG_2024.Sonnenschutzenum.KeinSonnenundoderBlendschutz);
            }
            return listSonnenschutzenum.ToArray();
        }

        /// <summary>
        /// Returns the lighting domain with the largest area. It starts from the entry read with
        /// index 0 and only replaces it with a strictly larger one, so on equal areas the starting
        /// entry stays.
        /// </summary>
        private static DIN18599DataModel.P4Lighting.P4LightingDomain GetMainLightingDomain(P0Zone pZone)
        {
            if (pZone.LightingDomains.Count == 0) return null;
            
            var returnValue = pZone.LightingDomains[0] as DIN18599DataModel.P4Lighting.P4LightingDomain;

            foreach (DIN18599DataModel.P4Lighting.P4LightingDomain subZone in pZone.LightingDomains.Values)
            {
                if (subZone.fA > returnValue.fA)
                    returnValue = subZone;
            }

            return returnValue;
        }


        /// <summary>
        /// Area-weighted mean of the heating automation class over non-residential zones. For
        /// example, 600 m² of class 3 and 400 m² of class 1 give (1800 + 400) / 1000 = 2.2, which
        /// is above 1.5 but not above 2.5, so the grade is B.
        /// </summary>
        private static Kontrollsystem_GEG_2024.Automatisierungsgradenum GetAutomatisierungsgrad(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            float fA = 0f;
            float eff = 0f;
            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                if (!zone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    continue;
                }

                fA += zone.ResultsParameterZone.fA_NGF;
                eff +=  zone.ResultsParameterZone.fA_NGF * zone.AutomationClassForZone.enumAutomationClassHeating;
            }

            // With no non-residential zone fA stays 0, so 0/0 gives NaN in float arithmetic, every
            // comparison below is false and the result is D.
            eff = eff / fA; //new weighted average based on NGF and automation effect 

            if (eff > 2.5f)
            {
                return Kontrollsystem_GEG_2024.Automatisierungsgradenum.A;
            }
            if (eff > 1.5f)
            {
                return Kontrollsystem_GEG_2024.Automatisierungsgradenum.B;
            }
            if (eff > 0.5f)
            {
                return Kontrollsystem_GEG_2024.Automatisierungsgradenum.C;
            }
            return Kontrollsystem_GEG_2024.Automatisierungsgradenum.D;
        }

        /// <summary>
        /// Same area weighting, but with the cooling automation class; only a mean above 2.5 gives
        /// A, and everything else gives B.
        /// </summary>
        private static Kontrollsystem_GEG_2024.AutomatisierungsgradTechnischesGebaeudemanagementenum GetAutomatisierungsgradTGA(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            float fA = 0f;
            float eff = 0f;
            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                if (!zone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    continue;
                }

                fA += zone.ResultsParameterZone.fA_NGF;
                eff += zone.ResultsParameterZone.fA_NGF * zone.AutomationClassForZone.enumAutomationClassCooling;
            }

            // With no non-residential zone the mean is NaN, the comparison fails and the result is
            // B.
            eff = eff / fA; //new weighted average based on NGF and automation effect 
            
            if (eff > 2.5f)
            {
                return Kontrollsystem_GEG_2024.AutomatisierungsgradTechnischesGebaeudemanagementenum.A;
            }
            return Kontrollsystem_GEG_2024.AutomatisierungsgradTechnischesGebaeudemanagementenum.B;
        }

        /// <summary>
        /// Trims the name and replaces an empty result with the default label "Bauteil".
        /// </summary>
        private static string ValidateStr(string pInputString)
        {
            string trimmedString = pInputString.Trim();
            if (trimmedString == "")
            {
                return "Bauteil";
            }
            return trimmedString;
        }

        /// <summary>
        /// With a zone, returns that zone's thermal bridge surcharge from its mode. Without one,
        /// returns the average over all zones weighted by each zone's A. Modes that account for
        /// thermal bridges in other ways return zero.
        /// </summary>
        public static decimal GetHeatBridgeSurcharge(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone = null)
        {
            float fHeatBridgeSurcharge;

            if (pZone != null)
            {
                switch (pZone.enumModeThermalBridge)
                {
                    case (short)ConsiderationOfThermalBridges.HeatBridgesIncluded:
                        return decimal.Zero;
                    // The decimal constructor takes (lo, mid, hi, negative, scale) and builds
                    // exact values: 1 with scale 1 is 0.1, 15 with scale 2 is 0.15, 5 is 0.05 and
                    // 3 is 0.03.
                    case (short)ConsiderationOfThermalBridges.Delta_U_wb_010: // Beiblatt 1
                        return new decimal(1, 0, 0, false, 1);
                    case (short)ConsiderationOfThermalBridges.Delta_U_wb_015: // Beiblatt 2
                        return new decimal(15, 0, 0, false, 2);
                    case (short)ConsiderationOfThermalBridges.Delta_U_wb_005: // Beiblatt 3
                        return new decimal(5, 0, 0, false, 2);
                    case (short)ConsiderationOfThermalBridges.Delta_U_wb_003: // Beiblatt 8
                        return new decimal(3, 0, 0, false, 2);
                    case (short)ConsiderationOfThermalBridges.Delta_U_wb_Calculated: 
                        fHeatBridgeSurcharge = pZone.fdelta_U_wb_calculated;
                        // A calculated surcharge is formatted with three decimals and parsed back.
                        // Both steps use the current culture, so the text is read back with the
                        // same separators it was written with.
                        return decimal.Parse(fHeatBridgeSurcharge.ToString("n3"));
                    case (short)ConsiderationOfThermalBridges.LinearThermalHeatCoefficients: // Huellkonzept
                        return 0;
                    default:
                        return decimal.Zero;
                }
            }

            float fHeatBridgeSurchargeHeatExchanger = 0;
            float fAreaHeatExchanger = 0;

            foreach (P0Zone subZone in pBuilding.Zones.Values)
            {
                // Each zone is passed back into this method, so it takes the zone branch above.
                // For example, 0.1 over 200 m² and 0.05 over 100 m² give (20 + 5) / 300 = 0.0833,
                // passed on with three digits.
                fHeatBridgeSurchargeHeatExchanger += (float)GetHeatBridgeSurcharge(pBuilding, subZone) * subZone.ResultsParameterZone.A.fValue;
                fAreaHeatExchanger += subZone.ResultsParameterZone.A.fValue;
            }

            // With no zones, or a total area of zero, the average is zero.
            if (fAreaHeatExchanger > 0f)
            {
                return Utilities.dec(fHeatBridgeSurchargeHeatExchanger / (fAreaHeatExchanger), 3);
            }

            return decimal.Zero;
        }

        /// <summary>
        /// Conversion from the DIN18599 user profile Internal_Identifier 
        /// to the Kontrollsystem_GEG_2024 Nutzungsprofil enum
        /// </summary>
        /// <param name="pObjectID">User profile Internal_Identifier</param>
        /// <returns>Kontrollsystem_GEG_2024 Nutzungsprofil enum</returns>
        public static Nutzungenum GetNutzung(string pObjectID)
        {
            // Maps each standard profile ID to its schema entry one to one; any other ID falls
            // back to other lounge rooms.
            switch (pObjectID)
            {
                case "u01_Single_Office": return Nutzungenum.Item1Einzelbuero;
                case "u02_office_small": return Nutzungenum.Item2GruppenbuerozweibissechsArbeitsplaetze;
                case "u03_office_big": return Nutzungenum.Item3GrossraumbueroabsiebenArbeitsplaetze;
                case "u04_meeting_room": return Nutzungenum.Item4BesprechungSitzungSeminar;
                case "u05_counter_area": return Nutzungenum.Item5Schalterhalle;
                case "u06_retail_store_no_cooling": return Nutzungenum.Item6EinzelhandelKaufhaus;
                case "u07_retail_store_with_cooling": return Nutzungenum.Item7EinzelhandelKaufhausLebAbteilungmitKuehlprodukten;
                case "u08_classroom_school": return Nutzungenum.Item8KlassenzimmerSchuleGruppenraumKindergarten;
                case "u09_auditorium": return Nutzungenum.Item9HoersaalAuditorium;
                case "u10_bed_room": return Nutzungenum.Item10Bettenzimmer;
                case "u11_hotel_room": return Nutzungenum.Item11Hotelzimmer;
                case "u12_canteen": return Nutzungenum.Item12Kantine;
                case "u13_restaurant": return Nutzungenum.Item13Restaurant;
                case "u14_kitchen_in_nonresidental_buildings": return Nutzungenum.Item14KuecheninNichtwohngebaeuden;
                case "u15_kitchen_prearrangement_storage": return Nutzungenum.Item15KuecheVorbereitungLager;
                case "u16_toilet_sanitary_facilities": return Nutzungenum.Item16WCundSanitaerraeumeinNichtwohngebaeuden;
                case "u17_miscellaneous_lounge": return Nutzungenum.Item17sonstigeAufenthaltsraeume;
                case "u18_auxiliary_spaces": return Nutzungenum.Item18NebenflaechenohneAufenthaltsraeume;
                case "u19_circulation_area": return Nutzungenum.Item19Verkehrsflaechen;
                case "u20_storage_plant_archive": return Nutzungenum.Item20LagerTechnikArchiv;
                case "u21_computer_centre": return Nutzungenum.Item21Rechenzentrum;
                case "u22_1_CommercialAndIndustrialHall_RoughWork": return Nutzungenum.Item221GewerblicheundindustrielleHallenschwereArbeit;
                case "u22_2_CommercialAndIndustrialHall_FineWork": return Nutzungenum.Item222GewerblicheundindustrielleHallenmittelschwereArbeit;
                case "u22_workshop_assembly_production": return Nutzungenum.Item223GewerblicheundindustrielleHallenleichteArbeit;
                case "u23_spectator_area": return Nutzungenum.Item23Zuschauerbereich;
                case "u24_foyer": return Nutzungenum.Item24TheaterFoyer;
                case "u25_stage": return Nutzungenum.Item25Buehne;
                case "u26_fair_congress": return Nutzungenum.Item26MesseKongress;
                case "u27_exhibition_room_museum": return Nutzungenum.Item27AusstellungsraeumeundMuseum;
                case "u28_library_reading_room": return Nutzungenum.Item28BibliothekLesesaal;
                case "u29_library_freehand": return Nutzungenum.Item29BibliothekFreihandbereich;
                case "u30_library_repository": return Nutzungenum.Item30BibliothekMagazinundDepot;
                case "u31_sports_hall": return Nutzungenum.Item31Turnhalle;
                case "u32_parking_garage_private_office_use": return Nutzungenum.Item32ParkhaeuserBueroundPrivatnutzung;
                case "u33_parking_garage_public_use": return Nutzungenum.Item33ParkhaeuseroeffentlicheNutzung;
                case "u34_Sauna": return Nutzungenum.Item34Saunabereich;
                case "u35_FitnessRoom": return Nutzungenum.Item35Fitnessraum;
                case "u36_Laboratory": return Nutzungenum.Item36Labor;
                case "u37_ExaminationAndTreatmentRooms": return Nutzungenum.Item37UntersuchungsundBehandlungsraeume;
                case "u38_SpecialCare": return Nutzungenum.Item38Spezialpflegebereiche;
                case "u39_CorridorsOfGeneralCareAreas": return Nutzungenum.Item39FluredesallgemeinenPflegebereichs;
                case "u40_DoctorsSurgeriesAndTreatmentInstitutions": return Nutzungenum.Item40ArztpraxenundTherapeutischePraxen;
                case "u41_StorehousesAndLogisticsBuildings": return Nutzungenum.Item41LagerhallenLogistikhallen;
                default: return Nutzungenum.Item17sonstigeAufenthaltsraeume;
            }
        }

        /// <summary>
        /// Maps an energy source to the schema's carrier enum. Standard sources go by object ID and
        /// others by category. A null source maps to environmental heat, and unknown IDs or
        /// categories map to grid electricity.
        /// </summary>
        public static Kontrollsystem_GEG_2024.Energietraegerenum GetEnergySource(DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pES) 
        {
            if(pES == null)
                return Kontrollsystem_GEG_2024.Energietraegerenum.WaermeErdwaermeGeothermieSolarthermieUmgebungswaerme;

            if (pES.bIsStandardEnergySource)
            {
                switch (pES.strObjectID) 
                {
                    case "id_FuelOil":          return Kontrollsystem_GEG_2024.Energietraegerenum.Heizoel;
                    case "id_NaturalGas":       return Kontrollsystem_GEG_2024.Energietraegerenum.Erdgas;
                    case "id_LiquidGas":        return Kontrollsystem_GEG_2024.Energietraegerenum.Fluessiggas;
                    case "id_MineralCoal":      return Kontrollsystem_GEG_2024.Energietraegerenum.Steinkohle;
                    case "id_BrownCoal":       return Kontrollsystem_GEG_2024.Energietraegerenum.Braunkohle;
                    case "id_Wood":             return Kontrollsystem_GEG_2024.Energietraegerenum.Holz;
                    case "id_CoGen_Fossil":     return Kontrollsystem_GEG_2024.Energietraegerenum.NahFernwaermeausKWKfossilerBrennstoffGasfoermigeundfluessigeBrennstoffebzwEnergietraeger;
                    case "id_CoGen_Renewable":  return Kontrollsystem_GEG_2024.Energietraegerenum.NahFernwaermeausKWKerneuerbarerBrennstoffbzwEnergietraeger;
                    case "id_HeatPlant_Fossil": return Kontrollsystem_GEG_2024.Energietraegerenum.NahFernwaermeausHeizwerkenfossilerBrennstoffGasfoermigeundfluessigeBrennstoffebzwEnergietraeger;
                    case "id_HeatPlant_Renewable":return Kontrollsystem_GEG_2024.Energietraegerenum.NahFernwaermeausHeizwerkenerneuerbarerBrennstoffbzwEnergietraeger;
                    case "id_Electrical":       return Kontrollsystem_GEG_2024.Energietraegerenum.Stromnetzbezogen;
                    case "id_Environmental":    return Kontrollsystem_GEG_2024.Energietraegerenum.WaermeErdwaermeGeothermieSolarthermieUmgebungswaerme;
                    case "id_Biomass_Liquid":   return Kontrollsystem_GEG_2024.Energietraegerenum.Biooel;
                    case "id_Biomass_Gaseous":   return Kontrollsystem_GEG_2024.Energietraegerenum.Biogas;
                    case "id_Biomass_EEWG" :    return Kontrollsystem_GEG_2024.Energietraegerenum.Holz;
                    case "id_Electrical_EnEV09": return Kontrollsystem_GEG_2024.Energietraegerenum.Stromnetzbezogen;
                    case "id_Biomass": return Kontrollsystem_GEG_2024.Energietraegerenum.Holz;
                    case "id_RenewableElectrical": return Kontrollsystem_GEG_2024.Energietraegerenum.Stromnetzbezogen;
                    default: return Kontrollsystem_GEG_2024.Energietraegerenum.Stromnetzbezogen;
                }    
            }
            // For gas and oil categories, a positive bio share picks the bio carrier and anything
            // else the fossil one.
            switch ( pES.enumCategory ) 
            {
                case (short)CategoryEnergySource.Gas:
                case (short)CategoryEnergySource.Biogas:
                    if (pES.fa_bio > 0)
                        return Kontrollsystem_GEG_2024.Energietraegerenum.Biogas;
                    else
                        return Kontrollsystem_GEG_2024.Energietraegerenum.Erdgas;
                case (short)CategoryEnergySource.Biomass:
                    return Kontrollsystem_GEG_2024.Energietraegerenum.Holz;
                case (short)CategoryEnergySource.Oil:
                case (short)CategoryEnergySource.Biooil:
                case (short)CategoryEnergySource.Fuel:
                    if (pES.fa_bio > 0)
                        return Kontrollsystem_GEG_2024.Energietraegerenum.Biooel;
                    else
                        return Kontrollsystem_GEG_2024.Energietraegerenum.Heizoel;
                case (short)CategoryEnergySource.DistrictHeating_Cogeneration:
                    return Kontrollsystem_GEG_2024.Energietraegerenum.NahFernwaermeausKWKerneuerbarerBrennstoffbzwEnergietraeger;
                case (short)CategoryEnergySource.DistrictHeating_HeatPlant:
                    return Kontrollsystem_GEG_2024.Energietraegerenum.NahFernwaermeausHeizwerkenerneuerbarerBrennstoffbzwEnergietraeger;
                case (short)CategoryEnergySource.Electrical:
                    return Kontrollsystem_GEG_2024.Energietraegerenum.Stromnetzbezogen;
                case (short)CategoryEnergySource.Environmental:
                    return Kontrollsystem_GEG_2024.Energietraegerenum.WaermeErdwaermeGeothermieSolarthermieUmgebungswaerme;
                case (short)CategoryEnergySource.Renewable:
                    // The Renewable category is reported as electricity generated near the
                    // building.
                    return Kontrollsystem_GEG_2024.Energietraegerenum.StromgebaeudenaherzeugtausPhotovoltaikWindkraft;
                case (short)CategoryEnergySource.SolidFossilFuel:
                    return Kontrollsystem_GEG_2024.Energietraegerenum.Steinkohle;
                case (short)CategoryEnergySource.DistrictCooling:
                    return Kontrollsystem_GEG_2024.Energietraegerenum.KaelteErdkaelteUmgebungskaelte;
                default:
                    break;
            }
            return Kontrollsystem_GEG_2024.Energietraegerenum.Stromnetzbezogen;
        }

        /// <summary>
        /// Undefined or unknown orientations are reported as north.
        /// </summary>
        public static Ausrichtungenum GetOrientationEnum(P0Enums.Orientations pOrientation)
        {
            switch (pOrientation)
            {
                case P0Enums.Orientations.East:
                    return Kontrollsystem_GEG_2024.Ausrichtungenum.O;
                case P0Enums.Orientations.Horizontal:
                    return Kontrollsystem_GEG_2024.Ausrichtungenum.HOR;
                case P0Enums.Orientations.North:
                    return Kontrollsystem_GEG_2024.Ausrichtungenum.N;
                case P0Enums.Orientations.NorthEast:
                    return Kontrollsystem_GEG_2024.Ausrichtungenum.NO;
                case P0Enums.Orientations.NorthWest:
                    return Kontrollsystem_GEG_2024.Ausrichtungenum.NW;
                case P0Enums.Orientations.South:
                    return Kontrollsystem_GEG_2024.Ausrichtungenum.S;
                case P0Enums.Orientations.SouthEast:
                    return Kontrollsystem_GEG_2024.Ausrichtungenum.SO;
                case P0Enums.Orientations.SouthWest:
                    return Kontrollsystem_GEG_2024.Ausrichtungenum.SW;
                case P0Enums.Orientations.West:
                    return Kontrollsystem_GEG_2024.Ausrichtungenum.W;
                case P0Enums.Orientations.NotDefined:
                default:
                    return Kontrollsystem_GEG_2024.Ausrichtungenum.N;
            }
        }

        /// <summary>
        /// Maps a heating generator to the schema's heat generator type by its component class and,
        /// for boilers, heat pumps, hall heating and decentral fuel devices, by their detailed
        /// settings. The checks run in order and the first match wins; anything unmatched ends as a
        /// standard condensing boiler.
        /// </summary>
        public static HeizwaermeerzeugerTyp18599enum GetHeatGeneratorType(
            DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent pGen)
        {
            if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent)
            {
                // The as-cast gives null if the generator data are not boiler data, and reading
                // enumBoilerType would then throw.
                var pBoilder = pGen.Generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoiler;
                
                switch ((P58Enums.HgBoilerType)pBoilder.enumBoilerType)
                {
                    // Condensing boilers with the enhanced or HTC burner type are reported as
                    // improved condensing boilers, and all others as plain condensing boilers.
                    case P58Enums.HgBoilerType.CondensingBoiler:
                    case P58Enums.HgBoilerType.CondensingCirculatoryCombinationBoiler:
                        if (pBoilder.enumCondensingBurnerType == (short)P58Enums.CondensingBurnerType.EnhancedCondensingBoiler ||
                            pBoilder.enumCondensingBurnerType == (short)P58Enums.CondensingBurnerType.HTC)
                        {
                            return HeizwaermeerzeugerTyp18599enum.BrennwertkesselOelGasverbessert;
                        }
                        return HeizwaermeerzeugerTyp18599enum.BrennwertkesselOelGas;
                    // Biomass boilers are reported as pellet or chip boilers by burner type, and
                    // otherwise as fan-assisted boilers.
                    case P58Enums.HgBoilerType.BiomassBoiler:
                        if (pBoilder.enumBiomassBurnerType == (short)P58Enums.BiomassBurnerType.PelletBoiler)
                        {
                            return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsPelletkessel;
                        }
                        if (pBoilder.enumBiomassBurnerType == (short)P58Enums.BiomassBurnerType.ChipBoiler)
                        {
                            return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsHackschnitzelkessel;
                        }
                        return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsGeblaesekesselfossilerundbiogenerBrennstoff;

                    case P58Enums.HgBoilerType.VariableBoiler:
                        return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsUmstellWechselbrandkessel;

                    case P58Enums.HgBoilerType.SolidFuelBoiler:
                        return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsFeststoffkesselfossilerundbiogenerBrennstoff;

                    // Low-temperature combination boilers: the standard variant gives a
                    // circulation water heater, no chimney gives the DL type, and anything else
                    // gives the storage type.
                    case P58Enums.HgBoilerType.LowTemperatureCirculatoryCombinationBoiler:
                        if (pBoilder.enumBoilerTypeAdditional == (short)P58Enums.BoilerTypeAdditional.Standard)
                        {
                            return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsUmlaufwasserheizer;
                        }
                        if (pBoilder.enumBoilerTypeAdditional == (short)P58Enums.BoilerTypeAdditional.NoChimney)
                        {
                            return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsKombikesselDL;
                        }
                        return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsKombikesselKSp;

                    // Low-temperature boilers: no chimney gives a fan-assisted boiler, a burner
                    // exchange gives the same with exchange, and anything else gives a gas special
                    // boiler.
                    case P58Enums.HgBoilerType.LowTemperatureBoiler:
                        if (pBoilder.enumBoilerTypeAdditional == (short)P58Enums.BoilerTypeAdditional.NoChimney)
                        {
                            return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsGeblaesekessel;
                        }
                        if (pBoilder.enumBoilerTypeAdditional == (short)P58Enums.BoilerTypeAdditional.Exchange)
                        {
                            return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsGeblaesekesselmitBrennertausch;
                        }
                        return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsGasSpezialHeizkessel;

                    case P58Enums.HgBoilerType.StandardBoiler:
                        if (pBoilder.enumBoilerTypeAdditional == (short)P58Enums.BoilerTypeAdditional.Exchange)
                        {
                            return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsGeblaesekesselmitBrennertausch;
                        }
                        return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsGasSpezialHeizkessel;
                }
            }
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrictComponent)
            {
                return HeizwaermeerzeugerTyp18599enum.HausuebergabestationzumAnschlussaneinWaermenetz;
            }
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P9CombinedHeatPowerGeneration)
            {
                return HeizwaermeerzeugerTyp18599enum.DezentraleKWKSystememotorischeSysteme;
            }
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHallHeatingComponent)
            {
                var pGenerator =
                    pGen.Generator as DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorHallHeatingDecentral;
                // Decentral hall heating is reported by type: ceramic radiators give dark
                // radiators, warm air gives warm-air units, and anything else gives bright
                // radiators.
                if (pGenerator.enumHallDecentralType == P5Enums.HallDecentralType.HeatingSystemCeramicRadiators)
                {
                    return HeizwaermeerzeugerTyp18599enum.DezentraleHallenheizungdirekteAbgasabfuhrDunkelstrahler;
                }
                if (pGenerator.enumHallDecentralType == P5Enums.HallDecentralType.HeatingSystemWarmAir)
                {
                    return HeizwaermeerzeugerTyp18599enum.DezentraleHallenheizungdirekteAbgasabfuhrWarmlufterzeuger;
                }
                return HeizwaermeerzeugerTyp18599enum.DezentraleHallenheizungdirekteAbgasabfuhrHellstrahler;
            }
            else if (pGen is DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent)
            {
                // Heat pumps of the ventilation model are checked before the general heat pump
                // class and always give the exhaust-air heat pump type.
                return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserHeizungswaermepumpe;
            }
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent)
            {
                var pHeatPump = pGen.Generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump;
                // A gas-engine drive takes priority over the source type. After that the source
                // type decides, and an unknown one falls back to the exhaust-air type.
                if (pHeatPump.enumHeatPumpDrive == (short)P58Enums.HpHeatPumpDrive.GasEngineDriven)
                {
                    return HeizwaermeerzeugerTyp18599enum.GasmotorischangetriebeneLuftWasserHeizungswaermepumpe;
                }

                if (pHeatPump.enumHeatPumpType == (short)P58Enums.HpHeatPumpType.AirToAir)
                {
                    return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneAussenluftRaumluftHeizungswaermepumpe;
                }
                if (pHeatPump.enumHeatPumpType == (short)P58Enums.HpHeatPumpType.AirToWater)
                {
                    return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneLuftWasserHeizungswaermepumpe;
                }
                if (pHeatPump.enumHeatPumpType == (short)P58Enums.HpHeatPumpType.BrineToWater)
                {
                    return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneSoleWasserHeizungswaermepumpe;
                }
                if (pHeatPump.enumHeatPumpType == (short)P58Enums.HpHeatPumpType.WaterToWater)
                {
                    return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneWasserWasserHeizungswaermepumpe;
                }
                return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserHeizungswaermepumpe;
            }
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent)
            {
                return HeizwaermeerzeugerTyp18599enum.SolaranlagenzurTrinkwassererwaermungundHeizungsunterstuetzungSolareKombianlagen;
            }
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPumpComponent)
            {
                return HeizwaermeerzeugerTyp18599enum.SorptionsGaswaermepumpe;
            }
            else if (pGen != null)
            {
                // Decentral fuel devices are mapped by their type. An unmatched type falls through
                // to the electric check and then to the default.
                if (pGen.enumGenerationType == P5Enums.HeatGenerationType.Component_Fuel_Decentral)
                {
                    // This direct cast throws if the generator data are not decentral fuel data.
                    var pGenerator = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorFuelDecentral)pGen.Generator;
                    switch (pGenerator.enumFuelDecentralType)
                    {
                        case P5Enums.FuelDecentralType.GasRoomHeater:
                            return HeizwaermeerzeugerTyp18599enum.Gasraumheizerschornsteingebunden;
                        case P5Enums.FuelDecentralType.OilStove:
                            return HeizwaermeerzeugerTyp18599enum.OelbefeuerterEinzelofenmitVerdampfungsbrenner;
                        case P5Enums.FuelDecentralType.CoalStove:
                            return HeizwaermeerzeugerTyp18599enum.KohlebefeuertereisenerOfen;
                        case P5Enums.FuelDecentralType.Masonry:
                            return HeizwaermeerzeugerTyp18599enum.Kachelofen;
                        case P5Enums.FuelDecentralType.GasHeatingDevice:
                            return HeizwaermeerzeugerTyp18599enum.GasraumheizerAussenwandGeraet;
                        case P5Enums.FuelDecentralType.SolidFuelFurnace:
                            return HeizwaermeerzeugerTyp18599enum.DezentraleEinzelfeuerstaetten;
                    }
                }
                if (pGen.enumGenerationType == P5Enums.HeatGenerationType.Component_Electric)
                {
                    return HeizwaermeerzeugerTyp18599enum.ZentralelektrischbeheizteWaermeerzeuger;
                }
            }

            return HeizwaermeerzeugerTyp18599enum.BrennwertkesselOelGas;
        }

        /// <summary>
        /// Bands by final energy per m²: below 30 is A+, below 50 A, 75 B, 100 C, 130 D, 160 E, 200
        /// F and 250 G, and anything else is H. Each bound belongs to the next class, so exactly
        /// 100 gives D.
        /// </summary>
        public static Energieeffizienzklasseenum GetEnergieeffizienzklasse(float fValue)
        {

            if (fValue < 30f) { return Energieeffizienzklasseenum.APlus; }
            if (fValue < 50f) { return Energieeffizienzklasseenum.A; }
            if (fValue < 75f) { return Energieeffizienzklasseenum.B; }
            if (fValue < 100f) { return Energieeffizienzklasseenum.C; }
            if (fValue < 130f) { return Energieeffizienzklasseenum.D; }
            if (fValue < 160f) { return Energieeffizienzklasseenum.E; }
            if (fValue < 200f) { return Energieeffizienzklasseenum.F; }
            if (fValue < 250f) { return Energieeffizienzklasseenum.G; }
            return Energieeffizienzklasseenum.H;

        }

        /// <summary>
        /// DHW counterpart of GetHeatGeneratorType using the DHW enum. The same order and boiler
        /// rules apply; district heat gives district or local heat, and solar gives DHW-only solar
        /// plants.
        /// </summary>
        public static TrinkwarmwassererzeugerTyp18599enum GetDHWGeneratorType(
            DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent pGen)
        {
            if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent)
            {
                var pBoilder = pGen.Generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoiler;

                switch ((P58Enums.HgBoilerType)pBoilder.enumBoilerType)
                {
                    case P58Enums.HgBoilerType.CondensingBoiler:
                    case P58Enums.HgBoilerType.CondensingCirculatoryCombinationBoiler:
                        if (pBoilder.enumCondensingBurnerType == (short)P58Enums.CondensingBurnerType.EnhancedCondensingBoiler ||
                            pBoilder.enumCondensingBurnerType == (short)P58Enums.CondensingBurnerType.HTC)
                        {
                            return TrinkwarmwassererzeugerTyp18599enum.BrennwertkesselOelGasverbessert;
                        }
                        return TrinkwarmwassererzeugerTyp18599enum.BrennwertkesselOelGas;
                    case P58Enums.HgBoilerType.BiomassBoiler:
                        if (pBoilder.enumBiomassBurnerType == (short)P58Enums.BiomassBurnerType.PelletBoiler)
                        {
                            return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsPelletkessel;
                        }
                        if (pBoilder.enumBiomassBurnerType == (short)P58Enums.BiomassBurnerType.ChipBoiler)
                        {
                            return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsHackschnitzelkessel;
                        }
                        return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsGeblaesekesselfossilerundbiogenerBrennstoff;

                    case P58Enums.HgBoilerType.VariableBoiler:
                        return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsUmstellWechselbrandkessel;

                    case P58Enums.HgBoilerType.SolidFuelBoiler:
                        return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsFeststoffkesselfossilerundbiogenerBrennstoff;

                    case P58Enums.HgBoilerType.LowTemperatureCirculatoryCombinationBoiler:
                        if (pBoilder.enumBoilerTypeAdditional == (short)P58Enums.BoilerTypeAdditional.Standard)
                        {
                            return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsUmlaufwasserheizer;
                        }
                        if (pBoilder.enumBoilerTypeAdditional == (short)P58Enums.BoilerTypeAdditional.NoChimney)
                        {
                            return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsKombikesselDL;
                        }
                        return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsKombikesselKSp;

                    case P58Enums.HgBoilerType.LowTemperatureBoiler:
                        if (pBoilder.enumBoilerTypeAdditional == (short)P58Enums.BoilerTypeAdditional.NoChimney)
                        {
                            return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsGeblaesekessel;
                        }
                        if (pBoilder.enumBoilerTypeAdditional == (short)P58Enums.BoilerTypeAdditional.Exchange)
                        {
                            return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsGeblaesekesselmitBrennertausch;
                        }
                        return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsGasSpezialHeizkessel;

                    case P58Enums.HgBoilerType.StandardBoiler:
                        if (pBoilder.enumBoilerTypeAdditional == (short)P58Enums.BoilerTypeAdditional.Exchange)
                        {
                            return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsGeblaesekesselmitBrennertausch;
                        }
                        return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsGasSpezialHeizkessel;
                }
            }
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorDistrictComponent)
            {
                return TrinkwarmwassererzeugerTyp18599enum.FernNahwaerme;
            }
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P9CombinedHeatPowerGeneration)
            {
                return TrinkwarmwassererzeugerTyp18599enum.DezentraleKraftWaermeKopplungmotorischeSysteme;
            }
            else if (pGen is DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent)
            {
                return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserWaermepumpe;
            }
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent)
            {
                var pHeatPump = pGen.Generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump;
                
                if (pHeatPump.enumHeatPumpDrive == (short)P58Enums.HpHeatPumpDrive.GasEngineDriven)
                {
                    return TrinkwarmwassererzeugerTyp18599enum.GasmotorischangetriebeneLuftWasserWaermepumpe;
                }

                // Air-to-air heat pumps are reported with the exhaust-air type here, the same
                // value that unknown heat pump types get.
                if (pHeatPump.enumHeatPumpType == (short)P58Enums.HpHeatPumpType.AirToAir)
                {
                    return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserWaermepumpe;
                }
                if (pHeatPump.enumHeatPumpType == (short)P58Enums.HpHeatPumpType.AirToWater)
                {
                    return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneLuftWasserWaermepumpe;
                }
                if (pHeatPump.enumHeatPumpType == (short)P58Enums.HpHeatPumpType.BrineToWater)
                {
                    return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneSoleWasserWaermepumpe;
                }
                if (pHeatPump.enumHeatPumpType == (short)P58Enums.HpHeatPumpType.WaterToWater)
                {
                    return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneWasserWasserWaermepumpe;
                }
                return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserWaermepumpe;
            }
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent)
            {
                return TrinkwarmwassererzeugerTyp18599enum.SolaranlagenzurTrinkwassererwaermung;
            }
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPumpComponent)
            {
                return TrinkwarmwassererzeugerTyp18599enum.SorptionsGaswaermepumpe;
            }
            else if (pGen.Generator is DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorElectric)
            {
                return TrinkwarmwassererzeugerTyp18599enum.ElektroDurchlauferhitzer;
            }
            else if (pGen is DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorHeatedStorageComponent)
            {
                // A heated storage component is reported as an electrically heated DHW storage
                // tank.
                return TrinkwarmwassererzeugerTyp18599enum.ElektrischbeheizterTrinkwarmwasserspeicher;
            }

            return TrinkwarmwassererzeugerTyp18599enum.BrennwertkesselOelGas;
        }

        /// <summary>
        /// Categories 1 to 4 map directly, and any other value is treated as category IV.
        /// </summary>
        public static Luftdichtheit18599enum GetAirTightnessCategory(P0Zone pZone)
        {
            switch (pZone.ZoneVentilation.enumAirTightness)
            {
                case 1:
                    return Luftdichtheit18599enum.GebaeudekategorieI;
                case 2:
                    return Luftdichtheit18599enum.GebaeudekategorieII;
                case 3:
                    return Luftdichtheit18599enum.GebaeudekategorieIII;
                case 4:
                    return Luftdichtheit18599enum.GebaeudekategorieIV;
                default:
                    return Luftdichtheit18599enum.GebaeudekategorieIV;
            }
        }

        /// <summary>
        /// Maps a year to the schema's age class by checking from the newest bound down. For
        /// example, 2005 is below 2010 but at least 2003, so it gives 2003–2009. Both 2016 and 2010
        /// give 2010–2016.
        /// </summary>
        public static Altersklasseenum GetAltersklasseFromAge(short sAge)
        {
            if (sAge >= 2017) return Altersklasseenum.ab2017;
            if (sAge >= 2016) return Altersklasseenum.Item20102016;
            if (sAge >= 2010) return Altersklasseenum.Item20102016;
            if (sAge >= 2003) return Altersklasseenum.Item20032009;
            if (sAge >= 1995) return Altersklasseenum.Item19952002;
            if (sAge >= 1984) return Altersklasseenum.Item19841994;
            if (sAge >= 1979) return Altersklasseenum.Item19791983;
            if (sAge >= 1969) return Altersklasseenum.Item19691978;
            if (sAge >= 1958) return Altersklasseenum.Item19581968;
            if (sAge >= 1949) return Altersklasseenum.Item19491957;
            if (sAge >= 1919) return Altersklasseenum.Item19191948;
            return Altersklasseenum.bis1918;

        }


        /// <summary>
        /// Maps a Supplement 2 measure by its class. A biomass boiler with a solid share gives
        /// solid biomass, otherwise a gas share gives gaseous biomass, and otherwise liquid biomass
        /// is reported. Unknown measures give waste heat.
        /// </summary>
        private static Kontrollsystem_GEG_2024.ArtderNutzungerneuerbarenEnergieenum GetKindOfRenewableEnergy(
            DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2Measure pMeasure)
        {
            if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureBiomassBoiler)
            {
                if ((pMeasure as DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureBiomassBoiler).fDG_fest > 0)
                {
                    return Kontrollsystem_GEG_2024.ArtderNutzungerneuerbarenEnergieenum.festeBiomasse;
                }
                if ((pMeasure as DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureBiomassBoiler).fDG_gas > 0)
                {
                    return Kontrollsystem_GEG_2024.ArtderNutzungerneuerbarenEnergieenum.gasfoermigeBiomasse;
                }
                return Kontrollsystem_GEG_2024.ArtderNutzungerneuerbarenEnergieenum.fluessigeBiomasse;
            }
            else if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureCoGenBiogas)
            {
                return Kontrollsystem_GEG_2024.ArtderNutzungerneuerbarenEnergieenum.KraftWaermeKopplunghocheffKWKAnlage;
            }
            else if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureCoGenOther)
            {
                return Kontrollsystem_GEG_2024.ArtderNutzungerneuerbarenEnergieenum.KraftWaermeKopplunghocheffKWKAnlage;
            }
            else if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureHeatPump)
            {
                return Kontrollsystem_GEG_2024.ArtderNutzungerneuerbarenEnergieenum.GeothermieoderUmweltwaerme;
            }
            else if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureHeatRecovery)
            {
                return Kontrollsystem_GEG_2024.ArtderNutzungerneuerbarenEnergieenum.Abwaerme;
            }
            else if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureRegCooling)
            {
                return Kontrollsystem_GEG_2024.ArtderNutzungerneuerbarenEnergieenum.FernwaermeoderFernkaelte;
            }
            else if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureSolar)
            {
                return Kontrollsystem_GEG_2024.ArtderNutzungerneuerbarenEnergieenum.solarthermischeAnlagen;
            }
            else if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureDistrictHeatingCooling)
            {
                return Kontrollsystem_GEG_2024.ArtderNutzungerneuerbarenEnergieenum.FernwaermeoderFernkaelte;
            }
            else if (pMeasure is DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureElectricity)
            {
                return Kontrollsystem_GEG_2024.ArtderNutzungerneuerbarenEnergieenum.StromauserneuerbarenEnergien;
            }
            else
            {
                return Kontrollsystem_GEG_2024.ArtderNutzungerneuerbarenEnergieenum.Abwaerme;
            }
        }

        /// <summary>
        /// Only compression chillers are typed by their compressor; every other generator, or a
        /// compressor not in the list, gives Sonstiges.
        /// </summary>
        private static Kontrollsystem_GEG_2024.KaelteerzeugerTypenum GetCoolGeneratorType(
            DIN18599DataModel.P7Cooling.P7ColdGenerationUnit pUnit,
            DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent pGenComp)
        {
            if (pGenComp is DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller)
            {
                switch ((P7Enums.ChillerCompressor)pGenComp.Generator.enumCompressor)
                {
                    case P7Enums.ChillerCompressor.ReciprocatingScrollCompressor:
                        return Kontrollsystem_GEG_2024.KaelteerzeugerTypenum.KolbenundScrollverdichteranlagen;
                    case P7Enums.ChillerCompressor.RotaryScrewCompressor:
                        return Kontrollsystem_GEG_2024.KaelteerzeugerTypenum.Schraubenverdichteranlagen;
                    case P7Enums.ChillerCompressor.TurboCompressor:
                        return Kontrollsystem_GEG_2024.KaelteerzeugerTypenum.Turboverdichteranlagen;
                }
            }
            return Kontrollsystem_GEG_2024.KaelteerzeugerTypenum.Sonstiges;
        }

        /// <summary>
        /// Water-cooled compression chillers are told apart by dry or evaporative recooling, other
        /// compression chillers by compact or split room system. Non-compression generators give
        /// Sonstiges.
        /// </summary>
        private static Kontrollsystem_GEG_2024.Rueckkuehlungenum GetCoolGeneratorRecooling(
            DIN18599DataModel.P7Cooling.P7ColdGenerationUnit pUnit,
            DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent pGenComp)
        {
            if (pGenComp is DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller)
            {
                if (pGenComp.Generator.enumCompressionChiller == (short)P7Enums.ChillerCompression.WaterCooled)
                {
                    if (pGenComp.Generator.enumRecooling == (short)P7Enums.ChillerRecooling.Dry)
                    {
                        return Kontrollsystem_GEG_2024.Rueckkuehlungenum.WassergekuehltTrockenkuehler;
                    }
                    return Kontrollsystem_GEG_2024.Rueckkuehlungenum.WassergekuehltVerdunstungskuehler;
                }
                else
                {
                    if (pGenComp.Generator.enumRoomSystem == (short)P7Enums.RoomSystemType.Compact
                        || pGenComp.Generator.enumRoomSystem == (short)P7Enums.RoomSystemType.CompactPlusRecoolingSolar)
                    {
                        return Kontrollsystem_GEG_2024.Rueckkuehlungenum.LuftgekuehltKompaktbauweise;
                    }
                    return Kontrollsystem_GEG_2024.Rueckkuehlungenum.LuftgekuehltSplitbauweise;
                }
            }

            return Kontrollsystem_GEG_2024.Rueckkuehlungenum.Sonstiges;
        }

        private static Kontrollsystem_GEG_2024.KaelteTemperaturniveauenum GetCoolGeneratorTemperatureLevel(
            DIN18599DataModel.P7Cooling.P7ColdGenerationUnit pUnit,
            DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent pGenComp)
        {
            // DX units are always reported as direct evaporating. Otherwise a flow temperature
            // above 6 °C gives "above 6/12", and anything else gives "6/12 or colder".
            if (pGenComp.Generator.enumCompressionChiller == (short)P7Enums.ChillerCompression.RoomACSystem)
            {
                return Kontrollsystem_GEG_2024.KaelteTemperaturniveauenum.direktverdampfend;
            }
            
            if (pUnit.ftheta_VL > 8.0f)
            {
                return Kontrollsystem_GEG_2024.KaelteTemperaturniveauenum.ueber612;
            }
            
            if (pUnit.ftheta_VL > 6.0f)
            {
                return Kontrollsystem_GEG_2024.KaelteTemperaturniveauenum.ueber612;
            }

            return Kontrollsystem_GEG_2024.KaelteTemperaturniveauenum.Item612oderkaelter;
        }

        /// <summary>
        /// For compression chillers, the cooling kind selects which control enum the unit's control
        /// setting is read as. Unmatched values and all other generators give on/off control.
        /// </summary>
        private static Kontrollsystem_GEG_2024.KaelteerzeugerRegelungenum GetCoolGeneratorControl(
            DIN18599DataModel.P7Cooling.P7ColdGenerationUnit pUnit,
            DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent pGenComp)
        {
            if (pGenComp is DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller)
            {
                var compChiller = (DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller)pGenComp;

                // water cooled chillers
                if (compChiller.Generator.enumCompressionChiller == (short)P7Enums.ChillerCompression.WaterCooled)
                {
                    switch ((P7Enums.ChillerCompressorControlWaterCooled)pUnit.OperatingData.Configuration.enumControlReciprocatingCompressor)
                    {
                        // Cylinder cutoff is reported as inverter-controlled.
                        case P7Enums.ChillerCompressorControlWaterCooled.CylinderCutoff:
                            return Kontrollsystem_GEG_2024.KaelteerzeugerRegelungenum.invertergeregelt;
                        case P7Enums.ChillerCompressorControlWaterCooled.HotGasBypass:
                            return Kontrollsystem_GEG_2024.KaelteerzeugerRegelungenum.Heissgasbypassoderaehnliches;
                        case P7Enums.ChillerCompressorControlWaterCooled.MultistageOperation:
                            return Kontrollsystem_GEG_2024.KaelteerzeugerRegelungenum.mehrstufigschaltend;
                        case P7Enums.ChillerCompressorControlWaterCooled.TwoStepSychronized:
                            return Kontrollsystem_GEG_2024.KaelteerzeugerRegelungenum.einaus;
                        default:
                            break;
                    }
                }
                // air cooled chillers
                else if (compChiller.Generator.enumCompressionChiller == (short)P7Enums.ChillerCompression.AirCooled)
                {
                    // Air-cooled chillers only distinguish synchronized two-step and multistage
                    // control.
                    switch ((P7Enums.ChillerCompressorControlAirCooled)pUnit.OperatingData.Configuration.enumControlReciprocatingCompressor)
                    {
                        case P7Enums.ChillerCompressorControlAirCooled.TwoStepSychronized:
                            return Kontrollsystem_GEG_2024.KaelteerzeugerRegelungenum.einaus;
                        case P7Enums.ChillerCompressorControlAirCooled.MultistageOperation:
                            return Kontrollsystem_GEG_2024.KaelteerzeugerRegelungenum.mehrstufigschaltend;
                        default:
                            break;
                    }
                }
                // room ac systems
                else
                {
                    // Room AC systems map their synchronized variants to on/off and their
                    // continuous variants to inverter control, for both one and several zones.
                    switch ((P7Enums.ChillerCompressorControlRoomACSystem)pUnit.OperatingData.Configuration.enumControlReciprocatingCompressor)
                    {
                        case P7Enums.ChillerCompressorControlRoomACSystem.TwoStepSychronizedOneZone:
                        case P7Enums.ChillerCompressorControlRoomACSystem.TwoStepSychronizedMultiZone:
                            return Kontrollsystem_GEG_2024.KaelteerzeugerRegelungenum.einaus;
                        case P7Enums.ChillerCompressorControlRoomACSystem.ContinousOneZone:
                        case P7Enums.ChillerCompressorControlRoomACSystem.ContinousMultiZone:
                            return Kontrollsystem_GEG_2024.KaelteerzeugerRegelungenum.invertergeregelt;
                        default:
                            break;
                    }
                }
            }
            return Kontrollsystem_GEG_2024.KaelteerzeugerRegelungenum.einaus;
        }

        /// <summary>
        /// Unknown shading control types count as no protection.
        /// </summary>
        private static Kontrollsystem_GEG_2024.Sonnenschutzenum GetSun(DIN18599DataModel.P0GeneralModel.P0ShadingSystem pShading)
        {
            switch ((P4Enums.ShadingType)pShading.enumControlShadingDevice)
            {
                case P4Enums.ShadingType.Automatic:
                    return Kontrollsystem_GEG_2024.Sonnenschutzenum.SonnenundoderBlendschutzautomatischbetrieben;
                case P4Enums.ShadingType.Lightredirection:
                    return Kontrollsystem_GEG_2024.Sonnenschutzenum.NurBlendschutzlichtlenkend;
                case P4Enums.ShadingType.None:
                    return Kontrollsystem_GEG_2024.Sonnenschutzenum.KeinSonnenundoderBlendschutz;
                case P4Enums.ShadingType.OnlyGlareProtection:
                    return Kontrollsystem_GEG_2024.Sonnenschutzenum.NurBlendschutz;
                default:
                    return Kontrollsystem_GEG_2024.Sonnenschutzenum.KeinSonnenundoderBlendschutz;
            }
        }

        /// <summary>
        /// Adds one lamp type per lighting domain in domain order, so several domains with the same
        /// lamp give repeated values. Both LED retrofit forms and LED light bands give the retrofit
        /// lamp value, and lamp types not listed add nothing.
        /// </summary>
        private static Kontrollsystem_GEG_2024.Lampenartenum[] GetBeleuchtungsSystem(P0Zone pZone, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            List<Kontrollsystem_GEG_2024.Lampenartenum> list = new List<Kontrollsystem_GEG_2024.Lampenartenum>();
            foreach (DIN18599DataModel.P4Lighting.P4LightingDomain subZone in pZone.LightingDomains.Values)
            {
                switch ((DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType)subZone.ArtificialLighting.enumLamp)
                {
                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.Incandescent:
                        list.Add(Kontrollsystem_GEG_2024.Lampenartenum.GluehlampenundHalogengluehlampe);
                        break;
                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.Halogen:
                        list.Add(Kontrollsystem_GEG_2024.Lampenartenum.GluehlampenundHalogengluehlampe);
                        break;
                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentTubeCB:
                        list.Add(Kontrollsystem_GEG_2024.Lampenartenum.LeuchtstofflampenstabfoermigKVGVVG);
                        break;
                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentTubeLLB:
                        list.Add(Kontrollsystem_GEG_2024.Lampenartenum.LeuchtstofflampenstabfoermigKVGVVG);
                        break;
                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentTubeEB:
                        list.Add(Kontrollsystem_GEG_2024.Lampenartenum.LeuchtstofflampenstabfoermigEVG);
                        break;
                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentCompactCB:
                        list.Add(Kontrollsystem_GEG_2024.Lampenartenum.LeuchtstofflampenkompaktexternesVGalleVG);
                        break;
                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentCompactLLB:
                        list.Add(Kontrollsystem_GEG_2024.Lampenartenum.LeuchtstofflampenkompaktexternesVGalleVG);
                        break;
                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentCompactEB:
                        list.Add(Kontrollsystem_GEG_2024.Lampenartenum.LeuchtstofflampenkompaktexternesVGalleVG);
                        break;
                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentCompactIntegratedEB:
                        list.Add(Kontrollsystem_GEG_2024.Lampenartenum.LeuchtstofflampenkompaktintegriertesEVG);
                        break;
                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.LED_RetrofitBulb:
                        list.Add(Kontrollsystem_GEG_2024.Lampenartenum.LEDErsatzlampenstabundkolbenfoermig);
                        break;
                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.LEDinLEDLuminairesOthers:
                        list.Add(Kontrollsystem_GEG_2024.Lampenartenum.LEDLeuchten);
                        break;
                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.LED_RetrofitTube:
                        list.Add(Kontrollsystem_GEG_2024.Lampenartenum.LEDErsatzlampenstabundkolbenfoermig);
                        break;
                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.LEDinLEDLuminairesLightBand:
                        list.Add(Kontrollsystem_GEG_2024.Lampenartenum.LEDErsatzlampenstabundkolbenfoermig);
                        break;
                }
            }

            // With no domain that gave a value, the single value for no lighting assessment is
            // returned.
            if (list.Count == 0)
            {
                list.Add(Kontrollsystem_GEG_2024.Lampenartenum.keineBewertungderBeleuchtungZoneWohnen);
            }

            return list.ToArray();
        }
        #endregion
    }
}
