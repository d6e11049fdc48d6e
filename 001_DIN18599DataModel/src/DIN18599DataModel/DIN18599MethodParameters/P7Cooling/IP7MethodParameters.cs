using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599MethodParameters.P7Cooling
{
    /// <summary>
    /// COM interface of the method parameters of part 7 (cooling): the data table is handed in by
    /// MethodParameters.SetDataBaseobject before any value is read.
    /// </summary>
    [ComVisible(true)]
    public interface IP7MethodParameters
    {
        void SetDataTablesAndStructuresObject(DataTablesAndStructures pData);
    }
}
