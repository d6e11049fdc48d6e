/*
 * Empty COM-visible class that has only a parameterless constructor and holds no data.
 */
using System.Runtime.InteropServices;

namespace DIN18599DataModel.EnEV
{
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]

    public class ChangedParametersForEnEVCalculationZone
    {

        public ChangedParametersForEnEVCalculationZone() { }
 

    }
}
