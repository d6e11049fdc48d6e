using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599MethodParameters.P1Navigator
{
    /// <summary>
    /// COM interface of the method parameters of part 1 (navigator): the data table is handed in by
    /// MethodParameters.SetDataBaseobject before any value is read.
    /// </summary>
    [ComVisible(true)]
    public interface IP1MethodParameters
    {
        void SetDataTablesAndStructuresObject(DataTablesAndStructures pData);
    }
}
