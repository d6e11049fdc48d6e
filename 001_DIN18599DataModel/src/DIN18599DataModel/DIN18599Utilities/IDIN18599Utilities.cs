using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599Utilities
{
    /// <summary>
    /// COM interface of the utility class. Its members are static, so the interface declares none;
    /// it only marks Utilities as the COM-creatable utility object.
    /// </summary>
    [ComVisible(true)]
    public interface IDIN18599Utilities
    {
    }
}
