using System;
using System.IO;
using System.Linq;
using CyvaNo;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P58HeatingDHWSystems;
using Xunit;

namespace DIN18599DataModel.Tests
{
    // Beiblatt-3 result files from a calculated building (job 16): each mapping writes the small house of the
    // kernel tests onto the CyvaNo model, the file is written and read back.
    public class MappingTests
    {
        private static void MapsTheCalculatedHouseAndRoundTripsTheFile(Func<DIN18599Building, Supplement3Project> map)
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = KernelTests.SmallHouse(kernel.NewBuilding);
            ((P0ConstructionElement)b.GetZone("Z1").ConstructionElements["Wand"]).fIncline = 90f;   // the window's host is a facade, no roof
            KernelTests.AddHotWater(b, false);
            ((P58HeatGeneratorComponent)b.GetUnitDHW("WU1").Generators[0]).strEnergySource = "id_Wood";   // wood heats the water, gas the rooms
            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);

            Supplement3Project project = map(b);

            Building building = project.Building;
            Assert.Equal("Z1", Assert.Single(building.Zones).ObjectID);
            Assert.Equal(b.NetEnergy.fValue, building.EnergyResults.EnergyNeed.Absolute.Total, 1);
            Assert.Equal(b.NetEnergy.Q_w_b.fValue, building.EnergyResults.EnergyNeed.Absolute.DHW, 1);
            // CalculateValuesAndValidateValues (run by the mapping) relates the need to the 150 m².
            Assert.Equal(b.NetEnergy.fValue / 150f, building.EnergyResults.EnergyNeed.RelatedToArea.Total, 2);
            Assert.Equal(120f, Assert.Single(building.EnvelopeElements.WA_FacadeToOutsideAir.ListOfElements).Area);
            EnvelopeElement window = Assert.Single(building.EnvelopeElements.FA_VerticalWindows.ListOfElements);
            Assert.Equal("FS1", window.ReferenceID);
            Assert.Equal(20f, window.Area);
            Assert.Equal(20f, building.Zones[0].EnvelopeElements.TransparentElements.Area);
            // The window share of the zone's floor area stays beside its share of the envelope area A.
            P0Zone z1 = b.GetZone("Z1");
            WindowAreaRatios shares = building.Zones[0].Envelope.WindowAreaShares;
            Assert.Equal(20f / 150f, shares.AreaPerNetFloorArea, 4);
            Assert.Equal(20f / z1.ResultsParameterZone.A.fValue, shares.AreaPerTotalHullAreaToOutsideAir, 4);
            // The zone's carriers (gas, wood, the auxiliary electricity) are each booked once.
            DeliveredEnergy delivered = building.Zones[0].EnergyResults.DeliveredEnergy;
            Assert.Equal(2, delivered.OtherEnergySources.Absolute.ByEnergyCarrier.Count);
            Assert.Equal(z1.FinalEnergyHs.FinalEnergyByEnergySource.Values.Cast<P1EnergySummary>().Sum(s => s.fValue),
                delivered.OtherEnergySources.Absolute.Total + delivered.ElectricalEnergyDemand.Absolute.Total, 1);

            string file = Path.GetTempFileName();
            try
            {
                Assert.Null(project.SaveToFile(file));
                Building read = Supplement3Project.LoadFromFile(file).Building;
                Assert.Equal("Z1", Assert.Single(read.Zones).ObjectID);
                Assert.Equal(building.EnergyResults.EnergyNeed.Absolute.Total, read.EnergyResults.EnergyNeed.Absolute.Total);
                Assert.Equal(building.EnergyResults.EnergyNeed.RelatedToArea.Total, read.EnergyResults.EnergyNeed.RelatedToArea.Total);
                Assert.Equal(20f, Assert.Single(read.EnvelopeElements.FA_VerticalWindows.ListOfElements).Area);
            }
            finally { File.Delete(file); }
        }

        [Fact]
        public void AlveRelMapsTheCalculatedHouseAndRoundTripsTheFile()
        {
            MapsTheCalculatedHouseAndRoundTripsTheFile(new AlveRel.Supplement3DataMapping().TransferdataFromDIN18599Building);
        }

        [Fact]
        public void PelviTixMapsTheCalculatedHouseAndRoundTripsTheFile()
        {
            MapsTheCalculatedHouseAndRoundTripsTheFile(new PelviTix.DataMappingSupplement3().TransferdataFromDIN18599Building);
        }

        // The calculated house with a cold water for AC circuit and its emission (added after the calculation: part 7's
        // table of the cooling coil's efficiency is empty here): both mappings code the emission as CACce, apart
        // from its distribution's CACd (both were CACd1).
        [Fact]
        public void TheColdWaterForACCircuitsEmissionIsCodedApartFromItsDistribution()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = KernelTests.SmallHouse(kernel.NewBuilding);
            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);
            var emission = b.NewCircuitColdWaterAC("KAC1", "Kühlregister").NewEmission("KAC1_E", "Kühlregister RLT");
            emission.strEmissionID = b.NewEmissionColdWaterAC("KEA1", "Kühlregister").strObjectID; emission.strIDLink = "Z1";

            foreach (Func<DIN18599Building, Supplement3Project> map in new Func<DIN18599Building, Supplement3Project>[] {
                new AlveRel.Supplement3DataMapping().TransferdataFromDIN18599Building, new PelviTix.DataMappingSupplement3().TransferdataFromDIN18599Building })
            {
                HVACSystem ac = map(b).Building.CoolingSystem_AC;
                Assert.Equal(enumCodePrefix.CACd, Assert.Single(ac.ListDistribution).Prefix);
                Assert.Equal(enumCodePrefix.CACce, Assert.Single(ac.ListControlAndEmission).Prefix);
            }
        }

        [Fact]
        public void AFailingTransferReachesTheCallerAsTheMappingsException()
        {
            Assert.IsType<NullReferenceException>(Assert.Throws<PelviTix.DataMappingException>(
                () => new PelviTix.DataMappingSupplement3().TransferdataFromDIN18599Building(null)).InnerException);
            Assert.Throws<TorlaFen.OutputTemplateException>(() => new AlveRel.Supplement3DataMapping().TransferdataFromDIN18599Building(null));
        }

        // The calculated house heats its rooms with gas and its water with wood: the building's other energy
        // sources hold both carriers, as its zone's do (each source replaced the one before: only the last was left).
        [Fact]
        public void TheBuildingsOtherEnergySourcesHoldEachIncomingCarrier()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = KernelTests.SmallHouse(kernel.NewBuilding);
            KernelTests.AddHotWater(b, false);
            ((P58HeatGeneratorComponent)b.GetUnitDHW("WU1").Generators[0]).strEnergySource = "id_Wood";
            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);

            foreach (Func<DIN18599Building, Supplement3Project> map in new Func<DIN18599Building, Supplement3Project>[] {
                new AlveRel.Supplement3DataMapping().TransferdataFromDIN18599Building, new PelviTix.DataMappingSupplement3().TransferdataFromDIN18599Building })
            {
                Building building = map(b).Building;
                EnergyResultsWithSharesAndListOfEnergyCarriers other = building.EnergyResults.DeliveredEnergy.OtherEnergySources.Absolute;
                Assert.Equal(2, other.ByEnergyCarrier.Count);
                Assert.Equal(building.Zones[0].EnergyResults.DeliveredEnergy.OtherEnergySources.Absolute.Total, other.Total, 1);
            }
        }

        // The house's zone, an office or a residential zone, heated, not cooled, by an air handling unit whose coil
        // the boiler feeds.
        private static DIN18599Building HouseHeatedByAnAirHandlingUnit(bool bResidential)
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = KernelTests.SmallHouse(kernel.NewBuilding);
            KernelTests.AddAirHandlingUnit(b, true);
            if (bResidential) b.GetZone("Z1").BoundaryCondition.strUserProfileID = "w01_ResidentialBuilding_EFH";
            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);
            Assert.True(b.GetZone("Z1").ResultsParameterZone.IsHeatedByACSystem);
            Assert.False(b.GetZone("Z1").ResultsParameterZone.IsCooledByACSystem);
            return b;
        }

        // The residential AC cooling balances serve the zones the AC cools: none here (they counted the heated zone).
        [Fact]
        public void TheResidentialACCoolingBalancesServeNoZoneThatTheACOnlyHeats()
        {
            DIN18599Building b = HouseHeatedByAnAirHandlingUnit(true);
            foreach (Func<DIN18599Building, Supplement3Project> map in new Func<DIN18599Building, Supplement3Project>[] {
                new AlveRel.Supplement3DataMapping().TransferdataFromDIN18599Building, new PelviTix.DataMappingSupplement3().TransferdataFromDIN18599Building })
            {
                Building building = map(b).Building;
                Assert.Equal(0f, building.CoolingSystem_AC.EnergyBalanceAirRes.TotalServicedArea);
                Assert.Equal(0f, building.CoolingSystem_AC.EnergyBalanceWaterForACRes.TotalServicedArea);
            }
        }

        // The boiler that feeds the office's coil is listed in the AC heating with its heating output and share (its
        // hot water output and share were reported: both 0).
        [Fact]
        public void TheACHeatingListsItsGeneratorWithItsHeatingOutput()
        {
            DIN18599Building b = HouseHeatedByAnAirHandlingUnit(false);
            var boiler = (P58HeatGeneratorComponent)b.GetUnitHeating("HU1").Generators[0];
            Assert.True(boiler.fQ_outg_h_g.fValue > 0f);

            Generation generation = Assert.Single(new PelviTix.DataMappingSupplement3().TransferdataFromDIN18599Building(b).Building.HeatingSystemAC.ListGeneration);
            Assert.Equal(boiler.fQ_outg_h_g.fValue / 150f, generation.BalancingOfGeneratedEnergy.EnergyOutput, 3);
            Assert.Equal(boiler.fGeneratorFractionHeating.fValue, generation.Integration.Contribution, 3);
        }
    }
}
