namespace CyvaNo {
    using System.Xml.Serialization;
    using System.Collections.Generic;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ComparisonBuidlingAndReferenceBuilding {
        
        private float allZonesField;
        
        private string indexField;
        
        private string nameField;
        
        private System.Collections.Generic.List<enumReferenceUnitCertificate> referenceUnitField;
        
        private ValuesForEndEnergyInCertificate endEnergyWithoutAuxiliaryEnergyField;
        
        private ValuesForEndEnergyInCertificate auxiliaryEnergyField;
        
        public ComparisonBuidlingAndReferenceBuilding() {
            this.auxiliaryEnergyField = new ValuesForEndEnergyInCertificate();
            this.endEnergyWithoutAuxiliaryEnergyField = new ValuesForEndEnergyInCertificate();
            this.referenceUnitField = new System.Collections.Generic.List<enumReferenceUnitCertificate>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AllZones {
            get {
                return this.allZonesField;
            }
            set {
                this.allZonesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Index {
            get {
                return this.indexField;
            }
            set {
                this.indexField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Name {
            get {
                return this.nameField;
            }
            set {
                this.nameField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("ReferenceUnit", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<enumReferenceUnitCertificate> ReferenceUnit {
            get {
                return this.referenceUnitField;
            }
            set {
                this.referenceUnitField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesForEndEnergyInCertificate EndEnergyWithoutAuxiliaryEnergy {
            get {
                return this.endEnergyWithoutAuxiliaryEnergyField;
            }
            set {
                this.endEnergyWithoutAuxiliaryEnergyField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesForEndEnergyInCertificate AuxiliaryEnergy {
            get {
                return this.auxiliaryEnergyField;
            }
            set {
                this.auxiliaryEnergyField = value;
            }
        }
    }
}
