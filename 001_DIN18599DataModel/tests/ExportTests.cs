using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;
using DIN18599DataModel.P0GeneralModel;
using Xunit;

namespace DIN18599DataModel.Tests
{
    // The exports (job 16): TorlaFen turns the calculated small house into each document, writes it and
    // validates it against its schema in InputFiles/.
    public class ExportTests
    {
        // The exports read their schemas from BaseDirectory + "InputFiles/". .NET Framework ends a domain's base
        // directory with a separator, Mono keeps the one xunit gives its test domain, which has none: add it.
        static ExportTests()
        {
            string dir = AppDomain.CurrentDomain.BaseDirectory;
            if (!dir.EndsWith("/") && !dir.EndsWith("\\"))
                ((AppDomainSetup)typeof(AppDomain).GetProperty("SetupInformationNoCopy", BindingFlags.NonPublic | BindingFlags.Instance)
                    .GetValue(AppDomain.CurrentDomain)).ApplicationBase = dir + "/";
        }

        private static DIN18599Building CalculatedGEG24House()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = KernelTests.SmallHouse(kernel.NewBuilding);
            Assert.NotNull(kernel.CalculateForGEG24(b));
            return b;
        }

        private static string TempXml() => Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".xml");

        // Writes the document, validates it with the export's own check and returns it.
        private static XDocument WriteAndValidate(Func<string, bool> write, Func<string, string> validate, Func<string> details)
        {
            string file = TempXml();
            try
            {
                Assert.True(write(file), "not written");
                string errors = validate(file);
                Assert.True(errors == "", (errors ?? "no validation") + details());
                return XDocument.Load(file);
            }
            finally { File.Delete(file); }
        }

        // Primary energy per m² of A_N, as the exports round it.
        private static decimal PrimaryEnergyAN(DIN18599Building b) => Math.Round((decimal)(b.ResultsGEG20.Residential.fQ_p_exist / b.ResultsGEG20.Residential.fA_N), 1);

        // The quality report of the house with two heating and two hot water circuits, each with a distribution pipe
        // in the zone, holds the uncontrolled distribution losses of all of them (they were reset for each circuit:
        // only the last circuit's pipes counted).
        [Fact]
        public void QualityAssociationReportHoldsTheDistributionLossesOfAllCircuits()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = KernelTests.SmallHouse(kernel.NewBuilding);
            P58HeatingDHWSystems.P8DHWCircuit wc1 = KernelTests.AddHotWater(b, false);
            P58HeatingDHWSystems.P58Distribution Pipe(P58HeatingDHWSystems.P58Distribution d)
            {
                P58HeatingDHWSystems.P58CircuitPipeComponent pipe = d.NewPipe(d.strObjectID + "_V", "Verteilung");
                pipe.enPipeType = DIN18599Enumerations.P58Enums.HdPipeType.DistributionPipe; pipe.strPipeID = "PI1";
                pipe.AmbientTemperature.enumAmbientType = 2; pipe.AmbientTemperature.NewAmbientZoneLink("Z1");
                return d;
            }
            P58HeatingDHWSystems.P8DHWCircuit wc2 = b.NewCircuitDHW("WC2", "Warmwasser 2");
            b.UnitCircuitInterrelation.AddRelation("WU1", "WC2");
            var tap = wc2.NewEmissionDHW("WC2_E", "Zapfstelle"); tap.strEmissionID = "DE1"; tap.strIDLink = "Z1";
            P58HeatingDHWSystems.P5HeatWaterCircuit hc2 = b.NewCircuitHeatWater("HC2", "Heizkreis 2");
            hc2.ftheta_VA = 55f; hc2.ftheta_RA = 45f;
            b.UnitCircuitInterrelation.AddRelation("HU1", "HC2");
            var radiator = hc2.NewEmissionHeatWater("HC2_E", "Übergabe"); radiator.strEmissionID = "HE1"; radiator.strIDLink = "Z1";
            var heating = new[] { Pipe(b.GetCircuitHeatWater("HC1").NewDistribution("HC1_D", "Verteilung")), Pipe(hc2.NewDistribution("HC2_D", "Verteilung")) };
            var hotWater = new[] { (P58HeatingDHWSystems.P58Distribution)wc1.Distributions[0], Pipe(wc2.NewDistribution("WC2_D", "Verteilung")) };
            Assert.NotNull(kernel.CalculateForGEG24(b));

            string report = new TorlaFen.CreateOutputGG().CreateOutputForGuetegemeinschaft(b, "Programm", "Hersteller", "Bearbeiter");
            float January(string key) => float.Parse(report.Split(new[] { '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries).Single(l => l.StartsWith(key + ",Jan = ")).Substring(key.Length + 7));
            float Losses(P58HeatingDHWSystems.P58Distribution[] ds) => ds.Sum(d => d.Pipes.Cast<P58HeatingDHWSystems.P58CircuitPipeComponent>().Sum(p => p.ResultsEnergy.fQ_I_x[0]));
            Assert.True(Losses(new[] { heating[0] }) > 0f && Losses(new[] { hotWater[0] }) > 0f);
            Assert.Equal(Losses(heating), January("Ql,h,d"), 0.01f);
            Assert.Equal(Losses(hotWater), January("Ql,w,d"), 0.01f);
        }

        // The KfW KFN application of a house calculated without its life cycle assessment (no net room area) cannot be
        // filled and gives no document (the failed filling was ignored: the application went out with zero emissions).
        [Fact]
        public void AKFNApplicationWithoutALifeCycleAssessmentGivesNoDocument()
        {
            Assert.Null(new TorlaFen.CreateCertificateBEG25().CreateCertificateDataObjectFromBuildingKFN(CalculatedGEG24House()));
        }

        [Fact]
        public void GEG24ControlFileOfTheCalculatedHouseIsValid()
        {
            DIN18599Building b = CalculatedGEG24House();
            var export = new TorlaFen.CreateCertificateGEG24();
            Kontrollsystem_GEG_2024.GEGDaten data = export.CreateCertificateDataObjectFromBuildingResidential(b);
            Assert.NotNull(data);
            data.EnergieausweisDaten.Registriernummer = "BE-2024-000123456";

            XDocument doc = WriteAndValidate(f => export.WriteCertificateXML(data, f), export.ValidateCertificateXml, export.GetDetailErrors);
            XNamespace ns = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd";
            Assert.Equal("BE-2024-000123456", (string)doc.Root.Element(ns + "Energieausweis-Daten").Element(ns + "Registriernummer"));
            Assert.Equal(PrimaryEnergyAN(b), (decimal)doc.Descendants(ns + "Primaerenergiebedarf-AN").Single());
            // Summer heat protection and the credited local renewable electricity are written (their flags were unset).
            Assert.Equal("false", (string)doc.Descendants(ns + "Sommerlicher-Waermeschutz").Single());
            Assert.Equal(0m, (decimal)doc.Descendants(ns + "angerechneter-lokaler-erneuerbarer-Strom").Single());
        }

        [Fact]
        public void GEG20AndGEG23ControlFilesOfTheCalculatedHouseAreValid()
        {
            var kernel20 = new TalveLio.KernelGEG20();
            DIN18599Building b20 = KernelTests.SmallHouse(kernel20.NewBuilding);
            Assert.NotNull(kernel20.CalculateForGEG20AndUseOfRenewables(b20));
            var export20 = new TorlaFen.CreateCertificateGEG();
            Kontrollsystem_GEG_2020.GEGDaten data20 = export20.CreateCertificateDataObjectFromBuildingResidential(b20);
            Assert.NotNull(data20);
            XDocument doc20 = WriteAndValidate(f => export20.WriteCertificateXML(data20, f), export20.ValidateCertificateXml, export20.GetDetailErrors);
            Assert.Equal(PrimaryEnergyAN(b20), (decimal)doc20.Descendants().Single(e => e.Name.LocalName == "Primaerenergiebedarf-AN"));

            var kernel23 = new TalveLio.KernelGEG23();
            DIN18599Building b23 = KernelTests.SmallHouse(kernel23.NewBuilding);
            Assert.NotNull(kernel23.CalculateForGEG23AndUseOfRenewables(b23));
            var export23 = new TorlaFen.CreateCertificateGEG23();
            Kontrollsystem_GEG_2023.GEGDaten data23 = export23.CreateCertificateDataObjectFromBuildingResidential(b23);
            Assert.NotNull(data23);
            XDocument doc23 = WriteAndValidate(f => export23.WriteCertificateXML(data23, f), export23.ValidateCertificateXml, export23.GetDetailErrors);
            Assert.Equal(PrimaryEnergyAN(b23), (decimal)doc23.Descendants().Single(e => e.Name.LocalName == "Primaerenergiebedarf-AN"));
        }

        [Fact]
        public void BEGConfirmationOfTheCalculatedHouseIsValid()
        {
            var kernel = new TalveLio.KernelGEG20();
            DIN18599Building b = KernelTests.SmallHouse(kernel.NewBuilding);
            Assert.NotNull(kernel.CalculateForBEG21(b));
            var export = new TorlaFen.CreateCertificateBEG();
            BEG_KfW_antragsbestaetigung.antragsbestaetigung data = export.CreateCertificateDataObjectFromBuilding(b);
            Assert.NotNull(data);
            WriteAndValidate(f => export.WriteCertificateXML(data, f), export.ValidateCertificateXml, export.GetDetailErrors);
            Assert.Equal(PrimaryEnergyAN(b), data.energieeffizienzangaben.jahresprimaerenergiebedarf.berechnungsobjekt);
        }

        [Fact]
        public void BEG23ConfirmationOfTheCalculatedHouseIsValid()
        {
            var kernel = new TalveLio.KernelGEG23();
            DIN18599Building b = KernelTests.SmallHouse(kernel.NewBuilding);
            Assert.NotNull(kernel.CalculateForBEG23(b));
            var export = new TorlaFen.CreateCertificateBEG23();
            BzA_Aantragsbestaetigung_V6.antragsbestaetigung data = export.CreateCertificateDataObjectFromBuilding(b);
            Assert.NotNull(data);
            WriteAndValidate(f => export.WriteCertificateXML(data, f), export.ValidateCertificateXml, export.GetDetailErrors);
            Assert.Equal(PrimaryEnergyAN(b), data.energieeffizienzangaben.jahresprimaerenergiebedarf.berechnungsobjekt);
        }

        [Fact]
        public void BEG25AndKFNApplicationDataOfTheCalculatedHouseAreWritten()
        {
            var export = new TorlaFen.CreateCertificateBEG25();
            DIN18599Building b = CalculatedGEG24House();
            TorlaFen.KfWMarch2025BEG.beg beg = export.CreateCertificateDataObjectFromBuildingBEG(b);
            Assert.Equal(PrimaryEnergyAN(b), beg.energieeffizienzangaben.jahresprimaerenergiebedarf.berechnungsobjekt);
            // The KFN application adds the life cycle assessment of the house calculated for QNG.
            var kernel = new TalveLio.KernelLCA();
            DIN18599Building q = KernelTests.SmallHouse(kernel.NewBuilding);
            q.theAdditionalInputLCA.fArea_nrf = 150f; q.theAdditionalInputLCA.fArea_nrf_heated = 140f;
            Assert.NotNull(kernel.CalculateForQNG(q));
            TorlaFen.KfWMarch2025KFN.kfn kfn = export.CreateCertificateDataObjectFromBuildingKFN(q);
            Assert.Equal(140, kfn.energieeffizienzangaben.lebenszyklusanalyse.nrfbeheizt);
            string file = TempXml();
            try
            {
                Assert.True(export.WriteCertificateKFNBEG(beg, file));
                Assert.Equal("beg", XDocument.Load(file).Root.Name.LocalName);
                Assert.True(export.WriteCertificateKFNXML(kfn, file));
                Assert.Equal("kfn", XDocument.Load(file).Root.Name.LocalName);
            }
            finally { File.Delete(file); }
        }

        [Fact]
        public void RenovationRoadmapOfTheCalculatedHouseIsValid()
        {
            // The roadmap takes GEG 2020/2023 results only.
            var kernel = new TalveLio.KernelGEG23();
            DIN18599Building b = KernelTests.SmallHouse(kernel.NewBuilding);
            Assert.NotNull(kernel.CalculateForGEG23AndUseOfRenewables(b));
            var export = new TorlaFen.CreateCertificateSFP();
            TorlaFen.DataModel.Sanierungsfahrplan.TiSFPProjekt data = export.CreateCertificateDataObjectFromBuildingResidential(b);
            Assert.NotNull(data);
            WriteAndValidate(f => export.WriteCertificateXML(data, f), export.ValidateCertificateXml, export.GetDetailErrors);
            Assert.Equal((int)Math.Round(b.ResultsGEG20.Residential.fA_N), data.bilanz.allgemein.AN);
        }

        [Fact]
        public void QualityAssociationReportOfTheCalculatedHouseNamesItsSoftware()
        {
            DIN18599Building b = CalculatedGEG24House();
            string report = new TorlaFen.CreateOutputGG().CreateOutputForGuetegemeinschaft(b, "Programm", "Hersteller", "Bearbeiter");
            Assert.Contains("Software = Programm", report);
        }

        [Fact]
        public void AnUncalculatedHouseGivesNoDocument()
        {
            DIN18599Building b = KernelTests.SmallHouse(new TalveLio.KernelGEG24().NewBuilding);
            Assert.Null(new TorlaFen.CreateCertificateGEG24().CreateCertificateDataObjectFromBuildingResidential(b));
            Assert.Null(new TorlaFen.CreateCertificateBEG().CreateCertificateDataObjectFromBuilding(b));
        }

        [Fact]
        public void AControlFileWithAnUnknownStateFailsValidation()
        {
            var export = new TorlaFen.CreateCertificateGEG24();
            string file = TempXml();
            try
            {
                Assert.True(export.WriteCertificateXML(export.CreateCertificateDataObjectForConsumptionResidential(), file));
                File.WriteAllText(file, File.ReadAllText(file).Replace(">Baden-Württemberg<", ">Atlantis<"));
                Assert.Equal("Bundesland" + Environment.NewLine, export.ValidateCertificateXml(file));
                Assert.Contains("Atlantis", export.GetDetailErrors());
            }
            finally { File.Delete(file); }
        }

        // The GEG 2024 control file of the office with lighting, chiller and air handling unit holds its zone with the
        // lighting, the chiller, the unit with its heat recovery and the carriers, and validates (the zone's first
        // lighting domain was taken by position, which the model's table did not answer, so the file lost all these;
        // the heat recovery was set but never marked as given).
        [Fact]
        public void GEG24ControlFileOfTheOfficeHoldsItsZoneAndSystems()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = KernelTests.SmallHouse(kernel.NewBuilding);
            KernelTests.AddOfficeLighting(b, true);
            KernelTests.AddChiller(b, false);
            KernelTests.AddAirHandlingUnit(b, false);
            Assert.NotNull(kernel.CalculateForGEG24(b));
            var export = new TorlaFen.CreateCertificateGEG24();
            Kontrollsystem_GEG_2024.GEGDaten data = export.CreateCertificateDataObjectFromBuildingNonResidential(b);
            Assert.NotNull(data);

            XDocument doc = WriteAndValidate(f => export.WriteCertificateXML(data, f), export.ValidateCertificateXml, export.GetDetailErrors);
            XNamespace ns = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd";
            Assert.NotNull(doc.Descendants(ns + "Zone").Single().Element(ns + "Beleuchtungs-System"));
            Assert.Single(doc.Descendants(ns + "Kaelteanlage"));
            Assert.Equal(60, (int)doc.Descendants(ns + "RLT-System").Single().Element(ns + "WRG-Rueckwaermzahl"));
            Assert.NotEmpty(doc.Descendants(ns + "Energietraeger-Liste"));
        }

        // The EnEV 2013 control file of the office with lighting and air handling unit lists its carriers, gas and
        // electricity (they were looked up under an ID the entries never had, and the unit's humidifier without a
        // carrier ended the export: the list was empty).
        [Fact]
        public void EnEV13ControlFileOfTheOfficeListsItsCarriers()
        {
            var kernel = new VelvaFen.KernelEnEV13();
            DIN18599Building b = KernelTests.SmallHouse(kernel.NewBuilding);
            KernelTests.AddOfficeLighting(b, false);
            KernelTests.AddAirHandlingUnit(b, false);
            Assert.NotNull(kernel.CalculateForEnEV13(b));
            var export = new TorlaFen.CreateCertificateEnEV();
            TorlaFen.DataModel.EnEV.EnEVDaten data = export.CreateCertificateDataObjectFromBuildingNonResidential(b);
            Assert.NotNull(data);

            XDocument doc = WriteAndValidate(f => export.WriteCertificateXML(data, f), export.ValidateCertificateXml, export.GetDetailErrors);
            XNamespace ns = "https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd";
            var carriers = doc.Descendants(ns + "Energietraeger-Liste").ToDictionary(e => (string)e.Element(ns + "Energietraegerbezeichnung"),
                e => (decimal)e.Element(ns + "Endenergiebedarf-Energietraeger-Gesamtgebaeude-spezifisch"));
            Assert.True(carriers["Erdgas H"] > 0m && carriers["allgemeiner Strommix"] > 0m);
        }

        // The house's quality report holds its heating runtimes (the heating unit was taken by position, which the
        // model's table did not answer: every runtime was 0).
        [Fact]
        public void QualityAssociationReportOfTheHouseHoldsItsHeatingRuntimes()
        {
            DIN18599Building b = CalculatedGEG24House();
            string report = new TorlaFen.CreateOutputGG().CreateOutputForGuetegemeinschaft(b, "Programm", "Hersteller", "Bearbeiter");
            string[] lines = report.Split(new[] { '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
            Assert.Equal(",Jan = 744.000", lines[Array.IndexOf(lines, "[Laufzeit_RE_h]") + 1]);
        }

        // The BEG confirmations and the KFN application of the house with a 10 m² collector under the solar keymark
        // report its area once and its heat as the collector's yield (the renewable check's total area was added to the
        // units' area a second time, and the heat started at 1).
        [Fact]
        public void BEGConfirmationsReportTheCollectorsAreaOnceAndItsHeat()
        {
            var kernel = new TalveLio.KernelGEG20();
            DIN18599Building b = KernelTests.SmallHouse(kernel.NewBuilding);
            var solar = KernelTests.AddSolarHotWater(b);
            solar.bA_c_Standard = false; solar.fA_c = 10f;
            b.InputEnEV.Supplement2.bSolarKeymark = true;
            Assert.NotNull(kernel.CalculateForGEG20AndUseOfRenewables(b));
            decimal heat = Math.Round((decimal)solar.fQ_w_sol.fValue);
            Assert.True(heat > 0m);

            var beg25 = new TorlaFen.CreateCertificateBEG25().CreateCertificateDataObjectFromBuildingBEG(b).energieeffizienzangaben.solarthermischeanlage;
            Assert.Equal(10m, beg25.kollektoren.kollektorengroesse);
            Assert.Equal(heat, beg25.waermeabgabe);
            var beg = new TorlaFen.CreateCertificateBEG().CreateCertificateDataObjectFromBuilding(b).energieeffizienzangaben.solarthermischeanlage;
            Assert.Equal(10m, beg.kollektoren.kollektorengroesse);
            Assert.Equal(heat, beg.waermeabgabe);
            var beg23 = new TorlaFen.CreateCertificateBEG23().CreateCertificateDataObjectFromBuilding(b).energieeffizienzangaben.solarthermischeanlage;
            Assert.Equal(10m, beg23.kollektoren.kollektorengroesse);
            Assert.Equal(heat, beg23.waermeabgabe);
            b.EnergyResultsLCA = new DIN18599DataModel.LCA.ResultsLCABuilding();   // the KFN application also reports a life cycle assessment
            b.theAdditionalInputLCA.fArea_nrf = 150f;
            var kfn = new TorlaFen.CreateCertificateBEG25().CreateCertificateDataObjectFromBuildingKFN(b).energieeffizienzangaben.solarthermischeanlage;
            Assert.Equal(10m, kfn.kollektoren.kollektorengroesse);
        }

        // A chiller's cold water at 7/13 °C is "über 6/12" in the GEG 2020 and GEG 2024 control files of the office
        // (a flow above 6 up to 8 °C was reported as direct evaporating).
        [Fact]
        public void GEG20AndGEG24ControlFilesReportA7DegreeChillerAsAbove6To12()
        {
            DIN18599Building Office(Func<string, string, DIN18599Building> newBuilding)
            {
                DIN18599Building b = KernelTests.SmallHouse(newBuilding);
                KernelTests.AddOfficeLighting(b, true);
                KernelTests.AddChiller(b, false);
                var unit = (P7Cooling.P7ColdGenerationUnit)b.UnitCooling["KU1"];
                unit.ftheta_VL = 7f; unit.ftheta_RL = 13f;
                return b;
            }
            var kernel20 = new TalveLio.KernelGEG20();
            DIN18599Building b20 = Office(kernel20.NewBuilding);
            Assert.NotNull(kernel20.CalculateForGEG20AndUseOfRenewables(b20));
            var export20 = new TorlaFen.CreateCertificateGEG();
            Kontrollsystem_GEG_2020.GEGDaten data20 = export20.CreateCertificateDataObjectFromBuildingNonResidential(b20);
            Assert.NotNull(data20);
            XDocument doc20 = WriteAndValidate(f => export20.WriteCertificateXML(data20, f), export20.ValidateCertificateXml, export20.GetDetailErrors);
            Assert.Equal("über 6/12", (string)doc20.Descendants().Single(e => e.Name.LocalName == "Kaelteverteilung-Primaerkreis-Temperatur"));

            var kernel24 = new TalveLio.KernelGEG24();
            DIN18599Building b24 = Office(kernel24.NewBuilding);
            Assert.NotNull(kernel24.CalculateForGEG24(b24));
            var export24 = new TorlaFen.CreateCertificateGEG24();
            Kontrollsystem_GEG_2024.GEGDaten data24 = export24.CreateCertificateDataObjectFromBuildingNonResidential(b24);
            Assert.NotNull(data24);
            XDocument doc24 = WriteAndValidate(f => export24.WriteCertificateXML(data24, f), export24.ValidateCertificateXml, export24.GetDetailErrors);
            Assert.Equal("über 6/12", (string)doc24.Descendants().Single(e => e.Name.LocalName == "Kaelteverteilung-Primaerkreis-Temperatur"));
        }

        // The EnEV residential tightening under partial credit scales the H_T limit with the measure's H_T share
        // (10 % for an existing building), as the full-credit branch does (it took the primary energy share, 15 %).
        [Fact]
        public void EnEVPartialCreditTightensTheHTLimitByTheHTShare()
        {
            var supplement = new DIN18599DataModel.EnEV.Supplement2.Supplement2Result { fEG_Solar = 0.5f, fEG_EnEV = 0.6f };
            supplement.Measures.Add(new DIN18599DataModel.EnEV.Supplement2.Measures.Supplement2MeasureEnEV(true, false));
            var results = new DIN18599DataModel.EnEV.ResultsEnEV09Building();
            results.Residential.fH_T_max = 0.8f; results.Residential.fQ_p_max = 10000f; results.Residential.fA_N = 100f;
            var data = new TorlaFen.DataModel.EnEV.WohngebaeudeBedarfsDaten18599();
            TorlaFen.Utilities.TransferBuildingDataEnEV.AddWohngebaeudeEEWG(supplement, data, results);
            Assert.Equal(0.8m, data.spezifischerTransmissionswaermetransferkoeffizientverschaerft);   // 0.8 × (1 - 0.5 × 0.10) = 0.76
        }

        // The GEG 2024 control file of the house reports its greenhouse gas emissions per m² of A_N (the building's
        // total was written).
        [Fact]
        public void GEG24ControlFileOfTheHouseReportsItsEmissionsPerM2()
        {
            DIN18599Building b = CalculatedGEG24House();
            Kontrollsystem_GEG_2024.GEGDaten data = new TorlaFen.CreateCertificateGEG24().CreateCertificateDataObjectFromBuildingResidential(b);
            Assert.Equal(Math.Round((decimal)(b.ResultsGEG20.Residential.CO2_tot.fValue / b.ResultsGEG20.Residential.fA_N), 2),
                data.EnergieausweisDaten.Treibhausgasemissionen);
        }

        // An office has no heated residential zone: the residential control files and the roadmap report the failed
        // transfer (null, or the exception where the caller has no catch) instead of a half-filled document.
        [Fact]
        public void ResidentialExportsOfAnOfficeReportTheFailure()
        {
            var kernel24 = new TalveLio.KernelGEG24();
            DIN18599Building b24 = KernelTests.SmallHouse(kernel24.NewBuilding);
            KernelTests.AddOfficeLighting(b24, false);
            Assert.NotNull(kernel24.CalculateForGEG24(b24));
            Assert.Null(new TorlaFen.CreateCertificateGEG24().CreateCertificateDataObjectFromBuildingResidential(b24));

            var kernel23 = new TalveLio.KernelGEG23();
            DIN18599Building b23 = KernelTests.SmallHouse(kernel23.NewBuilding);
            KernelTests.AddOfficeLighting(b23, false);
            Assert.NotNull(kernel23.CalculateForGEG23AndUseOfRenewables(b23));
            Assert.Null(new TorlaFen.CreateCertificateGEG23().CreateCertificateDataObjectFromBuildingResidential(b23));
            Assert.ThrowsAny<Exception>(() => new TorlaFen.CreateCertificateSFP().CreateCertificateDataObjectFromBuildingResidential(b23));

            var kernel20 = new TalveLio.KernelGEG20();
            DIN18599Building b20 = KernelTests.SmallHouse(kernel20.NewBuilding);
            KernelTests.AddOfficeLighting(b20, false);
            Assert.NotNull(kernel20.CalculateForGEG20AndUseOfRenewables(b20));
            Assert.Null(new TorlaFen.CreateCertificateGEG().CreateCertificateDataObjectFromBuildingResidential(b20));

            var kernel13 = new VelvaFen.KernelEnEV13();
            DIN18599Building b13 = KernelTests.SmallHouse(kernel13.NewBuilding);
            KernelTests.AddOfficeLighting(b13, false);
            Assert.NotNull(kernel13.CalculateForEnEV13(b13));
            Assert.Null(new TorlaFen.CreateCertificateEnEV().CreateCertificateDataObjectFromBuildingResidential(b13));
        }

        // In the GEG 2024 control file a direct electric heating that fully meets the 65 % rule marks the direct electric
        // heating option (it marked decentral electric hot water), and a solar thermal system under the partial rule is
        // of the kind solar thermal (it was geothermal or ambient heat).
        [Fact]
        public void GEG24ControlFileMarksDirectElectricHeatingAndTheSolarKind()
        {
            DIN18599Building b = KernelTests.SmallHouse(new TalveLio.KernelGEG24().NewBuilding);
            var supplement = new DIN18599DataModel.EnEV.Supplement2.Supplement2Result { fQ_outg = 100f,
                enGEG65PercentFulfillmentResult = DIN18599Enumerations.EnEVEnums.GEG65PercentFulfillmentResult.Complete };
            supplement.ResultsGEG24HeatGeneration.Add(new DIN18599DataModel.EnEV.Supplement2.GEGResultHeatGenerator { fQ_outg_total = 100f, fQ_outg_renewable = 100f,
                enumFulfillsGEG65PercentType = DIN18599Enumerations.EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.DirectElectricHeating });
            var data = new Kontrollsystem_GEG_2024.anonymeGEGDaten();
            TorlaFen.Utilities.TransferBuildingDataGEG24.AddWohngebaeudeEEWG(b, supplement, new Kontrollsystem_GEG_2024.WohngebaeudeBedarfsDaten18599(), null, data);
            Assert.Equal(new[] { Kontrollsystem_GEG_2024.Items1ChoiceType.Stromdirektheizung },
                data.Items1ElementName.Where((name, i) => data.Items1[i]).ToArray());

            supplement.enGEG65PercentFulfillmentResult = DIN18599Enumerations.EnEVEnums.GEG65PercentFulfillmentResult.Partial;
            supplement.ResultsGEG24HeatGeneration[0].enumFulfillsGEG65PercentType = DIN18599Enumerations.EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.SolarThermal;
            var residential = new Kontrollsystem_GEG_2024.WohngebaeudeBedarfsDaten18599();
            TorlaFen.Utilities.TransferBuildingDataGEG24.AddWohngebaeudeEEWG(b, supplement, residential, null, data);
            Assert.Equal(Kontrollsystem_GEG_2024.ArtderNutzungerneuerbarenEnergieenum.solarthermischeAnlagen,
                residential.AngabenerneuerbareEnergien65EERegel.Single().ArtderNutzungerneuerbarenEnergie);
        }

        // A boiler burning brown coal is reported with brown coal in the GEG 2020/2023/2024 and EnEV control files (the
        // carrier was looked up under its name instead of its ID and became grid electricity or "other"), and district
        // heat from CHP as such in the EnEV file (it was district heat from heating plants with renewable fuel).
        [Fact]
        public void ControlFilesReportBrownCoalAndCHPDistrictHeatAsSuch()
        {
            DIN18599Building b = KernelTests.SmallHouse(new TalveLio.KernelGEG24().NewBuilding);
            var coal = b.GetEnergySource("id_BrownCoal");
            Assert.Equal(Kontrollsystem_GEG_2020.Energietraegerenum.Braunkohle, TorlaFen.Utilities.TransferBuildingDataGEG.GetEnergySource(coal));
            Assert.Equal(Kontrollsystem_GEG_2023.Energietraegerenum.Braunkohle, TorlaFen.Utilities.TransferBuildingDataGEG23.GetEnergySource(coal));
            Assert.Equal(Kontrollsystem_GEG_2024.Energietraegerenum.Braunkohle, TorlaFen.Utilities.TransferBuildingDataGEG24.GetEnergySource(coal));
            Assert.Equal(TorlaFen.DataModel.EnEV.Energietraegerenum.Braunkohle, TorlaFen.Utilities.TransferBuildingDataEnEV.GetEnergySource(coal));
            Assert.Equal(TorlaFen.DataModel.EnEV.Energietraegerenum.NahFernwaermeausKWKfossilerBrennstoff, TorlaFen.Utilities.TransferBuildingDataEnEV.GetEnergySource(b.GetEnergySource("id_CoGen_Fossil")));
            Assert.Equal(TorlaFen.DataModel.EnEV.Energietraegerenum.NahFernwaermeausKWKerneuerbarerBrennstoff, TorlaFen.Utilities.TransferBuildingDataEnEV.GetEnergySource(b.GetEnergySource("id_CoGen_Renewable")));
        }

        // A user-defined carrier of the biomass category (solid biomass) is wood in the EnEV and GEG 2020 control files, as
        // in the GEG 2023/2024 files and as the standard biomass carriers are (it was biogas).
        [Fact]
        public void ControlFilesReportAUserDefinedBiomassCarrierAsWood()
        {
            var biomass = new DIN18599MethodParameters.P1Navigator.P1EnergySource { enCategory = DIN18599Enumerations.P1Enums.CategoryEnergySource.Biomass };
            Assert.Equal(TorlaFen.DataModel.EnEV.Energietraegerenum.Holz, TorlaFen.Utilities.TransferBuildingDataEnEV.GetEnergySource(biomass));
            Assert.Equal(Kontrollsystem_GEG_2020.Energietraegerenum.Holz, TorlaFen.Utilities.TransferBuildingDataGEG.GetEnergySource(biomass));
        }

        // The office's electric compression chiller is reported with electricity as its carrier in the EnEV 2013 and GEG
        // 2020/2023/2024 control files (the carrier was always process waste heat, beside the electricity's factor).
        [Fact]
        public void ControlFilesReportTheChillersOwnCarrier()
        {
            DIN18599Building Office(Func<string, string, DIN18599Building> newBuilding)
            {
                DIN18599Building b = KernelTests.SmallHouse(newBuilding);
                KernelTests.AddOfficeLighting(b, true);
                KernelTests.AddChiller(b, false);
                return b;
            }
            string Carrier(XDocument doc) => (string)doc.Descendants().Single(e => e.Name.LocalName == "Kaelteanlage").Elements().Single(e => e.Name.LocalName == "Energietraeger");

            var kernel13 = new VelvaFen.KernelEnEV13();
            DIN18599Building b13 = Office(kernel13.NewBuilding);
            KernelTests.SetGroundValue(b13);   // EnEV 2013 asks the cooled zone's ground value
            Assert.NotNull(kernel13.CalculateForEnEV13(b13));
            var export13 = new TorlaFen.CreateCertificateEnEV();
            var data13 = export13.CreateCertificateDataObjectFromBuildingNonResidential(b13);
            Assert.Equal("allgemeiner Strommix", Carrier(WriteAndValidate(f => export13.WriteCertificateXML(data13, f), export13.ValidateCertificateXml, export13.GetDetailErrors)));

            var kernel20 = new TalveLio.KernelGEG20();
            DIN18599Building b20 = Office(kernel20.NewBuilding);
            Assert.NotNull(kernel20.CalculateForGEG20AndUseOfRenewables(b20));
            var export20 = new TorlaFen.CreateCertificateGEG();
            var data20 = export20.CreateCertificateDataObjectFromBuildingNonResidential(b20);
            Assert.Equal("Strom netzbezogen", Carrier(WriteAndValidate(f => export20.WriteCertificateXML(data20, f), export20.ValidateCertificateXml, export20.GetDetailErrors)));

            var kernel23 = new TalveLio.KernelGEG23();
            DIN18599Building b23 = Office(kernel23.NewBuilding);
            Assert.NotNull(kernel23.CalculateForGEG23AndUseOfRenewables(b23));
            var export23 = new TorlaFen.CreateCertificateGEG23();
            var data23 = export23.CreateCertificateDataObjectFromBuildingNonResidential(b23);
            Assert.Equal("Strom netzbezogen", Carrier(WriteAndValidate(f => export23.WriteCertificateXML(data23, f), export23.ValidateCertificateXml, export23.GetDetailErrors)));

            var kernel24 = new TalveLio.KernelGEG24();
            DIN18599Building b24 = Office(kernel24.NewBuilding);
            Assert.NotNull(kernel24.CalculateForGEG24(b24));
            var export24 = new TorlaFen.CreateCertificateGEG24();
            var data24 = export24.CreateCertificateDataObjectFromBuildingNonResidential(b24);
            Assert.Equal("Strom netzbezogen", Carrier(WriteAndValidate(f => export24.WriteCertificateXML(data24, f), export24.ValidateCertificateXml, export24.GetDetailErrors)));
        }

        // The renovation roadmap rates the heat emission of a radiator that is no certified product at a surface
        // temperature difference up to 0.9 K yellow; only a certified one up to 0.5 K is green (both were green).
        [Fact]
        public void RenovationRoadmapRatesAnUncertifiedEmissionUpTo09KYellow()
        {
            DIN18599Building b = KernelTests.SmallHouse(new TalveLio.KernelGEG23().NewBuilding);
            var emission = (P58HeatingDHWSystems.P5HeatEmissionComponent)((P58HeatingDHWSystems.P5HeatWaterCircuit)b.CircuitHeatWater.Values.Cast<object>().Single()).Emissions.Cast<object>().Single();
            emission.fDeltaTheta.ctr_1 = 0.7f;
            Assert.Equal(TorlaFen.Utilities.TransferBuildingDataSFP.ClassYellow, TorlaFen.Utilities.TransferBuildingDataSFP.Calculate_heizung_uebergaben(b));
            ((P58HeatingDHWSystems.P5EmissionData)emission.Emission).bCertifiedProduct = true;
            emission.fDeltaTheta.ctr_1 = 0.5f;
            Assert.Equal(TorlaFen.Utilities.TransferBuildingDataSFP.ClassGreen, TorlaFen.Utilities.TransferBuildingDataSFP.Calculate_heizung_uebergaben(b));
        }
    }
}
