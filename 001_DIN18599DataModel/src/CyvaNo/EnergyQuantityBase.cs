namespace CyvaNo {
    using System.Xml.Serialization;
    using System.Collections.Generic;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyQuantityCommon))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Q_del))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Q_del_in))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EnergyQuantityBase {
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public List<Value> MonthlyValues {
            get {
                return this.monthlyValuesField;
            }
            set {
                this.monthlyValuesField = value;
            }
        }

        private List<Value> monthlyValuesField;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Value AnnualValue {
            get {
                return this.annualValueField;
            }
            set {
                this.annualValueField = value;
            }
        }

        private Value annualValueField;
        
        public EnergyQuantityBase() {
            this.annualValueField = new Value();
            this.monthlyValuesField = new List<Value>();
        }
    }
}
