/*
 * Declares a COM-visible contract that converts a DIN18599Building into a Supplement3Project.
 */
using DIN18599DataModel.P0GeneralModel;
using AlsaDex;

namespace DalveDex
{
    [System.Runtime.InteropServices.ComVisible(true)]
    public interface IDataMappingLCA
    {
        Supplement3Project TransferdataFromDIN18599BuildingForLCA(DIN18599Building pBuilding);
    }
}
