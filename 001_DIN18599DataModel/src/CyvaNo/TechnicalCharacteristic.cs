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
    public class TechnicalCharacteristic {
        
        private float collectorAreaField;
        
        private bool combinedGenerationField;
        
        private bool combinedGenerationCoolingField;
        
        private bool combinedGenerationDHWField;
        
        private bool combinedGenerationHeatingField;
        
        private bool combinedGenerationRLTField;
        
        private float distributionEfficiencyField;
        
        private string energyCarrierField;
        
        private float inletTemperatureField;
        
        private float lengthPerAreaField;
        
        private float numberOfStoragesField;
        
        private float outdoorDuctSurfaceField;
        
        private float powerField;
        
        private float pumpPowerField;
        
        private string refrigerantTypeField;
        
        private float returnTemperatureField;
        
        private string specificDescriptionField;
        
        private float storageVolumeField;
        
        private float supplyTemperatureField;
        
        private string typeOfRecoolingField;
        
        private string yearOfConstructionField;
        
        private Network networkField;
        
        public TechnicalCharacteristic() {
            this.networkField = new Network();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float CollectorArea {
            get {
                return this.collectorAreaField;
            }
            set {
                this.collectorAreaField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool CombinedGeneration {
            get {
                return this.combinedGenerationField;
            }
            set {
                this.combinedGenerationField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool CombinedGenerationCooling {
            get {
                return this.combinedGenerationCoolingField;
            }
            set {
                this.combinedGenerationCoolingField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool CombinedGenerationDHW {
            get {
                return this.combinedGenerationDHWField;
            }
            set {
                this.combinedGenerationDHWField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool CombinedGenerationHeating {
            get {
                return this.combinedGenerationHeatingField;
            }
            set {
                this.combinedGenerationHeatingField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool CombinedGenerationRLT {
            get {
                return this.combinedGenerationRLTField;
            }
            set {
                this.combinedGenerationRLTField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float DistributionEfficiency {
            get {
                return this.distributionEfficiencyField;
            }
            set {
                this.distributionEfficiencyField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string EnergyCarrier {
            get {
                return this.energyCarrierField;
            }
            set {
                this.energyCarrierField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float InletTemperature {
            get {
                return this.inletTemperatureField;
            }
            set {
                this.inletTemperatureField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float LengthPerArea {
            get {
                return this.lengthPerAreaField;
            }
            set {
                this.lengthPerAreaField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float NumberOfStorages {
            get {
                return this.numberOfStoragesField;
            }
            set {
                this.numberOfStoragesField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float OutdoorDuctSurface {
            get {
                return this.outdoorDuctSurfaceField;
            }
            set {
                this.outdoorDuctSurfaceField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Power {
            get {
                return this.powerField;
            }
            set {
                this.powerField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float PumpPower {
            get {
                return this.pumpPowerField;
            }
            set {
                this.pumpPowerField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string RefrigerantType {
            get {
                return this.refrigerantTypeField;
            }
            set {
                this.refrigerantTypeField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ReturnTemperature {
            get {
                return this.returnTemperatureField;
            }
            set {
                this.returnTemperatureField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string SpecificDescription {
            get {
                return this.specificDescriptionField;
            }
            set {
                this.specificDescriptionField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float StorageVolume {
            get {
                return this.storageVolumeField;
            }
            set {
                this.storageVolumeField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float SupplyTemperature {
            get {
                return this.supplyTemperatureField;
            }
            set {
                this.supplyTemperatureField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TypeOfRecooling {
            get {
                return this.typeOfRecoolingField;
            }
            set {
                this.typeOfRecoolingField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string YearOfConstruction {
            get {
                return this.yearOfConstructionField;
            }
            set {
                this.yearOfConstructionField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Network Network {
            get {
                return this.networkField;
            }
            set {
                this.networkField = value;
            }
        }
    }
}
