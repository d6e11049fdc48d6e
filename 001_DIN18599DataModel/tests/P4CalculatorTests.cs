using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;
using Xunit;

namespace DIN18599DataModel.Tests
{
    // The lighting part (DIN V 18599-4) as the 2018 and 2025 kernels create its calculator.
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
    }
}
