using System.Runtime.InteropServices;

namespace DIN18599P2Calculator
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of the P2 radiation calculator's warnings.
    /// </summary>
    [ComVisible(true)]
    public enum ChangeType : short
    {
        RadiationGains = 24,
    }
}
