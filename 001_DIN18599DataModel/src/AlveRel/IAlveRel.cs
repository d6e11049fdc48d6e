/*
 * COM-visible interface whose single method takes a DIN18599Building and returns a
 * CyvaNo.Supplement3Project.
 */
using CyvaNo;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.InteropServices;

namespace AlveRel
{
  [ComVisible(true)]
  public interface IAlveRel 
  {
    CyvaNo.Supplement3Project TransferdataFromDIN18599Building(DIN18599Building pBuilding);

  }
}
