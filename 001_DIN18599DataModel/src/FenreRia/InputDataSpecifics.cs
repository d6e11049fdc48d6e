namespace FenreRia
{
    using System;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using System.Xml.Serialization;

    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    [XmlInclude(typeof(ACSpecs))]
    [XmlInclude(typeof(BuildingFabricSpecs))]
    [XmlInclude(typeof(CoolingSpecs))]
    [XmlInclude(typeof(HeatingSpecs))]
    [XmlInclude(typeof(LightingSpecs))]
    [XmlInclude(typeof(RenewableSpecs))]
    [DesignerCategory("code")]
    [GeneratedCode("Xsd2Code", "3.4.1")]
    [Serializable]
    [XmlType(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRoot(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    public class InputDataSpecifics
    {
    }
}
