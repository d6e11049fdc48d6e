/*
 * Formats a building and its first zone into a text output for a COM client.
 */
using System.Linq;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace TorlaFen
{
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class CreateOutputGG : ICreateOutputGG
    {
        public string CreateOutputForGuetegemeinschaft(DIN18599Building pBuildingGEG, string pSoftware, string pHersteller, string pBearbeiter)
        {
            // FirstOrDefault gives null when no zone is a P0Zone, and a null building throws here.
            return Worker_OutputGG.FormatOutput(pBuildingGEG, pBuildingGEG.Zones.Values.OfType<P0Zone>().FirstOrDefault(), pSoftware, pHersteller, pBearbeiter);
        }
    }
}
