using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599MethodParameters.P3AirConditioning
{
    /// <summary>
    /// COM interface of the method parameters of part 3 (air conditioning): the data table is
    /// handed in by MethodParameters.SetDataBaseobject before any value is read.
    /// </summary>
    [ComVisible(true)]
    public interface IP3MethodParameters
    {
        void SetDataTablesAndStructuresObject(DataTablesAndStructures pData);
    }
}
