using System.Collections.Generic;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.DIN18599IO;
using DIN18599DataModel.P0GeneralModel;
using Xunit;

namespace DIN18599DataModel.Tests
{
    // Building, cloning and reading a building (job 15).
    public class BuildingTests
    {
        [Fact]
        public void CloneThroughIOKeepsZoneWallAndWindowAndTheirLinks()
        {
            var building = new DIN18599Building();
            P0Zone zone = building.NewZone("Z1", "Büro");
            zone.Geometry.fA_NGF = 250f;
            building.NewConstruction("C1", "Außenwand", 0.28f);
            building.NewWindow("W1", "Fenster", 0.7f, 0.7f, 0.9f, 0.85f, 0.6f, 1.3f);
            var wall = new P0ConstructionElement(building, "CE1", "Wand");
            zone.ConstructionElements.Add("CE1", wall);
            wall.ConstructionID = "C1";
            Assert.Equal(1, building.GetConstruction("C1").iReferenceCount);

            DIN18599Building clone = new IO().CloneBuilding(building);

            P0Zone clonedZone = clone.GetZone("Z1");
            Assert.NotSame(zone, clonedZone);
            Assert.Equal(250f, clonedZone.Geometry.fA_NGF);
            Assert.Same(clone, clonedZone.Building);
            Assert.Equal(0.28f, clone.GetConstruction("C1").fU);
            Assert.Equal(1.3f, clone.GetWindow("W1").fU);
            P0ConstructionElement clonedWall = clonedZone.GetConstructionElement("CE1");
            Assert.Same(clone.GetConstruction("C1"), clonedWall.Construction);
            Assert.Equal(1, clone.GetConstruction("C1").iReferenceCount);

            clonedZone.Geometry.fA_NGF = 100f;
            Assert.Equal(250f, zone.Geometry.fA_NGF);
        }

        [Fact]
        public void AnErrorOfTheBuildingReachesTheReplacedEventHandlerOnly()
        {
            var interfaces = new BeldeRen.AdditionalInterfaces { theEvents = new EventHandling() };
            var building = new DIN18599Building("B1", "Haus", interfaces);
            var original = interfaces.theEvents;
            var replaced = new EventHandling();
            var received = new List<DIN18599KernelEventArgument>();
            replaced.OnDIN18599KernelError += received.Add;
            interfaces.theEvents = replaced;

            Assert.False(building.DeleteDHWDemand("fehlt"));

            Assert.Equal("MethodParameters_Error_0006", Assert.Single(received).strEventCode);
            Assert.Single(replaced.GetArrayErrors());
            Assert.Empty(original.GetArrayErrors());
        }
    }
}
