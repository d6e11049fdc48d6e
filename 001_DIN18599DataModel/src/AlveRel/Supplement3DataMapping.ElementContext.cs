namespace AlveRel
{
    public partial class Supplement3DataMapping
    {
        /// <summary>
        /// The envelope elements being built for one conditioned zone: the opaque element and the
        /// transparent one (null while none is being built).
        /// </summary>
        internal class ElementContext
        {
            internal CyvaNo.EnvelopeElement OpaqueElement;
            internal CyvaNo.EnvelopeElement TransparentElement;
        }
    }
}
