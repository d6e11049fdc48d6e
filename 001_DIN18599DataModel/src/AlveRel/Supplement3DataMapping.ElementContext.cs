namespace AlveRel
{
    public partial class Supplement3DataMapping
    {
        /// <summary>
        /// The envelope elements being built for one conditioned zone: fds the opaque element,
        /// fdt the transparent one (null while none is being built).
        /// </summary>
        internal class eqq
        {
            internal CyvaNo.EnvelopeElement fds;
            internal CyvaNo.EnvelopeElement fdt;
        }
    }
}
