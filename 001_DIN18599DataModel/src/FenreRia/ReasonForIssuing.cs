namespace FenreRia {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class ReasonForIssuing {
        
        private bool existingBuildingEPCField;
        
        private bool existingBuildingPermitField;
        
        private bool newBuildingEPCField;
        
        private bool newBuildingPermitField;
        
        private string otherField;
        
        private bool subsidiesApplicationProofField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool ExistingBuildingEPC {
            get {
                return this.existingBuildingEPCField;
            }
            set {
                this.existingBuildingEPCField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool ExistingBuildingPermit {
            get {
                return this.existingBuildingPermitField;
            }
            set {
                this.existingBuildingPermitField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool NewBuildingEPC {
            get {
                return this.newBuildingEPCField;
            }
            set {
                this.newBuildingEPCField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool NewBuildingPermit {
            get {
                return this.newBuildingPermitField;
            }
            set {
                this.newBuildingPermitField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Other {
            get {
                return this.otherField;
            }
            set {
                this.otherField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool SubsidiesApplicationProof {
            get {
                return this.subsidiesApplicationProofField;
            }
            set {
                this.subsidiesApplicationProofField = value;
            }
        }
    }
}
