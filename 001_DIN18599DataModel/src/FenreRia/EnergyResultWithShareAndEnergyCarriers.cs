namespace FenreRia
{
    using System.Collections.Generic;
    using System.Runtime.InteropServices;
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("EnergyResultWithShareAndEnergyCarriers", Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class EnergyResultWithShareAndEnergyCarriers : EnergyResultsWithShares
    {

        private List<EnergyResultsWithShares> byEnergyCarrierField;

        private List<EnergyResultWithShareAndEnergyCarriers> monthlyValuesField;

        public EnergyResultWithShareAndEnergyCarriers()
        {
            this.monthlyValuesField = new List<EnergyResultWithShareAndEnergyCarriers>();
            this.byEnergyCarrierField = new List<EnergyResultsWithShares>();
        }

        [System.Xml.Serialization.XmlElementAttribute("ByEnergyCarrier", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public List<EnergyResultsWithShares> ByEnergyCarrier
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

        [System.Xml.Serialization.XmlElementAttribute("MonthlyValues", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public List<EnergyResultWithShareAndEnergyCarriers> MonthlyValues
        {
            get
            {
                return this.monthlyValuesField;
            }
            set
            {
                this.monthlyValuesField = value;
            }
        }
    }
}
