namespace CyvaNo {
    using System.Xml.Serialization;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Runtime.InteropServices;

    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("LisOfElementsAndTotals", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class LisOfElementsAndTotals : ListOfEnvelopeElements {
        
        private BaseElementCollection totalToHeatedAreasOutsideField;
        
        private BaseElementCollection totalTransparentAreasField;
        
        private BaseElementCollection totalHullAreaField;
        
        private BaseElementCollection totalAreaBetweenZonesField;
        
        private BaseElementCollection totalToUnheatedAreasField;
        
        private BaseElementCollection totalUpperCompletionToOutsideAirField;
        
        private BaseElementCollection totalLowerCompletionField;
        
        private BaseElementCollection totalFacadeToOutsideAirField;
        
        public LisOfElementsAndTotals() {
            this.totalFacadeToOutsideAirField = new BaseElementCollection();
            this.totalLowerCompletionField = new BaseElementCollection();
            this.totalUpperCompletionToOutsideAirField = new BaseElementCollection();
            this.totalToUnheatedAreasField = new BaseElementCollection();
            this.totalAreaBetweenZonesField = new BaseElementCollection();
            this.totalHullAreaField = new BaseElementCollection();
            this.totalTransparentAreasField = new BaseElementCollection();
            this.totalToHeatedAreasOutsideField = new BaseElementCollection();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseElementCollection TotalToHeatedAreasOutside {
            get {
                return this.totalToHeatedAreasOutsideField;
            }
            set {
                this.totalToHeatedAreasOutsideField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseElementCollection TotalTransparentAreas {
            get {
                return this.totalTransparentAreasField;
            }
            set {
                this.totalTransparentAreasField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseElementCollection TotalHullArea {
            get {
                return this.totalHullAreaField;
            }
            set {
                this.totalHullAreaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseElementCollection TotalAreaBetweenZones {
            get {
                return this.totalAreaBetweenZonesField;
            }
            set {
                this.totalAreaBetweenZonesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseElementCollection TotalToUnheatedAreas {
            get {
                return this.totalToUnheatedAreasField;
            }
            set {
                this.totalToUnheatedAreasField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseElementCollection TotalUpperCompletionToOutsideAir {
            get {
                return this.totalUpperCompletionToOutsideAirField;
            }
            set {
                this.totalUpperCompletionToOutsideAirField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseElementCollection TotalLowerCompletion {
            get {
                return this.totalLowerCompletionField;
            }
            set {
                this.totalLowerCompletionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseElementCollection TotalFacadeToOutsideAir {
            get {
                return this.totalFacadeToOutsideAirField;
            }
            set {
                this.totalFacadeToOutsideAirField = value;
            }
        }
    }
}
