using System;
using System.Xml.Serialization;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.InteropServices;

// Dieser Quellcode wurde automatisch generiert von Xsd2Code, Version=3.4.1.


namespace CyvaNo {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    [XmlInclude(typeof(LisOfElementsAndTotals))]
    public class ListOfEnvelopeElements {
        
        private ElementCollection wA_FacadeToOutsideAirField;
        
        private ElementCollection dA_UpperCompletionToOutsideAirField;
        
        private ElementCollection bA_LowerCompletionToOutsideAirField;
        
        private ElementCollection bE_WE_ToGroundField;
        
        private ElementCollection dU_FU_TU_WU_UpperCompletionToUnheatedAreasField;
        
        private ElementCollection bU_FU_TU_WU_LowerCompletionToUnheatedAreasField;
        
        private ElementCollection bU_FU_TU_WU_ToUnheatedAreasField;
        
        private ElementCollection rK_TA_PF_DoorsAndShutterBoxesField;
        
        private ElementCollection fA_VerticalWindowsField;
        
        private ElementCollection fD_RoofWindowsField;
        
        private ElementCollection fL_LightDomesField;
        
        private ElementCollection tA_GlazedDoorsField;
        
        private ElementCollection gF_DoubleSkinFacadesField;
        
        private ElementCollection pF_MullionTransomFacadeField;
        
        private ElementCollection dZ_BZ_FZ_TZ_WZ_ToHeatedAreasOutsideField;
        
        private ElementCollection slabToGroundField;
        
        private ElementCollection slabToUnheatedBasementField;
        
        private ElementCollection slabToHeatedBasementField;

		public ListOfEnvelopeElements() {
			this.slabToHeatedBasementField = new ElementCollection();
			this.slabToUnheatedBasementField = new ElementCollection();
			this.slabToGroundField = new ElementCollection();
			this.dZ_BZ_FZ_TZ_WZ_ToHeatedAreasOutsideField = new ElementCollection();
			this.pF_MullionTransomFacadeField = new ElementCollection();
			this.gF_DoubleSkinFacadesField = new ElementCollection();
			this.tA_GlazedDoorsField = new ElementCollection();
			this.fL_LightDomesField = new ElementCollection();
			this.fD_RoofWindowsField = new ElementCollection();
			this.fA_VerticalWindowsField = new ElementCollection();
			this.rK_TA_PF_DoorsAndShutterBoxesField = new ElementCollection();
			this.bU_FU_TU_WU_ToUnheatedAreasField = new ElementCollection();
			this.bU_FU_TU_WU_LowerCompletionToUnheatedAreasField = new ElementCollection();
			this.dU_FU_TU_WU_UpperCompletionToUnheatedAreasField = new ElementCollection();
			this.bE_WE_ToGroundField = new ElementCollection();
			this.bA_LowerCompletionToOutsideAirField = new ElementCollection();
			this.dA_UpperCompletionToOutsideAirField = new ElementCollection();
			this.wA_FacadeToOutsideAirField = new ElementCollection();
		}
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection WA_FacadeToOutsideAir {
            get {
                return this.wA_FacadeToOutsideAirField;
            }
            set {
                this.wA_FacadeToOutsideAirField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection DA_UpperCompletionToOutsideAir {
            get {
                return this.dA_UpperCompletionToOutsideAirField;
            }
            set {
                this.dA_UpperCompletionToOutsideAirField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection BA_LowerCompletionToOutsideAir {
            get {
                return this.bA_LowerCompletionToOutsideAirField;
            }
            set {
                this.bA_LowerCompletionToOutsideAirField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection BE_WE_ToGround {
            get {
                return this.bE_WE_ToGroundField;
            }
            set {
                this.bE_WE_ToGroundField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection DU_FU_TU_WU_UpperCompletionToUnheatedAreas {
            get {
                return this.dU_FU_TU_WU_UpperCompletionToUnheatedAreasField;
            }
            set {
                this.dU_FU_TU_WU_UpperCompletionToUnheatedAreasField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection BU_FU_TU_WU_LowerCompletionToUnheatedAreas {
            get {
                return this.bU_FU_TU_WU_LowerCompletionToUnheatedAreasField;
            }
            set {
                this.bU_FU_TU_WU_LowerCompletionToUnheatedAreasField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection BU_FU_TU_WU_ToUnheatedAreas {
            get {
                return this.bU_FU_TU_WU_ToUnheatedAreasField;
            }
            set {
                this.bU_FU_TU_WU_ToUnheatedAreasField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection RK_TA_PF_DoorsAndShutterBoxes {
            get {
                return this.rK_TA_PF_DoorsAndShutterBoxesField;
            }
            set {
                this.rK_TA_PF_DoorsAndShutterBoxesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection FA_VerticalWindows {
            get {
                return this.fA_VerticalWindowsField;
            }
            set {
                this.fA_VerticalWindowsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection FD_RoofWindows {
            get {
                return this.fD_RoofWindowsField;
            }
            set {
                this.fD_RoofWindowsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection FL_LightDomes {
            get {
                return this.fL_LightDomesField;
            }
            set {
                this.fL_LightDomesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection TA_GlazedDoors {
            get {
                return this.tA_GlazedDoorsField;
            }
            set {
                this.tA_GlazedDoorsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection GF_DoubleSkinFacades {
            get {
                return this.gF_DoubleSkinFacadesField;
            }
            set {
                this.gF_DoubleSkinFacadesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection PF_MullionTransomFacade {
            get {
                return this.pF_MullionTransomFacadeField;
            }
            set {
                this.pF_MullionTransomFacadeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection DZ_BZ_FZ_TZ_WZ_ToHeatedAreasOutside {
            get {
                return this.dZ_BZ_FZ_TZ_WZ_ToHeatedAreasOutsideField;
            }
            set {
                this.dZ_BZ_FZ_TZ_WZ_ToHeatedAreasOutsideField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection SlabToGround {
            get {
                return this.slabToGroundField;
            }
            set {
                this.slabToGroundField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection SlabToUnheatedBasement {
            get {
                return this.slabToUnheatedBasementField;
            }
            set {
                this.slabToUnheatedBasementField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection SlabToHeatedBasement {
            get {
                return this.slabToHeatedBasementField;
            }
            set {
                this.slabToHeatedBasementField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class ListOfZoneEnvelopeElements {
        
        private ElementCollection transparentElementsField;
        
        private ElementCollection opaqueElementsField;

		public ListOfZoneEnvelopeElements() {
			this.opaqueElementsField = new ElementCollection();
			this.transparentElementsField = new ElementCollection();
		}

		[System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection TransparentElements {
            get {
                return this.transparentElementsField;
            }
            set {
                this.transparentElementsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElementCollection OpaqueElements {
            get {
                return this.opaqueElementsField;
            }
            set {
                this.opaqueElementsField = value;
            }
        }

        /// <summary>
        /// The opaque and then the transparent elements of the zone. Not part of the schema.
        /// </summary>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public System.Collections.Generic.List<EnvelopeElement> ListOfElements {
            get {
                var all = new System.Collections.Generic.List<EnvelopeElement>(this.opaqueElementsField.ListOfElements);
                all.AddRange(this.transparentElementsField.ListOfElements);
                return all;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class ListStorage {
        
        private System.Collections.Generic.List<Storage> storageField;

		public ListStorage() {
			this.storageField = new System.Collections.Generic.List<Storage>();
		}

		[System.Xml.Serialization.XmlElementAttribute("Storage", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[ComVisible(false)]
		public System.Collections.Generic.List<Storage> Storage {
            get {
                return this.storageField;
            }
            set {
                this.storageField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class Material : LifecylcleBase {
        
        private float? densityField;
        
        private float? gvalueField;
        
        private float? lambdaField;
        
        private string subTypeOfField;
        
        private string typeOfField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=true)]
        [ComVisible(false)]
        public float? density {
            get {
                return this.densityField;
            }
            set {
                this.densityField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=true)]
        [ComVisible(false)]
        public float? gvalue {
            get {
                return this.gvalueField;
            }
            set {
                this.gvalueField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=true)]
        [ComVisible(false)]
        public float? lambda {
            get {
                return this.lambdaField;
            }
            set {
                this.lambdaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string subTypeOf {
            get {
                return this.subTypeOfField;
            }
            set {
                this.subTypeOfField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string typeOf {
            get {
                return this.typeOfField;
            }
            set {
                this.typeOfField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class MeanValueOfComponentTypes {
        
        private float glassDoubleAndCurtainFacadeField;
        
        private float glassRoofsAndSkylightDomeField;
        
        private float opaqueComponentsField;
        
        private float wallAndRoofWindowsField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float GlassDoubleAndCurtainFacade {
            get {
                return this.glassDoubleAndCurtainFacadeField;
            }
            set {
                this.glassDoubleAndCurtainFacadeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float GlassRoofsAndSkylightDome {
            get {
                return this.glassRoofsAndSkylightDomeField;
            }
            set {
                this.glassRoofsAndSkylightDomeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float OpaqueComponents {
            get {
                return this.opaqueComponentsField;
            }
            set {
                this.opaqueComponentsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float WallAndRoofWindows {
            get {
                return this.wallAndRoofWindowsField;
            }
            set {
                this.wallAndRoofWindowsField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class MechanicalVentilationCharacteristics {
        
        private float designVolumeFlowField;
        
        private float fanPowerField;
        
        private float fanPowerPerFlowField;
        
        private string filterClassField;
        
        private float totalEfficiencyField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float DesignVolumeFlow {
            get {
                return this.designVolumeFlowField;
            }
            set {
                this.designVolumeFlowField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float FanPower {
            get {
                return this.fanPowerField;
            }
            set {
                this.fanPowerField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float FanPowerPerFlow {
            get {
                return this.fanPowerPerFlowField;
            }
            set {
                this.fanPowerPerFlowField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string FilterClass {
            get {
                return this.filterClassField;
            }
            set {
                this.filterClassField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalEfficiency {
            get {
                return this.totalEfficiencyField;
            }
            set {
                this.totalEfficiencyField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class MicroWindPower {
        
        private string descriptionField;
        
        private float hubHeightOfWindTurbineField;
        
        private float rotorSurfaceOfWindTurbineField;
        
        private EnergyYields energyYieldsField;

		public MicroWindPower() {
			this.energyYieldsField = new EnergyYields();
		}

		[System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Description {
            get {
                return this.descriptionField;
            }
            set {
                this.descriptionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float HubHeightOfWindTurbine {
            get {
                return this.hubHeightOfWindTurbineField;
            }
            set {
                this.hubHeightOfWindTurbineField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float RotorSurfaceOfWindTurbine {
            get {
                return this.rotorSurfaceOfWindTurbineField;
            }
            set {
                this.rotorSurfaceOfWindTurbineField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyYields EnergyYields {
            get {
                return this.energyYieldsField;
            }
            set {
                this.energyYieldsField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class ModelType {
        
        private bool multiZoneField;
        
        private bool singleZoneField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool MultiZone {
            get {
                return this.multiZoneField;
            }
            set {
                this.multiZoneField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool SingleZone {
            get {
                return this.singleZoneField;
            }
            set {
                this.singleZoneField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class MonthlyValues {
        
        private System.Collections.Generic.List<Value> valueField;

		public MonthlyValues() {
			this.valueField = new System.Collections.Generic.List<Value>();
		}

		[System.Xml.Serialization.XmlElementAttribute("Value", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
		[ComVisible(false)]
		public System.Collections.Generic.List<Value> Value {
            get {
                return this.valueField;
            }
            set {
                this.valueField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class Network {
        
        private float connectionField;
        
        private float distributionField;
        
        private float risersField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Connection {
            get {
                return this.connectionField;
            }
            set {
                this.connectionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Distribution {
            get {
                return this.distributionField;
            }
            set {
                this.distributionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Risers {
            get {
                return this.risersField;
            }
            set {
                this.risersField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class NetworkConnectionCharacteristic {
        
        private string networkOperatorField;
        
        private UtilityEnergy utilityEnergyField;

		public NetworkConnectionCharacteristic() {
			this.utilityEnergyField = new UtilityEnergy();
		}

		[System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NetworkOperator {
            get {
                return this.networkOperatorField;
            }
            set {
                this.networkOperatorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UtilityEnergy UtilityEnergy {
            get {
                return this.utilityEnergyField;
            }
            set {
                this.utilityEnergyField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class ParametersOfAirTightness {
        
        private float airPermeabilityQ50Field;
        
        private float averageAirChangeN50Field;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AirPermeabilityQ50 {
            get {
                return this.airPermeabilityQ50Field;
            }
            set {
                this.airPermeabilityQ50Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AverageAirChangeN50 {
            get {
                return this.averageAirChangeN50Field;
            }
            set {
                this.averageAirChangeN50Field = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class ParametersOfAirVolume {
        
        private float grossVolumeField;
        
        private float netVolumeField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float GrossVolume {
            get {
                return this.grossVolumeField;
            }
            set {
                this.grossVolumeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float NetVolume {
            get {
                return this.netVolumeField;
            }
            set {
                this.netVolumeField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class PhotovoltaicField {
        
        private string descriptionField;
        
        private string inclinationField;
        
        private string orientationField;
        
        private float peakPowerField;
        
        private float yieldsOfPlantField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Description {
            get {
                return this.descriptionField;
            }
            set {
                this.descriptionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Inclination {
            get {
                return this.inclinationField;
            }
            set {
                this.inclinationField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Orientation {
            get {
                return this.orientationField;
            }
            set {
                this.orientationField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float PeakPower {
            get {
                return this.peakPowerField;
            }
            set {
                this.peakPowerField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float YieldsOfPlant {
            get {
                return this.yieldsOfPlantField;
            }
            set {
                this.yieldsOfPlantField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class PrimaryEnergyFactorsForGrid {
        
        private bool certifiedValueField;
        
        private bool ownCalculationField;
        
        private bool standardField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool CertifiedValue {
            get {
                return this.certifiedValueField;
            }
            set {
                this.certifiedValueField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool OwnCalculation {
            get {
                return this.ownCalculationField;
            }
            set {
                this.ownCalculationField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool Standard {
            get {
                return this.standardField;
            }
            set {
                this.standardField = value;
            }
        }
    }
}
