using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599MethodParameters.P58HeatingDHWSystems
{
    /// <summary>
    /// COM interface of the method parameters of parts 5 and 8 (heating and DHW): the data table is
    /// handed in by MethodParameters.SetDataBaseobject before any value is read.
    /// </summary>
    [ComVisible(true)]
    public interface IP58MethodParameters
    {
        void SetDataTablesAndStructuresObject(DataTablesAndStructures pData);
    }
}
