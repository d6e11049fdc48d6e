namespace FenreRia
{
    using System.Collections.Generic;
    using System.Runtime.InteropServices;
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("EnergyResultConversionAndEnergyCarriers", Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class EnergyResultConversionAndEnergyCarriers : EnergyResultsConversion
    {

        private List<EnergyResultsConversion> byEnergyCarrierField;

        public EnergyResultConversionAndEnergyCarriers()
        {
            this.byEnergyCarrierField = new List<EnergyResultsConversion>();
        }

        [System.Xml.Serialization.XmlElementAttribute("ByEnergyCarrier", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public List<EnergyResultsConversion> ByEnergyCarrier
        {
            get
            {
                return this.byEnergyCarrierField;
            }
            set
            {
                this.byEnergyCarrierField = value;
            }
        }
    }
}
