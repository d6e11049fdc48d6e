/*
 * Exposes the single standard climatic zone ID to COM clients through one property and two
 * list-style methods over a one-entry array.
 */
using System.Runtime.Remoting.Metadata.W3cXsd2001;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599Enumerations
{
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P10StandardClimaticZoneIDs
    {
        #region Variables

        // Variablen

        private string[] pClimaticZoneIDArray = new string[] { "c_RefClimate_Dtl" };

        #endregion Variables

        #region Constructors

        // Constructors
        public P10StandardClimaticZoneIDs() { }

        // Destructor
        ~P10StandardClimaticZoneIDs() { }
        #endregion Constructors

        #region Properties
        public string c_RefClimate_Dtl
        {
            // Reads index 0, the only slot; the setter discards any value.
            get { return pClimaticZoneIDArray[(int)0]; }
            set { }
        }
        #endregion Properties

        #region Methoden
        public int GetNumberOfClimaticZones()
        {
            // Always 1 for this one-entry private array.
            return (pClimaticZoneIDArray.Length);
        }

        public string GetClimaticZoneID(int pNum)
        {
            // Only pNum = 0 returns the ID; every other value, including negatives, returns an
            // empty string.
            if (pNum < 0 || pNum >= pClimaticZoneIDArray.Length)
            {
                return "";
            }
            return (pClimaticZoneIDArray[pNum]);
        }

        #endregion Methoden
    }
}
