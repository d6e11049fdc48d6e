using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.DIN18599MethodParameters
{
    /// <summary>
    /// COM interface of the method parameters of a kernel (GetMethodParameters): the data base in
    /// use and the update of a building after the data base edition changed.
    /// </summary>
    [ComVisible(true)]
    public interface IDIN18599MethodParameters
    {
        DataTablesAndStructures CurrentlySelectedDataTablesAndStructures { get; }

        void SetDataBaseobject(DataTablesAndStructures theDataBaseObject);

        void UpdateDataModelAfterChangeInDataBaseEdition(DIN18599Building pBuilding);
    }
}
