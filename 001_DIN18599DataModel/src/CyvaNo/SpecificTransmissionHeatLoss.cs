namespace CyvaNo {
    using System.Xml.Serialization;
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class SpecificTransmissionHeatLoss {
        
        private bool obligationToProduceProofField;
        
        private enumReferenceUnitCertificate referenceUnitField;
        
        private ValuesForEnergyDemandInCertificate specificTransmissionHeatLoss_HTField;
        
        public SpecificTransmissionHeatLoss() {
            this.specificTransmissionHeatLoss_HTField = new ValuesForEnergyDemandInCertificate();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool ObligationToProduceProof {
            get {
                return this.obligationToProduceProofField;
            }
            set {
                this.obligationToProduceProofField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public enumReferenceUnitCertificate ReferenceUnit {
            get {
                return this.referenceUnitField;
            }
            set {
                this.referenceUnitField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesForEnergyDemandInCertificate SpecificTransmissionHeatLoss_HT {
            get {
                return this.specificTransmissionHeatLoss_HTField;
            }
            set {
                this.specificTransmissionHeatLoss_HTField = value;
            }
        }
    }
}
