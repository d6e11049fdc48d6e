using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599MethodParameters.P6Ventilation
{
    /// <summary>
    /// COM interface of the method parameters of part 6 (ventilation): the data table is handed in by
    /// MethodParameters.SetDataBaseobject before any value is read.
    /// </summary>
    [ComVisible(true)]
    public interface IP6MethodParameters
    {
        void SetDataTablesAndStructuresObject(DataTablesAndStructures pData);
    }
}
