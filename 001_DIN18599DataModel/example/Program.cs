/*
 * Reads a building description from a Name=Wert file into the static dictionary `input`, then
 * rebuilds the same one-zone house for every calculation kernel. Each build goes through `Build`,
 * and each calculation goes through `Run`, which prints the results or the kernel's errors. The
 * GEG 2024, GEG 2023, GEG 2020, QNG/LCA and EnEV 2013 buildings are kept, and the XML exports and
 * text files are made from them. The exit code is 1 when arguments are missing, 2 when GEG 2024
 * fails, and 0 otherwise.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.DIN18599IO;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;

namespace DIN18599Example
{
    // The host's part: reads a building from a Name=Wert file, builds it through each kernel's NewBuilding,
    // calculates, prints the results, clones and writes the building and writes the exports.
    // Start: DIN18599Example.exe Eingabedatei Ausgabeordner
    internal static class Program
    {
        /// <summary>
        /// Filled once by Main before any other call; Text, Number and Build all read it, so none
        /// of them may run earlier.
        /// </summary>
        private static Dictionary<string, string> input;
        /// <summary>
        /// A missing key yields an empty string, so Number on a missing key fails in float.Parse
        /// rather than returning zero.
        /// </summary>
        private static string Text(string name) => input.TryGetValue(name, out string v) ? v : "";
        /// <summary>
        /// Parses with the invariant culture, so values need a decimal point ("12.5") whatever the
        /// machine's locale is.
        /// </summary>
        private static float Number(string name) => float.Parse(Text(name), CultureInfo.InvariantCulture);

        private static int Main(string[] args)
        {
            if (args.Length < 2) { Console.WriteLine("Start: DIN18599Example.exe Eingabedatei Ausgabeordner"); return 1; }
            // Lines are trimmed, and blank lines or lines starting with ";" or "#" are skipped.
            // Each line splits only at its first "=", so "Name = Haus A=1" gives key "Name" and
            // value "Haus A=1". A line without "=" gets an empty value, and a repeated key makes
            // ToDictionary throw.
            input = File.ReadAllLines(args[0]).Select(l => l.Trim()).Where(l => l != "" && !l.StartsWith(";") && !l.StartsWith("#"))
                .Select(l => l.Split(new[] { '=' }, 2)).ToDictionary(p => p[0].Trim(), p => p.Length > 1 ? p[1].Trim() : "");
            string outDir = Path.GetFullPath(args[1]);
            Directory.CreateDirectory(outDir);
            // The "(ohne Zone)" note marks input without Zone_Flaeche, for which Build makes no
            // zone.
            Console.WriteLine("Gebäude: " + Text("Name") + (input.ContainsKey("Zone_Flaeche") ? "" : " (ohne Zone)"));

            var geg24 = new TalveLio.KernelGEG24();
            var geg23 = new TalveLio.KernelGEG23();
            var geg20 = new TalveLio.KernelGEG20();
            var lca = new TalveLio.KernelLCA();
            var gmodg26 = new VelsaNex.KernelGModG26();
            var enev13 = new VelvaFen.KernelEnEV13();
            var nav2018 = new BeldeRen.KernelNavigator2018();
            var nav2025 = new BeldeRen.KernelNavigator2025();

            // Run returns null when a calculation is aborted; the kept buildings feed the exports
            // below.
            DIN18599Building b24 = Run("GEG 2024", geg24.NewBuilding, geg24.CalculateForGEG24, geg24.GetEventHandling);
            DIN18599Building b23 = Run("GEG 2023", geg23.NewBuilding, geg23.CalculateForGEG23, geg23.GetEventHandling);
            DIN18599Building b20 = Run("GEG 2020", geg20.NewBuilding, geg20.CalculateForGEG20AndUseOfRenewables, geg20.GetEventHandling);
            // The heated net floor area is written into both LCA area fields before
            // CalculateForQNG, the same way RunNavigatorQNG does it.
            DIN18599Building bLca = Run("QNG/LCA", lca.NewBuilding, b => { if (input.ContainsKey("NRF_beheizt")) b.theAdditionalInputLCA.fArea_nrf = b.theAdditionalInputLCA.fArea_nrf_heated = Number("NRF_beheizt"); return lca.CalculateForQNG(b); }, lca.GetEventHandling);
            RunNavigatorQNG(lca.NewBuilding);
            Run("GModG 2026", gmodg26.NewBuilding, gmodg26.CalculateForGModG26, gmodg26.GetEventHandling);
            DIN18599Building b13 = Run("EnEV 2013", enev13.NewBuilding, enev13.CalculateForEnEV13, enev13.GetEventHandling);
            // The navigator kernels return a number: a negative one is turned into null (abort),
            // otherwise the building itself is returned, so Run prints no reference value.
            Run("DIN V 18599:2018", nav2018.NewBuilding, b => nav2018.CalculateForDIN18599Ver2018(b) >= 0 ? b : null, nav2018.GetEventHandling);
            Run("DIN V 18599:2025", nav2025.NewBuilding, b => nav2025.CalculateForDIN18599Ver2025(b) >= 0 ? b : null, nav2025.GetEventHandling);
            // Everything below needs the GEG 2024 building, so a failure there ends the program
            // with code 2.
            if (b24 == null) return 2;

            // Clone through the kernel's IO and write the clone (binary) to the output folder.
            IO io = geg24.GetIO();
            // If cloning yields null, the file is still created but left empty, and the line says
            // "NICHT geschrieben".
            DIN18599Building clone = io.CloneBuilding(b24);
            string bin = Path.Combine(outDir, "Gebaeude.bin");
            using (FileStream stream = File.Create(bin))
                Console.WriteLine((clone != null && io.WriteObjectToStream(stream, clone, true) ? "geschrieben: " : "NICHT geschrieben: ") + bin);

            // The exports: the registration control files of each edition, the iSFP and the KfW/BEG confirmations.
            var cert24 = new TorlaFen.CreateCertificateGEG24();
            // The returned path, or null, decides below whether the PDF control file is written.
            string xml24 = Export("GEG 2024", outDir, "GEG2024.xml", () => cert24.CreateCertificateDataObjectFromBuildingResidential(b24), cert24.WriteCertificateXML, cert24.ValidateCertificateXml);
            var cert23 = new TorlaFen.CreateCertificateGEG23();
            if (b23 != null) Export("GEG 2023", outDir, "GEG2023.xml", () => cert23.CreateCertificateDataObjectFromBuildingResidential(b23), cert23.WriteCertificateXML, cert23.ValidateCertificateXml);
            var cert20 = new TorlaFen.CreateCertificateGEG();
            if (b20 != null) Export("GEG 2020", outDir, "GEG2020.xml", () => cert20.CreateCertificateDataObjectFromBuildingResidential(b20), cert20.WriteCertificateXML, cert20.ValidateCertificateXml);
            var sfp = new TorlaFen.CreateCertificateSFP();
            if (b23 != null) Export("iSFP", outDir, "iSFP.xml", () => sfp.CreateCertificateDataObjectFromBuildingResidential(b23), sfp.WriteCertificateXML, sfp.ValidateCertificateXml);
            var beg23 = new TorlaFen.CreateCertificateBEG23();
            if (b23 != null) Export("BEG 2023", outDir, "BEG2023.xml", () => beg23.CreateCertificateDataObjectFromBuilding(b23), beg23.WriteCertificateXML, beg23.ValidateCertificateXml);
            var beg = new TorlaFen.CreateCertificateBEG();
            // b24 needs no null check here because Main has already returned when it was null.
            Export("BEG", outDir, "BEG.xml", () => beg.CreateCertificateDataObjectFromBuilding(b24), beg.WriteCertificateXML, beg.ValidateCertificateXml);
            var enev = new TorlaFen.CreateCertificateEnEV();
            if (b13 != null) Export("EnEV 2013", outDir, "EnEV2013.xml", () => enev.CreateCertificateDataObjectFromBuildingResidential(b13), enev.WriteCertificateXML, enev.ValidateCertificateXml);
            var beg25 = new TorlaFen.CreateCertificateBEG25();
            // The KFN application reports the life cycle assessment: it takes the house calculated for QNG.
            if (bLca != null) Export("KFN 2025", outDir, "KFN2025.xml", () => beg25.CreateCertificateDataObjectFromBuildingKFN(bLca), beg25.WriteCertificateKFNXML, null);
            Export("BEG 2025", outDir, "BEG2025.xml", () => beg25.CreateCertificateDataObjectFromBuildingBEG(b24), beg25.WriteCertificateKFNBEG, null);

            string gg = Path.Combine(outDir, "Guetegemeinschaft.txt");
            File.WriteAllText(gg, new TorlaFen.CreateOutputGG().CreateOutputForGuetegemeinschaft(b24, "DIN18599Example", "", ""));
            Console.WriteLine("geschrieben: " + gg);

            // The control file of the 003 program that prints the GEG 2024 XML as a certificate PDF.
            if (xml24 != null)
            {
                string control = Path.Combine(outDir, "GEG2024_Steuerung.txt");
                // Each line is a key=value pair naming the XML input, the output folder, the PDF
                // file name and the kind of certificate.
                File.WriteAllLines(control, new[] { "XML_Datei=" + xml24, "Ausgabepfad=" + outDir, "Ausgabedatei=GEG2024.pdf", "Berechnungsart=Energiebedarfsausweis" });
                Console.WriteLine("geschrieben: " + control);
            }
            return 0;
        }

        // Builds the building through the kernel, calculates it and prints the results or the kernel's error report.
        private static DIN18599Building Run(string name, Func<string, string, DIN18599Building> newBuilding,
            Func<DIN18599Building, DIN18599Building> calculate, Func<EventHandling> events)
        {
            // A fresh building is built for each kernel, so no calculation sees another kernel's
            // results.
            DIN18599Building b = Build(newBuilding);
            // The result is null on abort, the same building, or a different (reference) building.
            DIN18599Building result = calculate(b);
            if (result == null)
            {
                Console.WriteLine(name + ": Berechnung abgebrochen");
                // The kernel's event handling is fetched only on failure, to list its errors.
                PrintErrors(events());
                return null;
            }
            P0Zone z = b.GetZone("Z1");
            // The zone's net floor area divides the primary energy values, e.g. Q_p 15000 kWh/a
            // over 150 m² prints 100.0. An area of zero gives infinity or NaN.
            float area = z.Geometry.fA_NGF;
            string line = string.Format(CultureInfo.InvariantCulture, "Zone Z1: Q_h,b = {0:F0} kWh/a, Q_w,b = {1:F0} kWh/a",
                z.NetEnergy.Q_h_b.fValue, z.NetEnergy.Q_w_b.fValue);
            if (!ReferenceEquals(result, b))   // the building kernels return their reference building
                line += string.Format(CultureInfo.InvariantCulture, "; Q_p = {0:F1}, Referenzgebäude Q_p = {1:F1} kWh/(m²a) NGF",
                    b.PrimaryEnergy.Q_p.fValue / area, result.PrimaryEnergy.Q_p.fValue / area);
            else
                line += string.Format(CultureInfo.InvariantCulture, "; Q_p = {0:F1} kWh/(m²a) NGF", b.PrimaryEnergy.Q_p.fValue / area);
            Console.WriteLine(name + ": " + line);
            return b;
        }

        private static void PrintErrors(EventHandling events)
        {
            foreach (DIN18599KernelEventArgument e in events.GetArrayErrors())
            {
                // Only the first two lines of each error report are used: the message and the
                // first origin line.
                string[] lines = e.ToString().Split('\n');   // the report, and where an exception came from
                // The word after the first space of the trimmed second line is appended as " in
                // <word>)". For "at X.Y()" this prints " in X.Y())".
                Console.WriteLine("  " + lines[0].Trim() + (lines.Length > 1 ? " in " + lines[1].Trim().Split(' ')[1] + ")" : ""));
            }
        }

        // The QNG navigator as a host calls it: Init, its own event handler, the house (its net floor area is the
        // heated one of the input), then GWP and PENRT, B6 and the total compared with the QNG requirement, or the
        // navigator's error report.
        private static void RunNavigatorQNG(Func<string, string, DIN18599Building> newBuilding)
        {
            var navigator = new CalreBex.NavigatorQNG();
            // Without its data tables the navigator cannot calculate, so the method stops here.
            if (!navigator.Init()) { Console.WriteLine("QNG (NavigatorQNG): Datentabellen nicht gelesen"); return; }
            var events = new EventHandling();
            // Errors from the navigator land in this handler, which is checked after the
            // calculation.
            navigator.ReplaceEventHandler(events);
            DIN18599Building b = Build(newBuilding);
            if (input.ContainsKey("NRF_beheizt")) b.theAdditionalInputLCA.fArea_nrf = b.theAdditionalInputLCA.fArea_nrf_heated = Number("NRF_beheizt");
            navigator.StartCalculationQNG(b, null);
            // The outcome of StartCalculationQNG is judged only by the number of errors collected.
            if (events.GetArrayErrors().Length > 0)
            {
                Console.WriteLine("QNG (NavigatorQNG): Berechnung abgebrochen");
                PrintErrors(events);
                return;
            }
            // The reported values are those of the building as-is, stored on the building by the
            // navigator.
            DIN18599DataModel.LCA.ResultSetLCA r = b.EnergyResultsLCA.theResultsBuildingAsIs;
            Console.WriteLine(string.Format(CultureInfo.InvariantCulture, "QNG (NavigatorQNG): GWP B6 = {0:F0} kg CO2-Äq./a, gesamt {1:F0} kg CO2-Äq.; PENRT B6 = {2:F0} kWh/a, gesamt {3:F0} kWh",
                r.GWP.B6, r.GWP.Total_Plus, r.PENRT.B6, r.PENRT.Total_Plus));
        }

        /// <summary>
        /// Creates the data, writes it to outDir/file and optionally validates it. Returns the
        /// path, or null when creating or writing yields null, returns false or throws. Validation
        /// runs outside the try block.
        /// </summary>
        private static string Export<T>(string name, string outDir, string file, Func<T> create, Func<T, string, bool> write, Func<string, string> validate) where T : class
        {
            string path = Path.Combine(outDir, file);
            try
            {
                T data = create();
                if (data == null || !write(data, path)) { Console.WriteLine(name + ": Export nicht erzeugt"); return null; }
            }
            catch (Exception ex) { Console.WriteLine(name + ": Export abgebrochen: " + ex.Message); return null; }
            string errors = validate?.Invoke(path);
            // The validator returns error text: "" means valid and is printed as "Schema gültig";
            // any other text is printed trimmed.
            Console.WriteLine("geschrieben: " + path + (validate == null ? "" : errors == "" ? " (Schema gültig)" : " (Schema: " + errors?.Trim() + ")"));
            return path;
        }

        // The building of the input file: one zone with an external wall and its window, a roof and a floor to the
        // ground; a boiler feeds radiators. Without Zone_Flaeche the building stays empty.
        private static DIN18599Building Build(Func<string, string, DIN18599Building> newBuilding)
        {
            // Every kernel's building gets the object ID "B1" and the name from the input.
            DIN18599Building b = newBuilding("B1", Text("Name"));
            // The climate zone is set before the early return, so even the empty building has it.
            b.SetStandardClimaticZone("c_RefClimate_Dtl");
            if (!input.ContainsKey("Zone_Flaeche")) return b;
            P0Zone z = b.NewZone("Z1", "Wohnen");
            // Once Zone_Flaeche is present, every key read below must be present too, or Number
            // throws.
            z.Geometry.fA_NGF = Number("Zone_Flaeche"); z.Geometry.fV_e = Number("Zone_Volumen_brutto"); z.Geometry.fV_design = Number("Zone_Volumen_netto");
            // The short casts drop fractions, e.g. Geschosse "2.6" becomes 2.
            z.Geometry.fh_G = Number("Geschosshoehe"); z.Geometry.sn_G = (short)Number("Geschosse"); z.Geometry.sn_we = (short)Number("Wohneinheiten");
            z.BoundaryCondition.strUserProfileID = Text("Nutzungsprofil");
            z.ZoneVentilation.enumAirTightness = (short)P2Enums.AirTightness.Category_II;
            // The same length, width, storey height, storey count, floor area and unit count go
            // into the geometry for heating supply and for hot water supply.
            foreach (P0Geometry g in new[] { b.InputEnEV.GeometryHeatSupplyResidential, b.InputEnEV.GeometryDHWSupplyResidential })
            { g.fL = Number("Laenge"); g.fB = Number("Breite"); g.fh_G = z.Geometry.fh_G; g.sn_G = z.Geometry.sn_G; g.fA_NGF = z.Geometry.fA_NGF; g.sn_we = z.Geometry.sn_we; }

            // Local function that captures b and z. For an id such as "Wand" it reads "Wand_U" and
            // "Wand_Flaeche", creates construction "C_Wand" and adds the element to the zone under
            // the id "Wand".
            P0ConstructionElement Element(string id, P2Enums.AdjacentTo adjacent, P2Enums.ConstructionElementType type,
                P0Enums.Orientations orientation, P0Enums.Inclines incline, EnEVEnums.EnEV09ConstructionElementType enevType)
            {
                b.NewConstruction("C_" + id, id, Number(id + "_U"));
                var ce = new P0ConstructionElement(b, id, id);
                z.ConstructionElements.Add(id, ce);
                ce.strAdjacentZoneID1 = z.strObjectID; ce.ConstructionID = "C_" + id; ce.fA = Number(id + "_Flaeche"); ce.enAdjacentTo = adjacent;
                ce.enOrientation = orientation; ce.enIncline = incline; ce.enEnEV09ConstructionElementType = enevType;
                ce.Fx.enumConstructionElementType = (short)type; ce.Fx.bCalculateCaseHeatingWithFx = true;
                return ce;
            }
            P0ConstructionElement wall = Element("Wand", P2Enums.AdjacentTo.ZoneOutside, P2Enums.ConstructionElementType.Wall_Window_Ceiling_2_Outside,
                P0Enums.Orientations.South, P0Enums.Inclines.Incline_90, EnEVEnums.EnEV09ConstructionElementType.ExternalWall_CeilingToOutsideAir);
            Element("Dach", P2Enums.AdjacentTo.ZoneOutside, P2Enums.ConstructionElementType.Roof_SystemBoundary,
                P0Enums.Orientations.Horizontal, P0Enums.Inclines.Incline_0, EnEVEnums.EnEV09ConstructionElementType.Roof_UpperCeiling_WallsToAbseite);
            Element("Boden", P2Enums.AdjacentTo.ZoneGround, P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter,
                P0Enums.Orientations.Horizontal, P0Enums.Inclines.Incline_0, EnEVEnums.EnEV09ConstructionElementType.WallToGround_GroundPlate_WallsAndCeilingsToUnheatedRooms);
            // The window type "WIN" takes its U-value from Fenster_U; the fenestration system
            // below refers to it by that ID.
            b.NewWindow("WIN", "Fenster", 0.7f, 0.7f, 0.9f, 0.85f, 0.6f, Number("Fenster_U"));
            // The window sits in the wall through ContainedIn and is also added to the wall's
            // list, so the wall and the window refer to each other.
            var window = new P0FenestrationSystem { Building = b, ContainedIn = wall, strObjectID = "FS1", fA = Number("Fenster_Flaeche"),
                enEnEV09FenestrationSystemType = EnEVEnums.EnEV09FenestrationSystemType.Window_GlazedDoor };
            window.strWindowID = "WIN";
            wall.FenestrationSystems.Add(window);

            // Kessel must match a member name of HgBoilerType exactly (case-sensitive), or
            // Enum.Parse throws.
            b.NewHeatGeneratorBoiler("HG1", "Kessel").enumBoilerType = (short)(P58Enums.HgBoilerType)Enum.Parse(typeof(P58Enums.HgBoilerType), Text("Kessel"));
            P5HeatGenerationUnit unit = b.NewUnitHeating("HU1", "Heizung");
            // The units have no New... method for boilers; the kernels use the building-bound constructor.
            var boiler = (P58HeatGeneratorBoilerComponent)Activator.CreateInstance(typeof(P58HeatGeneratorBoilerComponent),
                BindingFlags.NonPublic | BindingFlags.Instance, null, new object[] { "HU1_B", "Kessel", b }, null);
            // The boiler component points to generator "HG1" created above.
            boiler.strGeneratorID = "HG1"; boiler.strEnergySource = Text("Energietraeger");
            unit.Generators.Add(boiler);
            P5HeatWaterCircuit circuit = b.NewCircuitHeatWater("HC1", "Heizkreis");
            circuit.ftheta_VA = Number("Vorlauftemperatur"); circuit.ftheta_RA = Number("Ruecklauftemperatur");
            // Links unit HU1 to circuit HC1; without this link the circuit has no heat source.
            b.UnitCircuitInterrelation.AddRelation("HU1", "HC1");
            P5HeatEmissionWaterRadiator radiator = b.NewHeatEmissionWaterRadiator("HE1", "Heizkörper");
            radiator.bP_C_Standard = false; radiator.bP_V_Standard = false;
            P58EmissionComponent emission = circuit.NewEmissionHeatWater("HC1_E", "Übergabe Wohnen");
            // The emission uses radiator type HE1 and serves zone Z1 through its object ID.
            emission.strEmissionID = "HE1"; emission.strIDLink = z.strObjectID;
            return b;
        }
    }
}
