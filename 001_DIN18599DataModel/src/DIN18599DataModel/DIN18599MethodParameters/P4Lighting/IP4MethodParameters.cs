using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599MethodParameters.P4Lighting
{
    /// <summary>
    /// COM interface of the method parameters of part 4 (lighting): the data table is handed in by
    /// MethodParameters.SetDataBaseobject before any value is read.
    /// </summary>
    [ComVisible(true)]
    public interface IP4MethodParameters
    {
        void SetDataTablesAndStructuresObject(DataTablesAndStructures pData);
    }
}
