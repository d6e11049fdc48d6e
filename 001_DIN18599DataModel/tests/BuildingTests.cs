using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;
using System.Xml.Serialization;
using DIN18599DataModel.AdditionalElements;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.DIN18599IO;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.EnEV.Supplement2.Measures;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P7Cooling;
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

        // A heated storage written before the BKI 2017 storage data (version 17-04) lacks its two values; it
        // is read back with the standard value (the read failed and gave null).
        [Fact]
        public void AHeatedStorageWrittenBeforeTheBKI2017DataIsReadBack()
        {
            var building = new DIN18599Building();
            P8DHWGeneratorHeatedStorage storage = building.NewDHWGeneratorHeatedStorage("G1", "Elektro-Speicher");
            storage.beta_k_100_Standard = false;
            var selector = new SurrogateSelector();
            selector.AddSurrogate(typeof(P8DHWGeneratorHeatedStorage), new StreamingContext(StreamingContextStates.All), new WithoutBKI2017Data());
            var stream = new MemoryStream();
            new BinaryFormatter { SurrogateSelector = selector }.Serialize(stream, storage);
            stream.Position = 0;

            var read = new IO().ReadObjectFromStream(stream, true) as P8DHWGeneratorHeatedStorage;

            Assert.NotNull(read);
            Assert.Equal("Elektro-Speicher", read.strName);
            Assert.True(read.beta_k_100_Standard);
        }

        // Results written and read back lost the simplified-calculation flag, the annual sum of the net
        // energy, n_ue and H_V_ue of an unconditioned zone and the regenerated cold of a ground water
        // generator. The annual net energy is read from its own entries, as its months cannot yet be read
        // back by the formatter.
        [Fact]
        public void ResultsAreKeptWhenWrittenAndReadBack()
        {
            var io = new IO();
            var results = new ResultsEnEVBuilding { bSimplifiedCalculationForNRBuildingsIsApplied = true };
            var annual = new P2NetEnergyAnnual();
            annual[0].fValue = 10f;
            annual[11].fValue = 5f;
            annual.AddUp();
            var heating = new P2ResultsUnconditionedZoneCaseHeating();
            heating.n_ue[0] = 0.5f;
            heating.H_V_ue[0] = 17f;
            var cooling = new P2ResultsUnconditionedZoneCaseCooling();
            cooling.n_ue[6] = 0.7f;
            cooling.H_V_ue[6] = 23f;
            var generator = new P7ColdGeneratorComponentGroundWater();
            generator.QC_reg_GW[6] = 120f;

            Assert.True(((ResultsEnEVBuilding)io.CloneObject(results)).bSimplifiedCalculationForNRBuildingsIsApplied);
            var entries = new SerializationInfo(typeof(P2NetEnergyAnnual), new FormatterConverter());
            annual.GetObjectData(entries, new StreamingContext(StreamingContextStates.All));
            Assert.Equal(15f, new AnnualNetEnergyRead(entries).fValue);
            var heatingRead = (P2ResultsUnconditionedZoneCaseHeating)io.CloneObject(heating);
            Assert.Equal(0.5f, heatingRead.n_ue[0]);
            Assert.Equal(17f, heatingRead.H_V_ue[0]);
            var coolingRead = (P2ResultsUnconditionedZoneCaseCooling)io.CloneObject(cooling);
            Assert.Equal(0.7f, coolingRead.n_ue[6]);
            Assert.Equal(23f, coolingRead.H_V_ue[6]);
            Assert.Equal(120f, ((P7ColdGeneratorComponentGroundWater)io.CloneObject(generator)).QC_reg_GW[6]);
        }

        // A circuit written and read back through IO came back with new operating data, so the operation
        // mode in non-operating times, which the pumps' standard values read, was lost.
        [Fact]
        public void ACircuitKeepsItsOperatingDataThroughACopyByIO()
        {
            var circuit = new P5Circuit();
            circuit.OperatingData.enumOperationModeNonOperatingTimes = 2;
            circuit.OperatingData.bHasOverflowValveOrEqual = true;

            var read = (P5Circuit)new IO().CloneObject(circuit);

            Assert.Equal(2, read.OperatingData.enumOperationModeNonOperatingTimes);
            Assert.True(read.OperatingData.bHasOverflowValveOrEqual);
        }

        // Written and read back, a compartment layer lost its flag, an emission its number of units (which the
        // 2011 actuator energy multiplies with) and a heat generator component its two flags of a new generator.
        [Fact]
        public void LayerEmissionAndGeneratorFlagsAreKeptWhenWrittenAndReadBack()
        {
            var io = new IO();
            var layer = new LayerOfConstruction(0.2f, "M1", "M2", 0.8f) { bIsCompartmentLAyer = true };
            var radiator = new P5HeatEmissionWaterRadiator { sNumUnits = 6 };
            var generator = new P58HeatGeneratorBoilerComponent { bGeneratorIsNewDeterminedByAge = false, bGeneratorIsNew = false };

            Assert.True(((LayerOfConstruction)io.CloneObject(layer)).bIsCompartmentLAyer);
            Assert.Equal(6, ((P5HeatEmissionWaterRadiator)io.CloneObject(radiator)).sNumUnits);
            var generatorRead = (P58HeatGeneratorBoilerComponent)io.CloneObject(generator);
            Assert.False(generatorRead.bGeneratorIsNewDeterminedByAge);
            Assert.False(generatorRead.bGeneratorIsNew);
        }

        // A renewable-energy measure read from XML reported a share of 0 instead of the share written.
        [Fact]
        public void AMeasureReadFromXmlKeepsItsShare()
        {
            var serializer = new XmlSerializer(typeof(Supplement2MeasureBiomassBoiler));
            var text = new StringWriter();
            serializer.Serialize(text, new Supplement2MeasureBiomassBoiler(true));

            var read = (Supplement2MeasureBiomassBoiler)serializer.Deserialize(new StringReader(text.ToString()));

            Assert.Equal(0.15f, read.fPA);
        }

        // With the flag "new generator determined by age" set (its default), a generator component is new
        // when its generator is from 2012 or later (the stored flag was returned instead).
        [Fact]
        public void AGeneratorIsNewByItsYearWhenThatFlagIsSet()
        {
            DIN18599Building b = KernelTests.SmallHouse(new BeldeRen.KernelNavigator2018().NewBuilding);
            P58HeatGeneratorComponent boiler = b.GetUnitHeating("HU1").GetGenerator("HU1_B");
            b.GetP58Generator("HG1").sGeneratorAge = 1995;
            Assert.False(boiler.GetGeneratorIsNew());
            b.GetP58Generator("HG1").sGeneratorAge = 2015;
            Assert.True(boiler.GetGeneratorIsNew());
        }

        // A hot-water generator linked to a heating generator that is no boiler (district heating) failed with an
        // invalid cast after the reference counts were raised; it is linked and counted once.
        [Fact]
        public void AHotWaterGeneratorLinksToAHeatingGeneratorThatIsNoBoiler()
        {
            DIN18599Building b = KernelTests.SmallHouse(new BeldeRen.KernelNavigator2018().NewBuilding);
            P5HeatGenerationUnit unit = b.GetUnitHeating("HU1");
            P58HeatGeneratorDistrictComponent district = unit.NewGeneratorDistrict("HU1_FW", "Fernwärme");
            int iUnitCount = unit.iReferenceCount, iDistrictCount = district.iReferenceCount;
            P8DHWGeneratorLinkedToHeating linked = b.NewUnitDHW("WU1", "Warmwasser").NewGeneratorLinkedToHeating("WU1_G", "Über die Heizung");

            linked.strLinkedGeneratorID = "HU1_FW";

            Assert.Same(district, linked.LinkedGenerator);
            Assert.Equal(iUnitCount + 1, unit.iReferenceCount);
            Assert.Equal(iDistrictCount + 1, district.iReferenceCount);
        }

        // Reads an annual net energy from written entries, as the formatter does.
        private class AnnualNetEnergyRead : P2NetEnergyAnnual
        {
            public AnnualNetEnergyRead(SerializationInfo info) : base(info, new StreamingContext(StreamingContextStates.All)) { }
        }

        // Writes the storage as a version before 17-04 did: all entries but the two BKI 2017 values.
        private class WithoutBKI2017Data : ISerializationSurrogate
        {
            public void GetObjectData(object obj, SerializationInfo info, StreamingContext context)
            {
                var all = new SerializationInfo(obj.GetType(), new FormatterConverter());
                ((ISerializable)obj).GetObjectData(all, context);
                foreach (SerializationEntry entry in all)
                    if (entry.Name != "m_beta_k_100_Standard" && entry.Name != "m_feta_k_100")
                        info.AddValue(entry.Name, entry.Value, entry.ObjectType);
            }
            public object SetObjectData(object obj, SerializationInfo info, StreamingContext context, ISurrogateSelector selector) => throw new NotSupportedException();
        }

        // Heat results written and read back lost the SPF and the specific fan power of a solid fuel stove.
        [Fact]
        public void HeatResultsKeepTheStoveValuesWhenWrittenAndReadBack()
        {
            var read = (P5ResultsEnergyHeat)new IO().CloneObject(new P5ResultsEnergyHeat { fSPF = 0.85f, fSFP = 1.2f });

            Assert.Equal(0.85f, read.fSPF);
            Assert.Equal(1.2f, read.fSFP);
        }
    }
}
