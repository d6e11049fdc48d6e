using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599MethodParameters.P2HeatingCooling
{
    /// <summary>
    /// COM interface of the method parameters of part 2 (heating and cooling): the data table is handed in by
    /// MethodParameters.SetDataBaseobject before any value is read.
    /// </summary>
    [ComVisible(true)]
    public interface IP2MethodParameters
    {
        void SetDataTablesAndStructuresObject(DataTablesAndStructures pData);
    }
}
