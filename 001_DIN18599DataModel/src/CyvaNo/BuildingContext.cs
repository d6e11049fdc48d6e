namespace CyvaNo {
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class BuildingContext {
        
        private bool freestandingField;
        
        private string integrationOfBuildingInSurroundingsField;
        
        private bool isReferenceClimateField;
        
        private string nameOfClimateField;
        
        private bool otherClimateField;
        
        private bool otherIntegrationField;
        
        private bool rowHouseField;
        
        private bool semiDetachedField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool Freestanding {
            get {
                return this.freestandingField;
            }
            set {
                this.freestandingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string IntegrationOfBuildingInSurroundings {
            get {
                return this.integrationOfBuildingInSurroundingsField;
            }
            set {
                this.integrationOfBuildingInSurroundingsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsReferenceClimate {
            get {
                return this.isReferenceClimateField;
            }
            set {
                this.isReferenceClimateField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NameOfClimate {
            get {
                return this.nameOfClimateField;
            }
            set {
                this.nameOfClimateField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool OtherClimate {
            get {
                return this.otherClimateField;
            }
            set {
                this.otherClimateField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool OtherIntegration {
            get {
                return this.otherIntegrationField;
            }
            set {
                this.otherIntegrationField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool RowHouse {
            get {
                return this.rowHouseField;
            }
            set {
                this.rowHouseField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool SemiDetached {
            get {
                return this.semiDetachedField;
            }
            set {
                this.semiDetachedField = value;
            }
        }
    }
}
