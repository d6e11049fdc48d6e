/*
 * Walks the zones of the as-is building. Each heated or cooled zone that has a user profile is
 * passed, with the building's as-is LCA result set, to a helper. That helper visits the zone's
 * incoming, electrical final-energy summaries and reads their AdditionalPower entries 0 to 11.
 */
using DIN18599DataModel;
using DIN18599DataModel.LCA;
using DIN18599DataModel.P0GeneralModel;

namespace CalreBex.Calculation
{
  public class EnergyResultsB6_3
  {
    public void CollectEnergyResultsForQNGB6_3(DIN18599Building pBuildingAsIs, DIN18599Building pReferenceBuilding)
    {
      foreach (P0Zone pZone in pBuildingAsIs.Zones.Values)
      {
        if (pZone.BoundaryCondition.UserProfile != null && !pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
          this.RelocateEnergyForLighting(pBuildingAsIs, pZone, pBuildingAsIs.EnergyResultsLCA.theResultsBuildingAsIs);
      }
    }
    private void RelocateEnergyForLighting(DIN18599Building pBuildingAsIs, P0Zone pZone, ResultSetLCA pResultsLCA)
    {
      foreach (DIN18599DataModel.P1Navigator.P1EnergySummary energySummary in pZone.FinalEnergyHi.FinalEnergyByEnergySource.Values)
      {
        if (energySummary.enTypeOfEnergySource == DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfEnergySource.In)
        {
          DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource energySource = pBuildingAsIs.GetEnergySource(energySummary.strEnergySourceID);
          // A null result from GetEnergySource is skipped along with sources of non-electrical
          // category.
          if (energySource != null && energySource.enCategory == DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical)
          {
            // AdditionalPower needs at least twelve entries here.
            for (int index = 0; index < 12; ++index)
            {
              float num = energySummary.AdditionalPower[index];
            }
          }
        }
      }
    }
  }
}
