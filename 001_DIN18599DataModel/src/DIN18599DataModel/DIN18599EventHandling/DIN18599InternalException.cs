using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599EventHandling
{
    /// <summary>
    /// Thrown by EventHandling for an error triggered with pThrowException = true. The error has
    /// already been recorded and sent to the host, so the kernels do not report this exception again.
    /// </summary>
    [ComVisible(false)]
    [Serializable]
    public class DIN18599InternalException : Exception
    {
        /// <summary>the error that caused this exception</summary>
        public DIN18599KernelEventArgument EventArgument { get; }

        public DIN18599InternalException(DIN18599KernelEventArgument pEventArgument)
            : base(pEventArgument.ToString())
        {
            EventArgument = pEventArgument;
        }

        protected DIN18599InternalException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
            : base(info, context)
        {
        }
    }
}
