/*
 * Tests the CyvaNo result project and the two mappings AlveRel and PelviTix that fill it from a
 * DIN18599Building. It covers energy per conditioned area, a save-and-load round trip through a
 * temporary file, area weighting of zone values, a null result for a building never calculated,
 * and the flags of an unconditioned, unlit zone.
 */
using System.IO;
using Xunit;

namespace DIN18599DataModel.Tests
{
    // Beiblatt-3 result files (job 16): the building's results related to its conditioned floor area, and the
    // file written and read back.
    public class Supplement3ProjectTests
    {
        [Fact]
        public void CyvaNo_RelatesEnergyToTheConditionedAreaAndRoundTripsTheFile()
        {
            var project = new CyvaNo.Supplement3Project();
            var zone = new CyvaNo.Zone { Name = "Büro", ObjectID = "Z1" };
            zone.Geometry.NetFloorArea = 200f;
            project.Building.Zones.Add(zone);
            project.Building.Geometry.NetFloorAreaOnlyThermallyConditioned = 200f;
            // 10000 over the 200 m² conditioned area gives the 50 asserted after
            // CalculateValuesAndValidateValues.
            project.Building.EnergyResults.EnergyNeed.Absolute.Total = 10000f;

            project.CalculateValuesAndValidateValues(true);
            Assert.Equal(50f, project.Building.EnergyResults.EnergyNeed.RelatedToArea.Total, 3);

            // GetTempFileName creates the file, and the finally deletes it even when an assert
            // fails.
            string file = Path.GetTempFileName();
            try
            {
                // SaveToFile returns null when it succeeds.
                Assert.Null(project.SaveToFile(file));
                // Reading the file back checks that both a zone's ObjectID and the derived area
                // value survive it.
                var read = CyvaNo.Supplement3Project.LoadFromFile(file);
                Assert.Equal("Z1", read.Building.Zones[0].ObjectID);
                Assert.Equal(50f, read.Building.EnergyResults.EnergyNeed.RelatedToArea.Total, 3);
            }
            finally { File.Delete(file); }
        }

        // The building's primary energy and CO2 per m² are the zones' own, weighted by their areas.
        [Fact]
        public void CyvaNo_WeighsTheZonesPrimaryEnergyAndCO2ByArea()
        {
            CyvaNo.Building building = new CyvaNo.Supplement3Project().Building;
            // Two zones of 100 and 200 m², 300 m² in all, hence the factor 1/300 below.
            foreach (float area in new[] { 100f, 200f })
            {
                var zone = new CyvaNo.Zone();
                zone.Geometry.NetFloorArea = area;
                zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute.Total = 50f;
                zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute.Total = area == 100f ? 60f : 90f;
                zone.EnergyResults.CO2.EnergyWithoutEnvironmentalWithoutAux.Absolute.Total = 12f;
                building.Zones.Add(zone);
            }

            // The zone totals act as per-m² values weighted by area: primary energy is (60 × 100 +
            // 90 × 200) / 300 = 80. Delivered energy and CO2 are equal in both zones, so they stay
            // at 50 and 12.
            CyvaNo.ExtensionEnergyResults.FillResultsFromAbsoluteValuesAndFactorAreaWeighted(building.EnergyResults, building, 1f / 300f);
            Assert.Equal(50f, building.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.Total, 3);
            Assert.Equal(80f, building.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.Total, 3);
            Assert.Equal(12f, building.EnergyResults.CO2.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.Total, 3);
        }

        [Fact]
        public void MappingsWriteNoResultFileForAnUncalculatedBuilding()
        {
            // Built with the parameterless constructor and given only a floor area, this building
            // has no calculated results, and both mappings answer with null instead of a project.
            var building = new DIN18599DataModel.P0GeneralModel.DIN18599Building();
            building.NewZone("Z1", "Büro").Geometry.fA_NGF = 100f;

            Assert.Null(new AlveRel.Supplement3DataMapping().TransferdataFromDIN18599Building(building));
            Assert.Null(new PelviTix.DataMappingSupplement3().TransferdataFromDIN18599Building(building));
        }

        // Beside the calculated house a zone neither heated nor cooled and without lighting: both mappings note it
        // as unconditioned and without lighting (the test was inverted: it counted as lit).
        [Fact]
        public void MappingsNoteAnUnconditionedZoneWithoutLightingAsUnlit()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            var b = KernelTests.SmallHouse(kernel.NewBuilding);
            var z = b.NewZone("Z2", "Lager");
            // Z2 gets its own geometry, profile and airtightness so that the 2018 run can
            // calculate it beside the house.
            z.Geometry.fA_NGF = 50f; z.Geometry.fV_e = 200f; z.Geometry.fV_design = 150f; z.Geometry.fh_G = 2.5f; z.Geometry.sn_G = 1;
            z.BoundaryCondition.strUserProfileID = "w01_ResidentialBuilding_EFH";
            z.ZoneVentilation.enumAirTightness = (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Category_II;
            z.enConditioningByStaticSystems = DIN18599DataModel.DIN18599Enumerations.P2Enums.ConditioningStatic.NotConditionioned;
            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);
            // Lighting final energy under 0.1 confirms that the run gave the zone next to none.
            Assert.True(z.P4LightingResults.Q_l_f.fValue < 0.1f);

            foreach (CyvaNo.Supplement3Project project in new[] { new AlveRel.Supplement3DataMapping().TransferdataFromDIN18599Building(b),
                new PelviTix.DataMappingSupplement3().TransferdataFromDIN18599Building(b) })
            {
                // Zone Z2 is found by its ObjectID in each mapping's project.
                CyvaNo.ZoneCharateristics zone = project.Building.Zones.Find(x => x.ObjectID == "Z2").Charateristics;
                Assert.True(zone.notConditioned);
                Assert.False(zone.hasLighting);
            }
        }
    }
}
