/*
 * COM-visible interface whose single method takes a DIN18599Building and returns a
 * Supplement3Project for LCA use.
 */
using FenreRia;
using System.Runtime.InteropServices;

namespace GarvoZa
{
  [ComVisible(true)]
  public interface IGarvoZa
  {
    Supplement3Project TransferdataFromDIN18599BuildingForLCA(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding);

  }
}
