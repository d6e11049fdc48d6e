namespace CyvaNo {
    using System.Xml.Serialization;
    using System.Collections.Generic;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EnergyResultsWithSharesAndListOfEnergyCarriers : EnergyResultsWithShares {
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("ByEnergyCarrier", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public List<EnergyResultsWithShares> ByEnergyCarrier {
            get {
                return this.byEnergyCarrierField;
            }
            set {
                this.byEnergyCarrierField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("MonthlyValues", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public List<EnergyResultsWithSharesAndListOfEnergyCarriers> MonthlyValues {
            get {
                return this.monthlyValuesField;
            }
            set {
                this.monthlyValuesField = value;
            }
        }
        
        private List<EnergyResultsWithShares> byEnergyCarrierField;
        
        private List<EnergyResultsWithSharesAndListOfEnergyCarriers> monthlyValuesField;
        
        public EnergyResultsWithSharesAndListOfEnergyCarriers() {
            this.monthlyValuesField = new List<EnergyResultsWithSharesAndListOfEnergyCarriers>();
            this.byEnergyCarrierField = new List<EnergyResultsWithShares>();
        }
    }
}
