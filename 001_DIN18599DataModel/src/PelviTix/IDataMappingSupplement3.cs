/*
 * Declares the COM-visible contract that maps a DIN18599Building into a Supplement3Project in one
 * call.
 */
using System.Runtime.InteropServices;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599IO;
using CyvaNo;

namespace PelviTix
{
    [ComVisible(true)]
    public interface IDataMappingSupplement3
    {

    Supplement3Project TransferdataFromDIN18599Building(DIN18599Building pBuilding);
        
        
    }


}
