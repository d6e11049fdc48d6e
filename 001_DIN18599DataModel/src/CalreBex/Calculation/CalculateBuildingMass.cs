/*
 * Accumulates building mass: each call adds an LCA entry's fWeight to the as-is building's total
 * mass, and also to its renewable-material mass when the entry is flagged for it. Nothing is reset
 * here, so sums grow with every call.
 */
using DIN18599DataModel.LCA;
using DIN18599DataModel.P0GeneralModel;
using CalreBex.DataModel.Database;

namespace CalreBex.Calculation
{
    public class CalculateBuildingMass
    {
        public CalculateBuildingMass()
        {
        }

        public void CalculateBuildingMassTotalAndOnlyRenewable(DIN18599Building pBuilding, LCACalculationData pData)
        {
            pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.fTotalBuildingMass += pData.fWeight;
            if (pData.IsConsideredForBuildingMassOfRenewableRawMaterials)
            {
                pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.fRenewableMaterialsBuildingMass += pData.fWeight;
            }
        }
    }
}
