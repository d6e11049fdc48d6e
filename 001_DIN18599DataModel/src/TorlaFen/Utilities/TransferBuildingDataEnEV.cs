/*
 * Fills an EnEV certificate data object from a DIN18599Building whose results have already been
 * calculated. One entry point serves non-residential buildings and one serves residential
 * buildings. Each picks the EnEV13/EnEV16 result set, sets the issuing occasion, attaches a fresh
 * demand record and hands it to AddNonResidentialData or AddResidentialData. Those two fill the
 * record field by field through many small static helpers. Each helper walks the building's zones,
 * generation units, circuits or result tables and maps them onto the target enums, rounded
 * integers or decimals. Most per-area figures divide a result total by the net floor area fA_NGF
 * (non-residential) or fA_N (residential) and round it with Utilities.dec. The class holds no
 * state of its own, so the helpers only read the building and the results and write into the
 * object they are given.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

using TorlaFen;
using TorlaFen.Utilities;
using TorlaFen.DataModel;
using TorlaFen.DataModel.EnEV;

using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.P4Lighting;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.EnEV.Supplement2;
using DIN18599DataModel.EnEV.Supplement2.Measures;

using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;
using DIN18599MethodParameters = DIN18599DataModel.DIN18599MethodParameters;
using P1Navigator = DIN18599DataModel.P1Navigator;
using P2Enums = DIN18599DataModel.DIN18599Enumerations.P2Enums;
using P4Enums = DIN18599DataModel.DIN18599Enumerations.P4Enums;
using P6Enums = DIN18599DataModel.DIN18599Enumerations.P6Enums;
using P7Enums = DIN18599DataModel.DIN18599Enumerations.P7Enums;
using P58Enums = DIN18599DataModel.DIN18599Enumerations.P58Enums;


namespace TorlaFen.Utilities
{
	/// <summary>
	/// These attributes expose the static class to COM with an automatically generated dual class
	/// interface, so its public static members are the surface reachable from outside .NET.
	/// </summary>
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
	public static class TransferBuildingDataEnEV
	{
		/// <summary>
		/// Non-residential entry point: it validates the result set, builds the building-related
		/// data and the anonymous certificate data, then fills the non-residential demand record
		/// through AddNonResidentialData. pBuilding must already carry its calculation results,
		/// because every value below is read from them.
		/// </summary>
		public static void SetEnEVDataObjectFromDIN1899Building_NonResidential(EnEVDaten pDataObject, DIN18599Building pBuilding)
		{
			ResultsEnEV09Building ENEVRES = null;
			// Only EnEV13 and EnEV16 are accepted, and both read the same ResultsEnEV13 object.
			// Any other string throws NotImplementedException here, before pDataObject is touched,
			// because the switch sits outside the try block.
			switch (pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo)
			{
				case "EnEV13":
				case "EnEV16":
					ENEVRES = pBuilding.ResultsEnEV13;
					break;
				default:
					throw new NotImplementedException();
			}
			try
			{
				pDataObject.GebaeudebezogeneDaten = new GebaeudebezDaten();
				// Diagram data is filled only on this non-residential path; ResModelToOutput
				// divides every value by fA_NGF, so it relies on the non-residential result block
				// being present.
				pDataObject.GebaeudebezogeneDaten.NWGDiagrammDaten = ResModelToOutput(pBuilding, ENEVRES);
				pDataObject.EnergieausweisDaten = new anonymeEnEVDaten();
				// The issuing occasion depends only on bIsExistingBuilding: an existing building
				// gives ModernisierungErweiterung, any other gives Neubau.
				if (pBuilding.InputEnEV.bIsExistingBuilding)
				{
					pDataObject.EnergieausweisDaten.Ausstellungsanlass = DataModel.EnEV.Anlassenum.ModernisierungErweiterung;
				}
				else
				{
					pDataObject.EnergieausweisDaten.Ausstellungsanlass = DataModel.EnEV.Anlassenum.Neubau;
				}

				// The issuer-collected-data flag is set to false on every call, whatever the
				// building input says.
				pDataObject.EnergieausweisDaten.DatenerhebungAussteller = false;
				NichtwohngebaeudeDaten pNichtwohngebaeudeDaten = new NichtwohngebaeudeDaten();
				pDataObject.EnergieausweisDaten.Item = pNichtwohngebaeudeDaten;
				// The record is attached to pDataObject before it is filled, so
				// AddNonResidentialData writes into an object that the caller's pDataObject
				// already references.
				AddNonResidentialData(pNichtwohngebaeudeDaten, pBuilding, ENEVRES);
			}
			catch (Exception ex)
			{
				// Any failure inside the try is written to the console and rethrown, so no
				// partly filled pDataObject reaches the caller.
				Console.WriteLine(ex.Message);
				throw;
			}
		}

		/// <summary>
		/// Residential entry point, the counterpart of the non-residential one: same version check
		/// and occasion logic, but with no diagram data, and with the envelope and zone values
		/// taken from a single residential zone.
		/// </summary>
		public static void SetEnEVDataObjectFromDIN1899Building_Residential(EnEVDaten pDataObject, DIN18599Building pBuilding)
		{
			ResultsEnEV09Building ENEVRES = null;
			// As on the non-residential path, only EnEV13 and EnEV16 are accepted and both read
			// ResultsEnEV13; any other value throws NotImplementedException before pDataObject
			// changes.
			switch (pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo)
			{
				case "EnEV13":
				case "EnEV16":
					ENEVRES = pBuilding.ResultsEnEV13;
					break;
				default:
					throw new NotImplementedException();
			}
			try
			{
				pDataObject.GebaeudebezogeneDaten = new GebaeudebezDaten();
				pDataObject.EnergieausweisDaten = new anonymeEnEVDaten();
				if (pBuilding.InputEnEV.bIsExistingBuilding)
				{
					pDataObject.EnergieausweisDaten.Ausstellungsanlass = DataModel.EnEV.Anlassenum.ModernisierungErweiterung;
				}
				else
				{
					pDataObject.EnergieausweisDaten.Ausstellungsanlass = DataModel.EnEV.Anlassenum.Neubau;
				}
				pDataObject.EnergieausweisDaten.DatenerhebungAussteller = false;
				WohngebaeudeDaten pWohngebaeudeDaten = new WohngebaeudeDaten();
				pDataObject.EnergieausweisDaten.Item = pWohngebaeudeDaten;
				// This is null when the building has no residential zone. AddResidentialData then
				// throws, and the exception is printed and rethrown below.
				P0Zone pFirstResidentialZone = GetFirstResidentialZone(pBuilding);
				// The whole residential record is built from the zone GetFirstResidentialZone
				// returns, so in a building with several residential zones only the first one in
				// dictionary order contributes envelope and balance data.
				AddResidentialData(pWohngebaeudeDaten, pBuilding, pFirstResidentialZone, ENEVRES);
			}
			catch (Exception ex)
			{
				// As in the non-residential path: written to the console and rethrown, so no
				// partly filled pDataObject reaches the caller.
				Console.WriteLine(ex.Message);
				throw;
			}
		}

		/// <summary>
		/// Fills the non-residential demand record in a fixed sequence: envelope, thermal bridges,
		/// transmission sinks, air tightness, zones, heating, DHW, cooling, HVAC, automation, PV
		/// credit, energy carriers, per-area demands and the EEWärmeG block. Each assignment calls
		/// one helper and no helper depends on another's result, so the order only decides which
		/// failure surfaces first.
		/// </summary>
		public static void AddNonResidentialData(DataModel.EnEV.NichtwohngebaeudeDaten oNichtwohngebaeudeDaten,
			DIN18599Building pBuilding,
			DIN18599DataModel.EnEV.ResultsEnEV09Building pEnEVResults)
		{
			// The main usage category is set to the fixed value "A" for every building,
			// independent of the zones' usage profiles.
			oNichtwohngebaeudeDaten.HauptnutzungGebaeudekategorie = "A";
			// Math.Round with zero digits uses the default midpoint mode (to even): a floor area
			// of 1234.5 becomes 1234 and 1235.5 becomes 1236 before the cast to int.
			oNichtwohngebaeudeDaten.Nettogrundflaeche = (int)Math.Round(pEnEVResults.NonResidential.fA_NGF, 0);
			DataModel.EnEV.NichtwohngebaeudeBedarfsDaten pBedarfsDez = new NichtwohngebaeudeBedarfsDaten();
			oNichtwohngebaeudeDaten.Item = pBedarfsDez;
			pBedarfsDez.Bruttovolumen = (int)Math.Round(pEnEVResults.NonResidential.fV_e, 0);
			// The zone dictionary's values are copied into an array in enumeration order. The
			// envelope helpers need an array, and the air-tightness call below reads element 0, so
			// an empty zone collection makes that call throw IndexOutOfRangeException.
			P0Zone[] pZones = new P0Zone[pBuilding.Zones.Count]; 
			pBuilding.Zones.Values.CopyTo(pZones, 0);
			pBedarfsDez.BauteilOpak = AddBauteileOpak(pZones);
            pBedarfsDez.BauteilTransparent = AddBauteileTransparent(pZones);
            pBedarfsDez.BauteilDach = AddBauteileRoof(pZones);
            // Called without a zone, GetHeatBridgeSurcharge returns the area-weighted mean
            // surcharge over every zone of the building, not the value of one zone.
            pBedarfsDez.Waermebrueckenzuschlag = GetHeatBridgeSurcharge(pBuilding);
            // The mean U-value flag comes straight from the EnEV results, and its Specified
            // companion is set so that the value is actually emitted.
            pBedarfsDez.mittlereWaermedurchgangskoeffizienten = pEnEVResults.NonResidential.bIsMaxMeanUValueNotExceeded;
            pBedarfsDez.mittlereWaermedurchgangskoeffizientenSpecified = true;
            // Type 0 selects transmission sinks. The non-residential record does not carry the
            // ventilation, solar or internal terms, whereas the residential record fills all four.
            pBedarfsDez.Transmissionswaermesenken = GetSinksOrSources(pZones, 0);
            // Air tightness is taken from whichever zone happens to be first in the copied array;
            // the other zones' air-tightness settings do not influence the non-residential record.
            pBedarfsDez.Luftdichtheit = GetAirTightnessCategory(pZones[0]);

            // Only zones flagged non-residential end up in this list, ordered by descending net
            // floor area.
            pBedarfsDez.Zone = GetZonenArray(pBuilding, pZones, pEnEVResults);
            
            // The heating, DHW, cooling and HVAC lists each hold one entry per generator or unit;
            // every entry gets Anzahlbaugleiche 1, so identical devices are listed separately
            // rather than counted.
            pBedarfsDez.Heizsystem = AddHeatingSystem(pBuilding);
            pBedarfsDez.PufferspeicherNenninhalt = GetTotalHeatingStorageVolume(pBuilding);
            pBedarfsDez.Auslegungstemperatur = GetHeatCircuitMaxTemperature(pBuilding);
			pBedarfsDez.HeizsysteminnerhalbHuelle = GetHeatingSystemInsideThermalHull(pBuilding);
			pBedarfsDez.Warmwasserbereitungssystem = AddDHWSystem(pBuilding);
            pBedarfsDez.TrinkwarmwasserspeicherNenninhalt = GetTotalDHWStorageVolume(pBuilding);
            pBedarfsDez.TrinkwarmwasserverteilungZirkulation = GetIsDHWCirculation(pBuilding);
            pBedarfsDez.Kaelteanlage = AddCoolingSystem(pBuilding);
            // Both coverage shares are written as 1 for every building, independent of how the
            // cooling systems actually divide the load.
            pBedarfsDez.DeckungsanteilRLTKuehlung = 1;
            pBedarfsDez.DeckungsanteilDirekteRaumkuehlung = 1;
            pBedarfsDez.RLTSystem = AddHVACSystem(pBuilding);
            pBedarfsDez.Automatisierungsgrad = GetAutomationHeatingLevel(pBuilding);
            pBedarfsDez.AutomatisierungsgradTechnischesGebaeudemanagement = GetAutomationCoolingLevel(pBuilding);
            // Passing false makes GetPVExport read the non-residential final-energy table; it
            // returns 0 when that table has no "id_Electrical" entry.
            pBedarfsDez.angerechneterlokalererneuerbarerStrom = GetPVExport(pEnEVResults, false);
            pBedarfsDez.angerechneterlokalererneuerbarerStromSpecified = true;
            // One carrier entry is built per entry of htFinalEnergyByEnergySource_Exist, each with
            // its own per-area split by use.
            pBedarfsDez.EnergietraegerListe = GetEnergiesources(pBuilding, pEnEVResults);

			decimal dclEndenergiebedarfWaermeNGF, dclEndenergiebedarfStromNGF;
			// Splits the final energy per area into a heat part and an electricity part; see
			// GetFinalEnergyPerArea for how electrical carriers are divided.
			GetFinalEnergyPerArea(pEnEVResults, pBuilding, out dclEndenergiebedarfWaermeNGF, out dclEndenergiebedarfStromNGF);
			pBedarfsDez.EndenergiebedarfWaermeNGF = dclEndenergiebedarfWaermeNGF;
			pBedarfsDez.EndenergiebedarfStromNGF = dclEndenergiebedarfStromNGF;

			// The actual value and the two maxima (new build and existing) are all divided by the
			// same fA_NGF and rounded to one decimal. For example, 250000 over 2000 m² gives
			// 125.0.
			pBedarfsDez.PrimaerenergiebedarfNGF = Utilities.dec(pEnEVResults.NonResidential.fQ_p_exist / pEnEVResults.NonResidential.fA_NGF, 1);
			pBedarfsDez.PrimaerenergiebedarfHoechstwertNeubau = Utilities.dec(pEnEVResults.NonResidential.fQ_p_max_neu / pEnEVResults.NonResidential.fA_NGF, 1);
			pBedarfsDez.PrimaerenergiebedarfHoechstwertBestand = Utilities.dec(pEnEVResults.NonResidential.fQ_p_max / pEnEVResults.NonResidential.fA_NGF, 1);
			// The single-zone model flag mirrors whether the simplified non-residential
			// calculation was applied.
			pBedarfsDez.EinZonenModell = pEnEVResults.bSimplifiedCalculationForNRBuildingsIsApplied;
			pBedarfsDez.VereinfachteDatenaufnahme = false;
			pBedarfsDez.Vereinfachungen185991D = false;
			// Unlike the residential path, the EEWärmeG block is written here without first
			// checking bSupplement2Fulfilled.
			AddNichtwohngebaeudeEEWG(pEnEVResults.NonResidential.Supplement2, pBedarfsDez, pEnEVResults);
			// Summer heat protection is reported as fulfilled (true) for every non-residential
			// building, while the residential path writes false; both set the Specified flag.
			pBedarfsDez.SommerlicherWaermeschutz = true;
			pBedarfsDez.SommerlicherWaermeschutzSpecified = true;
		}

		/// <summary>
		/// Fills the residential demand record from one zone. Type, unit count and attachment
		/// degree are fixed (single-family house, one unit, attached on one side). Envelope and
		/// balance terms come only from pZone, while the heating and DHW systems come from the
		/// whole building. A null pZone fails at the first dereference of pZone.
		/// </summary>
		public static void AddResidentialData(DataModel.EnEV.WohngebaeudeDaten oWohngebaeudeDaten,
			DIN18599Building pBuilding, P0Zone pZone,
			DIN18599DataModel.EnEV.ResultsEnEV09Building pEnEVResults)
		{
			oWohngebaeudeDaten.Gebaeudetyp = DataModel.EnEV.Gebaeudetypenum.Einfamilienhaus;
			// Usable area fA_N is rounded to even at the midpoint and cast to int, so 150.5
			// becomes 150.
			oWohngebaeudeDaten.Gebaeudenutzflaeche = (int)Math.Round(pEnEVResults.Residential.fA_N);
			oWohngebaeudeDaten.AnzahlWohneinheiten = 1;

			DataModel.EnEV.WohngebaeudeBedarfsDaten18599 pBedarfsDez = new WohngebaeudeBedarfsDaten18599();
			oWohngebaeudeDaten.Item = pBedarfsDez;

			pBedarfsDez.WohngebaeudeAnbaugrad = WohngebaeudeAnbaugradenum.einseitigangebaut;
			pBedarfsDez.Bruttovolumen = (int)Math.Round(pEnEVResults.Residential.fV_e);
			// The average storey height is the zone's fh_G value with two decimals.
			pBedarfsDez.durchschnittlicheGeschosshoehe = Utilities.dec(pZone.Geometry.fh_G, 2);

			// Each envelope helper receives a one-element array, so only construction elements of
			// this zone are exported.
			pBedarfsDez.BauteilOpak = AddBauteileOpak(new P0Zone[] { pZone });
            pBedarfsDez.BauteilTransparent = AddBauteileTransparent(new P0Zone[] { pZone });
            pBedarfsDez.BauteilDach = AddBauteileRoof(new P0Zone[] { pZone });

            // Passing the zone makes GetHeatBridgeSurcharge map that zone's own thermal-bridge
            // mode instead of averaging over all zones.
            pBedarfsDez.Waermebrueckenzuschlag = GetHeatBridgeSurcharge(pBuilding, pZone);

            // The four GetSinksOrSources calls select, via types 0 to 3, transmission sinks,
            // ventilation sinks, solar gains and internal gains of the same zone.
            pBedarfsDez.Transmissionswaermesenken = GetSinksOrSources(new P0Zone[] { pZone }, 0);
            pBedarfsDez.Luftdichtheit = GetAirTightnessCategory(pZone);
            pBedarfsDez.Lueftungswaermesenken = GetSinksOrSources(new P0Zone[] { pZone }, 1);
            pBedarfsDez.WaermequellendurchsolareEinstrahlung = GetSinksOrSources(new P0Zone[] { pZone }, 2);
            pBedarfsDez.InterneWaermequellen = GetSinksOrSources(new P0Zone[] { pZone }, 3);


			pBedarfsDez.Heizsystem = AddHeatingSystem(pBuilding);
            pBedarfsDez.PufferspeicherNenninhalt = GetTotalHeatingStorageVolume(pBuilding);
            pBedarfsDez.Auslegungstemperatur = GetHeatCircuitMaxTemperature(pBuilding);
			pBedarfsDez.HeizsysteminnerhalbHuelle = GetHeatingSystemInsideThermalHull(pBuilding);
			pBedarfsDez.Warmwasserbereitungssystem = AddDHWSystem(pBuilding);
            pBedarfsDez.TrinkwarmwasserspeicherNenninhalt = GetTotalDHWStorageVolume(pBuilding);
            pBedarfsDez.TrinkwarmwasserverteilungZirkulation = GetIsDHWCirculation(pBuilding);

			pBedarfsDez.VereinfachteDatenaufnahme = false;

			// Actual and maximum specific transmission heat transfer coefficients, both with two
			// decimals, are taken directly from the residential results.
			pBedarfsDez.spezifischerTransmissionswaermetransferkoeffizientIst = Utilities.dec(pEnEVResults.Residential.fH_T_exist, 2);
			pBedarfsDez.spezifischerTransmissionswaermetransferkoeffizientHoe = Utilities.dec(pEnEVResults.Residential.fH_T_max, 2);
			// Passing true makes GetPVExport read htQfByEnergySource of the residential results.
			pBedarfsDez.angerechneterlokalererneuerbarerStrom = GetPVExport(pEnEVResults, true);
			pBedarfsDez.angerechneterlokalererneuerbarerStromSpecified = true;
			// Heat final energy per usable area is heating plus DHW plus cooling final energy over
			// fA_N, one decimal. For example, (12000 + 3000 + 0) / 150 = 100.0.
			pBedarfsDez.EndenergiebedarfWaermeAN = Utilities.dec( (pEnEVResults.Residential.Qf_tot.fHeating + pEnEVResults.Residential.Qf_tot.fDHW + pEnEVResults.Residential.Qf_tot.fCooling) / pEnEVResults.Residential.fA_N, 1);
			// Auxiliary energy per area sums the four auxiliary parts (cooling, DHW, heating,
			// ventilation) and divides by fA_N. For example, 600 / 150 = 4.0.
			pBedarfsDez.EndenergiebedarfHilfsenergieAN = Utilities.dec((pEnEVResults.Residential.Qf_tot.fAux_Cooling + pEnEVResults.Residential.Qf_tot.fAux_DHW + pEnEVResults.Residential.Qf_tot.fAux_Heating + pEnEVResults.Residential.Qf_tot.fAux_Ventilation) / pEnEVResults.Residential.fA_N, 1);
			// Primary energy demand and the two maxima use the same fA_N divisor and one decimal,
			// as on the non-residential path with fA_NGF.
			pBedarfsDez.PrimaerenergiebedarfAN = Utilities.dec(pEnEVResults.Residential.fQ_p_exist / pEnEVResults.Residential.fA_N, 1);
			pBedarfsDez.PrimaerenergiebedarfHoechstwertNeubau = Utilities.dec(pEnEVResults.Residential.fQ_p_max_neu / pEnEVResults.Residential.fA_N, 1);
			pBedarfsDez.PrimaerenergiebedarfHoechstwertBestand = Utilities.dec(pEnEVResults.Residential.fQ_p_max / pEnEVResults.Residential.fA_N, 1);
			pBedarfsDez.PrimaerenergiebedarfHoechstwertBestandSpecified = true;

			// The efficiency class is taken from total final energy per usable area. For example,
			// 12000 / 150 = 80, which is below 100 but not below 75, so the class is C.
			pBedarfsDez.Energieeffizienzklasse = GetEnergieeffizienzklasse(pEnEVResults.Residential.Qf_tot.fValue/ pEnEVResults.Residential.fA_N);

			// The EEWärmeG fields are written only when Supplement 2 counts as fulfilled;
			// otherwise they keep whatever the freshly created record holds.
			if (pEnEVResults.Residential.Supplement2.bSupplement2Fulfilled)
			{
				AddWohngebaeudeEEWG(pEnEVResults.Residential.Supplement2, pBedarfsDez, pEnEVResults);
            }
			
			// The residential record reports summer heat protection as false, with its Specified
			// flag set so that the false value is actually written.
			pBedarfsDez.SommerlicherWaermeschutz = false;
			pBedarfsDez.SommerlicherWaermeschutzSpecified = true;
        }

        #region Teilmodelle

        /// <summary>
        /// Builds one heating entry per generator component across all heating units. Carrier and
        /// primary-energy factor come from the energy source the component names, the generator
        /// type from GetHeatGeneratorType, rated output from fQdot_N, and the year from the
        /// generator or a fixed fallback.
        /// </summary>
        public static DataModel.EnEV.HeizungsanlageDaten[] AddHeatingSystem(DIN18599Building pBuilding)
		{
			List<DataModel.EnEV.HeizungsanlageDaten> lHeating = new List<DataModel.EnEV.HeizungsanlageDaten>();
			foreach (P5HeatGenerationUnit pHGU in pBuilding.UnitHeating.Values)
			{
				foreach (P58HeatGeneratorComponent pHGC in pHGU.Generators)
				{
					DataModel.EnEV.HeizungsanlageDaten pHeat = new DataModel.EnEV.HeizungsanlageDaten();
					// The energy source is looked up by the component's strEnergySource; the
					// carrier enum and the non-renewable primary-energy factor (two decimals) are
					// both read from this one object.
					DIN18599MethodParameters.P1Navigator.P1EnergySource pEnergySource = pBuilding.GetEnergySource(pHGC.strEnergySource);
					pHeat.Anzahlbaugleiche = 1;
					// Energietraeger
					pHeat.Energietraeger = GetEnergySource(pEnergySource);
					//EST - Heizungsanlage - Wärmererzeuger Typ Norm18599 2018
					pHeat.Item = GetHeatGeneratorType(pHGC);
					
					// Nennleistung:
					pHeat.Nennleistung = (int)Math.Round(pHGC.fQdot_N);

					// Primaerenergiefaktor
					pHeat.Primaerenergiefaktor = Utilities.dec(pEnergySource.ff_p_notRenewable, 2);

					// WaermeerzeugerBaujahr
					if (pHGC.strGeneratorID != "" && pHGC.strGeneratorID != null)
					{
						// With a generator ID present, the year is the generator's sGeneratorAge
						// written as a string; the check guards against both null and empty IDs.
						pHeat.WaermeerzeugerBaujahr = pHGC.Generator.sGeneratorAge.ToString();
					}
					else
					{
						// Components without a generator ID get a fixed year string instead of a
						// generator age.
						pHeat.WaermeerzeugerBaujahr = "2017";
					}
					lHeating.Add(pHeat);
				
				}
			}
			// The result is empty when no heating unit has generators; the caller assigns the
			// empty array as is.
			return lHeating.ToArray();
			
		}

		/// <summary>
		/// Collects DHW generator entries in two passes. The first pass takes DHW units' own
		/// generators except those of type P8DHWGeneratorLinkedToHeating. The second pass adds
		/// heating generators that deliver DHW heat. The single pHeat variable is reassigned for
		/// each new entry, and each entry is a new object.
		/// </summary>
		public static DataModel.EnEV.TrinkwarmwasseranlageDaten[] AddDHWSystem(DIN18599Building pBuilding)
		{
			List<DataModel.EnEV.TrinkwarmwasseranlageDaten> lHeating = new List<DataModel.EnEV.TrinkwarmwasseranlageDaten>();
			DataModel.EnEV.TrinkwarmwasseranlageDaten pHeat;
			foreach (P8DHWGenerationUnit pHGU in pBuilding.UnitDHW.Values)
			{
				foreach (P58HeatGeneratorComponent pHGC in pHGU.Generators)
				{
					pHeat = new DataModel.EnEV.TrinkwarmwasseranlageDaten();

					pHeat.Anzahlbaugleiche = 1;
					// Linked-to-heating DHW generators are skipped in this pass; heating
					// generators with DHW output are picked up in the second loop below, which
					// covers DHW supplied through the heating system.
					if (!(pHGC is P8DHWGeneratorLinkedToHeating))
					{
						// WaermeerzeugerBaujahr
						if (pHGC.strGeneratorID != "" && pHGC.strGeneratorID != null)
						{
							pHeat.TrinkwarmwassererzeugerBaujahr = pHGC.Generator.sGeneratorAge.ToString();
						}
						else
						{
							pHeat.TrinkwarmwassererzeugerBaujahr = "2017";
						}

						pHeat.Item = GetDHWGeneratorType(pHGC);
						lHeating.Add(pHeat);
					}
				}
			}
			// The second pass scans every heating generator, regardless of which DHW unit uses it,
			// and reports it as a DHW generator when it delivers DHW heat.
			foreach (P5HeatGenerationUnit pHGU in pBuilding.UnitHeating.Values)
			{
				foreach (P58HeatGeneratorComponent pHGC in pHGU.Generators)
				{
					// The 0.0001 threshold treats tiny float residues as zero, so a heating
					// generator enters the DHW list only with a real DHW output fQ_outg_w_g.
					if (pHGC.fQ_outg_w_g.fValue > 0.0001f)
					{
						pHeat = new DataModel.EnEV.TrinkwarmwasseranlageDaten();
						pHeat.Anzahlbaugleiche = 1;
						pHeat.Item = GetDHWGeneratorType(pHGC);
						// WaermeerzeugerBaujahr
						if (pHGC.strGeneratorID != "" && pHGC.strGeneratorID != null)
						{
							pHeat.TrinkwarmwassererzeugerBaujahr = pHGC.Generator.sGeneratorAge.ToString();
						}
						else
						{
							pHeat.TrinkwarmwassererzeugerBaujahr = "2017";
						}
						lHeating.Add(pHeat);
					}
				}
			}
			return lHeating.ToArray();

		}

		/// <summary>
		/// Builds one cooling entry per cold generation unit that has at least one generator. Only
		/// the unit's first generator component is classified, so further generators in the same
		/// unit do not add entries or change the classification.
		/// </summary>
		private static DataModel.EnEV.KaelteanlageDaten[] AddCoolingSystem(DIN18599Building pBuilding)
		{
			List<DataModel.EnEV.KaelteanlageDaten> lHeating = new List<KaelteanlageDaten>();
			foreach (P7ColdGenerationUnit pCGU in pBuilding.UnitCooling.Values)
			{
				if (pCGU.Generators.Count>0)
				{ 
					P7ColdGeneratorComponent pCGC = pCGU.Generators[0] as
						P7ColdGeneratorComponent;
					DataModel.EnEV.KaelteanlageDaten pCool = new KaelteanlageDaten();

					// Bauweise
					pCool.KaelteerzeugerBauweise = GetCoolGeneratortype(pCGU, pCGC);
					// Regelung
					pCool.KaelteerzeugerRegelung = GetOnOffContinuous(pCGU, pCGC);
					// Rueckkuehlung
					pCool.RueckkuehlungBauweise = GetCoolingTypes(pCGU, pCGC);
					// Temperaturniveau
					pCool.KaelteverteilungPrimaerkreisTemperatur = GetCoolingTemperature(pCGU, pCGC);
					// Rated cooling capacity is taken from the unit's operating data
					// (fQdot_c_x_max), not from the component, and is rounded to an integer.
					pCool.Nennkaelteleistung = (int)Math.Round(pCGU.OperatingData.fQdot_c_x_max);
					// Unlike heating and DHW, the cooling year has no fallback: the generator's
					// sGeneratorAge is always read.
					pCool.KaelteerzeugerBaujahr = pCGC.Generator.sGeneratorAge.ToString();

					pCool.Anzahlbaugleiche = 1;
					// The carrier and the primary-energy factor are read from the component's own source.
					DIN18599MethodParameters.P1Navigator.P1EnergySource pEnergySource = pBuilding.GetEnergySource(pCGC.strEnergySource);
					pCool.Energietraeger = GetEnergySource(pEnergySource);
					pCool.Primaerenergiefaktor = Utilities.dec(pEnergySource.ff_p_notRenewable, 2);
					lHeating.Add(pCool);
				}
			}
			return lHeating.ToArray();
		}

		/// <summary>
		/// Builds one HVAC entry per AC system unit. Supply and exhaust functions are inferred from
		/// the zones the unit serves through ZoneRelationAir, and the humidifier flags from the
		/// presence of moistener objects.
		/// </summary>
		private static RLTAnlagenDaten[] AddHVACSystem(DIN18599Building pBuilding)
		{
			List<RLTAnlagenDaten> lHVAC = new List<RLTAnlagenDaten>();
			foreach (P7ACSystemUnit pACU in pBuilding.UnitAC.Values)
			{
				RLTAnlagenDaten pHSU = new RLTAnlagenDaten();
				pHSU.FunktionZuluft = GetPresentZuluft(pBuilding, pACU);
				pHSU.FunktionAbluft = GetPresentAbluft(pBuilding, pACU);
				// The recovery figure is a whole percent; see GetHeatrecoveryRate for the
				// truncation.
				pHSU.WRGRueckwaermzahl = GetHeatrecoveryRate(pBuilding, pACU);
				pHSU.WRGRueckwaermzahlSpecified = true;
				pHSU.FunktionHeizregister = GetHeatingRegister(pBuilding, pACU);
				pHSU.FunktionDampfbefeuchter = GetSteamHumidifier(pBuilding, pACU);
				pHSU.FunktionWasserbefeuchter = GetWaterHumidifier(pBuilding, pACU);
				pHSU.EnergietraegerBefeuchtung = GetHumidifierPrimarySource(pBuilding, pACU);
				// The humidification carrier is written only when a humidification type other than
				// NoHumidification is set, even though GetHumidifierPrimarySource is always
				// called.
				pHSU.EnergietraegerBefeuchtungSpecified = pACU.enTypeHumidification != P3Enums.HumidificationSystem.NoHumidification;
				pHSU.Anzahlbaugleiche = 1;
				lHVAC.Add(pHSU);
			}
			return lHVAC.ToArray();
		}

		private static Energietraegerenum GetHumidifierPrimarySource(DIN18599Building pBuilding, P7ACSystemUnit pUnit)
		{
			// Without a steam moistener, or when its energy-source ID is empty, the carrier is
			// Sonstiges; otherwise the named source is mapped through GetEnergySource.
			if (pUnit.SteamMoistener == null) return Energietraegerenum.Sonstiges;
			if (string.IsNullOrEmpty(pUnit.SteamMoistener.strEnergySource)) return Energietraegerenum.Sonstiges;
			DIN18599MethodParameters.P1Navigator.P1EnergySource pES = pBuilding.GetEnergySource(pUnit.SteamMoistener.strEnergySource);
			return GetEnergySource(pES);
		}

		private static bool GetWaterHumidifier(DIN18599Building pBuilding, P7ACSystemUnit pUnit)
		{
			// The water humidifier counts as present exactly when a WaterMoistener object exists;
			// pBuilding is not consulted.
			return (pUnit.WaterMoistener!=null);
		}

		private static bool GetHeatingRegister(DIN18599Building pBuilding, P7ACSystemUnit pUnit)
		{
			// The heating-register flag is derived from the unit serving at least one zone by air,
			// not from a register component; any unit with an air zone relation reports true.
			return (pUnit.OperatingData.ZoneRelationAir.Count > 0);
		}

		private static bool GetSteamHumidifier(DIN18599Building pBuilding, P7ACSystemUnit pUnit)
		{
			return (pUnit.SteamMoistener != null);
		}

		/// <summary>
		/// Returns true at the first served zone that extracts air. For a non-residential zone that
		/// means ExtractionOnly or supply-and-exhaust. For a residential zone it means any
		/// ventilation domain with an exhaust, supply-and-exhaust or air-heating system. With no
		/// zone relations the result is false.
		/// </summary>
		private static bool GetPresentAbluft(DIN18599Building pBuilding, P7ACSystemUnit pUnit)
		{
			foreach (P0ZoneRelation pzr in pUnit.OperatingData.ZoneRelationAir)
			{
				P0Zone pZone = pBuilding.GetZone(pzr.strZoneID);
				// Non Res Zones
				if (pZone.ResultsParameterZone.bIsNonResidentialZone)
				{
					if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone != null)
					{
						if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == P2Enums.MechanicalVentilationInZone.ExtractionOnly ||
							pZone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == P2Enums.MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir)
						{
							return true;
						}
					}
				}
				//Res Zones:
				if (!pZone.ResultsParameterZone.bIsNonResidentialZone)
				{
					if (pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones != null)
					{ 
						foreach (P6RVDomain pRVZ in pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
						{
							switch (pRVZ.enRVSystem)
							{
								case P6Enums.RVSystem.ExhaustSystem:
								case P6Enums.RVSystem.SupplyAndExhaustVentilationSystem:
								case P6Enums.RVSystem.AirHeatingSystem:
									return true;
								default:
									//Muss nicht behandlet werden
									break;
							}
						}
					}
				}
			}
			return false;
		}

		/// <summary>
		/// Converts the unit's recovery rate to a whole percentage when a recovery type is set
		/// (enumTypeHeatRecovery not 0).
		/// </summary>
		static int GetHeatrecoveryRate(DIN18599Building pBuilding, P7ACSystemUnit pUnit)
		{
			if (pUnit.enumTypeHeatRecovery != 0)
			{
				// The cast truncates toward zero rather than rounding: a rate of 0.756 gives 75.6,
				// which becomes 75. With recovery type 0 the rate is ignored and 0 is returned.
				return (int)(pUnit.fHeatRecoveryRate*100);
			}
			return 0;

		}

		/// <summary>
		/// Mirror of GetPresentAbluft for supply air. Non-residential zones count with
		/// ProvidingOnlySupplyAir or supply-and-exhaust, and residential domains with
		/// supply-and-exhaust, air heating or supply-only systems. It returns at the first match
		/// and false with no match.
		/// </summary>
		static bool GetPresentZuluft(DIN18599Building pBuilding, P7ACSystemUnit pUnit)
		{
			foreach (P0ZoneRelation pzr in pUnit.OperatingData.ZoneRelationAir)
			{

				P0Zone pZone = pBuilding.GetZone(pzr.strZoneID);
				// Non Res Zones
				if (pZone.ResultsParameterZone.bIsNonResidentialZone)
				{
					if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone != null)
					{
						if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == P2Enums.MechanicalVentilationInZone.ProvidingOnlySupplyAir ||
							pZone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == P2Enums.MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir)
						{
							return true;
						}
					}
				}
				//Res Zones:
				if (!pZone.ResultsParameterZone.bIsNonResidentialZone)
				{
					if (pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones != null)
					{
						foreach (P6RVDomain pRVZ in pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
						{
							switch (pRVZ.enRVSystem)
							{
								case P6Enums.RVSystem.SupplyAndExhaustVentilationSystem:
								case P6Enums.RVSystem.AirHeatingSystem:
								case P6Enums.RVSystem.SupplySystem:
									return true;
								default:
									//Muss nicht behandlet werden
									break;
							}
						}
					}
				}

			}
			return false;

		}

		/// <summary>
		/// Builds one zone entry per non-residential zone. Each entry carries name, usage number,
		/// area, height, shading and lighting settings, and final energy split by use from the
		/// zone's own FinalEnergyHi summary. Residential zones are skipped entirely.
		/// </summary>
		private static ZonenDaten[] GetZonenArray(DIN18599Building pBuilding, P0Zone[] arrZones, ResultsEnEV09Building pEnEVResults)
		{
			List<ZonenDaten> pList = new List<ZonenDaten>();
			foreach (P0Zone pZone in arrZones)
			{
				if (pZone.ResultsParameterZone.bIsNonResidentialZone)
				{
					// Anlegen
					ZonenDaten pZonenDaten = new ZonenDaten();

					// Names longer than 40 characters are cut to the first 40; shorter names pass
					// unchanged because of the Math.Min.
					pZonenDaten.Zonenbezeichnung = pZone.strName.Substring(0, Math.Min(pZone.strName.Length, 40));

                    // The usage number is the text between the first character and the first
                    // underscore of the user profile ID. For example, "X12_abc" has its underscore
                    // at index 3, Substring(1, 2) gives "12", and 12 is parsed. Without an
                    // underscore, the && stops before Substring is called.
                    if (pZone.BoundaryCondition.strUserProfileID.IndexOf('_') != -1 && decimal.TryParse(pZone.BoundaryCondition.strUserProfileID.Substring(1, pZone.BoundaryCondition.strUserProfileID.IndexOf('_') - 1), out decimal zoneTypeID))
                    {
                        pZonenDaten.Nutzung = zoneTypeID;
                    }
                    else
                    {
                        // IDs that do not yield a number get usage 99, and the raw profile ID is
                        // carried over as a zone special note so that it is not lost.
                        pZonenDaten.Nutzung = 99;
                        pZonenDaten.Zonenbesonderheiten = pZone.BoundaryCondition.strUserProfileID;
                    }

                    // The zone's net floor area is rounded to an integer; the sort at the end of
                    // this method orders the zones by this rounded value.
                    pZonenDaten.NettogrundflaecheZone = (int)Math.Round(pZone.ResultsParameterZone.fA_NGF);
					pZonenDaten.mittlerelichteRaumhoehe = Utilities.dec(pZone.Geometry.fh_G, 2);

					// Sonnenschutz
					pZonenDaten.SonnenschutzSystem = GetShadingSystem(pZone, pBuilding);

					// Beleuchtung
					pZonenDaten.BeleuchtungsSystem = GetLighting(pZone, pBuilding);
					pZonenDaten.BeleuchtungsVerteilung = GetLightingSystem(pZone, pBuilding);
					pZonenDaten.PraesenzkontrolleKunstlicht = GetPresenseSystem(pZone, pBuilding);
				    pZonenDaten.TageslichtabhaengigeKontrollsysteme = GetDaylightSystem(pZone, pBuilding);

					// All per-zone final energy figures below come from this one summary object
					// and are rounded to whole numbers.
					P1Navigator.P1EnergySummary pSummary = pZone.FinalEnergyHi.TotalFinalEnergy;

					pZonenDaten.EndenergiebedarfHeizung = (int)Math.Round(pSummary.Heating.fValue);
					// The cooling total minus its st part is reported as cooling and the st part
					// alone as humidification, so the two fields together add up to the zone's
					// cooling total.
					pZonenDaten.EndenergiebedarfKuehlung = (int)Math.Round(pSummary.Cooling.fValue-pSummary.Cooling.st.fValue);
					pZonenDaten.EndenergiebedarfBefeuchtung = (int)Math.Round(pSummary.Cooling.st.fValue);
					pZonenDaten.EndenergiebedarfTrinkwarmwasser = (int)Math.Round(pSummary.DHW.fValue);
					pZonenDaten.EndenergiebedarfBeleuchtung = (int)Math.Round(pSummary.Lighting.fValue);
					// Ventilation auxiliary energy is added to air transport and subtracted from
					// general auxiliary energy, so it is counted exactly once. For example, Aux
					// 500 with ventilation aux 200 and Ventilation 300 gives transport 500 and
					// auxiliary 300.
					pZonenDaten.EndenergiebedarfLufttransport = (int)Math.Round(pSummary.Ventilation.fValue + pSummary.Aux.Ventilation.fValue);
					pZonenDaten.EndenergiebedarfHilfsenergie = (int)Math.Round(pSummary.Aux.fValue - pSummary.Aux.Ventilation.fValue);

					// Anfuegen
					pList.Add(pZonenDaten);
				}
			}

			// Sorts descending by the rounded zone area (b minus a), so a 300 m² zone comes before
			// a 120 m² zone. List.Sort is not stable, so zones of equal area may end up in either
			// order.
			pList.Sort(delegate (ZonenDaten a, ZonenDaten b) { return b.NettogrundflaecheZone - a.NettogrundflaecheZone; });
			return pList.ToArray();
		}

		/// <summary>
		/// Collects opaque elements of the given zones. Adjacency in the heating case decides the
		/// medium (ground, outside air, unconditioned room air), and any other adjacency skips the
		/// element. Roof system-boundary elements are left out here because AddBauteileRoof reports
		/// them.
		/// </summary>
		public static DataModel.EnEV.BauteilOpakDaten[] AddBauteileOpak(P0Zone[] arrZones)
		{
			List<DataModel.EnEV.BauteilOpakDaten> lOpak = new List<BauteilOpakDaten>();
			foreach (P0Zone pearlZone in arrZones)
			{
				foreach (P0ConstructionElement pearlCE in pearlZone.ConstructionElements.Values)
				{
					DataModel.EnEV.BauteilOpakDaten pOpak = new DataModel.EnEV.BauteilOpakDaten();
					// Adjacency is read from the element's results for this particular zone's
					// object ID, so the same element can be classified per zone.
					switch (pearlCE.GetResultsForCe(pearlZone.strObjectID).enAdjacentToCaseHeating)
					{
						case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround:
							pOpak.grenztAn = Mediumenum.Erdreich;
							break;
						case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside:
							pOpak.grenztAn = Mediumenum.Aussenluft;
							break;
						case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneUnconditionedZone:
							pOpak.grenztAn = Mediumenum.Raumluft;
							break;
						// Inside the switch, continue moves on to the next construction element of
						// the foreach, so elements with unmapped adjacency produce no entry.
						default:
							continue;
					}

					// Roof system-boundary elements are skipped here. AddBauteileRoof takes them
					// only when they adjoin the outside, so such roofs adjoining ground or an
					// unconditioned zone appear in neither list.
					if (pearlCE.Fx.enumConstructionElementType != (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Roof_SystemBoundary)
					{
						// The stored orientation number is cast to the model's Orientations enum
						// and translated; undefined or unknown orientations become north.
						pOpak.Ausrichtung = GetOrientationEnum((DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations)pearlCE.enumOrientation);
						pOpak.Flaeche = (int)Math.Round(pearlCE.fA);
						pOpak.Flaechenbezeichnung = pearlCE.strName;
						// Area is rounded to a whole number, and the element's U-value is kept
						// with three decimals.
						pOpak.UWert = Utilities.dec(pearlCE.ResultsParameter.fU,3);
						lOpak.Add(pOpak);
                    }
				}
			}
			return lOpak.ToArray();
		}

		/// <summary>
		/// add bauteileroof() DataModel s. API documentation
		/// </summary>
		/// <param name="arrZones"></param>
		/// <returns></returns>
		public static BauteilDachDaten[] AddBauteileRoof(P0Zone[] arrZones)
		{
			List<BauteilDachDaten> lOpak = new List<BauteilDachDaten>();
			foreach (P0Zone pearlZone in arrZones)
			{
				foreach (P0ConstructionElement pearlCE in pearlZone.ConstructionElements.Values)
				{
					// Only elements whose heating-case adjacency is outside air and whose type is
					// Roof_SystemBoundary become roof entries; they carry area, name and U-value
					// (three decimals) but no orientation.
					if (pearlCE.GetResultsForCe(pearlZone.strObjectID).enAdjacentToCaseHeating == DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside)
					{
						if (pearlCE.Fx.enumConstructionElementType == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Roof_SystemBoundary)
						{
							DataModel.EnEV.BauteilDachDaten pOpak = new DataModel.EnEV.BauteilDachDaten();
							pOpak.Flaeche = (int)Math.Round(pearlCE.fA);
							pOpak.Flaechenbezeichnung = pearlCE.strName;
							pOpak.UWert = Utilities.dec(pearlCE.ResultsParameter.fU, 3);
							lOpak.Add(pOpak);
						}
					}
				}
			}
			return lOpak.ToArray();
		}

		/// <summary>
		/// Emits one transparent entry per fenestration system of every construction element,
		/// independent of the element's adjacency. U-value has three decimals and g-value two, and
		/// the orientation is that of the host element.
		/// </summary>
		public static BauteilTransparentDaten[] AddBauteileTransparent(P0Zone[] arrZones)
		{
			List<BauteilTransparentDaten> lOpak = new List<BauteilTransparentDaten>();
			foreach (P0Zone pearlZone in arrZones)
			{
				foreach (P0ConstructionElement pearlCE in pearlZone.ConstructionElements.Values)
				{
					foreach (P0FenestrationSystem pFenSystem in pearlCE.FenestrationSystems)
					{
						BauteilTransparentDaten pOpak = new BauteilTransparentDaten();
						pOpak.UWert = Utilities.dec(pFenSystem.ResultsParameter.fU, 3);
						pOpak.gWert = Utilities.dec(pFenSystem.ResultsParameter.fg, 2);
						pOpak.Flaechenbezeichnung = pFenSystem.strName;
						pOpak.Flaeche = (int)Math.Round(pFenSystem.fA);
						pOpak.Ausrichtung = GetOrientationEnum((DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations)pearlCE.enumOrientation);
						lOpak.Add(pOpak);
					}
				}
			}
			return lOpak.ToArray();
		}



		#endregion

		#region Diagramm-Gebaeudebezogene Daten
		/// <summary>
		/// Fuer die Zeilendiagramme überhalb der Endenergiebedarfstabellen
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <param name="pEnEVResults"></param>
		/// <returns></returns>
		private static NWGAushangDaten ResModelToOutput(DIN18599Building pBuilding, ResultsEnEV09Building pEnEVResults)
		{
			// Fills the bar-chart figures: net, final and primary energy of the existing-state
			// results for heating, DHW, cooling with humidification, lighting and ventilation,
			// each divided by fA_NGF and rounded to one decimal. For example, 40000 kWh of heating
			// net energy over 2000 m² gives 20.0.
			NWGAushangDaten pErg = new NWGAushangDaten();
			pErg.NutzenergiebedarfHeizungDiagramm = Utilities.dec(pEnEVResults.NonResidential.NetEnergy_Exist.fHeating / pEnEVResults.NonResidential.fA_NGF, 1);
			pErg.NutzenergiebedarfTrinkwarmwasserDiagramm = Utilities.dec(pEnEVResults.NonResidential.NetEnergy_Exist.fDHW / pEnEVResults.NonResidential.fA_NGF, 1);
			pErg.NutzenergiebedarfKuehlungBefeuchtungDiagramm = Utilities.dec(pEnEVResults.NonResidential.NetEnergy_Exist.fCooling / pEnEVResults.NonResidential.fA_NGF, 1);
			pErg.NutzenergiebedarfBeleuchtungDiagramm = Utilities.dec(pEnEVResults.NonResidential.NetEnergy_Exist.fLighting / pEnEVResults.NonResidential.fA_NGF, 1);
			pErg.NutzenergiebedarfLueftungDiagramm = Utilities.dec(pEnEVResults.NonResidential.NetEnergy_Exist.fVentilation / pEnEVResults.NonResidential.fA_NGF, 1);
			pErg.EndenergiebedarfHeizungDiagramm = Utilities.dec(pEnEVResults.NonResidential.FinalEnergy_Exist.fHeating / pEnEVResults.NonResidential.fA_NGF, 1);
			pErg.EndenergiebedarfTrinkwarmwasserDiagramm = Utilities.dec(pEnEVResults.NonResidential.FinalEnergy_Exist.fDHW / pEnEVResults.NonResidential.fA_NGF, 1);
			pErg.EndenergiebedarfKuehlungBefeuchtungDiagramm = Utilities.dec(pEnEVResults.NonResidential.FinalEnergy_Exist.fCooling / pEnEVResults.NonResidential.fA_NGF, 1);
			pErg.EndenergiebedarfBeleuchtungDiagramm = Utilities.dec(pEnEVResults.NonResidential.FinalEnergy_Exist.fLighting / pEnEVResults.NonResidential.fA_NGF, 1);
			pErg.EndenergiebedarfLueftungDiagramm = Utilities.dec(pEnEVResults.NonResidential.FinalEnergy_Exist.fVentilation / pEnEVResults.NonResidential.fA_NGF, 1);
			pErg.PrimaerenergiebedarfHeizungDiagramm = Utilities.dec(pEnEVResults.NonResidential.Q_p_exist.fHeating / pEnEVResults.NonResidential.fA_NGF, 1);
			pErg.PrimaerenergiebedarfTrinkwarmwasserDiagramm = Utilities.dec(pEnEVResults.NonResidential.Q_p_exist.fDHW / pEnEVResults.NonResidential.fA_NGF, 1);
			pErg.PrimaerenergiebedarfKuehlungBefeuchtungDiagramm = Utilities.dec(pEnEVResults.NonResidential.Q_p_exist.fCooling / pEnEVResults.NonResidential.fA_NGF, 1);
			pErg.PrimaerenergiebedarfBeleuchtungDiagramm = Utilities.dec(pEnEVResults.NonResidential.Q_p_exist.fLighting / pEnEVResults.NonResidential.fA_NGF, 1);
			pErg.PrimaerenergiebedarfLueftungDiagramm = Utilities.dec(pEnEVResults.NonResidential.Q_p_exist.fVentilation / pEnEVResults.NonResidential.fA_NGF, 1);

			return pErg;
		}

		#endregion

		/// <summary>
		/// Endenergie je Nettogrundfläche, aufgeteilt in Wärme und Strom
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <param name="pEnEVResults"></param>
		static void GetFinalEnergyPerArea(ResultsEnEV09Building pEnEVResults, DIN18599Building pBuilding, out decimal dclEndenergieWaermeNGF, out decimal dclEndenergieStromNGF)
		{
			// Accumulates building final energy as two sums over every carrier in the
			// existing-state table; the sums are divided by fA_NGF only at the end.
			float fEndenergieWaermeNGF = 0;
			float fEndenergieStromNGF = 0;
			foreach (ResultsEnEVEnergySummaryFinalEnergy pFinalEnergy in pEnEVResults.NonResidential.htFinalEnergyByEnergySource_Exist.Values)
			{
				DIN18599MethodParameters.P1Navigator.P1EnergySource pEnergySource = pBuilding.GetEnergySource(pFinalEnergy.strObjectID);
				// Energiequellen dienen teilweise auch anderen Kategorien (z.B. KWK ist RTLRV und optional HZG direkt)
				P1Navigator.P1EnergyIn pEnIn = null;
				// Non-electrical carriers go fully to the heat sum; only carriers whose category
				// is Electrical are split.
				if ((DIN18599Enumerations.P1Enums.CategoryEnergySource)pEnergySource.enumCategory == DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical)
				{
					P1Navigator.P1FinalEnergyValues pFinalEnergyValues = pBuilding.FinalEnergyHi.FinalEnergyByEnergySource[pFinalEnergy.strObjectID] as P1Navigator.P1FinalEnergyValues;
					pEnIn = pFinalEnergyValues.Q_f_in;
					// The share is the electrical input for heating, AC heating, rv, DHW, cooling,
					// AC cooling and rc, divided by the carrier's total input Q_f_in. The split is
					// read from the building's FinalEnergyHi entry with the same object ID.
					float fPercPureElectric = (pEnIn.Q_h_f_in.fValue + pEnIn.Q_h_ac_f_in.fValue + pEnIn.Q_rv_f_in.fValue + pEnIn.Q_w_f_in.fValue + pEnIn.Q_c_f_in.fValue + pEnIn.Q_c_ac_f_in.fValue + pEnIn.Q_rc_f_in.fValue) / pFinalEnergyValues.Q_f_in.fValue;
					// That share of the carrier's final energy goes to the heat sum and the
					// remainder to the electricity sum. For example, 10000 kWh at a share of 0.3
					// gives 3000 to heat and 7000 to electricity.
					fEndenergieStromNGF += (pFinalEnergy.fValue * ((1f - fPercPureElectric)));
					fEndenergieWaermeNGF += (pFinalEnergy.fValue * (fPercPureElectric));
				}
				else fEndenergieWaermeNGF += (pFinalEnergy.fValue);
			}
			// Negative sums are clamped to zero before the division, so neither output can be
			// negative.
			fEndenergieWaermeNGF = Math.Max(0, fEndenergieWaermeNGF);
			fEndenergieStromNGF = Math.Max(0, fEndenergieStromNGF);

			// Both totals are divided by the same fA_NGF and rounded to one decimal. For example,
			// 90000 kWh of heat over 1500 m² gives 60.0.
			dclEndenergieWaermeNGF = Utilities.dec(fEndenergieWaermeNGF / pEnEVResults.NonResidential.fA_NGF, 1);
			dclEndenergieStromNGF = Utilities.dec(fEndenergieStromNGF / pEnEVResults.NonResidential.fA_NGF, 1);


		}
		/// <summary>
		/// Produces one carrier entry per energy source in the existing-state final-energy table,
		/// giving the mapped carrier, the non-renewable primary-energy factor and the final energy
		/// per area for each use.
		/// </summary>
		private static EndenergieEnergietraegerDaten[] GetEnergiesources(DIN18599Building pBuilding,ResultsEnEV09Building pEnEVResults)
		{
			List<EndenergieEnergietraegerDaten> lDaten = new List<EndenergieEnergietraegerDaten>();
			
			foreach (ResultsEnEVEnergySummaryFinalEnergy pFinalEnergy in pEnEVResults.NonResidential.htFinalEnergyByEnergySource_Exist.Values)
			{
				EndenergieEnergietraegerDaten pEndenergieEnergietraegerDaten = new EndenergieEnergietraegerDaten();
				//Energietraeger
				DIN18599MethodParameters.P1Navigator.P1EnergySource pEnergySource = pBuilding.GetEnergySource(pFinalEnergy.strObjectID);
				pEndenergieEnergietraegerDaten.Energietraegerbezeichnung = GetEnergySource(pEnergySource);

				//Primaerenergiefaktor
				pEndenergieEnergietraegerDaten.Primaerenergiefaktor = Utilities.dec(pEnergySource.ff_p_notRenewable, 2);

				pEndenergieEnergietraegerDaten.EndenergiebedarfHeizungspezifisch = Utilities.dec(pFinalEnergy.Heating.fValue / pEnEVResults.NonResidential.fA_NGF, 1);
				pEndenergieEnergietraegerDaten.EndenergiebedarfKuehlungBefeuchtungspezifisch = Utilities.dec(pFinalEnergy.Cooling.fValue / pEnEVResults.NonResidential.fA_NGF, 1);
				pEndenergieEnergietraegerDaten.EndenergiebedarfTrinkwarmwasserspezifisch = Utilities.dec(pFinalEnergy.DHW.fValue / pEnEVResults.NonResidential.fA_NGF, 1);
				pEndenergieEnergietraegerDaten.EndenergiebedarfBeleuchtungspezifisch = Utilities.dec(pFinalEnergy.Lighting.fValue / pEnEVResults.NonResidential.fA_NGF, 1);
				pEndenergieEnergietraegerDaten.EndenergiebedarfLueftungspezifisch = Utilities.dec(pFinalEnergy.Ventilation.fValue / pEnEVResults.NonResidential.fA_NGF, 1);
				// The carrier's whole-building value is its total final energy over fA_NGF with
				// one decimal. It is taken from the source total, not summed from the five rounded
				// use values, so those values need not add up to it exactly.
				pEndenergieEnergietraegerDaten.EndenergiebedarfEnergietraegerGesamtgebaeudespezifisch = Utilities.dec(pFinalEnergy.fValue / pEnEVResults.NonResidential.fA_NGF, 1); 

				lDaten.Add(pEndenergieEnergietraegerDaten);
			}


			return lDaten.ToArray();
		}

		/// <summary>
		/// Writes the residential EEWärmeG fields. Up to three renewable measures are listed by
		/// coverage, and the stricter primary-energy and H_T maxima are derived from the EnEV
		/// compensation measure, when one exists, depending on how much of the obligation the other
		/// measures leave uncovered.
		/// </summary>
		public static void AddWohngebaeudeEEWG(Supplement2Result pSupplement, WohngebaeudeBedarfsDaten18599 pDaten, ResultsEnEV09Building pBuildingResults)
		{
			List<Supplement2Measure> lSupp2Measures = new List<Supplement2Measure>();
			Supplement2MeasureEnEV pEnEVMeasure = null;
			// Every measure except Supplement2MeasureEnEV goes into the list. If several EnEV
			// measures exist, the last one in the sequence is the one kept.
			foreach (Supplement2Measure pMeasure in pSupplement.Measures)
			{
				if (!(pMeasure is Supplement2MeasureEnEV))
				{
					lSupp2Measures.Add(pMeasure);
				}
				else
				{
					pEnEVMeasure = pMeasure as Supplement2MeasureEnEV;
				}
			}

			// The comparison is reversed (b against a) to sort by coverage fDG in descending
			// order. For example, 0.2, 0.5 and 0.1 become 0.5, 0.2 and 0.1.
			lSupp2Measures.Sort(delegate (Supplement2Measure a, Supplement2Measure b) { return b.fDG.CompareTo(a.fDG); });

			// Only the three largest measures are reported; a fourth or later measure is dropped
			// without trace.
			if (lSupp2Measures.Count >= 1)
			{
				pDaten.EEWaermeGNutzung1 = EnumMeasure(lSupp2Measures[0]);
				// Coverage is written as a rounded percent, so 0.504 becomes 50.
				pDaten.Deckungsanteil1 = (int)Math.Round(lSupp2Measures[0].fDG * 100);
				// Only the first coverage field has a Specified flag to set; slots 2 and 3 are
				// assigned without one.
				pDaten.Deckungsanteil1Specified = true;
			}
			if (lSupp2Measures.Count >= 2)
			{
				pDaten.EEWaermeGNutzung2 = EnumMeasure(lSupp2Measures[1]);
				pDaten.Deckungsanteil2 = (int)Math.Round(lSupp2Measures[1].fDG * 100);
			}
			if (lSupp2Measures.Count >= 3)
			{
				pDaten.EEWaermeGNutzung3 = EnumMeasure(lSupp2Measures[2]);
				pDaten.Deckungsanteil3 = (int)Math.Round(lSupp2Measures[2].fDG * 100);
			}

			// The uncovered share is one minus the sum of the ten fEG_ coverage shares. For
			// example, shares that sum to 0.4 leave 0.6 to be covered through the EnEV measure.
			float fPerc_EEWaermeG = 1 - (pSupplement.fEG_Bio_fest + pSupplement.fEG_regK + pSupplement.fEG_WP + pSupplement.fEG_Bio_oel + pSupplement.fEG_KWK + pSupplement.fEG_WRG + pSupplement.fEG_Solar + pSupplement.fEG_Bio_gasKWK + pSupplement.fEG_FK + pSupplement.fEG_NFW);
			// Without an EnEV compensation measure, all tightened values are reset: the flag is
			// false, the percentage is 0 and both decimals are zero.
			if (pEnEVMeasure == null)
			{
				pDaten.verschaerftnachEEWaermeG712eingehalten = false;
				pDaten.verschaerftnachEEWaermeG8 = 0;
				pDaten.PrimaerenergiebedarfHoechstwertverschaerft = new decimal();
				pDaten.spezifischerTransmissionswaermetransferkoeffizientverschaerft = new decimal();
			}
			else
			{
				// Full credit requires that the other measures cover nothing (uncovered share at
				// least 1) and that the EnEV share fEG_EnEV reaches 1.
				if (fPerc_EEWaermeG >= 1 && pSupplement.fEG_EnEV >= 1)
				{
					// Mit EEwaermeG eingehalten
					pDaten.verschaerftnachEEWaermeG712eingehalten = true;
					pDaten.verschaerftnachEEWaermeG8 = 1;
					// The maximum primary energy is reduced by the full fPA fraction and divided
					// by fA_N, two decimals. For example, 15000 × (1 − 0.15) / 150 = 85.00.
					pDaten.PrimaerenergiebedarfHoechstwertverschaerft = Utilities.dec(pBuildingResults.Residential.fQ_p_max * (1 - pEnEVMeasure.fPA) / pBuildingResults.Residential.fA_N, 2);
					// H_T maximum is reduced by the measure's fPA_HT fraction and kept with one
					// decimal, without any area division.
					pDaten.spezifischerTransmissionswaermetransferkoeffizientverschaerft = Utilities.dec(pBuildingResults.Residential.fH_T_max * (1 - pEnEVMeasure.fPA_HT), 1);
				}
				else if (fPerc_EEWaermeG > 0 && pSupplement.fEG_EnEV >= fPerc_EEWaermeG)
				{
					// Teilanrechnung
					pDaten.verschaerftnachEEWaermeG712eingehalten = false;
					// Partial credit scales fPA by the uncovered share. For example, an uncovered
					// share of 0.6 with fPA 0.15 gives round(9.0) = 9 percent, and the maxima
					// below are reduced by 0.09 instead of 0.15.
					pDaten.verschaerftnachEEWaermeG8 = (int)Math.Round(fPerc_EEWaermeG * pEnEVMeasure.fPA * 100f);
					pDaten.PrimaerenergiebedarfHoechstwertverschaerft = Utilities.dec(pBuildingResults.Residential.fQ_p_max * (1 - (fPerc_EEWaermeG * pEnEVMeasure.fPA)) / pBuildingResults.Residential.fA_N, 2);
					pDaten.spezifischerTransmissionswaermetransferkoeffizientverschaerft = Utilities.dec( pBuildingResults.Residential.fH_T_max * (1 - (fPerc_EEWaermeG * pEnEVMeasure.fPA_HT)), 1);
				}
				else
				{
					// Keine EEWaermeG-Massnahme wird angezeigt da keine Punkte 
					pDaten.verschaerftnachEEWaermeG712eingehalten = false;
					// When the EnEV share falls below the uncovered share, or nothing is
					// uncovered, no tightening is reported and the values are zeroed as in the
					// no-measure case.
					pDaten.verschaerftnachEEWaermeG8 = 0;
					pDaten.PrimaerenergiebedarfHoechstwertverschaerft = new decimal();
					pDaten.spezifischerTransmissionswaermetransferkoeffizientverschaerft = new decimal();
				}
			}

		}
		
		/// <summary>
		/// Non-residential counterpart of AddWohngebaeudeEEWG with the same measure ranking and the
		/// same three cases. Only the primary-energy maximum is tightened, because the
		/// non-residential record has no H_T field, and the area divisor is fA_NGF.
		/// </summary>
		public static void AddNichtwohngebaeudeEEWG(Supplement2Result pSupplement, NichtwohngebaeudeBedarfsDaten pDaten, ResultsEnEV09Building pBuildingResults)
		{
			List<Supplement2Measure> lSupp2Measures = new List<Supplement2Measure>();
			Supplement2MeasureEnEV pEnEVMeasure = null;
			foreach (Supplement2Measure pMeasure in pSupplement.Measures)
			{
				if (!(pMeasure is Supplement2MeasureEnEV))
				{
					lSupp2Measures.Add(pMeasure);
				}
				else
				{
					pEnEVMeasure = pMeasure as Supplement2MeasureEnEV;
				}
			}

			lSupp2Measures.Sort(delegate (Supplement2Measure a, Supplement2Measure b) { return b.fDG.CompareTo(a.fDG); });

			if (lSupp2Measures.Count >= 1)
			{
				pDaten.EEWaermeGNutzung1 = EnumMeasure(lSupp2Measures[0]);
				pDaten.Deckungsanteil1 = (int)Math.Round(lSupp2Measures[0].fDG * 100);
				pDaten.Deckungsanteil1Specified = true;
			}
			if (lSupp2Measures.Count >= 2)
			{
				pDaten.EEWaermeGNutzung2 = EnumMeasure(lSupp2Measures[1]);
				pDaten.Deckungsanteil2 = (int)Math.Round(lSupp2Measures[1].fDG * 100);
			}
			if (lSupp2Measures.Count >= 3)
			{
				pDaten.EEWaermeGNutzung3 = EnumMeasure(lSupp2Measures[2]);
				pDaten.Deckungsanteil3 = (int)Math.Round(lSupp2Measures[2].fDG * 100);
			}
			
			// Same uncovered-share formula as for residential buildings: one minus the sum of the
			// ten fEG_ shares.
			float fPerc_EEWaermeG = 1 - (pSupplement.fEG_Bio_fest + pSupplement.fEG_regK + pSupplement.fEG_WP + pSupplement.fEG_Bio_oel + pSupplement.fEG_KWK + pSupplement.fEG_WRG + pSupplement.fEG_Solar + pSupplement.fEG_Bio_gasKWK + pSupplement.fEG_FK + pSupplement.fEG_NFW);
			if (pEnEVMeasure == null)
			{
				pDaten.verschaerftnachEEWaermeG712eingehalten = false;
				pDaten.verschaerftnachEEWaermeG8 = 0;
				pDaten.PrimaerenergiebedarfHoechstwertverschaerft = new decimal();
			}
			else
			{
				if (fPerc_EEWaermeG >= 1 && pSupplement.fEG_EnEV >= 1)
				{
					// Mit EEwaermeG eingehalten
					pDaten.verschaerftnachEEWaermeG712eingehalten = true;
					pDaten.verschaerftnachEEWaermeG8 = 1;
					// Full credit: the non-residential maximum primary energy reduced by fPA,
					// divided by fA_NGF, two decimals.
					pDaten.PrimaerenergiebedarfHoechstwertverschaerft = Utilities.dec(pBuildingResults.NonResidential.fQ_p_max * (1 - pEnEVMeasure.fPA) / pBuildingResults.NonResidential.fA_NGF, 2);
				}
				else if (fPerc_EEWaermeG > 0 && pSupplement.fEG_EnEV >= fPerc_EEWaermeG)
				{
					// Teilanrechnung
					pDaten.verschaerftnachEEWaermeG712eingehalten = false;
					// Partial credit scales fPA by the uncovered share, exactly as in the
					// residential method.
					pDaten.verschaerftnachEEWaermeG8 = (int)Math.Round(fPerc_EEWaermeG * pEnEVMeasure.fPA * 100f);
					pDaten.PrimaerenergiebedarfHoechstwertverschaerft = Utilities.dec(pBuildingResults.NonResidential.fQ_p_max * (1 - (fPerc_EEWaermeG * pEnEVMeasure.fPA) )/pBuildingResults.NonResidential.fA_NGF, 2);
				}
				else
				{
					// Keine EEWaermeG-Massnahme wird angezeigt da keine Punkte 
					pDaten.verschaerftnachEEWaermeG712eingehalten = false;
					pDaten.verschaerftnachEEWaermeG8 = 0;
					pDaten.PrimaerenergiebedarfHoechstwertverschaerft = new decimal();
				}
			}
		}

		/// <summary>
		/// Returns the locally produced electricity fQ_prod_x of the "id_Electrical" carrier,
		/// rounded. The residential or non-residential table is chosen by bResidential, and 0 is
		/// returned when that table has no such key.
		/// </summary>
		private static int GetPVExport(ResultsEnEV09Building pEnEVResults, bool bResidential)
		{
			if ( (bResidential && pEnEVResults.Residential.htQfByEnergySource.ContainsKey("id_Electrical") )
				|| (!bResidential && pEnEVResults.NonResidential.htFinalEnergyByEnergySource_Exist.ContainsKey("id_Electrical")))
			{
				if (bResidential)
				{
					// The two tables hold different result classes, so each branch casts to its
					// own type before reading fQ_prod_x.
					return (int)Math.Round((pEnEVResults.Residential.htQfByEnergySource["id_Electrical"] as ResultsEnEVFinalEnergyMonthly).fQ_prod_x.fValue);
				}
				else
				{
					return (int)Math.Round((pEnEVResults.NonResidential.htFinalEnergyByEnergySource_Exist["id_Electrical"] as ResultsEnEVEnergySummaryFinalEnergy).fQ_prod_x.fValue);
				}
			}
			else
			{
				return 0;
			}
		}

		/// <summary>
		/// Sind anlagenaussenluftkreise innerhalb der thermischen Hülle
		/// - Dazu muessen alle Generatoren innerhalb der Hülle sein?
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <returns></returns>
		public static bool GetHeatingSystemInsideThermalHull(DIN18599Building pBuilding)
		{
			// Starts as true and ANDs every heating generator's test, so one generator whose
			// ambient type is neither 0 nor 2 makes the result false. With no generators the
			// result stays true.
			bool val = true;
			foreach (P5HeatGenerationUnit pHGU in pBuilding.UnitHeating.Values)
			{
				foreach (P58HeatGeneratorComponent pHGC in pHGU.Generators)
				{
					val = val && (pHGC.AmbientTemperature.enumAmbientType == 0 || pHGC.AmbientTemperature.enumAmbientType == 2);
				}
			}
			return val;
		}

		/// <summary>
		/// Pufferspeicher Heizung:
		/// hier alle Puffer summieren
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <returns></returns>
		public static int GetTotalHeatingStorageVolume(DIN18599Building pBuilding)
		{
			// Adds up the storage volumes fV_s of every storage component in every heating unit.
			float val = 0f;
			foreach (P5HeatGenerationUnit pHGU in pBuilding.UnitHeating.Values)
			{
				foreach(P58StorageComponent pSTO in pHGU.Storage)
				{
					val += pSTO.fV_s;
				}
			}
			// The cast truncates: a sum of 299.9 becomes 299.
			return (int)val;
		}

		/// <summary>
		/// Trinkwarmwasserspeicher:
		/// hier alle Speicher summieren
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <returns></returns>
		public static int GetTotalDHWStorageVolume(DIN18599Building pBuilding)
		{
			// Same sum over the storage components of the DHW units, likewise truncated to an
			// integer.
			float val = 0f;
			foreach (P8DHWGenerationUnit pHGU in pBuilding.UnitDHW.Values)
			{
				foreach (P58StorageComponent pSTO in pHGU.Storage)
				{
					val += pSTO.fV_s;
				}
			}
			return (int)val;
		}

		/// <summary>
		/// Trinkwasserzirkulation vorhanden?
		/// - Distribution Non-Circulation false
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <returns></returns>
		public static bool GetIsDHWCirculation(DIN18599Building pBuilding)
		{
			// Circulation counts as present if any DHW circuit's distribution at index 0 has a
			// circulation setting other than no_Circulation. The OR keeps the result true once one
			// circuit qualifies.
			bool val = false;
			foreach (P8DHWCircuit pHDWC in pBuilding.CircuitDHW.Values)
			{
				// Circuits without distributions are skipped, so a building whose circuits have no
				// distributions reports no circulation.
				if (pHDWC.Distributions.Count>0)
				{ 
					P8DHWDistribution hLast = pHDWC.Distributions[0] as P8DHWDistribution;
					val = val || (!((P58Enums.ComponentsWithNonCirculation)hLast.enumCirculation == P58Enums.ComponentsWithNonCirculation.no_Circulation));
				}
			}
			return val;
		}
		public static Heizkreisauslegungstemperaturenum GetHeatCircuitMaxTemperature(DIN18599Building pBuilding)
		{
			// Starting at −1, the maximum is taken over each water circuit's ftheta_VA, its
			// operating flow temperature and the flow temperature of its first monthly entry.
			// Later months are not read.
			float fMax = -1f;
			foreach (P5Circuit p5c in pBuilding.CircuitHeatWater.Values)
			{
				fMax = Math.Max(fMax, p5c.ftheta_VA);
				fMax = Math.Max(fMax, p5c.OperatingData.ftheta_VL);
				fMax = Math.Max(fMax, p5c.OperatingData.Monthly[0].ftheta_VL);
			}
			// The 0.0001 tolerance puts boundary values in the lower class. For example, exactly
			// 70 falls to 70/55 and 60 also maps to 70/55, while 70.5 gives 90/70.
			if (fMax>70+0.0001f)
			{
				return Heizkreisauslegungstemperaturenum.Item9070;
			}
			if (fMax > 55 + 0.0001f)
			{
				return Heizkreisauslegungstemperaturenum.Item7055;
			}
			if (fMax > 35 + 0.0001f)
			{
				return Heizkreisauslegungstemperaturenum.Item5545;
			}
			if (fMax >0 + 0.0001f)
			{
				return Heizkreisauslegungstemperaturenum.Item3528;
			}
			// Without any water circuit above 0 °C, the presence of air RV circuits selects
			// warm-air heating.
			if (pBuilding.CircuitHeatAirRV.Count>0)
			{ 
				return Heizkreisauslegungstemperaturenum.Warmluftheizung;
			}
			// With neither a heated water circuit nor an air circuit, the building is reported as
			// heated by individual room devices only.
			return Heizkreisauslegungstemperaturenum.nurEinzelraumHeizgeraete;
		}


		/// <summary>
		/// Sums one annual balance term over the zones. Type 0 is transmission sinks, 1 ventilation
		/// sinks, 2 solar sources and 3 internal sources; any other type adds nothing and gives 0.
		/// </summary>
		public static int GetSinksOrSources(P0Zone[] arrZones, short sType)
		{
			float fRes = 0f;
			foreach (P0Zone pZ in arrZones)
			{
				// Zones without Q_h_b_a results are skipped instead of failing, and contribute
				// nothing to the sum.
				if (pZ.P2Results.Q_h_b_a != null)
				{
					for (int i = 0; i < 12; i++)
					{

						// Each monthly value is multiplied by that month's d_nutz entry. For
						// example, 100 in a month with d_nutz 30 adds 3000.
						float d_i = pZ.ResultsParameterZone.d_nutz[i];
						switch (sType)
						{
							case 0:
								fRes += pZ.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_sink.Q_T.fValue * d_i;
								break;
							case 1:
								fRes += pZ.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_sink.Q_V.fValue * d_i;
								break;
							case 2:
								fRes += pZ.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_source.Q_S.fValue * d_i;
								break;
							case 3:
								fRes += pZ.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_source.Q_I_source.fValue * d_i;
								break;
							default:
								break;
						}
					}
				}
			}
			// The sum is truncated to an integer, not rounded.
			return (int)fRes;
		}

		/// <summary>
		/// Returns the smallest sGeneratorAge across all heating generators, capped at the current
		/// year.
		/// </summary>
		public static short GetAgeHeatGenerator(DIN18599Building pBuilding)
		{
			// Maximal bis auf aktuelles Jahr runterrechnen
			short nResult;
			// The current year is the starting value, so a generator age later than that year
			// never raises the result, and with no generators the current year is returned.
			DateTime dtNow = DateTime.Now;
			nResult = (short)dtNow.Year;
			foreach (P5HeatGenerationUnit pHGU in pBuilding.UnitHeating.Values)
			{
				foreach (P58HeatGeneratorComponent pHGC in pHGU.Generators)
				{
					nResult = Math.Min(nResult, pHGC.Generator.sGeneratorAge);
				}
			}
			return nResult;

		}

		/// <summary>
		/// Returns the first zone in dictionary enumeration order that is not flagged
		/// non-residential, or null when every zone is non-residential or there are none.
		/// </summary>
		public static P0Zone GetFirstResidentialZone(DIN18599Building pBuilding)
		{
			foreach (P0Zone pZone in pBuilding.Zones.Values)
			{
				if (!pZone.ResultsParameterZone.bIsNonResidentialZone)
				{
					return pZone;
				}
			}
			return null;
		}

		/// <summary>
		/// Liegt für die Zone die Information vor
		/// beim EnEV-Ausweis für EFH ist aber nur 1 Zone unterstützt
		/// </summary>
		/// <returns></returns>
		private static Beleuchtungsartenum GetLightingSystem(P0Zone pZone, DIN18599Building pBuilding)
		{
			// A zone without lighting domains is reported as having no lighting; otherwise only
			// the domain with the largest area decides the lighting type.
			if (pZone.LightingDomains.Count == 0) return Beleuchtungsartenum.keineBeleuchtungvorhandenZoneWohnen;

			// Direct, direct/indirect and indirect map one to one; any other lighting type of the
			// chosen domain also falls back to "no lighting".
			P4LightingDomain pLD = GetEinigermassenPlausibleLightingDomain(pZone);
			if ((DIN18599Enumerations.P4Enums.LightingType)pLD.ArtificialLighting.enumLigthingType == DIN18599Enumerations.P4Enums.LightingType.Direct)
			{
				return Beleuchtungsartenum.direkt;
			}
			else if ((DIN18599Enumerations.P4Enums.LightingType)pLD.ArtificialLighting.enumLigthingType == DIN18599Enumerations.P4Enums.LightingType.DirectIndirect)
			{
				return Beleuchtungsartenum.direktindirekt;
			}
			else if ((DIN18599Enumerations.P4Enums.LightingType)pLD.ArtificialLighting.enumLigthingType == DIN18599Enumerations.P4Enums.LightingType.Indirect)
			{
				return Beleuchtungsartenum.indirekt;
			}
			else
			{
				return Beleuchtungsartenum.keineBeleuchtungvorhandenZoneWohnen;
			}
		}

		/// <summary>
		/// True wenn mindestens eine Präsenzkontolle
		/// </summary>
		/// <param name="pZone"></param>
		/// <param name="pBuilding"></param>
		/// <returns></returns>
		private static bool GetPresenseSystem(P0Zone pZone, DIN18599Building pBuilding)
		{
			// Keine Kontrollsysteme, falls keine Beleuchtung
			if (pZone.LightingDomains.Count == 0) return false;

			P4LightingDomain pLD = GetEinigermassenPlausibleLightingDomain(pZone);

			// Only the domain with the largest area is checked: the result is true when its
			// presence control equals PresenseControl, whatever the other domains have.
			return ((DIN18599Enumerations.P4Enums.PresenceControl)pLD.LightingControl.enumC_prae_kon == DIN18599Enumerations.P4Enums.PresenceControl.PresenseControl);
		}

		private static bool GetDaylightSystem(P0Zone pZone, DIN18599Building pBuilding)
		{
			// Keine Kontrollsysteme, falls keine Beleuchtung
			if (pZone.LightingDomains.Count == 0) return false;

			P4LightingDomain pLD = GetEinigermassenPlausibleLightingDomain(pZone);

			// Any daylight-dependent control setting other than NoLightingControl on the
			// largest-area domain counts as present.
			return ((DIN18599Enumerations.P4Enums.DaylightDependentControl)pLD.LightingControl.enumDaylightDependingControl != DIN18599Enumerations.P4Enums.DaylightDependentControl.NoLightingControl);
		}

		/// <summary>
		/// Gathers the distinct shading types of all fenestration systems of the zone that have a
		/// shading system, in order of first occurrence.
		/// </summary>
		private static Sonnenschutzenum[] GetShadingSystem(P0Zone pZone, DIN18599Building pBuilding)
		{
			List<Sonnenschutzenum> pList = new List<Sonnenschutzenum>();
			foreach(P0ConstructionElement pCE in pZone.ConstructionElements.Values )
			{
				foreach (P0FenestrationSystem pFS in pCE.FenestrationSystems)
				{
					if (pFS.ShadingSystem!=null)
					{
						Sonnenschutzenum nSS = GetSonnenschutzenum(pFS.ShadingSystem);
						// The Contains check keeps each shading type only once, even when many
						// windows share it.
						if (!pList.Contains(nSS))
						{
							pList.Add(nSS);
						}
					}
				}
			}
			// ggf nichtrelevant ergänzen
			if (pList.Count==0)
			{
				// A zone with no shaded windows, or none at all, gets the single entry
				// nichtrelevant, so the array is never empty.
				pList.Add(Sonnenschutzenum.nichtrelevant);
			}
			return pList.ToArray();
		}

		private static P4LightingDomain GetEinigermassenPlausibleLightingDomain(P0Zone pZone)
		{
			// Returns null for a zone without lighting domains; the callers check Count first, so
			// they never receive that null.
			if (pZone.LightingDomains.Count == 0) return null;
			// Mehr oder weniger wie im P1RefBuildingDataProvider
			P4LightingDomain pLightingDomain = pZone.LightingDomains[0] as P4LightingDomain;
			// The candidate starts at the domain LightingDomains[0] returns and is replaced only
			// by a domain with a strictly larger area fA, so on equal areas the domain already
			// held remains.
			foreach (P4LightingDomain pDomain in pZone.LightingDomains.Values)
			{
				if (pDomain.fA > pLightingDomain.fA)
				{
					pLightingDomain = pDomain;
				}
			}
			return pLightingDomain;
		}

		/// <summary>
		/// Forms the net-floor-area-weighted mean of the heating automation class over the
		/// non-residential zones, then maps it above 2.5 to A, above 1.5 to B, above 0.5 to C, and
		/// otherwise to D.
		/// </summary>
		private static Automatisierungsgradenum GetAutomationHeatingLevel(DIN18599Building pBuilding)
		{
			float fA_Sum = 0f;
			float fAutomation = 0f;
			foreach (P0Zone pZone in pBuilding.Zones.Values)
			{
				if (pZone.ResultsParameterZone.bIsNonResidentialZone)
				{
					fA_Sum += pZone.ResultsParameterZone.fA_NGF;
					fAutomation += pZone.ResultsParameterZone.fA_NGF * pZone.AutomationClassForZone.enumAutomationClassHeating;
				}
			}
			// For example, 100 m² of class 3 and 300 m² of class 1 give (300 + 300) / 400 = 1.5,
			// which is not above 1.5, so the result is C. With no non-residential zones, 0/0 is
			// NaN, every comparison is false and D is returned.
			fAutomation = fAutomation / fA_Sum;
			if (fAutomation > 2.5f)
			{
				return Automatisierungsgradenum.A;
			}
			if (fAutomation > 1.5f)
			{
				return Automatisierungsgradenum.B;
			}
			if (fAutomation > 0.5f)
			{
				return Automatisierungsgradenum.C;
			}
			return Automatisierungsgradenum.D;
		}

		/// <summary>
		/// Gebäude TGM-Level bestimmen
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <returns></returns>
		private static AutomatisierungsgradTechnischesGebaeudemanagementenum GetAutomationCoolingLevel(DIN18599Building pBuilding)
		{
			// Same area weighting for the cooling automation class, with one class less: above 2.5
			// is A, above 1.5 is B, and everything else, including NaN without non-residential
			// zones, is C.
			float fA_Sum = 0f;
			float fAutomation = 0f;
			foreach (P0Zone pZone in pBuilding.Zones.Values)
			{
				if (pZone.ResultsParameterZone.bIsNonResidentialZone)
				{
					fA_Sum += pZone.ResultsParameterZone.fA_NGF;
					fAutomation += pZone.ResultsParameterZone.fA_NGF * pZone.AutomationClassForZone.enumAutomationClassCooling;
				}
			}
			fAutomation = fAutomation / fA_Sum;
			if (fAutomation > 2.5f)
			{
				return AutomatisierungsgradTechnischesGebaeudemanagementenum.A;
			}
			if (fAutomation > 1.5f)
			{
				return AutomatisierungsgradTechnischesGebaeudemanagementenum.B;
			}
			return AutomatisierungsgradTechnischesGebaeudemanagementenum.C;
		}

		/// <summary>
		/// Returns the thermal-bridge surcharge. With a zone, that zone's mode is mapped to a fixed
		/// value, or its calculated value for mode Calculated. Without a zone, the result is the
		/// mean over all zones weighted by each zone's area A.
		/// </summary>
		public static decimal GetHeatBridgeSurcharge(DIN18599Building pBuilding, P0Zone pZone = null)
		{
			if (pZone != null)
			{
				switch ((DIN18599DataModel.DIN18599Enumerations.P0Enums.ThermalBridge)pZone.enumModeThermalBridge)
				{
					case DIN18599DataModel.DIN18599Enumerations.P0Enums.ThermalBridge.NachEnEV2014:
						return new decimal(0);
					case DIN18599DataModel.DIN18599Enumerations.P0Enums.ThermalBridge.Trocken:
						return new decimal(0.1);
					case DIN18599DataModel.DIN18599Enumerations.P0Enums.ThermalBridge.Normal:
						return new decimal(0.15);
					case DIN18599DataModel.DIN18599Enumerations.P0Enums.ThermalBridge.Erhoeht:
						return new decimal(0.05);
					case DIN18599DataModel.DIN18599Enumerations.P0Enums.ThermalBridge.SorgfaeltigeAusfuehrung:
						return new decimal(0.03);
					case DIN18599DataModel.DIN18599Enumerations.P0Enums.ThermalBridge.Calculated:
						float fBridge = pZone.fdelta_U_wb_calculated;
						// The calculated value is formatted with three decimals in the current
						// culture and parsed back, so 0.0456 becomes 0.046.
						return decimal.Parse(fBridge.ToString("n3"));
					case DIN18599DataModel.DIN18599Enumerations.P0Enums.ThermalBridge.WithoutExternalGroundcontact:
						return new decimal(0);
					default:
						return new decimal(0);
				}
			}
			// The building-wide branch calls this method recursively, once per zone with that
			// zone, and accumulates surcharge times area.
			float fTempBridge = 0f;
			float fTempA = 0f;
			foreach (P0Zone pZ in pBuilding.Zones.Values)
			{
				// For example, 200 m² at 0.05 and 300 m² at 0.1 give (10 + 30) / 500 = 0.080 after
				// the division below.
				fTempBridge += (float)GetHeatBridgeSurcharge(pBuilding,pZ) * pZ.ResultsParameterZone.A.fValue;
				fTempA += pZ.ResultsParameterZone.A.fValue;
			}
			// When the zones' total area is not positive, the division is skipped and 0 is
			// returned.
			if (fTempA>0)
			{
				return Utilities.dec(fTempBridge / fTempA, 3);
			}
			
			return new decimal(0);
		}

		/// <summary>
		/// Maps an energy source to a certificate carrier. Standard sources are matched by their
		/// object ID and non-standard ones by their category. Unmatched IDs and categories become
		/// Sonstiges, and several IDs share one carrier, for example all biomass variants map to
		/// wood.
		/// </summary>
		public static Energietraegerenum GetEnergySource(DIN18599MethodParameters.P1Navigator.P1EnergySource pES)
		{
			if (pES.bIsStandardEnergySource)
			{
				switch (pES.strObjectID)
				{
					case "id_FuelOil":
						return Energietraegerenum.HeizoelEL;
					case "id_NaturalGas":
						return Energietraegerenum.ErdgasH;
					case "id_LiquidGas":
						return Energietraegerenum.Fluessiggas;
					case "id_MineralCoal":
						return Energietraegerenum.Steinkohle;
					case "id_BrownCoal":
						return Energietraegerenum.Braunkohle;
					case "id_Wood":
						return Energietraegerenum.Holz;
					case "id_CoGen_Fossil":
						return Energietraegerenum.NahFernwaermeausKWKfossilerBrennstoff;
					case "id_CoGen_Renewable":
						return Energietraegerenum.NahFernwaermeausKWKerneuerbarerBrennstoff;
					case "id_HeatPlant_Fossil":
						return Energietraegerenum.NahFernwaermeausHeizwerkenfossilerBrennstoff;
					case "id_HeatPlant_Renewable":
						return Energietraegerenum.NahFernwaermeausHeizwerkenerneuerbarerBrennstoff;
					case "id_Electrical":
						return Energietraegerenum.allgemeinerStrommix;
					case "id_Environmental":
						return Energietraegerenum.Umgebungswaerme;
					case "id_Biomass_Liquid":
						return Energietraegerenum.Biooel;
					case "id_Biomass_Gaseous":
						return Energietraegerenum.Biogas;
					case "id_Biomass_EEWG":
						return Energietraegerenum.Holz;
					case "id_Electrical_EnEV09":
						return Energietraegerenum.allgemeinerStrommix;
					case "id_Biomass":
						return Energietraegerenum.Holz;
					case "id_RenewableElectrical":
						return Energietraegerenum.allgemeinerStrommix;
					default:
						return Energietraegerenum.Sonstiges;
				}

			}
			else
			{
				// Non-standard sources have no ID to match, so only the category decides; district
				// heating categories map to the fossil-fuel variants.
				switch ((DIN18599Enumerations.P1Enums.CategoryEnergySource)pES.enumCategory)
				{
					case DIN18599Enumerations.P1Enums.CategoryEnergySource.Biogas:
						return Energietraegerenum.Biogas;
					case DIN18599Enumerations.P1Enums.CategoryEnergySource.Biomass:
						return Energietraegerenum.Holz;
					case DIN18599Enumerations.P1Enums.CategoryEnergySource.Biooil:
						return Energietraegerenum.Biooel;
					case DIN18599Enumerations.P1Enums.CategoryEnergySource.DistrictHeating_Cogeneration:
						return Energietraegerenum.NahFernwaermeausKWKfossilerBrennstoff;
					case DIN18599Enumerations.P1Enums.CategoryEnergySource.DistrictHeating_HeatPlant:
						return Energietraegerenum.NahFernwaermeausHeizwerkenfossilerBrennstoff;
					case DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical:
						return Energietraegerenum.allgemeinerStrommix;
					case DIN18599Enumerations.P1Enums.CategoryEnergySource.Environmental:
						return Energietraegerenum.Umgebungswaerme;
					case DIN18599Enumerations.P1Enums.CategoryEnergySource.Oil:
						return Energietraegerenum.HeizoelEL;
					case DIN18599Enumerations.P1Enums.CategoryEnergySource.Gas:
						return Energietraegerenum.ErdgasH;
					case DIN18599Enumerations.P1Enums.CategoryEnergySource.Fuel:
						return Energietraegerenum.HeizoelEL;
					case DIN18599Enumerations.P1Enums.CategoryEnergySource.Renewable:
						return Energietraegerenum.allgemeinerStrommix;
					case DIN18599Enumerations.P1Enums.CategoryEnergySource.SolidFossilFuel:
						return Energietraegerenum.Steinkohle;
					default:
						break;
				}
			}
			//Anderer
			return Energietraegerenum.Sonstiges;
		}

		/// <summary>
		/// Translates the model's orientation to the certificate enum; NotDefined and any unlisted
		/// value are both reported as north.
		/// </summary>
		public static Ausrichtungenum GetOrientationEnum(DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations pOrientation)
		{
			switch (pOrientation)
			{
				case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.East:
					return Ausrichtungenum.O;
				case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.Horizontal:
                    return Ausrichtungenum.HOR;
                case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.North:
					return Ausrichtungenum.N;
				case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.NorthEast:
					return Ausrichtungenum.NO;
				case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.NorthWest:
					return Ausrichtungenum.NW;
				case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.South:
					return Ausrichtungenum.S;
				case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.SouthEast:
					return Ausrichtungenum.SO;
				case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.SouthWest:
					return Ausrichtungenum.SW;
				case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.West:
					return Ausrichtungenum.W;
				case DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.NotDefined:
					return Ausrichtungenum.N;
				default:
					return Ausrichtungenum.N;
			}
		}

		
		/// <summary>
		/// Holt die Liste der Heizwaermeerzeuger, ähnlich wie GetDHWGeneratorType
		/// </summary>
		/// <param name="pGen"></param>
		/// <returns></returns>
		public static HeizwaermeerzeugerTyp18599enum GetHeatGeneratorType(P58HeatGeneratorComponent pGen)
		{
			//BoilerComponent
			if (pGen is P58HeatGeneratorBoilerComponent)
			{
				// Boiler components are classified by the boiler object's type and sub-settings.
				// Condensing types split on the burner type, biomass on pellet or chip, and
				// low-temperature and standard boilers on the additional boiler type. Any
				// unmatched boiler type ends with the condensing oil/gas default after the switch.
				P58HeatGeneratorBoilerComponent pGenBoiler = pGen as P58HeatGeneratorBoilerComponent;
				P58HeatGeneratorBoiler pGenObj = pGen.Generator as P58HeatGeneratorBoiler;
				switch ((P58Enums.HgBoilerType)pGenObj.enumBoilerType)
				{

					case P58Enums.HgBoilerType.CondensingBoiler:
					case P58Enums.HgBoilerType.CondensingCirculatoryCombinationBoiler:
						// Enhanced condensing and HTC burners both map to the improved condensing
						// boiler, and every other burner type to the plain condensing boiler.
						if ((P58Enums.CondensingBurnerType)pGenObj.enumCondensingBurnerType == P58Enums.CondensingBurnerType.EnhancedCondensingBoiler || (P58Enums.CondensingBurnerType)pGenObj.enumCondensingBurnerType == P58Enums.CondensingBurnerType.HTC)
						{
							return HeizwaermeerzeugerTyp18599enum.BrennwertkesselOelGasverbessert;
						}
						else
						{
							return HeizwaermeerzeugerTyp18599enum.BrennwertkesselOelGas;
						}
					case P58Enums.HgBoilerType.BiomassBoiler:
						if ((P58Enums.BiomassBurnerType)pGenObj.enumBiomassBurnerType == P58Enums.BiomassBurnerType.PelletBoiler)
						{
							return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsPelletkessel;
						}
						else if ((P58Enums.BiomassBurnerType)pGenObj.enumBiomassBurnerType == P58Enums.BiomassBurnerType.ChipBoiler)
						{
							return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsHackschnitzelkessel;
						}
						else
						{
							return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsGeblaesekesselfossilerundbiogenerBrennstoff;
						}
					case P58Enums.HgBoilerType.VariableBoiler:
						return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsUmstellWechselbrandkessel;
					case P58Enums.HgBoilerType.SolidFuelBoiler:
						return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsFeststoffkesselfossilerundbiogenerBrennstoff;
					case P58Enums.HgBoilerType.LowTemperatureCirculatoryCombinationBoiler:
						if ((P58Enums.BoilerTypeAdditional)pGenObj.enumBoilerTypeAdditional == P58Enums.BoilerTypeAdditional.Standard)
						{
							return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsUmlaufwasserheizer;
						}
						else if ((P58Enums.BoilerTypeAdditional)pGenObj.enumBoilerTypeAdditional == P58Enums.BoilerTypeAdditional.NoChimney)
						{
							return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsKombikesselDL;
						}
						return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsKombikesselKSp;

					case P58Enums.HgBoilerType.LowTemperatureBoiler:
						if ((P58Enums.BoilerTypeAdditional)pGenObj.enumBoilerTypeAdditional == P58Enums.BoilerTypeAdditional.NoChimney)
						{
							return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsGeblaesekessel;
						}
						if ((P58Enums.BoilerTypeAdditional)pGenObj.enumBoilerTypeAdditional == P58Enums.BoilerTypeAdditional.Exchange)
						{
							return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsGeblaesekesselmitBrennertausch;
						}
						else
						{
							return HeizwaermeerzeugerTyp18599enum.NiedertemperaturHeizkesselalsGasSpezialHeizkessel;
						}
					case P58Enums.HgBoilerType.StandardBoiler:
						if ((P58Enums.BoilerTypeAdditional)pGenObj.enumBoilerTypeAdditional == P58Enums.BoilerTypeAdditional.Exchange)
						{
							return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsGeblaesekesselmitBrennertausch;
						}
						return HeizwaermeerzeugerTyp18599enum.StandardHeizkesselalsGasSpezialHeizkessel;
					default:
						break;
				}
				// continue
				return HeizwaermeerzeugerTyp18599enum.BrennwertkesselOelGas;
			}
			// District heating
			if (pGen is P58HeatGeneratorDistrictComponent)
			{
				// Type checks run in a fixed order. The first matching component class decides,
				// and later checks are not reached.
				return HeizwaermeerzeugerTyp18599enum.FernNahwaerme;
			}
			if (pGen is P9CombinedHeatPowerGeneration)
			{
				return HeizwaermeerzeugerTyp18599enum.DezentraleKraftWaermeKopplungMikroKWKundKWK;
			}
			if (pGen is P58HeatGeneratorHallHeatingComponent)
			{
				// Hall heating is read from the generator as a decentral hall heater; dark
				// radiators and warm-air units map explicitly, while bright radiators and any
				// other type share the bright-radiator result.
				P5HeatGeneratorHallHeatingDecentral pHallHeating = pGen.Generator as P5HeatGeneratorHallHeatingDecentral;
				switch ((P58Enums.HallDecentralType)pHallHeating.enumHallDecentralType)
				{
					case P58Enums.HallDecentralType.DunkelstrahlerZU:
						return HeizwaermeerzeugerTyp18599enum.DezentraleHallenheizungdirekteAbgasabfuhrDunkelstrahler;
					case P58Enums.HallDecentralType.WarmluftZU:
						return HeizwaermeerzeugerTyp18599enum.DezentraleHallenheizungdirekteAbgasabfuhrWarmlufterzeuger;
					case P58Enums.HallDecentralType.HellstrahlerZU:
					default:
						return HeizwaermeerzeugerTyp18599enum.DezentraleHallenheizungdirekteAbgasabfuhrHellstrahler;
				}
			}

			// A P6 heat-pump component always maps to the exhaust-air/water heat pump, without
			// looking at drive or source type.
			if (pGen is P6HeatGeneratorHeatPumpComponent)
			{
				return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserHeizungswaermepumpe;
			}

			// Heat pumps
			if (pGen is P58HeatGeneratorHeatPumpComponent)
			{
				// A gas drive is checked first and overrides the source type; electric pumps are
				// then matched by source, and an unmatched type falls back to exhaust-air/water.
				P58HeatGeneratorHeatPumpComponent pGenHeatPump = pGen as P58HeatGeneratorHeatPumpComponent;
				P58HeatGeneratorHeatPump pGenHeatPumpObj = pGen.Generator as P58HeatGeneratorHeatPump;
				// drive
				if ((P58Enums.HeatPumpDrive)pGenHeatPumpObj.enumHeatPumpDrive == P58Enums.HeatPumpDrive.Gas)
				{
					return HeizwaermeerzeugerTyp18599enum.GasmotorischangetriebeneLuftLuftHeizungswaermepumpe;
				}
				if ((P58Enums.HeatPumpType)pGenHeatPumpObj.enumHeatPumpType == P58Enums.HeatPumpType.AirAir)
				{
					return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneLuftLuftHeizungswaermepumpe;
				}
				if ((P58Enums.HeatPumpType)pGenHeatPumpObj.enumHeatPumpType == P58Enums.HeatPumpType.AirWater)
				{
					return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneLuftWasserHeizungswaermepumpe;
				}
				if ((P58Enums.HeatPumpType)pGenHeatPumpObj.enumHeatPumpType == P58Enums.HeatPumpType.BrineWater)
				{
					return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneSoleWasserHeizungswaermepumpe;
				}
				if ((P58Enums.HeatPumpType)pGenHeatPumpObj.enumHeatPumpType == P58Enums.HeatPumpType.WaterWater)
				{
					return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneWasserWasserHeizungswaermepumpe;
				}
				return HeizwaermeerzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserHeizungswaermepumpe;
			}
			if (pGen is P58HeatGeneratorSolarComponent)
			{
				return HeizwaermeerzeugerTyp18599enum.SolaranlagenzurTrinkwassererwaermungundHeizungsunterstuetzungSolareKombianlagen;
			}
			if (pGen is P58HeatGeneratorSorptionHeatPumpComponent)
			{
				return HeizwaermeerzeugerTyp18599enum.SorptionsGaswaermepumpe;
			}
			// Dezentral heating device
			if (pGen != null && (P5HeatGenerationUnit.GenerationType)pGen.enumGenerationType == P5HeatGenerationUnit.GenerationType.DecentralHeatingDevice)
			{
				// This branch relies only on the generation type being DecentralHeatingDevice, and
				// the direct cast throws InvalidCastException if the generator object is of a
				// different class. Unlisted decentral types fall through to the electric check
				// below.
				P5HeatGeneratorFuelDecentral pGenFuelDecentral = (P5HeatGeneratorFuelDecentral)pGen.Generator;
				// Decentral Heating Type
				switch ((P58Enums.FuelDecentralType)pGenFuelDecentral.enumFuelDecentralType)
				{
					case P58Enums.FuelDecentralType.GAS_WALL_CHIMNEY:
						return HeizwaermeerzeugerTyp18599enum.Gasraumheizerschornsteingebunden;
					case P58Enums.FuelDecentralType.OIL_VAPORIZER:
						return HeizwaermeerzeugerTyp18599enum.oelbefeuerterEinzelofenmitVerdampfungsbrenner;
					case P58Enums.FuelDecentralType.IRON_OVEN:
						return HeizwaermeerzeugerTyp18599enum.KohlebefeuertereisenerOfen;
					case P58Enums.FuelDecentralType.TILE_OVEN:
						return HeizwaermeerzeugerTyp18599enum.Kachelofen;
					case P58Enums.FuelDecentralType.GAS_WALL_NO_CHIMNEY:
						return HeizwaermeerzeugerTyp18599enum.GasraumheizerAussenwandGeraet;
					default:
						break;
				}
			}
			// Small electric heating device
			if (pGen != null && (P5HeatGenerationUnit.GenerationType)pGen.enumGenerationType == P5HeatGenerationUnit.GenerationType.ElectricHeating)
			{
				// Components with generation type ElectricHeating map to the central electrically
				// heated generator.
				return HeizwaermeerzeugerTyp18599enum.ZentralelektrischbeheizteWaermeerzeuger;
			}
			// Any component not matched above, including a null component, is reported as a
			// condensing oil/gas boiler.
			return HeizwaermeerzeugerTyp18599enum.BrennwertkesselOelGas;
		}

		/// <summary>
		/// Maps final energy per area to a class with strict upper bounds, so a value lands in the
		/// lower class only when it is strictly below the bound. For example, 29.9 is A+, exactly
		/// 30 is A, and 250 or more is H.
		/// </summary>
		public static Energieeffizienzklasseenum GetEnergieeffizienzklasse(float fValue)
		{
			if (fValue < 30f)
			{
				return Energieeffizienzklasseenum.APlus;
			}
			if (fValue < 50f)
			{
				return Energieeffizienzklasseenum.A;
			}
			if (fValue < 75f)
			{
				return Energieeffizienzklasseenum.B;
			}
			if (fValue < 100f)
			{
				return Energieeffizienzklasseenum.C;
			}
			if (fValue < 130f)
			{
				return Energieeffizienzklasseenum.D;
			}
			if (fValue < 160f)
			{
				return Energieeffizienzklasseenum.E;
			}
			if (fValue < 200f)
			{
				return Energieeffizienzklasseenum.F;
			}
			if (fValue < 250f)
			{
				return Energieeffizienzklasseenum.G;
			}
			return Energieeffizienzklasseenum.H;

		}

		/// <summary>
		/// Methode, um den Type des Trinkwassererzeuger zu bestimmen,
		/// ähnlich wie Printformularausgabe
		/// </summary>
		/// <param name="pGen"></param>
		/// <returns></returns>
		public static TrinkwarmwassererzeugerTyp18599enum GetDHWGeneratorType(P58HeatGeneratorComponent pGen)
		{
			//BoilerComponent
			if (pGen is P58HeatGeneratorBoilerComponent)
			{
				// Boilers are classified as in GetHeatGeneratorType, but onto the DHW generator
				// enum; an unmatched boiler type again ends with the condensing oil/gas default.
				P58HeatGeneratorBoilerComponent pGenBoiler = pGen as P58HeatGeneratorBoilerComponent;
				P58HeatGeneratorBoiler pGenObj = pGen.Generator as P58HeatGeneratorBoiler;
				switch ((P58Enums.HgBoilerType)pGenObj.enumBoilerType)
				{
					case P58Enums.HgBoilerType.CondensingBoiler:
					case P58Enums.HgBoilerType.CondensingCirculatoryCombinationBoiler:
						if ((P58Enums.CondensingBurnerType)pGenObj.enumCondensingBurnerType == P58Enums.CondensingBurnerType.EnhancedCondensingBoiler || (P58Enums.CondensingBurnerType)pGenObj.enumCondensingBurnerType == P58Enums.CondensingBurnerType.HTC)
						{
							return TrinkwarmwassererzeugerTyp18599enum.BrennwertkesselOelGasverbessert;
						}
						else
						{
							return TrinkwarmwassererzeugerTyp18599enum.BrennwertkesselOelGas;
						}
					case P58Enums.HgBoilerType.BiomassBoiler:
						if ((P58Enums.BiomassBurnerType)pGenObj.enumBiomassBurnerType == P58Enums.BiomassBurnerType.PelletBoiler)
						{
							return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsPelletkessel;
						}
						if ((P58Enums.BiomassBurnerType)pGenObj.enumBiomassBurnerType == P58Enums.BiomassBurnerType.ChipBoiler)
						{
							return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsHackschnitzelkessel;
						}
						return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsGeblaesekesselfossilerundbiogenerBrennstoff;
					case P58Enums.HgBoilerType.VariableBoiler:
						return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsUmstellWechselbrandkessel;
					case P58Enums.HgBoilerType.SolidFuelBoiler:
						return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsFeststoffkesselfossilerundbiogenerBrennstoff;
					case P58Enums.HgBoilerType.LowTemperatureCirculatoryCombinationBoiler:
						if ((P58Enums.BoilerTypeAdditional)pGenObj.enumBoilerTypeAdditional == P58Enums.BoilerTypeAdditional.Standard)
						{
							return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsUmlaufwasserheizer;
						}
						else if ((P58Enums.BoilerTypeAdditional)pGenObj.enumBoilerTypeAdditional == P58Enums.BoilerTypeAdditional.NoChimney)
						{
							return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsKombikesselDL;
						}
						return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsKombikesselKSp;

					case P58Enums.HgBoilerType.LowTemperatureBoiler:
						if ((P58Enums.BoilerTypeAdditional)pGenObj.enumBoilerTypeAdditional == P58Enums.BoilerTypeAdditional.NoChimney)
						{
							return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsGeblaesekessel;
						}
						if ((P58Enums.BoilerTypeAdditional)pGenObj.enumBoilerTypeAdditional == P58Enums.BoilerTypeAdditional.Exchange)
						{
							return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsGeblaesekesselmitBrennertausch;
						}
						else
						{
							return TrinkwarmwassererzeugerTyp18599enum.NiedertemperaturHeizkesselalsGasSpezialHeizkessel;
						}
					case P58Enums.HgBoilerType.StandardBoiler:
						if ((P58Enums.BoilerTypeAdditional)pGenObj.enumBoilerTypeAdditional == P58Enums.BoilerTypeAdditional.Exchange)
						{
							return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsGeblaesekesselmitBrennertausch;
						}
						return TrinkwarmwassererzeugerTyp18599enum.StandardHeizkesselalsGasSpezialHeizkessel;
					default:
						break;
				}
				// continue
				return TrinkwarmwassererzeugerTyp18599enum.BrennwertkesselOelGas;
			}
			// District heating
			if (pGen is P58HeatGeneratorDistrictComponent)
			{
				return TrinkwarmwassererzeugerTyp18599enum.FernNahwaerme;
			}
			if (pGen is P9CombinedHeatPowerGeneration)
			{
				return TrinkwarmwassererzeugerTyp18599enum.DezentraleKraftWaermeKopplungMikroKWKundKWK;
			}
			if (pGen is P6HeatGeneratorHeatPumpComponent)
			{
				return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserWaermepumpe;
			}
			// Heat pumps
			if (pGen is P58HeatGeneratorHeatPumpComponent)
			{
				P58HeatGeneratorHeatPumpComponent pGenHeatPump = pGen as P58HeatGeneratorHeatPumpComponent;
				P58HeatGeneratorHeatPump pGenHeatPumpObj = pGen.Generator as P58HeatGeneratorHeatPump;
				// drive
				if ((P58Enums.HeatPumpDrive)pGenHeatPumpObj.enumHeatPumpDrive == P58Enums.HeatPumpDrive.Gas)
				{
					return TrinkwarmwassererzeugerTyp18599enum.GasmotorischangetriebeneLuftWasserWaermepumpe;
				}
				if ((P58Enums.HeatPumpType)pGenHeatPumpObj.enumHeatPumpType == P58Enums.HeatPumpType.AirAir)
				{
					// For DHW, an electric air/air pump is reported as an exhaust-air/water pump,
					// which is also the fallback for unmatched pump types.
					return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserWaermepumpe;
				}
				if ((P58Enums.HeatPumpType)pGenHeatPumpObj.enumHeatPumpType == P58Enums.HeatPumpType.AirWater)
				{
					return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneLuftWasserWaermepumpe;
				}
				if ((P58Enums.HeatPumpType)pGenHeatPumpObj.enumHeatPumpType == P58Enums.HeatPumpType.BrineWater)
				{
					return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneSoleWasserWaermepumpe;
				}
				if ((P58Enums.HeatPumpType)pGenHeatPumpObj.enumHeatPumpType == P58Enums.HeatPumpType.WaterWater)
				{
					return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneWasserWasserWaermepumpe;
				}
				return TrinkwarmwassererzeugerTyp18599enum.ElektrischangetriebeneAbluftWasserWaermepumpe;
			}
			// Solar
			if (pGen is P58HeatGeneratorSolarComponent)
			{
				// Solar components map to DHW-only solar systems here, whereas the heating mapping
				// uses solar combination systems.
				return TrinkwarmwassererzeugerTyp18599enum.SolaranlagenzurTrinkwassererwaermung;
			}
			// Sorption
			if (pGen is P58HeatGeneratorSorptionHeatPumpComponent)
			{
				return TrinkwarmwassererzeugerTyp18599enum.SorptionsGaswaermepumpe;
			}
			// electric
			if (pGen.Generator is DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorElectric)
			{
				// This check reads pGen.Generator, not the component class, and comes before the
				// heated-storage check, so an electric DHW generator is always reported as an
				// instantaneous heater.
				return TrinkwarmwassererzeugerTyp18599enum.ElektroDurchlauferhitzer;
			}
			// electric
			if (pGen is P8DHWGeneratorHeatedStorageComponent)
			{
				return TrinkwarmwassererzeugerTyp18599enum.ElektrischbeheizterTrinkwarmwasserspeicher;
			}
			// Any DHW generator not matched above is reported as a condensing oil/gas boiler.
			return TrinkwarmwassererzeugerTyp18599enum.BrennwertkesselOelGas;
		}

		public static Luftdichtheit18599enum GetAirTightnessCategory(P0Zone pZone)
		{
			switch ((DIN18599DataModel.DIN18599Enumerations.P6Enums.UserAirTightness)pZone.ZoneVentilation.enumAirTightness)
			{
				case DIN18599DataModel.DIN18599Enumerations.P6Enums.UserAirTightness.Category_UserDefined1:
					return Luftdichtheit18599enum.GebaeudekategorieI;
				case DIN18599DataModel.DIN18599Enumerations.P6Enums.UserAirTightness.Category_UserDefined2:
					return Luftdichtheit18599enum.GebaeudekategorieII;
				case DIN18599DataModel.DIN18599Enumerations.P6Enums.UserAirTightness.Category_UserDefined3:
					return Luftdichtheit18599enum.GebaeudekategorieIII;
				case DIN18599DataModel.DIN18599Enumerations.P6Enums.UserAirTightness.Category_UserDefined4:
					return Luftdichtheit18599enum.GebaeudekategorieIV;
				default:
					return Luftdichtheit18599enum.GebaeudekategorieIV;
			}
		}

		/// <summary>
		/// Maps a year to its age class using inclusive lower bounds checked from newest to oldest.
		/// For example, 2007 gives 2003–2007, 2008 gives 2008–2015, and anything before 1919 gives
		/// bis1918.
		/// </summary>
		public static Altersklasseenum GetAltersklasseFromAge(short sAge)
		{
			if (sAge >= 2016)
			{
				return Altersklasseenum.ab2016;
			}
			if (sAge >= 2008)
			{
				return Altersklasseenum.Item20082015;
			}
			if (sAge >= 2003)
			{
				return Altersklasseenum.Item20032007;
			}
			if (sAge >= 1995)
			{
				return Altersklasseenum.Item19952002;
			}
			if (sAge >= 1983)
			{
				return Altersklasseenum.Item19831994;
			}
			if (sAge >= 1979)
			{
				return Altersklasseenum.Item19791982;
			}
			if (sAge >= 1969)
			{
				return Altersklasseenum.Item19691978;
			}
			if (sAge >= 1958)
			{
				return Altersklasseenum.Item19581968;
			}
			if (sAge >= 1949)
			{
				return Altersklasseenum.Item19491957;
			}
			if (sAge >= 1919)
			{
				return Altersklasseenum.Item19191948;
			}
			return Altersklasseenum.bis1918;
		}

		/// <summary>
		/// Returns a German display label for a measure's class. District measures are labelled
		/// district heating when their fDG_NFW is above 0 and district cooling otherwise, and an
		/// unknown measure class returns an empty string.
		/// </summary>
		private static string EnumMeasure(Supplement2Measure pMeasure)
		{
			// Holt die Liste der Masznamen als String je nach Typ
			if (pMeasure is Supplement2MeasureBiomassBoiler)
			{
				return "Biomassekessel";
			}
			if (pMeasure is Supplement2MeasureCoGenBiogas)
			{
				return "Biogas-KWK";
			}
			if (pMeasure is Supplement2MeasureCoGenOther)
			{
				return "KWK";
			}
			if (pMeasure is Supplement2MeasureHeatPump)
			{
				return "Wärmepumpen";
			}
			if (pMeasure is Supplement2MeasureHeatRecovery)
			{
				return "Wärmerückgewinnung";
			}
			if (pMeasure is Supplement2MeasureRegCooling)
			{
				return "Reg. Kältegewinnung";
			}
			if (pMeasure is Supplement2MeasureSolar)
			{
				return "Solarthermie";
			}
			if (pMeasure is Supplement2MeasureDistrictHeatingCooling)
			{
				if ( (pMeasure as Supplement2MeasureDistrictHeatingCooling).fDG_NFW>0)
				{
					return "Fernwärme";
				}
				else
				{
					return "Fernkälte";
				}
			}
			return "";
		}

		/// <summary>
		/// Methode um den Typ des Kältegenerators zu erhalten
		/// </summary>
		/// <param name="pCG"></param>
		/// <returns></returns>
		static KaelteerzeugerTypenum GetCoolGeneratortype(P7ColdGenerationUnit pCGU, P7ColdGeneratorComponent pCG)
		{
			// Compression chillers are classified by compressor; an unmatched compressor breaks
			// out of the switch, fails the absorption check and ends as Sonstiges.
			if (pCG is P7ColdGeneratorComponentCompressionChiller)
			{
				switch ((P7Enums.ChillerCompressor)pCG.Generator.enumCompressor)
				{
					case P7Enums.ChillerCompressor.ReciprocatingScrollCompressor:
						return KaelteerzeugerTypenum.KolbenundScrollverdichteranlagen;
					case P7Enums.ChillerCompressor.RotaryScrewCompressor:
						return KaelteerzeugerTypenum.Schraubenverdichteranlagen;
					case P7Enums.ChillerCompressor.TurboCompressor:
						// Turbo compressors map to the combined screw-and-turbo class, while
						// rotary screw compressors get the screw-only class.
						return KaelteerzeugerTypenum.SchraubenundTurboverdichteranlagen;
					default:
						break;
				}
			}
			if (pCG is P7ColdGeneratorComponentAbsorptionChiller)
			{
				return KaelteerzeugerTypenum.Absorptionskaeltemaschine;
			}
			return KaelteerzeugerTypenum.Sonstiges;
		}

		static Rueckkuehlungenum GetCoolingTypes(P7ColdGenerationUnit pCGU, P7ColdGeneratorComponent pCG)
		{
			if (pCG is P7ColdGeneratorComponentCompressionChiller)
			{
				// Water-cooled compression chillers split on dry versus wet recooling. Other
				// compression chillers are air-cooled, compact or split by room system type, and
				// non-compression generators give Sonstiges.
				if ((P7Enums.ChillerType)pCG.Generator.enumCompressionChiller == P7Enums.ChillerType.WaterCooled)
				{
					if ((P7Enums.ChillerRecooling)pCG.Generator.enumRecooling == P7Enums.ChillerRecooling.Dry)
					{
						return Rueckkuehlungenum.WassergekuehltTrockenkuehler;
					}
					return Rueckkuehlungenum.WassergekuehltNasskuehler;
				}
				else
				{
					if ((P7Enums.RoomSystemType)pCG.Generator.enumRoomSystem == P7Enums.RoomSystemType.Compact || (P7Enums.RoomSystemType)pCG.Generator.enumRoomSystem == P7Enums.RoomSystemType.CompactPlusRecoolingSolar)
					{
						return Rueckkuehlungenum.LuftgekuehltKompaktbauweise;
					}
					return Rueckkuehlungenum.LuftgekuehltSplitbauweise;
				}
			}
			return Rueckkuehlungenum.Sonstiges;
		}

		/// <summary>
		/// Welches Temperaturniveau?
		/// </summary>
		/// <param name="pCGU"></param>
		/// <param name="pCG"></param>
		/// <returns></returns>
		static KaelteTemperaturniveauenum GetCoolingTemperature(P7ColdGenerationUnit pCGU, P7ColdGeneratorComponent pCG)
		{
			// The chiller type is read for every generator class, and a DRC type means direct
			// evaporation regardless of flow temperature.
			if ((P7Enums.ChillerType)pCG.Generator.enumCompressionChiller == P7Enums.ChillerType.DRC)
			{
				return KaelteTemperaturniveauenum.direktverdampfend;
			}
			// Otherwise the unit flow temperature decides: above 8 is ueber814, above 6 is
			// ueber612bis814, and anything else is Item612oderkaelter. For example, 7 gives
			// ueber612bis814 and exactly 6 gives the coldest class.
			if (pCGU.ftheta_VL > 8)
			{
				return KaelteTemperaturniveauenum.ueber814;
			}
			else
			{
				if (pCGU.ftheta_VL > 6)
				{
					return KaelteTemperaturniveauenum.ueber612bis814;
				}
				return KaelteTemperaturniveauenum.Item612oderkaelter;
			}
		}
		
		/// <summary>
		/// Regelung?
		/// </summary>
		/// <param name="pCGU"></param>
		/// <param name="pCG"></param>
		/// <returns></returns>
		static KaelteerzeugerRegelungenum GetOnOffContinuous(P7ColdGenerationUnit pCGU, P7ColdGeneratorComponent pCG)
		{
			// Only compression chillers are examined; any other generator is reported as on/off.
			// The same enumControlReciprocatingCompressor value is cast to one of three control
			// enums, depending on the chiller type.
			if (pCG is P7ColdGeneratorComponentCompressionChiller)
			{
				P7ColdGeneratorComponentCompressionChiller pCompri = pCG as P7ColdGeneratorComponentCompressionChiller;
				// For water-cooled chillers, cylinder cutoff maps to inverter control, hot-gas
				// bypass and multistage map to their own classes, and two-step or unknown settings
				// map to on/off.
				if ((P7Enums.ChillerType)pCompri.Generator.enumCompressionChiller == P7Enums.ChillerType.WaterCooled)
				{
					switch ((DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlWaterCooled)pCGU.OperatingData.Configuration.enumControlReciprocatingCompressor)
					{
						case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlWaterCooled.CylinderCutoff:
							return KaelteerzeugerRegelungenum.invertergeregelt;
						case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlWaterCooled.HotGasBypass:
							return KaelteerzeugerRegelungenum.Heissgasbypassoderaehnliches;
						case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlWaterCooled.MultistageOperation:
							return KaelteerzeugerRegelungenum.mehrstufigschaltend;
						case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlWaterCooled.TwoStepSychronized:
							return KaelteerzeugerRegelungenum.einaus;
						default:
							return KaelteerzeugerRegelungenum.einaus;
					}
				}
				// Luftgekühlt
				if ((P7Enums.ChillerType)pCompri.Generator.enumCompressionChiller == P7Enums.ChillerType.AirCooled)
				{
					// Air-cooled chillers know only two-step (on/off) and multistage; any other
					// value falls through to on/off at the end of the method.
					DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlAirCooled pCool = (DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlAirCooled)pCGU.OperatingData.Configuration.enumControlReciprocatingCompressor;
					switch (pCool)
					{
                        case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlAirCooled.TwoStepSychronized:
							return KaelteerzeugerRegelungenum.einaus;
                        case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlAirCooled.MultistageOperation:
							return KaelteerzeugerRegelungenum.mehrstufigschaltend;
						default:
							break;
					}
				} else
				{
					// Dann ist es eine RLT-Anlage
					DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlRoomACSystem pCool = (DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlRoomACSystem)pCGU.OperatingData.Configuration.enumControlReciprocatingCompressor;
					// Chillers that are neither water- nor air-cooled are read as room AC systems:
					// continuous control, single- or multi-zone, counts as inverter control, and
					// two-step counts as on/off.
					switch (pCool)
					{
						case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlRoomACSystem.TwoStepSychronizedOneZone:
							return KaelteerzeugerRegelungenum.einaus;
						case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlRoomACSystem.TwoStepSychronizedMultiZone:
							return KaelteerzeugerRegelungenum.einaus;
						case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlRoomACSystem.ContinousOneZone:
						case DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlRoomACSystem.ContinousMultiZone:

                            return KaelteerzeugerRegelungenum.invertergeregelt;
						default:
							break;
					}
				}
			}
			return KaelteerzeugerRegelungenum.einaus;
		}

		private static Sonnenschutzenum GetSonnenschutzenum(P0ShadingSystem pSS)
		{
			// Maps the shading device control to the certificate enum; any unlisted control type
			// is reported as nichtrelevant.
			switch ((P4Enums.ShadingType)pSS.enumControlShadingDevice)
			{
				case P4Enums.ShadingType.Automatic:
					return Sonnenschutzenum.Automatischbetriebeninnenliegend;
				case P4Enums.ShadingType.Lightredirection:
					return Sonnenschutzenum.NurBlendschutzlichtlenkendinnenliegend;
				case P4Enums.ShadingType.None:
					return Sonnenschutzenum.KeinSonnenundoderBlendschutz;
				case P4Enums.ShadingType.OnlyGlareProtection:
					return Sonnenschutzenum.NurBlendschutzinnenliegend;
				default:
					break;
			}
			return Sonnenschutzenum.nichtrelevant;
		}
		/// <summary>
		/// Adds one incandescent-lamp entry per lighting domain with incandescent lamps, so two
		/// such domains give two identical entries. Other lamp types add nothing, and an empty
		/// result becomes the single entry Sonstiges.
		/// </summary>
		private static Lampenartenum[] GetLighting(P0Zone pZone, DIN18599Building pBuilding)
		{
			List<Lampenartenum> pList = new List<Lampenartenum>();
			foreach (P4LightingDomain pLD in pZone.LightingDomains.Values)
			{
				DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType pT = (DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType)pLD.ArtificialLighting.enumLamp;
				switch (pT)
				{
					case P4Enums.LampType.Incandescent:
						pList.Add(Lampenartenum.Gluehlampen);
						break;
					default:
						break;
				}
			}
			if (pList.Count==0)
			{
				pList.Add(Lampenartenum.Sonstiges);
			}
			return pList.ToArray();
		}
	}
}
