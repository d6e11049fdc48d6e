using System;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P3AirConditioning;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P7Cooling;
using Xunit;

namespace DIN18599DataModel.Tests
{
    // The kernels (jobs 12-14): each calculates a small house from its own NewBuilding.
    public class KernelTests
    {
        // One residential zone (150 m², profile EFH, reference climate) with an external wall and
        // its window, a roof and a floor to the ground; a gas condensing boiler feeds radiators.
        internal static DIN18599Building SmallHouse(Func<string, string, DIN18599Building> newBuilding)
        {
            DIN18599Building b = newBuilding("B1", "Haus");
            b.SetStandardClimaticZone("c_RefClimate_Dtl");
            P0Zone z = b.NewZone("Z1", "Wohnen");
            z.Geometry.fA_NGF = 150f; z.Geometry.fV_e = 600f; z.Geometry.fV_design = 450f; z.Geometry.fh_G = 2.5f; z.Geometry.sn_G = 2;
            z.BoundaryCondition.strUserProfileID = "w01_ResidentialBuilding_EFH";
            z.ZoneVentilation.enumAirTightness = (short)P2Enums.AirTightness.Category_II;
            foreach (P0Geometry g in new[] { b.InputEnEV.GeometryHeatSupplyResidential, b.InputEnEV.GeometryDHWSupplyResidential })
            { g.fL = 10f; g.fB = 8f; g.fh_G = 2.5f; g.sn_G = 2; g.fA_NGF = 150f; g.sn_we = 1; }

            P0ConstructionElement Element(string id, float u, float a, P2Enums.AdjacentTo adjacent, P2Enums.ConstructionElementType type,
                P0Enums.Orientations orientation, P0Enums.Inclines incline, EnEVEnums.EnEV09ConstructionElementType enevType)
            {
                b.NewConstruction("C_" + id, id, u);
                var ce = new P0ConstructionElement(b, id, id);
                z.ConstructionElements.Add(id, ce);
                ce.strAdjacentZoneID1 = z.strObjectID; ce.ConstructionID = "C_" + id; ce.fA = a; ce.enAdjacentTo = adjacent;
                ce.enOrientation = orientation; ce.enIncline = incline; ce.enEnEV09ConstructionElementType = enevType;
                ce.Fx.enumConstructionElementType = (short)type; ce.Fx.bCalculateCaseHeatingWithFx = true;
                return ce;
            }
            P0ConstructionElement wall = Element("Wand", 0.28f, 120f, P2Enums.AdjacentTo.ZoneOutside, P2Enums.ConstructionElementType.Wall_Window_Ceiling_2_Outside,
                P0Enums.Orientations.South, P0Enums.Inclines.Incline_90, EnEVEnums.EnEV09ConstructionElementType.ExternalWall_CeilingToOutsideAir);
            Element("Dach", 0.2f, 90f, P2Enums.AdjacentTo.ZoneOutside, P2Enums.ConstructionElementType.Roof_SystemBoundary,
                P0Enums.Orientations.Horizontal, P0Enums.Inclines.Incline_0, EnEVEnums.EnEV09ConstructionElementType.Roof_UpperCeiling_WallsToAbseite);
            Element("Boden", 0.35f, 80f, P2Enums.AdjacentTo.ZoneGround, P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter,
                P0Enums.Orientations.Horizontal, P0Enums.Inclines.Incline_0, EnEVEnums.EnEV09ConstructionElementType.WallToGround_GroundPlate_WallsAndCeilingsToUnheatedRooms);
            b.NewWindow("WIN", "Fenster", 0.7f, 0.7f, 0.9f, 0.85f, 0.6f, 1.3f);
            var window = new P0FenestrationSystem { Building = b, ContainedIn = wall, strObjectID = "FS1", fA = 20f,
                enEnEV09FenestrationSystemType = EnEVEnums.EnEV09FenestrationSystemType.Window_GlazedDoor };
            window.strWindowID = "WIN";
            wall.FenestrationSystems.Add(window);

            b.NewHeatGeneratorBoiler("HG1", "Brennwertkessel").enumBoilerType = (short)P58Enums.HgBoilerType.CondensingBoiler;
            P5HeatGenerationUnit unit = b.NewUnitHeating("HU1", "Heizung");
            unit.Generators.Add(NewBoiler(b, "HU1_B"));
            P5HeatWaterCircuit circuit = b.NewCircuitHeatWater("HC1", "Heizkreis");
            circuit.ftheta_VA = 55f; circuit.ftheta_RA = 45f;
            b.UnitCircuitInterrelation.AddRelation("HU1", "HC1");
            P5HeatEmissionWaterRadiator radiator = b.NewHeatEmissionWaterRadiator("HE1", "Heizkörper");
            radiator.bP_C_Standard = false; radiator.bP_V_Standard = false;   // thermostatic valves: no actuators, no fans
            P58EmissionComponent emission = circuit.NewEmissionHeatWater("HC1_E", "Übergabe Wohnen");
            emission.strEmissionID = "HE1"; emission.strIDLink = z.strObjectID;
            return b;
        }

        // The house's boiler type also heats its water, as GModG26's ReferenceBuildingPVGModG26.cs builds hot water: a unit with a
        // storage in the zone, taps in the zone and standard distribution, riser and connection pipes there,
        // with or without circulation and its pump.
        internal static P8DHWCircuit AddHotWater(DIN18599Building b, bool circulation)
        {
            P8DHWGenerationUnit unit = b.NewUnitDHW("WU1", "Warmwasser");
            unit.Generators.Add(NewBoiler(b, "WU1_B"));
            P58StorageComponent storage = unit.NewStorage("WU1_S", "Speicher");
            storage.Storage = b.NewHeatStorage("S1", "Speicher");
            storage.AmbientTemperature.enumAmbientType = 2; storage.AmbientTemperature.NewAmbientZoneLink("Z1");
            P8DHWCircuit circuit = b.NewCircuitDHW("WC1", "Warmwasser");
            b.UnitCircuitInterrelation.AddRelation("WU1", "WC1");
            b.NewDHWEmission("DE1", "Zapfstelle");
            P8DHWEmissionComponent tap = circuit.NewEmissionDHW("WC1_E", "Zapfstelle Wohnen");
            tap.strEmissionID = "DE1"; tap.strIDLink = "Z1";
            P8DHWDistribution distribution = circuit.NewDistribution("WC1_D", "Verteilung");
            distribution.enumCirculation = (short)(circulation ? P58Enums.HdCirculationType.WithCirculation : P58Enums.HdCirculationType.WithoutCirculation);
            AddStandardPipes(b, distribution);
            if (circulation)
            {
                b.NewHeatingCircuitPump("PU1", "Zirkulationspumpe");
                distribution.NewPump("WC1_PU", "Zirkulationspumpe").strPumpID = "PU1";
            }
            return circuit;
        }

        // Standard distribution, riser and connection pipes in the zone, their length from the building's
        // geometry; insulated after 1995 as in ReferenceBuildingPVGModG26.cs (the table has no U for pipes before 1980).
        private static void AddStandardPipes(DIN18599Building b, P58Distribution distribution)
        {
            P0Geometry g = b.BuildingGeometry;
            g.fL = 10f; g.fB = 8f; g.fh_G = 2.5f; g.sn_G = 2; g.fA_NGF = 150f; g.sn_we = 1;
            b.NewHeatingCircuitPipe("PI1", "Rohr").enumPipeInsulation = (short)P58Enums.HdPipeInsulation.ClassAfter1995;
            foreach (P58Enums.HdPipeType type in new[] { P58Enums.HdPipeType.DistributionPipe, P58Enums.HdPipeType.RiserPipe, P58Enums.HdPipeType.ConnectionPipe })
            {
                P58CircuitPipeComponent pipe = distribution.NewPipe(distribution.strObjectID + "_" + type, type.ToString());
                pipe.enPipeType = type; pipe.strPipeID = "PI1";
                pipe.AmbientTemperature.enumAmbientType = 2; pipe.AmbientTemperature.NewAmbientZoneLink("Z1");
            }
        }

        // Net heating demand of the house per m²: its envelope gives some 100 to 150 kWh/(m²a).
        private static void AssertPlausibleNetEnergy(DIN18599Building b)
        {
            P0Zone zone = b.GetZone("Z1");
            Assert.InRange(zone.NetEnergy.Q_h_b.fValue / 150f, 60f, 200f);
            Assert.True(zone.NetEnergy.Q_w_b.fValue > 0f);
            Assert.True(b.PrimaryEnergy.Q_p.fValue > zone.NetEnergy.Q_h_b.fValue);
        }

        [Fact]
        public void Navigator2018CalculatesTheZone()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);
            AssertPlausibleNetEnergy(b);
        }

        [Fact]
        public void Navigator2025CalculatesTheZone()
        {
            var kernel = new BeldeRen.KernelNavigator2025();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            Assert.True(kernel.CalculateForDIN18599Ver2025(b) >= 0);
            AssertPlausibleNetEnergy(b);
        }

        [Fact]
        public void Navigator2011CalculatesTheZone()
        {
            var kernel = new BeldeRen.KernelNavigator2011();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            Assert.True(kernel.CalculateForDIN18599Ver2011(b) >= 0);
            AssertPlausibleNetEnergy(b);
        }

        [Fact]
        public void Navigator2007CalculatesTheZone()
        {
            var kernel = new BeldeRen.KernelNavigator();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            Assert.True(kernel.StartCalculationAccordingDINV18599(b) >= 0);
            AssertPlausibleNetEnergy(b);
        }

        [Fact]
        public void GEG24GivesPrimaryEnergyOfBuildingAndReferenceBuilding()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            DIN18599Building reference = kernel.CalculateForGEG24(b);
            Assert.NotNull(reference);
            AssertPlausibleNetEnergy(b);
            Assert.Equal(b.PrimaryEnergy.Q_p.fValue, b.ResultsGEG20.fQ_p_exist, 1);
            Assert.InRange(reference.ResultsGEG20.fQ_p_ReferenceBuilding, 0.5f * b.ResultsGEG20.fQ_p_exist, 1.5f * b.ResultsGEG20.fQ_p_exist);
            // GEG 2024 § 15: the new building may need 55 % of the reference building.
            Assert.Equal(0.55f * reference.ResultsGEG20.fQ_p_ReferenceBuilding, reference.ResultsGEG20.fQ_p_max, 0);
            // GEG 2024 § 71: a gas boiler alone does not supply 65 % of the heat from renewable energy.
            var renewables = b.ResultsGEG20.Residential.UseOfRenewableEnergies;
            Assert.Equal(EnEVEnums.GEG65PercentFulfillmentResult.None, Assert.Single(renewables.ResultsGEG24HeatGeneration).enumFulfillsGEG65PercentResult);
            Assert.False(renewables.bSupplement2Fulfilled);
        }

        [Fact]
        public void GEG20GivesPrimaryEnergyOfBuildingAndReferenceBuilding()
        {
            var kernel = new TalveLio.KernelGEG20();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            DIN18599Building reference = kernel.CalculateForGEG20AndUseOfRenewables(b);
            Assert.NotNull(reference);
            AssertPlausibleNetEnergy(b);
            Assert.True(reference.ResultsGEG20.fQ_p_ReferenceBuilding > 0f);
            // GEG 2020 § 15: 75 % of the reference building.
            Assert.Equal(0.75f * reference.ResultsGEG20.fQ_p_ReferenceBuilding, reference.ResultsGEG20.fQ_p_max, 0);
        }

        [Fact]
        public void LCAKernelCalculatesBuildingAndReferenceBuilding()
        {
            var kernel = new TalveLio.KernelLCA();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            b.theAdditionalInputLCA.fArea_nrf_heated = 140f;
            DIN18599Building reference = kernel.CalculateForQNG(b);
            Assert.NotNull(reference);
            AssertPlausibleNetEnergy(b);
            Assert.True(reference.PrimaryEnergy.Q_p.fValue > 0f);
            Assert.NotNull(b.EnergyResultsLCA);
        }

        // The QNG navigator as a host calls it: B6 is each carrier's final energy times its table value (natural gas
        // 0.24 kg CO2-eq and 1.1 kWh per kWh, grid electricity 0.56 and 1.8: GEG Anlage 9 and 4), PENRT counted in kWh.
        [Fact]
        public void NavigatorQNGGivesB6FromTheFinalEnergyPerCarrier()
        {
            foreach (string energySource in new[] { "id_NaturalGas", "id_FuelOil" })
            {
                var navigator = NewNavigatorQNG(out var events, out DIN18599Building b);
                ((P58HeatGeneratorComponent)b.GetUnitHeating("HU1").Generators[0]).strEnergySource = energySource;

                Assert.Equal(0, navigator.StartCalculationQNG(b, null));
                if (energySource == "id_FuelOil")
                {
                    // An oil condensing boiler ("10.8") has no entry in the table: the navigator's error report.
                    Assert.Contains(events.GetArrayErrors(), e => e.strEventCode == "QNG");
                    continue;
                }
                Assert.Empty(events.GetArrayErrors());
                var r = b.EnergyResultsLCA.theResultsBuildingAsIs;
                float gas = Assert.Single(r.OtherEnergySourcesByEnergyCarrier_HI).fValue, electricity = r.fFinalEnergy_ElectricalPower_B6;
                Assert.True(gas > 0f && electricity > 0f);
                Assert.Equal(gas * 0.24f + electricity * 0.56f, r.GWP.B6, 1f);
                Assert.Equal(gas * 1.1f + electricity * 1.8f, r.PENRT.B6, 1f);
            }
        }

        // The QNG navigator reporting to its own event handler, and the small house on 140 m² net room area.
        private static CalreBex.NavigatorQNG NewNavigatorQNG(out DIN18599DataModel.DIN18599EventHandling.EventHandling events, out DIN18599Building b)
        {
            var navigator = new CalreBex.NavigatorQNG();
            Assert.True(navigator.Init());
            events = new DIN18599DataModel.DIN18599EventHandling.EventHandling();
            navigator.ReplaceEventHandler(events);
            b = SmallHouse(new TalveLio.KernelLCA().NewBuilding);
            b.theAdditionalInputLCA.fArea_nrf = b.theAdditionalInputLCA.fArea_nrf_heated = 140f;
            return navigator;
        }

        // A carrier that names its QNG data set by its design code is found under that code.
        [Fact]
        public void NavigatorQNGFindsACarrierKeyedByItsDesignCode()
        {
            var navigator = NewNavigatorQNG(out var events, out DIN18599Building b);
            b.GetEnergySource("id_NaturalGas").strQNGCode_design = "b 2";

            Assert.Equal(0, navigator.StartCalculationQNG(b, null));
            Assert.Empty(events.GetArrayErrors());
            var r = b.EnergyResultsLCA.theResultsBuildingAsIs;
            float gas = Assert.Single(r.OtherEnergySourcesByEnergyCarrier_HI).fValue, electricity = r.fFinalEnergy_ElectricalPower_B6;
            Assert.Equal(gas * 0.24f + electricity * 0.56f, r.GWP.B6, 1f);
        }

        [Fact]
        public void EnEV13GivesPrimaryEnergyOfBuildingAndReferenceBuilding()
        {
            var kernel = new VelvaFen.KernelEnEV13();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            DIN18599Building reference = kernel.CalculateForEnEV13(b);
            Assert.NotNull(reference);
            AssertPlausibleNetEnergy(b);
            Assert.Equal(b.PrimaryEnergy.Q_p.fValue, b.ResultsEnEV13.fQ_p_exist, 1);
            Assert.Equal(reference.PrimaryEnergy.Q_p.fValue, reference.ResultsEnEV13.fQ_p_max, 1);
        }

        [Fact]
        public void EnEV09GivesPrimaryEnergyOfBuildingAndReferenceBuilding()
        {
            var kernel = new BrivaLio.KernelEnEV09();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            DIN18599Building reference = kernel.CalculateForEnEV09(b);
            Assert.NotNull(reference);
            AssertPlausibleNetEnergy(b);
            Assert.Equal(b.PrimaryEnergy.Q_p.fValue, b.ResultsEnEV09.fQ_p_exist, 1);
            Assert.True(reference.ResultsEnEV09.fQ_p_max > 0f);
        }

        [Fact]
        public void EnEV07GivesPrimaryEnergyOfBuildingAndReferenceBuilding()
        {
            var kernel = new IxroVex.KernelEnEV07();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            // The EnEV 2007 proof by DIN V 18599 covers non-residential buildings: the zone is an office.
            b.GetZone("Z1").BoundaryCondition.strUserProfileID = "u01_Single_Office";
            DIN18599Building reference = kernel.CalculateForEnEV(b);
            Assert.NotNull(reference);
            Assert.Equal(b.PrimaryEnergy.Q_p.fValue, b.ResultsEnEV07.fQ_p_exist, 1);
            Assert.Equal(reference.PrimaryEnergy.Q_p.fValue, reference.ResultsEnEV07.fQ_p_max, 1);
            Assert.Equal(reference.ResultsEnEV07.fQ_p_max, b.ResultsEnEV07.fQ_p_max);
        }

        // EnEV 2007 calculates the house with hot water: its reference building gets the hot-water need once
        // (it had none, and its hot-water boiler was sized at 0).
        [Fact]
        public void EnEV07CalculatesTheHouseWithHotWater()
        {
            var kernel = new IxroVex.KernelEnEV07();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            AddHotWater(b, false);
            DIN18599Building reference = kernel.CalculateForEnEV(b);
            Assert.NotNull(reference);
            Assert.True(b.FinalEnergy.TotalFinalEnergy.Q_f.Q_w.fValue > b.GetZone("Z1").NetEnergy.Q_w_b.fValue);
            Assert.Equal(b.GetZone("Z1").NetEnergy.Q_w_b.fValue, reference.GetZone("Z1").NetEnergy.Q_w_b.fValue, 1);
        }

        // An office whose zone gives its own hot-water demand, 5 kWh a day, in a row naming no approximate
        // demand is calculated (the row's null ID ended the run).
        [Fact]
        public void Navigator2007CalculatesAZonesOwnHotWaterDemand()
        {
            var kernel = new BeldeRen.KernelNavigator();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            AddHotWater(b, false);
            P0Zone z = b.GetZone("Z1");
            z.BoundaryCondition.strUserProfileID = "u01_Single_Office";
            z.BoundaryCondition.alDHWDemand.Add(new P10BoundaryConditions.P10DHWDemand { fExternalDHWDemand = 5f });
            Assert.True(kernel.StartCalculationAccordingDINV18599(b) >= 0);
            Assert.Equal(5f * 250f, z.NetEnergy.Q_w_b.fValue, 1);
        }

        [Fact]
        public void GModG26GivesTheReferenceBuildingAndTheEnvelopeLimit()
        {
            var kernel = new VelsaNex.KernelGModG26();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            DIN18599Building reference = kernel.CalculateForGModG26(b);
            Assert.NotNull(reference);
            AssertPlausibleNetEnergy(b);
            Assert.True(reference.PrimaryEnergy.Q_p.fValue > 0f);
            Assert.Equal(150f, b.ResultsGModG.A_NRF_Thermally_Conditioned);
            // A new building may lose as much heat through its envelope as the reference building;
            // the house has the reference U values of the walls, roof, floor and window.
            Assert.Equal(b.ResultsGEG20.Residential.fH_T_Ref_KfW, b.ResultsGEG20.Residential.fH_T_max);
            Assert.Equal(b.ResultsGEG20.Residential.fH_T_Ref_KfW, b.ResultsGEG20.Residential.fH_T_exist, 3);
        }

        // Supplement 2 through the EnEV 2009 kernel: a gas boiler meets the duty to use renewable
        // energy only by the substitute measure, an envelope and primary energy 15 % below the limits.
        [Fact]
        public void Supplement2CountsABetterEnvelopeAsSubstituteMeasure()
        {
            foreach ((float factorU, bool fulfilled) in new[] { (1f, false), (0.3f, true) })
            {
                var kernel = new BrivaLio.KernelEnEV09();
                DIN18599Building b = SmallHouse(kernel.NewBuilding);
                foreach (string id in new[] { "C_Wand", "C_Dach", "C_Boden" })
                    b.GetConstruction(id).fU *= factorU;
                b.InputEnEV.Supplement2.bBuildingFulfillsRequirementsForEnEVOverfulfillment = true;

                Assert.True(kernel.CalculateSupplement2(b));
                Assert.True(b.ResultsEnEV09.Residential.Supplement2.fQ_h_outg > 0f);
                Assert.Equal(fulfilled, b.ResultsEnEV09.Residential.Supplement2.bSupplement2Fulfilled);
            }
        }

        // An office window shaded in summer only: the 2018 kernel calculates it (it ended in -1).
        [Fact]
        public void Navigator2018CalculatesAnOfficeWhoseWindowHasABlindForSummerOnly()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            P0Zone zone = b.GetZone("Z1");
            zone.BoundaryCondition.strUserProfileID = "u01_Single_Office";
            var window = (P0FenestrationSystem)zone.GetConstructionElement("Wand").FenestrationSystems[0];
            window.bDifferentShadingSystemsForWinterAndSummer = true;
            window.ShadingSystemSummer = b.NewShadingSystem("S1", "Raffstore");
            window.enumTypeSolarProtection_Summer = 2;
            window.fg_tot_Summer = 0.1f;

            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);
            Assert.True(zone.NetEnergy.Q_h_b.fValue > 0f);
        }

        // A wall whose construction is missing is reported; the calculation does not end in a null reference.
        [Fact]
        public void Navigator2018ReportsAWallWithoutConstruction()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            b.GetZone("Z1").GetConstructionElement("Wand").ConstructionID = "C_Unbekannt";

            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);
            var errors = kernel.GetEventHandling().GetArrayErrors();
            Assert.Contains(errors, e => e.strEventCode == "P0_DataModel_Error_0001");
            Assert.DoesNotContain(errors, e => e.strEventCode == "general_error_0001");
        }

        // Final energy on the lower calorific value converts back to the one on the upper value.
        [Fact]
        public void FinalEnergyOnLowerCalorificValueConvertsBackToTheUpperOne()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);
            float fHs = b.FinalEnergyHs.TotalFinalEnergy.Q_f_in.fValue;
            Assert.True(b.FinalEnergyHi.TotalFinalEnergy.Q_f_in.fValue < 0.95f * fHs);   // gas: H_s/H_i = 1.11

            b.FinalEnergyHi.ConvertFinalEnergyToRelatedToUpperCalorificValue();

            Assert.Equal(fHs, b.FinalEnergyHi.TotalFinalEnergy.Q_f_in.fValue, 0);
        }

        // Two boilers by priority, numbered 1 and 2 as a user numbers them, are calculated (the lookup of
        // the first one failed).
        [Fact]
        public void TwoBoilersByPriorityNumberedFromOneAreCalculated()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            P5HeatGenerationUnit unit = b.GetUnitHeating("HU1");
            P58HeatGeneratorBoilerComponent peak = NewBoiler(b, "HU1_B2");
            unit.Generators.Add(peak);
            unit.enumMultiGeneratorPrinciple = (short)P58Enums.HgMultiGeneratorPrinciple.Serial;
            ((P58HeatGeneratorComponent)unit.Generators[0]).sMultiGeneratorSequence = 1;
            peak.sMultiGeneratorSequence = 2;

            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);
            Assert.Empty(kernel.GetEventHandling().GetArrayErrors());
        }

        // A boiler heating water loses (H_s/H_i - eta) / eta of the heat it delivers at full load, some
        // 5 to 30 %, in the 2007 and the 2018 calculation (it came out about a hundred times too small).
        [Fact]
        public void ABoilerHeatingWaterLosesAShareOfTheHeatItDelivers()
        {
            var kernel2007 = new BeldeRen.KernelNavigator();
            var kernel2018 = new BeldeRen.KernelNavigator2018();
            foreach (bool is2007 in new[] { true, false })
            {
                DIN18599Building b = SmallHouse(is2007 ? (Func<string, string, DIN18599Building>)kernel2007.NewBuilding : kernel2018.NewBuilding);
                P8DHWGenerationUnit unit = b.NewUnitDHW("WU1", "Warmwasser");
                unit.Generators.Add(NewBoiler(b, "WU1_B"));
                P8DHWCircuit circuit = b.NewCircuitDHW("WC1", "Warmwasser");
                b.UnitCircuitInterrelation.AddRelation("WU1", "WC1");
                b.NewDHWEmission("DE1", "Zapfstelle");
                P8DHWEmissionComponent tap = circuit.NewEmissionDHW("WC1_E", "Zapfstelle Wohnen");
                tap.strEmissionID = "DE1"; tap.strIDLink = "Z1";

                Assert.True((is2007 ? kernel2007.StartCalculationAccordingDINV18599(b) : kernel2018.CalculateForDIN18599Ver2018(b)) >= 0);
                Assert.True(unit.OperatingData.fQ_w_outg > 0f);
                Assert.InRange(unit.ResultsEnergy.Annual.fQ_w.g / unit.OperatingData.fQ_w_outg, 0.05f, 0.3f);
            }
        }

        // The house's boiler loses heat in heating too, a share of the heat it delivers (the daily heating
        // hours were never set, and the temperature corrections were taken as fractions while given in % per K).
        [Fact]
        public void TheHeatingBoilerLosesAShareOfTheHeatItDelivers()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);
            P5HeatGenerationUnit unit = b.GetUnitHeating("HU1");
            float fLoss = 0f;
            foreach (float f in ((P58HeatGeneratorComponent)unit.Generators[0]).ResultsEnergy.fQ_x.fValues)
                fLoss += f;
            Assert.InRange(fLoss / unit.OperatingData.fQ_x_outg, 0.02f, 0.3f);
        }

        // A house whose boiler also heats its water counts the hot water: final energy for hot water above its
        // need, primary energy above the same house's without it (the unit's results never reached the zone).
        [Fact]
        public void GEG24CountsTheHotWaterOfABoilerFedUnit()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building without = SmallHouse(kernel.NewBuilding), b = SmallHouse(kernel.NewBuilding);
            AddHotWater(b, false);
            Assert.NotNull(kernel.CalculateForGEG24(without));
            Assert.NotNull(kernel.CalculateForGEG24(b));
            Assert.True(b.FinalEnergy.TotalFinalEnergy.Q_f.Q_w.fValue > b.GetZone("Z1").NetEnergy.Q_w_b.fValue);
            Assert.True(b.PrimaryEnergy.Q_p.fValue > without.PrimaryEnergy.Q_p.fValue);
        }

        // The hot-water pipes lose heat and the circulation pump uses electricity (the distribution never got
        // its hours of use, so both were 0).
        [Fact]
        public void HotWaterPipesLoseHeatAndTheCirculationPumpUsesElectricity()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            P8DHWCircuit circuit = AddHotWater(b, true);
            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);
            Assert.True(circuit.ResultsEnergy.Annual.fQ_w.d > 0f);
            Assert.True(circuit.ResultsEnergy.Annual.fQ_w_aux.d_aux > 0f);
        }

        // The house's heating circuit with standard pipes and a pump, as ReferenceBuildingPVGModG26.cs gives the GModG 2026 reference
        // building, loses heat and uses electricity (the circuit had no load degree and no pump management).
        [Fact]
        public void AHeatingCircuitWithPipesAndAPumpLosesHeatAndUsesElectricity()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            P5HeatWaterCircuit circuit = b.GetCircuitHeatWater("HC1");
            P5HeatDistribution distribution = circuit.NewDistribution("HC1_D", "Verteilung");
            distribution.NewPump("HC1_P", "Pumpe").strPumpID = b.NewHeatingCircuitPump("PU1", "Pumpe").strObjectID;
            AddStandardPipes(b, distribution);

            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);
            Assert.True(circuit.ResultsEnergy.Annual.fQ_h.d > 0f);
            Assert.True(circuit.ResultsEnergy.Annual.fQ_h_aux.d_aux > 0f);
        }

        // A gas boiler bound to the house's boiler type HG1. The units have no New... method for boilers;
        // the kernels use the building-bound constructor.
        private static P58HeatGeneratorBoilerComponent NewBoiler(DIN18599Building b, string id)
        {
            var boiler = (P58HeatGeneratorBoilerComponent)Activator.CreateInstance(typeof(P58HeatGeneratorBoilerComponent),
                BindingFlags.NonPublic | BindingFlags.Instance, null, new object[] { id, "Kessel", b }, null);
            boiler.strGeneratorID = "HG1"; boiler.strEnergySource = "id_NaturalGas";
            return boiler;
        }

        // Without mechanical ventilation the 2011 design heating load is the transmission load plus the
        // full infiltration and window load.
        [Fact]
        public void Navigator2011DesignHeatingLoadCountsTheFullVentilationLoad()
        {
            var kernel = new BeldeRen.KernelNavigator2011();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            Assert.True(kernel.CalculateForDIN18599Ver2011(b) >= 0);
            var max = b.GetZone("Z1").P2Results.Qdot_h_max;
            Assert.True(max.fQdot_V_max > 0f);
            Assert.Equal(max.fQdot_T_max + max.fQdot_V_max, max.fQdot_h_max, 3);
        }

        // A residential ventilation unit for the house's zone, built as the GModG 2026 reference building
        // builds one (VelsaNex ReferenceBuildingPVGModG26.cs): a domain over the whole zone and a heat air circuit whose emission
        // links the zone and the domain. An exhaust unit, or a supply-and-exhaust unit with the standard
        // heat recovery.
        internal static P6RVSystemUnit AddVentilationUnit(DIN18599Building b, bool bSupplyAndExhaust)
        {
            P6RVDomain domain = b.GetZone("Z1").ZoneVentilation.AddDomainForMechanicalVentilationForResidentialZone("RVD1", "Lüftung");
            domain.fA = 150f;
            domain.enRVSystem = bSupplyAndExhaust ? P6Enums.RVSystem.SupplyAndExhaustVentilationSystem : P6Enums.RVSystem.ExhaustSystem;
            P6RVSystemUnit unit = b.NewUnitRV("RV1", "Lüftungsanlage");
            unit.enumFanType = 1; unit.sSystemAge = 2026;
            unit.bCalculateAuxiliaryEnergyFans = true; unit.bp_el_Vent_Standard = true; unit.bf_z_Standard = true;
            unit.bRVHeatExchanger = bSupplyAndExhaust; unit.beta_WRG_Standard = true;
            P6HeatAirCircuit circuit = b.NewCircuitHeatAirRV("RVC1", "Lüftung");
            b.UnitCircuitInterrelation.AddRelation("RV1", "RVC1");
            circuit.NewDistribution("RVC1_D", "Luftverteilung");
            b.NewEmissionHeatAirRV("RVE1", "Luftauslass").sNumControls = 0;
            P6HeatAirEmissionComponent emission = circuit.NewEmissionHeatAir("RVC1_E", "Lüftung Wohnen");
            emission.LinkZone("Z1"); emission.strEmissionID = "RVE1"; emission.strLinkedRVDomain = "RVD1";
            return unit;
        }

        // An exhaust unit's fans use electricity, which adds to the building's auxiliary energy W (the
        // unit was handed over without air flows and running times, and nothing booked its energy).
        [Fact]
        public void AnExhaustUnitsFansUseElectricityThatReachesTheBuildingsW()
        {
            var fW = new float[2];
            float fFans = 0f;
            foreach (bool bFans in new[] { false, true })
            {
                var kernel = new TalveLio.KernelGEG24();
                DIN18599Building b = SmallHouse(kernel.NewBuilding);
                P6RVSystemUnit unit = AddVentilationUnit(b, false);
                unit.bCalculateAuxiliaryEnergyFans = bFans;
                Assert.NotNull(kernel.CalculateForGEG24(b));
                fW[bFans ? 1 : 0] = b.FinalEnergyHs.TotalFinalEnergy.Q_f.W.fValue;
                fFans = unit.fQ_Vent_aux.fValue;
            }
            Assert.True(fFans > 0f);
            Assert.Equal(fFans, fW[1] - fW[0], 0);
        }

        // A unit with its own heat-recovery figure is calculated (DIN V 18599-6 table 22 was empty: the run
        // ended in a null reference and every result was 0).
        [Fact]
        public void AVentilationUnitWithItsOwnHeatRecoveryIsCalculated()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            P6RVSystemUnit unit = AddVentilationUnit(b, true);
            unit.beta_WRG_Standard = false; unit.feta_WRG = 0.8f;

            Assert.NotNull(kernel.CalculateForGEG24(b));
            Assert.DoesNotContain(kernel.GetEventHandling().GetArrayErrors(), e => e.strEventCode == "general_error_0001");
            AssertPlausibleNetEnergy(b);
        }

        // The 2007 edition calculates the house with its ventilation unit (the emission calculation cast the
        // heat air circuit's emission to a water emission: the run ended in general_error_0001).
        [Fact]
        public void Navigator2007CalculatesTheHouseWithItsVentilationUnit()
        {
            var kernel = new BeldeRen.KernelNavigator();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            AddVentilationUnit(b, true);

            Assert.True(kernel.StartCalculationAccordingDINV18599(b) >= 0);
            Assert.DoesNotContain(kernel.GetEventHandling().GetArrayErrors(), e => e.strEventCode == "general_error_0001");
            AssertPlausibleNetEnergy(b);
        }

        // A supply air duct of 20 m in the unheated space in the ventilation unit's circuit, on the standard
        // U value or on the U of its pipe type.
        internal static P6CircuitPipeComponent AddSupplyAirDuct(DIN18599Building b, bool bStandardU)
        {
            P6CircuitPipeComponent duct = b.GetCircuitHeatAirRV("RVC1").GetDistribution("RVC1_D").NewPipe("RVC1_K", "Zuluftkanal");
            duct.enumDuctType = (short)P6Enums.RVAirDuct.SupplyAirDuct; duct.fL = 20f; duct.bL_Standard = false; duct.bU_Standard = bStandardU;
            duct.strPipeID = b.NewHeatingCircuitPipe("PI_K", "Luftkanal").strObjectID;
            duct.AmbientTemperature.enumAmbientType = (short)P58Enums.HAmbientType.StandardBoundaryUnheated;
            return duct;
        }

        // A supply air duct on the standard U value is calculated (the table of the standard U values was
        // empty: the run ended in a null reference).
        [Fact]
        public void ASupplyAirDuctOnTheStandardUValueIsCalculated()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            AddVentilationUnit(b, true);
            AddSupplyAirDuct(b, true);

            Assert.NotNull(kernel.CalculateForGEG24(b));
            Assert.DoesNotContain(kernel.GetEventHandling().GetArrayErrors(), e => e.strEventCode == "general_error_0001");
        }

        // The heat air circuit's supply air duct (20 m, own U 0.3 W/(mK), unheated space) loses heat, and its fan
        // and two room controls use electricity that adds to the building's W (the circuit's operating data had
        // no hours, air flow or air temperatures, and its auxiliary energy reached no unit).
        [Fact]
        public void AHeatAirCircuitsDuctLosesHeatAndItsFanAndControlsUseElectricityThatReachesW()
        {
            var fW = new float[2];
            float fAux = 0f, fDuct = 0f;
            foreach (bool bAux in new[] { false, true })
            {
                var kernel = new TalveLio.KernelGEG24();
                DIN18599Building b = SmallHouse(kernel.NewBuilding);
                AddVentilationUnit(b, true);
                P6HeatAirCircuit circuit = b.GetCircuitHeatAirRV("RVC1");
                AddSupplyAirDuct(b, false).Pipe.fU = 0.3f;
                circuit.GetDistribution("RVC1_D").NewPump("RVC1_V", "Ventilator").bCalculateAuxiliaryEnergyFans = bAux;
                b.GetEmissionHeatAirRV("RVE1").sNumControls = (short)(bAux ? 2 : 0);

                Assert.NotNull(kernel.CalculateForGEG24(b));
                fW[bAux ? 1 : 0] = b.FinalEnergyHs.TotalFinalEnergy.Q_f.W.fValue;
                fDuct = circuit.ResultsEnergy.Annual.fQ_rv.d;
                fAux = circuit.ResultsEnergy.Annual.fQ_rv_aux.ce_aux + circuit.ResultsEnergy.Annual.fQ_rv_aux.d_aux;
            }
            Assert.True(fDuct > 0f);
            Assert.True(fAux > 0f);
            Assert.Equal(fAux, fW[1] - fW[0], 0);
        }

        [Fact]
        public void ABuildingWithoutZonesEndsInTheKernelsError()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = kernel.NewBuilding("B1", "leer");

            Assert.Equal(-1, kernel.CalculateForDIN18599Ver2018(b));
            Assert.Contains(kernel.GetEventHandling().GetArrayErrors(), e => e.strEventCode == "P0_DataModel_Error_0068");
        }

        // Lighting (part 4): the office with one lighting domain on the zone, lit as the GEG 2024 reference building
        // lights it (BuildingPreparationGEG20.cs id_AL_Ref: tabular, LED, direct/indirect; manual switching); with daylight through the zone's
        // window (facade model analytical) and presence control.
        internal static P4Lighting.P4LightingDomain AddOfficeLighting(DIN18599Building b, bool bDaylight)
        {
            P0Zone z = b.GetZone("Z1");
            z.BoundaryCondition.strUserProfileID = "u01_Single_Office";
            z.UseUserprofileFromZoneForAllLightingDomains = true;
            z.UseConstructionElementsFromZoneForAllLightingDomains = bDaylight;
            ((P0FenestrationSystem)z.GetConstructionElement("Wand").FenestrationSystems[0]).enumP4FacadeModel = (short)P4Enums.FacadeModel.Analytical;
            P4Lighting.P4ArtificialLighting al = b.NewArtificialLighting("AL1", "Beleuchtung");
            al.enumArtificialLightingMode = (short)P4Enums.ArtificialLightingMode.Tabular;
            al.enumLamp = (short)P4Enums.LampType.LEDinLEDLuminairesOthers;
            al.enumLigthingType = (short)P4Enums.LightingType.DirectIndirect;
            var presence = bDaylight ? P4Enums.PresenceControlType.Automatic : P4Enums.PresenceControlType.Manual;
            var domain = new P4Lighting.P4LightingDomain("LD1", "Büro") { fA = 150f, enumRoomIndex = 1, fk_AL = 1.25f, fh_Br = 0.9f, fh_St = 2.4f, ArtificialLighting = al,
                LightingControl = b.NewLightingControl("LC1", "Schalter", (short)presence, (short)P4Enums.DaylightDependingControl.Manual) };
            z.LightingDomains.Add(domain.strObjectID, domain);
            return domain;
        }

        // The office's lighting reaches net, final and primary energy of building and reference building (no part-4
        // table was filled: the run ended in a null reference; the zone's net lighting energy was reset to 0).
        [Fact]
        public void GEG24CountsTheOfficesLightingInNetFinalAndPrimaryEnergy()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            AddOfficeLighting(b, false);

            DIN18599Building reference = kernel.CalculateForGEG24(b);
            Assert.NotNull(reference);
            foreach (DIN18599Building building in new[] { b, reference })
            {
                Assert.True(building.GetZone("Z1").NetEnergy.Q_l_b.fValue > 0f);
                Assert.True(building.FinalEnergyHs.TotalFinalEnergy.Q_f.Q_l.fValue > 0f);
                Assert.True(building.PrimaryEnergy.Q_p.Q_l.fValue > 0f);
            }
        }

        // An east window gives the office daylight (east had no column of the part-4 tables; the window counted as
        // horizontal).
        [Fact]
        public void Navigator2018LightsTheOfficeWithDaylightThroughAnEastWindow()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            b.GetZone("Z1").GetConstructionElement("Wand").enOrientation = P0Enums.Orientations.East;
            P4Lighting.P4LightingDomain domain = AddOfficeLighting(b, true);

            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);
            Assert.DoesNotContain(kernel.GetEventHandling().GetArrayErrors(), e => e.strEventCode == "MethodParameters_Error_0007");
            Assert.Equal((short)P0Enums.Orientations.East, ((P4Lighting.P4FenestrationSystemSubstituteForSimple2D)domain.alFsSubstitutesForSimple2D[0]).enumOrientation);
            Assert.True(domain.fA_TL > 0f && domain.fC_TL_Vers > 0f);
            Assert.True(b.GetZone("Z1").NetEnergy.Q_l_b.fValue > 0f);
        }

        // Constant-light control without a factor of its own lowers the lighting (its factor started at 0: no effect).
        [Fact]
        public void ConstantLightControlLowersTheOfficesLighting()
        {
            var fQ_l = new float[2];
            foreach (bool bConstant in new[] { false, true })
            {
                var kernel = new TalveLio.KernelGEG24();
                DIN18599Building b = SmallHouse(kernel.NewBuilding);
                AddOfficeLighting(b, false).bHasConstantLightingControlMode = bConstant;

                Assert.NotNull(kernel.CalculateForGEG24(b));
                fQ_l[bConstant ? 1 : 0] = b.FinalEnergyHs.TotalFinalEnergy.Q_f.Q_l.fValue;
            }
            Assert.True(fQ_l[0] > 0f);
            Assert.True(fQ_l[1] < fQ_l[0]);
        }

        // Cooling: the office's zone cooled by an electric compression chiller as ReferenceCoolingSystemSetup
        // builds the reference's: cold water unit 6/12 °C, circuit 14/18 °C, chilled ceiling, a pump in each circuit;
        // air-cooled, or water-cooled with an open cooling tower and its pump.
        internal static P7Cooling.P7ColdGeneratorComponent AddChiller(DIN18599Building b, bool bCoolingTower)
        {
            P0Zone z = b.GetZone("Z1");
            z.BoundaryCondition.strUserProfileID = "u01_Single_Office";
            z.enConditioningByStaticSystems = P2Enums.ConditioningStatic.HeatedAndCooled;
            foreach (P0ConstructionElement ce in z.ConstructionElements.Values) ce.Fx.bCalculateCaseCoolingWithFx = true;
            P7Cooling.P7ColdGenerationUnit unit = b.NewUnitCooling("KU1", "Kälte");
            unit.enumCoolingSystem = P7Enums.CoolingSystem.ColdWater; unit.ftheta_VL = 6f; unit.ftheta_RL = 12f;
            P7Cooling.P7ColdGenerator type = b.NewColdGenerator("KG1", "Kältemaschine");
            type.enumChiller = (short)P7Enums.Chiller.CompressionChiller; type.enumRefrigerantMedium = (short)P7Enums.ChillerRefrigerantMedium.R134a;
            type.enumCompressor = (short)P7Enums.ChillerCompressor.ReciprocatingScrollCompressor;
            type.enumControlReciprocatingCompressor = (short)P7Enums.ChillerCompressorControlAirCooled.MultistageOperation;
            type.enumCompressionChiller = (short)(bCoolingTower ? P7Enums.ChillerCompression.WaterCooled : P7Enums.ChillerCompression.AirCooled);
            type.enumRecoolingCircuit = (short)P7Enums.ChillerRecoolingWaterCircuit.OpenCircuit; type.fWaterOutletTemperature = 6f;
            P7Cooling.P7ColdGeneratorComponent generator = unit.NewColdGeneratorCompressionChiller("KU1_G", "Kältemaschine");
            generator.strGeneratorID = "KG1"; generator.strEnergySource = b.BuildingParameters.strEnergySourceIDForElectricalEnergy;
            P7Cooling.P7CircuitPumpComponent Pump(P7Cooling.P7CircuitPumpComponent pump)
            {
                pump.strPumpID = b.NewP7CircuitPump("P_" + pump.strObjectID, "Pumpe").strObjectID;
                pump.bHydraulicBalance = true; pump.enumOperationModePumps = 2;
                return pump;
            }
            Pump(unit.NewPrimaryCircuitPump("KU1_P", "Primärpumpe"));
            if (bCoolingTower)
            {
                P7Cooling.P7CircuitPumpComponent recooling = Pump(unit.NewPrimaryCircuitPump("KU1_R", "Rückkühlpumpe"));
                unit.PrimaryCircuitPumps.Remove(recooling); unit.RecoolingCircuitPumps.Add(recooling);
                recooling.enCircuitType = P0Enums.CircuitType.ColdGenerationRecoolingCircuit;
                unit.ftheta_VL_RKK = 27f; unit.ftheta_RL_RKK = 32f;
            }
            P7Cooling.P7ColdWaterCircuit circuit = b.NewCircuitColdWater("KC1", "Kaltwasserkreis");
            circuit.ftheta_VL = 14f; circuit.ftheta_RL = 18f;
            b.UnitCircuitInterrelation.AddRelation("KU1", "KC1");
            b.NewEmissionColdWater("KE1", "Kühldecke").enumEmissionType = (short)P7Enums.EmissionType.Coldwater16_18_Ceiling;
            P7Cooling.P7EmissionComponent emission = circuit.NewEmission("KC1_E", "Übergabe Büro");
            emission.strEmissionID = "KE1"; emission.strIDLink = "Z1"; emission.bf_c_ce_aux_Standard = true;
            Pump(circuit.NewDistribution("KC1_D", "Verteilung").NewPump("KC1_P", "Kreispumpe")).bPumpControled = true;
            return generator;
        }

        // The office's air-cooled chiller and its pumps use electricity that reaches final and primary energy, in
        // the building and its reference (the run ended in a null reference: nothing counted the cooled zones).
        [Fact]
        public void AnOfficesAirCooledChillerAndItsPumpsUseElectricityThatReachesFinalAndPrimaryEnergy()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            P7Cooling.P7ColdGeneratorComponent chiller = AddChiller(b, false);

            DIN18599Building reference = kernel.CalculateForGEG24(b);
            Assert.NotNull(reference);
            Assert.DoesNotContain(kernel.GetEventHandling().GetArrayErrors(), e => e.strEventCode == "general_error_0001");
            Assert.True(chiller.fQ_C_f_elektr.fValue > 0f);
            Assert.Equal(chiller.fQ_C_f_elektr.fValue, b.FinalEnergyHs.TotalFinalEnergy.Q_f.Q_c.fValue, 0);
            foreach (DIN18599Building building in new[] { b, reference })
                foreach (P1Navigator.P1EnergyTotalValues energy in new[] { building.FinalEnergyHs.TotalFinalEnergy.Q_f, building.PrimaryEnergy.Q_p })
                    Assert.True(energy.Q_c.fValue > 0f && energy.W.Cooling.fValue > 0f);
        }

        // A water-cooled chiller with an open cooling tower uses electricity for its recooling (recooler and pump).
        [Fact]
        public void AWaterCooledChillersCoolingTowerUsesElectricity()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            P7Cooling.P7ColdGeneratorComponent chiller = AddChiller(b, true);

            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);
            Assert.True(chiller.fQ_C_f_R_elektr.fValue > 0f);
            Assert.True(((P7Cooling.P7CircuitPumpComponent)((P7Cooling.P7ColdGenerationUnit)b.UnitCooling["KU1"]).RecoolingCircuitPumps[0]).fQ_Z_d_aux.fValue > 0f);
        }

        // Solar: the house's hot water with a flat-plate collector on standard values in its unit, the storage as bivalent
        // solar storage.
        internal static P58HeatGeneratorSolarComponent AddSolarHotWater(DIN18599Building b)
        {
            AddHotWater(b, false);
            b.NewHeatGeneratorSolar("HS1", "Flachkollektor");
            var solar = (P58HeatGeneratorSolarComponent)Activator.CreateInstance(typeof(P58HeatGeneratorSolarComponent),
                BindingFlags.NonPublic | BindingFlags.Instance, null, new object[] { "WU1_SOL", "Solaranlage", b, "WU1" }, null);
            solar.strGeneratorID = "HS1";
            P8DHWGenerationUnit unit = b.GetUnitDHW("WU1");
            unit.Generators.Insert(0, solar);
            unit.GetStorage("WU1_S").Storage.enumDHWStorageType = (short)P58Enums.HsDHWStorageType.BalancedSolarStorage;
            solar.strLinkedStorageDHWID = "WU1_S";
            return solar;
        }

        // The collector on standard values yields heat through GEG 2024 and lowers the heat the boiler delivers
        // for hot water (the solar tables were empty: the run ended in a null reference).
        [Fact]
        public void GEG24ACollectorOnStandardValuesLowersTheBoilersHotWaterHeat()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building without = SmallHouse(kernel.NewBuilding), b = SmallHouse(kernel.NewBuilding);
            AddHotWater(without, false);
            P58HeatGeneratorSolarComponent solar = AddSolarHotWater(b);
            Assert.NotNull(kernel.CalculateForGEG24(without));
            Assert.NotNull(kernel.CalculateForGEG24(b));
            Assert.True(solar.fQ_w_sol.fValue > 0f);
            float Boiler(DIN18599Building x) => ((P58HeatGeneratorComponent)x.GetUnitDHW("WU1").Generators[x.GetUnitDHW("WU1").Generators.Count - 1]).fQ_outg_w_g.fValue;
            Assert.True(Boiler(b) < Boiler(without));
        }

        // A PV system of 5 kWp on the roof, on standard values, yields electricity (the PV tables were empty).
        [Fact]
        public void GEG24APVSystemOnStandardValuesYieldsElectricity()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            var pv = b.UnitRenewable.NewP9RenewableGeneratorPV("PV1", "PV-Anlage");
            pv.fP_pk_design = 5f; pv.enumOrientation = (short)P0Enums.Orientations.South; pv.fIncline = 30f;
            Assert.NotNull(kernel.CalculateForGEG24(b));
            Assert.True(pv.Q_f_prod_PV.fValue > 0f);
        }

        // With the solar keymark the collector's heat is the renewable heat of GEG 2024's check (its yearly total
        // was never added up, so the check read 0).
        [Fact]
        public void GEG24WithTheKeymarkTheCollectorsHeatIsRenewable()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            P58HeatGeneratorSolarComponent solar = AddSolarHotWater(b);
            b.InputEnEV.Supplement2.bSolarKeymark = true;
            Assert.NotNull(kernel.CalculateForGEG24(b));
            var check = b.ResultsGEG20.Residential.UseOfRenewableEnergies;
            var result = Assert.Single(check.ResultsGEG24HeatGeneration,
                r => r.enumFulfillsGEG65PercentType == EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.SolarThermal);
            float fSolar = Sum(solar.fQ_w_sol);
            Assert.True(fSolar > 0f);
            Assert.Equal(fSolar, result.fQ_outg_renewable, 1);
        }

        // The office supplied by an air handling unit as ReferenceCoolingSystemSetup sets one up: supply and extract
        // fans (SFP 1.5/1.0) for the office's 600 m³/h of outdoor air (4 m³/(m²h)), heat recovery 0.6 without moisture
        // transfer, no humidification, on an air circuit whose emission links the zone; with a heating coil, the emission
        // heats the air and a heat water for AC circuit of the boiler unit feeds the unit's coil.
        internal static P7ACSystemUnit AddAirHandlingUnit(DIN18599Building b, bool bCoil)
        {
            P0Zone z = b.GetZone("Z1");
            z.BoundaryCondition.strUserProfileID = "u01_Single_Office";
            P3ACDomain domain = z.ZoneVentilation.MechanicalVentilationForNonResZone;
            domain.enAirConditioning = bCoil ? P2Enums.AirConditioning.ACTemperaturControlledWithHeatingFunction : P2Enums.AirConditioning.SimpleACWithHeatExchangersWithoutControls;
            domain.enMechanicalVentilationInZone = P2Enums.MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir;
            domain.fVdot_ac_ZUL_Design = domain.fVdot_ac_ABL_Design = 600f;
            P7ACSystemUnit unit = b.NewUnitAC("AC1", "RLT-Anlage");
            unit.enTypeHumidification = P3Enums.HumidificationSystem.NoHumidification;
            unit.enTypeHeatRecovery = P3Enums.HeatRecovery.Recovery_NoTransfer; unit.fHeatRecoveryRate = 0.6f;
            unit.fP_sfp_ZUL = 1.5f; unit.fP_sfp_ABL = 1.0f; unit.bHasConstantVolumeFlow = true;
            unit.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes = true;
            P7AirCircuit circuit = b.NewCircuitAir("AIR1", "Luftkreis");
            b.UnitCircuitInterrelation.AddRelation("AC1", "AIR1");
            P7EmissionComponent emission = circuit.NewEmission("AIR1_E", "Luftauslass Büro");
            emission.strEmissionID = b.NewEmissionAir("AE1", "Luftauslass").strObjectID; emission.strIDLink = "Z1";
            emission.bHasHeatAir = bCoil;
            if (bCoil)
            {
                P5HeatWaterForACCircuit coil = b.NewCircuitHeatWaterAC("HAC1", "Heizregister");
                b.UnitCircuitInterrelation.AddRelation("HU1", "HAC1");
                P5HeatEmissionComponent feed = coil.NewEmissionHeatWaterAC("HAC1_E", "Heizregister RLT");
                feed.strEmissionID = b.NewHeatEmissionAC("HEA1", "Heizregister").strObjectID; feed.strIDLink = "AC1";
            }
            return unit;
        }

        // The office's unit calculates through GEG 2024, building and reference, and the 2018 edition: its fans use
        // (600 · 1.5 + 600 · 1.0) / 3.6 W over 12 h on 250 days, which reach the final energy and, with grid electricity's
        // 1.8, the primary energy, and its humidification demand stays 0 (the 2018 edition ignored the unit on a first
        // calculation, a ventilated zone had no part-3 results, part 3's tables were empty, the fans were booked as humidification).
        [Fact]
        public void AnAirHandlingUnitsFansReachFinalAndPrimaryEnergy()
        {
            float fFans = (600f * 1.5f + 600f * 1.0f) / 3.6f * 12f * 250f / 1000f;
            var kernel = new TalveLio.KernelGEG24();
            var kernel2018 = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = SmallHouse(kernel.NewBuilding), b2018 = SmallHouse(kernel2018.NewBuilding);
            P7ACSystemUnit unit = AddAirHandlingUnit(b, false);
            AddAirHandlingUnit(b2018, false);
            DIN18599Building reference = kernel.CalculateForGEG24(b);
            Assert.NotNull(reference);
            Assert.True(kernel2018.CalculateForDIN18599Ver2018(b2018) >= 0);
            foreach (DIN18599Building x in new[] { b, reference, b2018 })
            {
                Assert.Equal(fFans, x.FinalEnergyHs.TotalFinalEnergy.Q_f.W.Ventilation.fValue, 0);
                Assert.Equal(1.8f * fFans, x.PrimaryEnergy.Q_p.W.Ventilation.fValue, 0);
            }
            Assert.Equal(0f, unit.ResultsEnergy.Annual.fQ_m_ac.fValue);
        }

        // The heat of the unit's heating coil (supply air 18 °C) goes through the heat water for AC circuit to the
        // boiler unit, with the air emission's loss on top.
        [Fact]
        public void AnAirHandlingUnitsHeatingCoilIsFedByTheBoilerUnit()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            AddAirHandlingUnit(b, true).theta_ZUL_setpoint.SetConstantValues(18f);
            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);
            float fCoil = b.GetZone("Z1").P3Results.fQ_V_h_b.fValue;
            Assert.True(fCoil > 0f);
            Assert.InRange(b.GetUnitHeating("HU1").ResultsEnergy.Annual.fQ_h_ac.outg, fCoil, 1.2f * fCoil);
        }

        // Heat pumps: the house heated by an electric heat pump on the standard data (year 2020, flow up to
        // 55 °C) in place of its boiler.
        private static P58HeatGeneratorHeatPumpComponent NewHeatPump(DIN18599Building b, string unitID, P58Enums.HpHeatPumpType type)
        {
            P58HeatGeneratorHeatPump hp = b.NewHeatGeneratorHeatPump("HP_" + unitID, "Wärmepumpe");
            hp.enumHeatPumpType = (short)type; hp.enumHeatPumpDrive = (short)P58Enums.HpHeatPumpDrive.ElectricDriven;
            hp.sGeneratorAge = 2020; hp.ftheta_upper_hp = 55f;
            var pump = (P58HeatGeneratorHeatPumpComponent)Activator.CreateInstance(typeof(P58HeatGeneratorHeatPumpComponent),
                BindingFlags.NonPublic | BindingFlags.Instance, null, new object[] { unitID + "_WP", "Wärmepumpe", b, unitID }, null);
            pump.strGeneratorID = hp.strObjectID; pump.strEnergySource = "id_Electrical";
            P58GenerationUnit unit = (P58GenerationUnit)b.GetUnitHeating(unitID) ?? b.GetUnitDHW(unitID);
            unit.Generators.Clear();
            unit.Generators.Add(pump);
            return pump;
        }

        private static float Sum(P0MonthlyValue pValue)
        {
            float f = 0f;
            foreach (float x in pValue.fValues)
                f += x;
            return f;
        }

        // An air/water heat pump heats the house through GEG 2024 (more than half of the heat, the rest is the
        // backup's), on less electricity than the heat it delivers, and a second calculation gives the same
        // electricity (no tables: the run ended in a null reference; then the unit did not reset its heat pump,
        // whose sums doubled on every pass, and the standard outputs were taken as kW).
        [Fact]
        public void AnAirWaterHeatPumpHeatsTheHouse()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            P58HeatGeneratorHeatPumpComponent pump = NewHeatPump(b, "HU1", P58Enums.HpHeatPumpType.AirToWater);
            Assert.NotNull(kernel.CalculateForGEG24(b));
            Assert.Empty(kernel.GetEventHandling().GetArrayErrors());
            float fElectricity = Sum(pump.fQ_h_f);
            Assert.True(Sum(pump.fQ_outg_h_WP) > 0.5f * Sum(pump.fQ_outg_h_g));
            Assert.InRange(fElectricity, 1f, Sum(pump.fQ_outg_h_WP));
            Assert.NotNull(kernel.CalculateForGEG24(b));
            Assert.Equal(fElectricity, Sum(pump.fQ_h_f), 0);
        }

        // The heating heat pump linked to the hot-water unit heats the hot water, and its electricity for it
        // is in the final energy for hot water (the hot-water unit did not name the heating unit).
        [Fact]
        public void TheHeatingHeatPumpHeatsTheLinkedHotWater()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            AddHotWater(b, false);
            b.GetUnitDHW("WU1").Generators.Clear();
            P58HeatGeneratorHeatPumpComponent pump = NewHeatPump(b, "HU1", P58Enums.HpHeatPumpType.AirToWater);
            pump.strLinkedDHWUnitID = "WU1"; pump.bIntegratedBackupSystemDHW = true;
            Assert.NotNull(kernel.CalculateForGEG24(b));
            Assert.True(Sum(pump.fQ_outg_w_WP) > 0.5f * Sum(pump.fQ_outg_w_g));
            Assert.InRange(Sum(pump.fQ_w_f), 1f, b.FinalEnergy.TotalFinalEnergy.Q_f.Q_w.fValue);
        }

        // A heat pump of the hot-water unit heats it (its nominal output stayed 0, the backup heated all).
        [Fact]
        public void AHeatPumpOfTheHotWaterUnitHeatsIt()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            AddHotWater(b, false);
            P58HeatGeneratorHeatPumpComponent pump = NewHeatPump(b, "WU1", P58Enums.HpHeatPumpType.AirToWater);
            Assert.NotNull(kernel.CalculateForGEG24(b));
            Assert.True(Sum(pump.fQ_outg_w_WP) > 0.5f * Sum(pump.fQ_outg_w_g));
        }

        // A brine/water heat pump with the manufacturer's own data (B0/W35 and B0/W55, output relative to its
        // nominal output) calculates (the calculator read its flat data, which stayed empty).
        [Fact]
        public void ABrineWaterHeatPumpWithItsOwnDataCalculates()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            P58HeatGeneratorHeatPumpComponent pump = NewHeatPump(b, "HU1", P58Enums.HpHeatPumpType.BrineToWater);
            var hp = (P58HeatGeneratorHeatPump)pump.Generator;
            hp.bDataPerBin_Standard = false; hp.bOutputCapacityIsRelative = true;
            var data = new P58HeatGeneratorHeatPumpDataClass { enumDataClassType = (short)P58Enums.HpHeatPumpDataClassType.SingleStage_HeatingOnly };
            data.DataPerBin.Add(new P58HeatGeneratorHeatPumpDataPerBin { ftheta_source_i = 0f, ftheta_sink_i = 35f, fCOP_w_t_i = 4.5f, fPhi_g_rel_i = 1f });
            data.DataPerBin.Add(new P58HeatGeneratorHeatPumpDataPerBin { ftheta_source_i = 0f, ftheta_sink_i = 55f, fCOP_w_t_i = 3f, fPhi_g_rel_i = 0.92f });
            hp.DataClasses.Add(data);
            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);
            Assert.InRange(Sum(pump.fQ_h_f), 1f, Sum(pump.fQ_outg_h_WP));
        }

        // EnEV 2013 sets the PV of the heat pump house against its electricity: its primary energy falls against the
        // same house without PV (the 2011 edition set it only against sources of the renewable category, which none
        // is, and credited nothing).
        [Fact]
        public void EnEV13CreditsThePVOfTheHeatPumpHouse()
        {
            var kernel = new VelvaFen.KernelEnEV13();
            DIN18599Building without = SmallHouse(kernel.NewBuilding), b = SmallHouse(kernel.NewBuilding);
            NewHeatPump(without, "HU1", P58Enums.HpHeatPumpType.AirToWater);
            NewHeatPump(b, "HU1", P58Enums.HpHeatPumpType.AirToWater);
            var pv = b.UnitRenewable.NewP9RenewableGeneratorPV("PV1", "PV-Anlage");
            pv.fP_pk_design = 5f; pv.enumOrientation = (short)P0Enums.Orientations.South; pv.fIncline = 30f;
            Assert.NotNull(kernel.CalculateForEnEV13(without));
            Assert.NotNull(kernel.CalculateForEnEV13(b));
            Assert.True(b.PrimaryEnergy.Q_p.fValue < without.PrimaryEnergy.Q_p.fValue - 1000f);
        }

        // The 2018 edition's self-use method (DIN V 18599-9) calculates the heat pump house with its PV: the primary
        // energy bought falls against the house without PV and the PV fed in is booked (the part-9 tables of the
        // method were empty: the run ended in the kernel's error; the PV not used at once missed the feed-in carrier).
        [Fact]
        public void Navigator2018SelfUseCreditsThePVAndBooksWhatIsFedIn()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building without = SmallHouse(kernel.NewBuilding), b = SmallHouse(kernel.NewBuilding);
            NewHeatPump(without, "HU1", P58Enums.HpHeatPumpType.AirToWater);
            NewHeatPump(b, "HU1", P58Enums.HpHeatPumpType.AirToWater);
            var pv = b.UnitRenewable.NewP9RenewableGeneratorPV("PV1", "PV-Anlage");
            pv.fP_pk_design = 5f; pv.enumOrientation = (short)P0Enums.Orientations.South; pv.fIncline = 30f;
            b.UnitRenewable.bCalculateSelfUse = true;
            Assert.True(kernel.CalculateForDIN18599Ver2018(without) >= 0);
            Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);
            Assert.Empty(kernel.GetEventHandling().GetArrayErrors());
            Assert.True(b.PrimaryEnergy.Q_p_in.fValue < without.PrimaryEnergy.Q_p_in.fValue);
            Assert.True(b.PrimaryEnergy.Q_p_out.fValue > 0f);
        }

        // The air/water heat pump on standard data heats the house through the 2025 edition on less electricity
        // than its heat, and the electricity reaches final and primary energy (annex C's data were empty and never
        // reached the calculator: the run ended in a null reference; the heat pump ran 0 days and took the
        // combined-operation branch, which gave NaN).
        [Fact]
        public void Navigator2025AnAirWaterHeatPumpOnStandardDataHeatsTheHouse()
        {
            var kernel = new BeldeRen.KernelNavigator2025();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            P58HeatGeneratorHeatPumpComponent pump = NewHeatPump(b, "HU1", P58Enums.HpHeatPumpType.AirToWater);
            Assert.True(kernel.CalculateForDIN18599Ver2025(b) >= 0);
            float fElectricity = Sum(pump.fQ_h_f);
            Assert.InRange(fElectricity, 1f, Sum(pump.fQ_outg_h_WP));
            Assert.Equal(fElectricity, b.FinalEnergyHs.TotalFinalEnergy.Q_f_in.fValue, 0);
            Assert.True(b.PrimaryEnergy.Q_p.fValue > fElectricity);
        }

        // The same heat pump linked to the hot-water unit heats the hot water through the 2025 edition on less
        // electricity than that heat.
        [Fact]
        public void Navigator2025TheHeatingHeatPumpHeatsTheLinkedHotWater()
        {
            var kernel = new BeldeRen.KernelNavigator2025();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            AddHotWater(b, false);
            b.GetUnitDHW("WU1").Generators.Clear();
            P58HeatGeneratorHeatPumpComponent pump = NewHeatPump(b, "HU1", P58Enums.HpHeatPumpType.AirToWater);
            pump.strLinkedDHWUnitID = "WU1"; pump.bIntegratedBackupSystemDHW = true;
            Assert.True(kernel.CalculateForDIN18599Ver2025(b) >= 0);
            Assert.InRange(Sum(pump.fQ_w_f), 1f, Sum(pump.fQ_outg_w_WP));
        }

        // The collector on standard values yields heat through the 2025 edition's hourly method (its hourly
        // irradiance and collector tables were empty: the run ended in a null reference).
        [Fact]
        public void Navigator2025ACollectorOnStandardValuesYieldsHeat()
        {
            var kernel = new BeldeRen.KernelNavigator2025();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            P58HeatGeneratorSolarComponent solar = AddSolarHotWater(b);
            Assert.True(kernel.CalculateForDIN18599Ver2025(b) >= 0);
            Assert.True(Sum(solar.fQ_w_sol) > 0f);
        }

        // The same collector yields heat through the 2007 edition, which reads the same hourly tables.
        [Fact]
        public void Navigator2007ACollectorOnStandardValuesYieldsHeat()
        {
            var kernel = new BeldeRen.KernelNavigator();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            P58HeatGeneratorSolarComponent solar = AddSolarHotWater(b);
            Assert.True(kernel.StartCalculationAccordingDINV18599(b) >= 0);
            Assert.True(Sum(solar.fQ_w_sol) > 0f);
        }

        // The office with its lighting calculates through the 2025 edition (its ventilation took the zone's first
        // lighting domain by position, which the model's table did not answer: the run ended in general_error_0001).
        [Fact]
        public void Navigator2025CalculatesTheOfficeWithItsLighting()
        {
            var kernel = new BeldeRen.KernelNavigator2025();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            AddOfficeLighting(b, true);
            Assert.True(kernel.CalculateForDIN18599Ver2025(b) >= 0);
            Assert.DoesNotContain(kernel.GetEventHandling().GetArrayErrors(), e => e.strEventCode == "general_error_0001");
            Assert.True(b.FinalEnergyHs.TotalFinalEnergy.Q_f.Q_l.fValue > 0f);
        }

        // The office with lighting written to its file and read back calculates the same lighting through GEG 2024
        // (the lighting domain wrote only the IDs of its lighting and control, which came back unlinked: the run
        // ended in a null reference).
        [Fact]
        public void TheOfficesLightingReadBackFromItsFileIsCalculatedAsBefore()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            AddOfficeLighting(b, false);
            Assert.NotNull(kernel.CalculateForGEG24(b));
            var io = new DIN18599IO.IO();
            var file = new System.IO.MemoryStream();
            Assert.True(io.WriteObjectToStream(file, b, true));
            file.Position = 0;
            var read = (DIN18599Building)io.ReadObjectFromStream(file, true);
            read.AdditionalInterfaces = b.AdditionalInterfaces;

            Assert.NotNull(kernel.CalculateForGEG24(read));
            Assert.True(b.FinalEnergyHs.TotalFinalEnergy.Q_f.Q_l.fValue > 0f);
            Assert.Equal(b.FinalEnergyHs.TotalFinalEnergy.Q_f.Q_l.fValue, read.FinalEnergyHs.TotalFinalEnergy.Q_f.Q_l.fValue, 1);
        }

        // EnEV 2007 calculates the office with lighting; its reference building, a clone, lights it with the
        // reference's fluorescent tubes, more than the office's LEDs (the clone's lighting domains came back unlinked).
        [Fact]
        public void EnEV07CalculatesTheOfficesLighting()
        {
            var kernel = new IxroVex.KernelEnEV07();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            AddOfficeLighting(b, false);
            DIN18599Building reference = kernel.CalculateForEnEV(b);
            Assert.NotNull(reference);
            Assert.True(b.FinalEnergy.TotalFinalEnergy.Q_f.Q_l.fValue > 0f);
            Assert.True(reference.FinalEnergy.TotalFinalEnergy.Q_f.Q_l.fValue > b.FinalEnergy.TotalFinalEnergy.Q_f.Q_l.fValue);
        }

        // EnEV 2007 calculates the office with an air handling unit; the reference building's unit serves the zone
        // with the reference fans (SFP 1.5/1.0, as the office's), so they use what the office's fans use (the zone
        // pointed at the deleted unit; linked, the reference unit moved no air).
        [Fact]
        public void EnEV07GivesTheReferenceOfTheOfficeWithAnAirHandlingUnitFanEnergy()
        {
            var kernel = new IxroVex.KernelEnEV07();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            AddAirHandlingUnit(b, false);
            DIN18599Building reference = kernel.CalculateForEnEV(b);
            Assert.NotNull(reference);
            Assert.True(b.FinalEnergy.TotalFinalEnergy.Q_f.W.Ventilation.fValue > 0f);
            Assert.Equal(b.FinalEnergy.TotalFinalEnergy.Q_f.W.Ventilation.fValue, reference.FinalEnergy.TotalFinalEnergy.Q_f.W.Ventilation.fValue, 0);
        }

        // The floor's ground value (steady coefficient L_s, DIN EN ISO 13370), which the 2007 and 2011 editions ask
        // for in a cooled zone.
        internal static void SetGroundValue(DIN18599Building b)
        {
            P0ConstructionElement floor = b.GetZone("Z1").GetConstructionElement("Boden");
            floor.HeatTransferToGroundProperty = new P2HeatingCooling.P2HeatTransmissionCoefficientDIN13370 { fL_s = 44.1f };
            floor.HeatTransferToGroundProperty_ReferenceBuilding = new P2HeatingCooling.P2HeatTransmissionCoefficientDIN13370 { fL_s = 44.1f };
        }

        // The cooled office calculates its chiller and pumps through the 2007 edition (its part-load table was empty).
        [Fact]
        public void Navigator2007CalculatesTheOfficesChiller()
        {
            var kernel = new BeldeRen.KernelNavigator();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            P7Cooling.P7ColdGeneratorComponent chiller = AddChiller(b, false);
            SetGroundValue(b);

            Assert.True(kernel.StartCalculationAccordingDINV18599(b) >= 0);
            Assert.DoesNotContain(kernel.GetEventHandling().GetArrayErrors(), e => e.strEventCode == "general_error_0001");
            Assert.True(chiller.fQ_C_f_elektr.fValue > 0f);
            Assert.True(b.FinalEnergy.TotalFinalEnergy.Q_f.W.Cooling.fValue > 0f);
        }

        // An air handling unit that heats, cools and humidifies the office with electric steam calculates through
        // GEG 2024, the steam's electricity in the final energy (the table of the steam generation was empty).
        [Fact]
        public void GEG24CalculatesAnAirHandlingUnitWithSteamHumidification()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            P7ACSystemUnit unit = AddAirHandlingUnit(b, true);
            unit.enTypeHumidification = P3Enums.HumidificationSystem.Steam;
            P3ACDomain domain = b.GetZone("Z1").ZoneVentilation.MechanicalVentilationForNonResZone;
            domain.enAirConditioning = P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction;
            domain.bHasHumidification = true;
            SetGroundValue(b);

            Assert.NotNull(kernel.CalculateForGEG24(b));
            Assert.True(unit.ResultsEnergy.Annual.fQ_m_ac.f > 0f);
            Assert.Equal(unit.ResultsEnergy.Annual.fQ_m_ac.f, b.FinalEnergyHs.TotalFinalEnergy.Q_f.Q_st_ac.fValue, 0);
        }

        // EnEV 2009's reference building of the cooled office cools with its reference chiller, which uses
        // electricity (the reference chiller's kind had no case in the calculation).
        [Fact]
        public void EnEV09TheReferenceOfTheCooledOfficeUsesElectricityForItsChiller()
        {
            var kernel = new BrivaLio.KernelEnEV09();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            AddChiller(b, false);
            SetGroundValue(b);

            DIN18599Building reference = kernel.CalculateForEnEV09(b);
            Assert.NotNull(reference);
            Assert.True(reference.FinalEnergy.TotalFinalEnergy.Q_f.Q_c.fValue > 0f);
        }

        // The 2011 edition sums the lighting of both domains of the office into its zone (the zone kept the last
        // domain's only).
        [Fact]
        public void Navigator2011CountsBothLightingDomainsOfTheOfficeInItsZone()
        {
            var kernel = new BeldeRen.KernelNavigator2011();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            P4Lighting.P4LightingDomain first = AddOfficeLighting(b, false);
            first.fA = 75f;
            var second = new P4Lighting.P4LightingDomain("LD2", "Büro 2") { fA = 75f, enumRoomIndex = 1, fk_AL = 1.25f, fh_Br = 0.9f, fh_St = 2.4f,
                ArtificialLighting = first.ArtificialLighting, LightingControl = first.LightingControl };
            P0Zone z = b.GetZone("Z1");
            z.LightingDomains.Add(second.strObjectID, second);

            Assert.True(kernel.CalculateForDIN18599Ver2011(b) >= 0);
            float fFirst = first.ResultsParameterLightingDomain.ResultEnergy.Q_l_b.fValue, fSecond = second.ResultsParameterLightingDomain.ResultEnergy.Q_l_b.fValue;
            Assert.True(fFirst > 0f && fSecond > 0f);
            Assert.Equal(fFirst + fSecond, z.P4LightingResults.Q_l_b.fValue, 0);
            Assert.Equal(fFirst + fSecond, z.NetEnergy.Q_l_b.fValue, 0);
        }

        // The cooled office's roof taken by Fx as a wall to an Abseite (a space under the roof at 35 °C in summer)
        // brings the same heat into the cooling as a ceiling to an unheated attic (the Abseite brought none).
        [Fact]
        public void AnAbseiteWallHeatsTheCooledOfficeLikeACeilingToAnUnheatedAttic()
        {
            var fQ_c = new float[2];
            foreach (P2Enums.ConstructionElementType type in new[] { P2Enums.ConstructionElementType.Ceiling_2_UnheatedAttic, P2Enums.ConstructionElementType.Wall_Ceiling_2_Abseite })
            {
                var kernel = new BeldeRen.KernelNavigator2018();
                DIN18599Building b = SmallHouse(kernel.NewBuilding);
                AddChiller(b, false);
                b.GetZone("Z1").GetConstructionElement("Dach").Fx.enumConstructionElementType = (short)type;

                Assert.True(kernel.CalculateForDIN18599Ver2018(b) >= 0);
                fQ_c[type == P2Enums.ConstructionElementType.Wall_Ceiling_2_Abseite ? 1 : 0] = b.GetZone("Z1").NetEnergy.Q_c_b.fValue;
            }
            Assert.True(fQ_c[0] > 0f);
            Assert.Equal(fQ_c[0], fQ_c[1], 1);
        }

        // Hourly test reference year temperatures whose lowest value is -0.5 °C: the hours are sorted into the
        // temperature classes of DIN V 18599-5 appendix B, the rounded -0.5 °C in the column of -1 °C.
        [Fact]
        public void HeatPumpWeatherDataSortsAllHoursWhenTheLowestTemperatureIsMinusAHalfDegree()
        {
            float[] hourly = new float[8760];
            for (int hour = 0; hour < 8760; hour++)
            {
                hourly[hour] = 10f;
            }
            hourly[100] = -0.5f;
            var climate = new DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ClimaticZoneHeatPumpData();

            new SyraTia.P58Calculator2018.P58Calc2018AppB(new BeldeRen.AdditionalInterfaces()).PrepareWeatherDataFromTry(hourly, climate);

            float hours = 0f;
            foreach (float[] monthly in climate.HoursPerMonthAndTemperatureClass)
            {
                foreach (float value in monthly)
                {
                    hours += value;
                }
            }
            Assert.Equal(8760f, hours, 1);
            Assert.True(climate.HoursPerMonthAndTemperatureClass[1][0] > 0f);
        }

        // A zone whose user profile carries a standard profile's ID in other letter case, as an older database
        // edition spelt it, is bound to the current standard profile and calculates as the house does, through
        // the 2025 and the 2018 edition.
        [Fact]
        public void AZonesProfileIDInOtherLetterCaseIsBoundToTheStandardProfile()
        {
            void Check(DIN18599Building b, Func<DIN18599Building, short> calculate)
            {
                b.GetZone("Z1").BoundaryCondition.strUserProfileID = "W01_ResidentialBuilding_EFH";
                Assert.True(calculate(b) >= 0);
                Assert.Equal("w01_ResidentialBuilding_EFH", b.GetZone("Z1").BoundaryCondition.strUserProfileID);
                AssertPlausibleNetEnergy(b);
            }
            var kernel2025 = new BeldeRen.KernelNavigator2025();
            Check(SmallHouse(kernel2025.NewBuilding), kernel2025.CalculateForDIN18599Ver2025);
            var kernel2018 = new BeldeRen.KernelNavigator2018();
            Check(SmallHouse(kernel2018.NewBuilding), kernel2018.CalculateForDIN18599Ver2018);
        }

        // A wood boiler heating the house and a second one heating its water: GEG 2024's report names biomass for
        // heating and for hot water (the second boiler's entry reset the heating flag).
        [Fact]
        public void GEG24ReportsBiomassForHeatingAndHotWaterFromTwoWoodBoilers()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            AddHotWater(b, false);
            ((P58HeatGeneratorComponent)b.GetUnitHeating("HU1").Generators[0]).strEnergySource = "id_Wood";
            ((P58HeatGeneratorComponent)b.GetUnitDHW("WU1").Generators[0]).strEnergySource = "id_Wood";
            Assert.NotNull(kernel.CalculateForGEG24(b));
            var renewables = b.ResultsGEG20.Residential.UseOfRenewableEnergies;
            Assert.True(renewables.bSupplement2Fulfilled);
            Assert.True(renewables.ResultsGEG24.bSimpleBiomassHeating);
            Assert.True(renewables.ResultsGEG24.bSimpleBiomassDHW);
        }

        // The office with an air handling unit heating it, and a second, residential zone heated by radiators:
        // GModG 2026's reference building heats the residential zone on the temperatures of its residential
        // generator, 55/45 °C (its circuit took the 70/55 °C meant for the unit's coil).
        [Fact]
        public void GModG26HeatsTheResidentialZoneOfAMixedBuildingOnItsGeneratorsTemperatures()
        {
            var kernel = new VelsaNex.KernelGModG26();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            AddAirHandlingUnit(b, true);
            foreach (P0Geometry g in new[] { b.InputEnEV.GeometryHeatSupply, b.InputEnEV.GeometryDHWSupply })
            { g.fL = 10f; g.fB = 8f; g.fh_G = 2.5f; g.sn_G = 2; g.fA_NGF = 150f; }
            P0Zone z = b.NewZone("Z2", "Wohnen");
            z.Geometry.fA_NGF = 150f; z.Geometry.fV_e = 600f; z.Geometry.fV_design = 450f; z.Geometry.fh_G = 2.5f; z.Geometry.sn_G = 2;
            z.BoundaryCondition.strUserProfileID = "w01_ResidentialBuilding_EFH";
            z.ZoneVentilation.enumAirTightness = (short)P2Enums.AirTightness.Category_II;
            P58EmissionComponent emission = b.GetCircuitHeatWater("HC1").NewEmissionHeatWater("HC1_E2", "Übergabe Wohnen");
            emission.strEmissionID = "HE1"; emission.strIDLink = "Z2";

            DIN18599Building reference = kernel.CalculateForGModG26(b);
            Assert.NotNull(reference);
            var generator = (P58HeatGeneratorDistrictComponent)reference.GetUnitHeating("GModG_HeatingUnit_Residential_Central").Generators[0];
            P5HeatWaterCircuit circuit = reference.GetCircuitHeatWater("GModG_HeatCircuit_Residential_Central");
            Assert.Equal(55f, generator.ftheta_VA);
            Assert.Equal(generator.ftheta_VA, circuit.ftheta_VA);
            Assert.Equal(generator.ftheta_RA, circuit.ftheta_RA);
        }

        // A host's own event handler, as IDIN18599EventHandling alone: it notes the event code of each call.
        private class HostEvents : RealProxy
        {
            internal readonly List<string> Codes = new List<string>();
            internal HostEvents() : base(typeof(DIN18599EventHandling.IDIN18599EventHandling)) { }
            public override IMessage Invoke(IMessage msg)
            {
                var call = (IMethodCallMessage)msg;
                Codes.Add(call.MethodName + " " + call.Args[4]);
                return new ReturnMessage(null, null, 0, call.LogicalCallContext, call);
            }
        }

        // Every kernel takes a host's own event handler (the cast to EventHandling threw) and passes it the
        // warnings and errors of its calculators.
        [Fact]
        public void EveryKernelPassesItsEventsToTheHostsOwnHandler()
        {
            foreach (object kernel in new object[] { new BeldeRen.KernelNavigator(), new BeldeRen.KernelNavigator2011(), new BeldeRen.KernelNavigator2018(),
                new BeldeRen.KernelNavigator2025(), new IxroVex.KernelEnEV07(), new BrivaLio.KernelEnEV09(), new VelvaFen.KernelEnEV13(), new TalveLio.KernelGEG20(),
                new TalveLio.KernelGEG23(), new TalveLio.KernelGEG24(), new VelsaNex.KernelGModG26(), new CalreBex.NavigatorQNG() })
            {
                var host = new HostEvents();
                kernel.GetType().GetMethod("ReplaceEventHandler").Invoke(kernel, new[] { host.GetTransparentProxy() });
                var events = (DIN18599EventHandling.EventHandling)kernel.GetType().GetMethod("GetEventHandling").Invoke(kernel, null);
                events.TriggerWarning(1, "W1");
                Assert.Throws<DIN18599EventHandling.DIN18599InternalException>(() => events.TriggerError(1, "E1", true));
                Assert.Equal(new[] { "TriggerWarning W1", "TriggerError E1" }, host.Codes);
            }
        }

        // A material of the host's own, which cannot be serialized.
        private class HostMaterial : LCA.LCAMaterial { }

        // EnEV 2007 on a building that cannot be copied for its reference building (it holds the host's own
        // material): the kernel reports the failed copy and returns null (it used the null copy).
        [Fact]
        public void EnEV07ReportsABuildingThatCannotBeCopied()
        {
            var kernel = new IxroVex.KernelEnEV07();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            b.GetZone("Z1").BoundaryCondition.strUserProfileID = "u01_Single_Office";
            b.theAdditionalInputLCA.Materials.Add(new HostMaterial());

            Assert.Null(kernel.CalculateForEnEV(b));
            Assert.Contains(kernel.GetEventHandling().GetArrayErrors(), e => e.strAdditionalInfo == "Fehler beim Klonen des Gebäudes aufgetreten");
        }

        // A 100 m² office zone Z2 that takes the house's floor, so that it lies under zone Z1.
        private static void AddOfficeUnderTheHouse(DIN18599Building b, string name)
        {
            P0Zone z = b.NewZone("Z2", name);
            z.Geometry.fA_NGF = 100f; z.Geometry.fV_e = 400f; z.Geometry.fV_design = 300f; z.Geometry.fh_G = 3f; z.Geometry.sn_G = 1;
            z.BoundaryCondition.strUserProfileID = "u01_Single_Office";
            P0ConstructionElement floor = b.GetZone("Z1").GetConstructionElement("Boden");
            b.GetZone("Z1").ConstructionElements.Remove("Boden");
            z.ConstructionElements.Add("Boden", floor);
            floor.strAdjacentZoneID1 = "Z2";
        }

        // Supplement 2 of a building with a residential and an office zone, by a calculator whose interfaces hold
        // no event handler: it ends in false (the run went on without a result and ended in a null reference).
        [Fact]
        public void Supplement2EndsAMixedBuildingInFalse()
        {
            var kernel = new BrivaLio.KernelEnEV09();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            AddOfficeUnderTheHouse(b, "Büro");
            var calculator = new FenraRio.CalculationEnEV09.Supplement2CalculatorEnEV09();
            calculator.InitFenraRio(new BeldeRen.AdditionalInterfaces(), null, kernel);

            Assert.False(calculator.CalculateSupplement2(b));
            Assert.True(b.ResultsEnEV09.Residential.fA > 0f && b.ResultsEnEV09.NonResidential.fA > 0f);
        }

        // The office on its own copy of the single-office profile, on the simplified method for an office building:
        // the extension check of GEG 2020, 2023 and 2024 calculates on the standard profile and gives the zone its
        // own profile back (it kept the standard one after a successful check).
        [Fact]
        public void TheExtensionCheckGivesTheZoneItsOwnProfileBack()
        {
            var geg20 = new TalveLio.KernelGEG20();
            var geg23 = new TalveLio.KernelGEG23();
            var geg24 = new TalveLio.KernelGEG24();
            foreach (var (newBuilding, check) in new (Func<string, string, DIN18599Building>, Func<DIN18599Building, bool>)[] {
                (geg20.NewBuilding, b => geg20.CalculateHeatTransferCoefficientForExtensionOfBuilding(b, false)),
                (geg23.NewBuilding, b => geg23.CalculateHeatTransferCoefficientForExtensionOfBuilding(b, false)),
                (geg24.NewBuilding, b => geg24.CalculateHeatTransferCoefficientForExtensionOfBuilding(b, false)) })
            {
                DIN18599Building b = SmallHouse(newBuilding);
                var profile = b.GetUserProfile("u01_Single_Office").CloneThis();
                profile.strObjectID = "Buero";
                b.AddUserProfile(profile);
                b.GetZone("Z1").BoundaryCondition.strUserProfileID = "Buero";
                b.InputEnEV.bApplyIfPossibleSimplifiedCalculationForNRBuildings = true;
                b.InputEnEV.enumBuildingTypesForSimplifiedCalculation = (short)EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuilding;

                Assert.True(check(b));
                Assert.True(b.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied);
                Assert.Equal("Buero", b.GetZone("Z1").BoundaryCondition.strUserProfileID);
            }
        }

        // A wood boiler beside a heat pump in one unit, the hybrid confirmed: GEG 2024's check rates the boiler on
        // its biomass (the biomass check reported false, so the hybrid search overwrote it).
        [Fact]
        public void GEG24RatesAWoodBoilerBesideAHeatPumpOnItsBiomass()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            NewHeatPump(b, "HU1", P58Enums.HpHeatPumpType.AirToWater);
            P58HeatGeneratorBoilerComponent boiler = NewBoiler(b, "HU1_B");
            boiler.strEnergySource = "id_Wood";
            b.GetUnitHeating("HU1").Generators.Add(boiler);
            b.InputEnEV.Supplement2.bGEG24HybridHeatPumpFulfillsRequirement = true;
            Assert.NotNull(kernel.CalculateForGEG24(b));
            var result = Assert.Single(b.ResultsGEG20.Residential.UseOfRenewableEnergies.ResultsGEG24HeatGeneration, r => r.strGeneratorID == "HU1_B");
            Assert.Equal(EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.Biomass, result.enumFulfillsGEG65PercentType);
        }

        // A zero patch of 10 m² beside the house's envelope, an element not to be considered for the GEG: GEG 2024's
        // H_T' leaves it out of the envelope area (the check let every element in).
        [Fact]
        public void GEG24LeavesAnElementNotToBeConsideredOutOfTheEnvelopeArea()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            b.NewConstruction("C_Null", "Null", 1f);
            var patch = new P0ConstructionElement(b, "Null", "Nullfläche");
            b.GetZone("Z1").ConstructionElements.Add("Null", patch);
            patch.strAdjacentZoneID1 = "Z1"; patch.ConstructionID = "C_Null"; patch.fA = 10f; patch.enAdjacentTo = P2Enums.AdjacentTo.ZoneOutside;
            patch.enOrientation = P0Enums.Orientations.North; patch.enIncline = P0Enums.Inclines.Incline_90;
            patch.enEnEV09ConstructionElementType = EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV;
            patch.Fx.enumConstructionElementType = (short)P2Enums.ConstructionElementType.Wall_Window_Ceiling_2_Outside;

            Assert.NotNull(kernel.CalculateForGEG24(b));
            Assert.Equal(120f + 20f + 90f + 80f, b.ResultsGEG20.Residential.fA, 1);
        }

        // The office's final energy in EnEV 2009 is its carriers' final energy, each counted once, in the building
        // and, with a second office zone on the same boiler, in its reference building (the zone's totals were
        // added beside the carriers'; and each zone added its carriers' sums over the zones so far).
        [Fact]
        public void EnEV09CountsTheOfficesFinalEnergyOncePerCarrier()
        {
            foreach (bool bTwoZones in new[] { false, true })
            {
                var kernel = new BrivaLio.KernelEnEV09();
                DIN18599Building b = SmallHouse(kernel.NewBuilding);
                b.GetZone("Z1").BoundaryCondition.strUserProfileID = "u01_Single_Office";
                if (bTwoZones)
                {
                    AddOfficeUnderTheHouse(b, "Büro 2");
                    P58EmissionComponent emission = b.GetCircuitHeatWater("HC1").NewEmissionHeatWater("HC1_E2", "Übergabe Büro 2");
                    emission.strEmissionID = "HE1"; emission.strIDLink = "Z2";
                }

                DIN18599Building reference = kernel.CalculateForEnEV09(b);
                Assert.NotNull(reference);
                foreach (var (results, carriers) in new[] { (b.ResultsEnEV09.NonResidential.FinalEnergy_Exist, b.ResultsEnEV09.NonResidential.htFinalEnergyByEnergySource_Exist),
                    (reference.ResultsEnEV09.NonResidential.FinalEnergy_Reference, reference.ResultsEnEV09.NonResidential.htFinalEnergyByEnergySource_Reference) })
                {
                    float fValue = 0f, fHeating = 0f;
                    foreach (EnEV.ResultsEnEVEnergySummaryFinalEnergy carrier in carriers.Values)
                    {
                        fValue += carrier.fValue; fHeating += carrier.Heating.fValue;
                    }
                    Assert.True(fHeating > 0f);
                    Assert.Equal(fValue, results.fValue, 0);
                    Assert.Equal(fHeating, results.fHeating, 0);
                }
            }
        }

        // Two boilers on biogas with a bio share of 60 % heat the house side by side: GEG 2024's report gives the
        // biogas share of their heat, 0.6 (the shares of the boilers were added up to 1.2).
        [Fact]
        public void GEG24GivesTheBiogasShareOfTwoBiogasBoilers()
        {
            var kernel = new TalveLio.KernelGEG24();
            DIN18599Building b = SmallHouse(kernel.NewBuilding);
            b.GetEnergySource("id_Biomass_BioGas").fa_bio = 0.6f;
            P5HeatGenerationUnit unit = b.GetUnitHeating("HU1");
            unit.Generators.Add(NewBoiler(b, "HU1_B2"));
            unit.enumMultiGeneratorPrinciple = (short)P58Enums.HgMultiGeneratorPrinciple.Parallel;
            foreach (P58HeatGeneratorComponent boiler in unit.Generators)
                boiler.strEnergySource = "id_Biomass_BioGas";

            Assert.NotNull(kernel.CalculateForGEG24(b));
            var renewables = b.ResultsGEG20.Residential.UseOfRenewableEnergies;
            Assert.Equal(2, renewables.ResultsGEG24HeatGeneration.FindAll(r => r.fQ_outg_h > 0f).Count);
            Assert.True(renewables.ResultsGEG24.bSimpleResult);
            Assert.Equal(0.6f, renewables.ResultsGEG24.fSimpleBiogasBiooilRatioHeating, 3);
        }
    }
}
