namespace FenreRia
{
    using System.Runtime.InteropServices;
    using System.Collections.Generic;
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("EnergyResultsForServicesAndByCarriers", Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class EnergyResultsForServicesAndByCarriers : EnergyResultsByService
    {

        private List<RawEnergyResultsByService> byEnergyCarrierField;

        public EnergyResultsForServicesAndByCarriers()
        {
            this.byEnergyCarrierField = new List<RawEnergyResultsByService>();
        }

        [System.Xml.Serialization.XmlElementAttribute("ByEnergyCarrier", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public List<RawEnergyResultsByService> ByEnergyCarrier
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
