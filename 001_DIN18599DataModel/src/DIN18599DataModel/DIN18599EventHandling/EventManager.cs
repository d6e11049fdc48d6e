/*
 * Declares the callback signature for kernel warning and error events, hidden from COM.
 */
using DIN18599DataModel.DIN18599Enumerations;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599EventHandling
{
    [ComVisible(false)]
    public delegate void DIN18599KernelEventDelegate(DIN18599KernelEventArgument pDSKernelEvent);
}
