using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599MethodParameters.P9Generation
{
    /// <summary>
    /// COM interface of the method parameters of part 9 (generation): the data table is handed in by
    /// MethodParameters.SetDataBaseobject before any value is read.
    /// </summary>
    [ComVisible(true)]
    public interface IP9MethodParameters
    {
        void SetDataTablesAndStructuresObject(DataTablesAndStructures pData);
    }
}
