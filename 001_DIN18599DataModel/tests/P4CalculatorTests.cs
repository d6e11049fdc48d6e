using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;
using Xunit;

namespace DIN18599DataModel.Tests
{
    // The lighting part (DIN V 18599-4) as the 2018, 2025 and EnEV 2013 kernels create its calculator.
    public class P4CalculatorTests
    {
        [Fact]
        public void MaintenanceFactorOfTheProfileSetsTheConstantIlluminanceFactor()
        {
            var interfaces = new BeldeRen.AdditionalInterfaces();
            var building = new DIN18599Building("B1", "Büro", interfaces);
            P0Zone zone = building.NewZone("Z1", "Büro und Küche");
            zone.ResultsParameterZone.bIsNonResidentialZone = true;
            var office = NewDomain(zone, "L1", "u01_single_office");
            var kitchen = NewDomain(zone, "L2", "u14_kitchen_in_nonresidental_buildings");

            new SyraTia.P4Calculator2018.P4Calc2018(interfaces).CheckLightingDomainAndGetParameters(building, zone);

            // Table F.5: WF 0.8 (kitchens 0.6); Gl. (36): F_KL = 1 - 0.5 * C_KLR * (1 - WF)
            Assert.Equal(0.8f, office.ResultsParameterLightingDomain.fWF, 4);
            Assert.Equal(0.9f, office.ResultsParameterLightingDomain.fF_KL, 4);
            Assert.Equal(0.6f, kitchen.ResultsParameterLightingDomain.fWF, 4);
            Assert.Equal(1.33f, kitchen.ResultsParameterLightingDomain.fk_WF, 4);
            Assert.Equal(0.8f, kitchen.ResultsParameterLightingDomain.fF_KL, 4);
        }

        private static P4LightingDomain NewDomain(P0Zone zone, string id, string userProfile)
        {
            var domain = new P4LightingDomain(id, id) { strIDUserProfile = userProfile, bHasConstantLightingControlMode = true, fC_KLR = 1f };
            zone.LightingDomains.Add(id, domain);
            return domain;
        }

        // EnEV 2013: in a zone with the alternative illuminance of 2000 lx, a retail domain keeps that value, capped
        // at 1500 lx (u06) or 1000 lx (u07), over its design value (the design value overwrote it).
        [Fact]
        public void TheAlternativeIlluminanceOfARetailZoneIsCappedInEnEV13()
        {
            var kernel = new VelvaFen.KernelEnEV13();
            DIN18599Building building = kernel.NewBuilding("B1", "Laden");
            P0Zone zone = building.NewZone("Z1", "Verkauf");
            zone.ResultsParameterZone.bIsNonResidentialZone = true;
            zone.BoundaryCondition.bUseAlternativeValueForMaintenanceIlluminance = true;
            zone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance = 2000f;
            var dry = NewDomain(zone, "L1", "u06_retail_store_no_cooling");
            var cooled = NewDomain(zone, "L2", "u07_retail_store_with_cooling");
            dry.fE_m_design = 800f;
            cooled.fE_m_design = 1200f;
            foreach (string id in new[] { dry.strIDUserProfile, cooled.strIDUserProfile })
                building.GetUserProfile(id).strObjectID = id;   // the standard profiles, known by their IDs

            new VelvaFen.P4CalculatorEnEV13.P4CalcEnEV13(kernel.GetAdditionalInterfaces()).CheckLightingDomainAndGetParameters(building, zone);

            Assert.Equal(1500f, dry.ResultsParameterLightingDomain.fE_m);
            Assert.Equal(1000f, cooled.ResultsParameterLightingDomain.fE_m);
        }
    }
}
