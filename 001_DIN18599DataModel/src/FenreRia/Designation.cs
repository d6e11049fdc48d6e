/*
 * Defines Designation, a serializable code type whose Link method produces a fresh instance
 * carrying only the identifying values Index, Name and Prefix.
 */
namespace FenreRia
{
    using System;
    using System.Xml.Serialization;
    using System.ComponentModel;
    using System.Runtime.InteropServices;

    #pragma warning disable 1591

    /// <summary>
    /// Each XmlInclude tells XmlSerializer about one listed type, so that type can be written and
    /// read where a Designation is declared.
    /// </summary>
    [Serializable]
    [XmlInclude(typeof(Zone))]
    [XmlInclude(typeof(VentilationUnit))]
    [XmlInclude(typeof(SystemPart))]
    [XmlInclude(typeof(Storage))]
    [XmlInclude(typeof(Generation))]
    [XmlInclude(typeof(Distribution))]
    [XmlInclude(typeof(ControlAndEmission))]
    [XmlInclude(typeof(SuppliedDHWDemand))]
    [XmlInclude(typeof(LightingArea))]
    [XmlInclude(typeof(ElementBase))]
    [XmlInclude(typeof(TransparentElement))]
    [XmlInclude(typeof(OpaqueElement))]
    [DesignerCategory("code")]
    [XmlType(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRoot(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class Designation : Code
    {
        /// <summary>
        /// Returns a separate instance with only Index, Name and Prefix assigned, so any other
        /// state of this object is left behind.
        /// </summary>
        public Designation Link()
        {
            Designation tmpDesignation = new Designation
            {
                Index = this.Index,
                Name = this.Name,
                Prefix = this.Prefix,
            };
            return tmpDesignation;
        }
    }

    #pragma warning restore 1591
}
