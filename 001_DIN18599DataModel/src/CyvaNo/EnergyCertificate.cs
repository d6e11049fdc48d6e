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
    public class EnergyCertificate {
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AverageHeatTransmissionValues_U AverageHeatTransmissionCoefficientOpaqueComponents {
            get {
                return this.averageHeatTransmissionCoefficientOpaqueComponentsField;
            }
            set {
                this.averageHeatTransmissionCoefficientOpaqueComponentsField = value;
            }
        }
        
        private AverageHeatTransmissionValues_U averageHeatTransmissionCoefficientOpaqueComponentsField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AverageHeatTransmissionValues_U AverageHeatTransmissionCoefficientTransparentComponents_WindowsAndRoofWindows {
            get {
                return this.averageHeatTransmissionCoefficientTransparentComponents_WindowsAndRoofWindowsField;
            }
            set {
                this.averageHeatTransmissionCoefficientTransparentComponents_WindowsAndRoofWindowsField = value;
            }
        }
        
        private AverageHeatTransmissionValues_U averageHeatTransmissionCoefficientTransparentComponents_WindowsAndRoofWindowsField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AverageHeatTransmissionValues_U AverageHeatTransmissionCoefficientTransparentComponents_GlassDouble_CurtainFacade {
            get {
                return this.averageHeatTransmissionCoefficientTransparentComponents_GlassDouble_CurtainFacadeField;
            }
            set {
                this.averageHeatTransmissionCoefficientTransparentComponents_GlassDouble_CurtainFacadeField = value;
            }
        }
        
        private AverageHeatTransmissionValues_U averageHeatTransmissionCoefficientTransparentComponents_GlassDouble_CurtainFacadeField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AverageHeatTransmissionValues_U AverageHeatTransmissionCoefficientTransparentComponents_GlassRoof_SkylightDome {
            get {
                return this.averageHeatTransmissionCoefficientTransparentComponents_GlassRoof_SkylightDomeField;
            }
            set {
                this.averageHeatTransmissionCoefficientTransparentComponents_GlassRoof_SkylightDomeField = value;
            }
        }
        
        private AverageHeatTransmissionValues_U averageHeatTransmissionCoefficientTransparentComponents_GlassRoof_SkylightDomeField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("EndEnergyForHeatingIncludingAirConditioningAndAirHeating_AreaRelated", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding> EndEnergyForHeatingIncludingAirConditioningAndAirHeating_AreaRelated {
            get {
                return this.endEnergyForHeatingIncludingAirConditioningAndAirHeating_AreaRelatedField;
            }
            set {
                this.endEnergyForHeatingIncludingAirConditioningAndAirHeating_AreaRelatedField = value;
            }
        }
        
        private System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding> endEnergyForHeatingIncludingAirConditioningAndAirHeating_AreaRelatedField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("EndEnergyForCoolingIncludingAirConditioningAndAirHeating_AreaRelated", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding> EndEnergyForCoolingIncludingAirConditioningAndAirHeating_AreaRelated {
            get {
                return this.endEnergyForCoolingIncludingAirConditioningAndAirHeating_AreaRelatedField;
            }
            set {
                this.endEnergyForCoolingIncludingAirConditioningAndAirHeating_AreaRelatedField = value;
            }
        }
        
        private System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding> endEnergyForCoolingIncludingAirConditioningAndAirHeating_AreaRelatedField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("EndEnergyForDHW_AreaRelated", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding> EndEnergyForDHW_AreaRelated {
            get {
                return this.endEnergyForDHW_AreaRelatedField;
            }
            set {
                this.endEnergyForDHW_AreaRelatedField = value;
            }
        }
        
        private System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding> endEnergyForDHW_AreaRelatedField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("EndEnergyForLighting_AreRelated", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding> EndEnergyForLighting_AreRelated {
            get {
                return this.endEnergyForLighting_AreRelatedField;
            }
            set {
                this.endEnergyForLighting_AreRelatedField = value;
            }
        }
        
        private System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding> endEnergyForLighting_AreRelatedField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("EndEnergyForAirTransport_AreaRelated", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding> EndEnergyForAirTransport_AreaRelated {
            get {
                return this.endEnergyForAirTransport_AreaRelatedField;
            }
            set {
                this.endEnergyForAirTransport_AreaRelatedField = value;
            }
        }
        
        private System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding> endEnergyForAirTransport_AreaRelatedField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("EndEnergyForMoistening_AreaRelated", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding> EndEnergyForMoistening_AreaRelated {
            get {
                return this.endEnergyForMoistening_AreaRelatedField;
            }
            set {
                this.endEnergyForMoistening_AreaRelatedField = value;
            }
        }
        
        private System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding> endEnergyForMoistening_AreaRelatedField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergySavingProofs NonRenewablePrimaryEnergyDemand {
            get {
                return this.nonRenewablePrimaryEnergyDemandField;
            }
            set {
                this.nonRenewablePrimaryEnergyDemandField = value;
            }
        }
        
        private EnergySavingProofs nonRenewablePrimaryEnergyDemandField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergySavingProofs NonRenewableEndEnergyDemand {
            get {
                return this.nonRenewableEndEnergyDemandField;
            }
            set {
                this.nonRenewableEndEnergyDemandField = value;
            }
        }
        
        private EnergySavingProofs nonRenewableEndEnergyDemandField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergySavingProofs CO2Emissions {
            get {
                return this.cO2EmissionsField;
            }
            set {
                this.cO2EmissionsField = value;
            }
        }
        
        private EnergySavingProofs cO2EmissionsField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("EnergyCertificate", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IssueOfEnergyCertificate EnergyCertificate1 {
            get {
                return this.energyCertificate1Field;
            }
            set {
                this.energyCertificate1Field = value;
            }
        }
        
        private IssueOfEnergyCertificate energyCertificate1Field;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IssueOfEnergyCertificate ReasonForIssue {
            get {
                return this.reasonForIssueField;
            }
            set {
                this.reasonForIssueField = value;
            }
        }
        
        private IssueOfEnergyCertificate reasonForIssueField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public SpecificTransmissionHeatLoss SpecificTransmissionHeatLossComparedToRefernceBuilding {
            get {
                return this.specificTransmissionHeatLossComparedToRefernceBuildingField;
            }
            set {
                this.specificTransmissionHeatLossComparedToRefernceBuildingField = value;
            }
        }
        
        private SpecificTransmissionHeatLoss specificTransmissionHeatLossComparedToRefernceBuildingField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public SpecificTransmissionHeatLoss SpecificTransmissionHeatLossComparedToTabulatedMaximumValue {
            get {
                return this.specificTransmissionHeatLossComparedToTabulatedMaximumValueField;
            }
            set {
                this.specificTransmissionHeatLossComparedToTabulatedMaximumValueField = value;
            }
        }
        
        private SpecificTransmissionHeatLoss specificTransmissionHeatLossComparedToTabulatedMaximumValueField;
        
        public EnergyCertificate() {
            this.SpecificTransmissionHeatLossComparedToTabulatedMaximumValue = new SpecificTransmissionHeatLoss();
            this.SpecificTransmissionHeatLossComparedToRefernceBuilding = new SpecificTransmissionHeatLoss();
            this.ReasonForIssue = new IssueOfEnergyCertificate();
            this.EnergyCertificate1 = new IssueOfEnergyCertificate();
            this.CO2Emissions = new EnergySavingProofs();
            this.NonRenewableEndEnergyDemand = new EnergySavingProofs();
            this.NonRenewablePrimaryEnergyDemand = new EnergySavingProofs();
            this.EndEnergyForMoistening_AreaRelated = new System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding>();
            this.EndEnergyForAirTransport_AreaRelated = new System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding>();
            this.EndEnergyForLighting_AreRelated = new System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding>();
            this.EndEnergyForDHW_AreaRelated = new System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding>();
            this.EndEnergyForCoolingIncludingAirConditioningAndAirHeating_AreaRelated = new System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding>();
            this.EndEnergyForHeatingIncludingAirConditioningAndAirHeating_AreaRelated = new System.Collections.Generic.List<ComparisonBuidlingAndReferenceBuilding>();
            this.AverageHeatTransmissionCoefficientTransparentComponents_GlassRoof_SkylightDome = new AverageHeatTransmissionValues_U();
            this.AverageHeatTransmissionCoefficientTransparentComponents_GlassDouble_CurtainFacade = new AverageHeatTransmissionValues_U();
            this.AverageHeatTransmissionCoefficientTransparentComponents_WindowsAndRoofWindows = new AverageHeatTransmissionValues_U();
            this.AverageHeatTransmissionCoefficientOpaqueComponents = new AverageHeatTransmissionValues_U();
        }
    }
}
