namespace FenreRia {
    using System;
    using System.Xml.Serialization;
    using System.Collections.Generic;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlInclude(typeof(TransparentElementType))]
    [System.Xml.Serialization.XmlInclude(typeof(Material))]
    [System.Xml.Serialization.XmlInclude(typeof(ConstructionBase))]
    [System.Xml.Serialization.XmlInclude(typeof(Part))]
    [System.Xml.Serialization.XmlInclude(typeof(Layer))]
    [System.Xml.Serialization.XmlInclude(typeof(ConstructionType))]
    [System.Xml.Serialization.XmlInclude(typeof(ComponentSpacers))]
    [System.Xml.Serialization.XmlInclude(typeof(ComponentGlazing))]
    [System.Xml.Serialization.XmlInclude(typeof(ComponentFrame))]
    [System.Xml.Serialization.XmlInclude(typeof(Building))]
    [System.Xml.Serialization.XmlInclude(typeof(NotionalBuilding))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class LifecylcleBase : BaseObject {
        
        private string functionalUnitField;
        
        private System.Nullable<float> technicalLifetimeField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string functionalUnit {
            get {
                return this.functionalUnitField;
            }
            set {
                this.functionalUnitField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=true)]
               [System.Runtime.InteropServices.ComVisibleAttribute(false)]
public System.Nullable<float> technicalLifetime {
            get {
                return this.technicalLifetimeField;
            }
            set {
                this.technicalLifetimeField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class TransparentElementType : LifecylcleBase {
        
        private ComponentFrame frameField;
        
        private ComponentGlazing glazingField;
        
        private ComponentSpacers spacersField;
        
        public TransparentElementType() {
            this.spacersField = new ComponentSpacers();
            this.glazingField = new ComponentGlazing();
            this.frameField = new ComponentFrame();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ComponentFrame Frame {
            get {
                return this.frameField;
            }
            set {
                this.frameField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ComponentGlazing Glazing {
            get {
                return this.glazingField;
            }
            set {
                this.glazingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ComponentSpacers Spacers {
            get {
                return this.spacersField;
            }
            set {
                this.spacersField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class ComponentFrame : Part {
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlInclude(typeof(Layer))]
    [System.Xml.Serialization.XmlInclude(typeof(ConstructionType))]
    [System.Xml.Serialization.XmlInclude(typeof(ComponentSpacers))]
    [System.Xml.Serialization.XmlInclude(typeof(ComponentGlazing))]
    [System.Xml.Serialization.XmlInclude(typeof(ComponentFrame))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class Part : ConstructionBase {
        
        private System.Collections.Generic.List<Part> consistsOfField;
        
        private Material materialField;
        
        public Part() {
            this.materialField = new Material();
            this.consistsOfField = new System.Collections.Generic.List<Part>();
        }
        
        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
               [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        public System.Collections.Generic.List<Part> consistsOf {
            get {
                return this.consistsOfField;
            }
            set {
                this.consistsOfField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Material Material {
            get {
                return this.materialField;
            }
            set {
                this.materialField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class Material : LifecylcleBase {
        
        private System.Nullable<float> densityField;
        
        private float lambdaField;
        
        private float rho_valueField;
        
        private string subTypeOfField;
        
        private string typeOfField;
        
        private string qngIDField;
#pragma warning disable 1591
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=true)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Nullable<float> density {
            get {
                return this.densityField;
            }
            set {
                this.densityField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float lambda {
            get {
                return this.lambdaField;
            }
            set {
                this.lambdaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float rho_value {
            get {
                return this.rho_valueField;
            }
            set {
                this.rho_valueField = value;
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
#pragma warning restore 1591
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string qngID {
            get {
                return this.qngIDField;
            }
            set {
                this.qngIDField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlInclude(typeof(Part))]
    [System.Xml.Serialization.XmlInclude(typeof(Layer))]
    [System.Xml.Serialization.XmlInclude(typeof(ConstructionType))]
    [System.Xml.Serialization.XmlInclude(typeof(ComponentSpacers))]
    [System.Xml.Serialization.XmlInclude(typeof(ComponentGlazing))]
    [System.Xml.Serialization.XmlInclude(typeof(ComponentFrame))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class ConstructionBase : LifecylcleBase {
        
        private System.Nullable<float> proportionField;
        
        private BaseCharacteristic characteristcField;
        
        private BaseQuantities quantitiesField;
        
        public ConstructionBase() {
            this.quantitiesField = new BaseQuantities();
            this.characteristcField = new BaseCharacteristic();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=true)]
               [System.Runtime.InteropServices.ComVisibleAttribute(false)]
public System.Nullable<float> proportion {
            get {
                return this.proportionField;
            }
            set {
                this.proportionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseCharacteristic characteristc {
            get {
                return this.characteristcField;
            }
            set {
                this.characteristcField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseQuantities quantities {
            get {
                return this.quantitiesField;
            }
            set {
                this.quantitiesField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class Layer : Part {
        
        private int positionField;
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public int position {
            get {
                return this.positionField;
            }
            set {
                this.positionField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class ConstructionType : Part {
        
        private System.Collections.Generic.List<Layer> layersField;
        
        public ConstructionType() {
            this.layersField = new System.Collections.Generic.List<Layer>();
        }
        
        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
               [System.Runtime.InteropServices.ComVisibleAttribute(false)]
public System.Collections.Generic.List<Layer> Layers {
            get {
                return this.layersField;
            }
            set {
                this.layersField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class ComponentSpacers : Part {
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class ComponentGlazing : Part {
        
        private TransparentCharacteristic characteristicsField;
        
        public ComponentGlazing() {
            this.characteristicsField = new TransparentCharacteristic();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TransparentCharacteristic Characteristics {
            get {
                return this.characteristicsField;
            }
            set {
                this.characteristicsField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class NotionalBuilding : Building {
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class BuildingClassification {
        
        private System.Collections.Generic.List<BuildingClass> classField;
        
        public BuildingClassification() {
            this.classField = new System.Collections.Generic.List<BuildingClass>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Class", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
               [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<BuildingClass> Class {
            get {
                return this.classField;
            }
            set {
                this.classField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class BuildingMaterials {
        
        private System.Collections.Generic.List<Material> materialField;
        
        public BuildingMaterials() {
            this.materialField = new System.Collections.Generic.List<Material>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Material", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
               [System.Runtime.InteropServices.ComVisibleAttribute(false)]
public System.Collections.Generic.List<Material> Material {
            get {
                return this.materialField;
            }
            set {
                this.materialField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class ComparisonOfEnergyResultsByZone {
        
        private System.Collections.Generic.List<EnergyResultEPCZone> energyResultEPCZoneField;
        
        public ComparisonOfEnergyResultsByZone() {
            this.energyResultEPCZoneField = new System.Collections.Generic.List<EnergyResultEPCZone>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute("EnergyResultEPCZone", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
               [System.Runtime.InteropServices.ComVisibleAttribute(false)]
public System.Collections.Generic.List<EnergyResultEPCZone> EnergyResultEPCZone {
            get {
                return this.energyResultEPCZoneField;
            }
            set {
                this.energyResultEPCZoneField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class ConstructionTypes {
        
        private System.Collections.Generic.List<ConstructionType> constructionTypeField;
        
        public ConstructionTypes() {
            this.constructionTypeField = new System.Collections.Generic.List<ConstructionType>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute("ConstructionType", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
               [System.Runtime.InteropServices.ComVisibleAttribute(false)]
public System.Collections.Generic.List<ConstructionType> ConstructionType {
            get {
                return this.constructionTypeField;
            }
            set {
                this.constructionTypeField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class CoolingTechnology {
        
        private System.Collections.Generic.List<CoolingSpecification> coolingTypeField;
        
        public CoolingTechnology() {
            this.coolingTypeField = new System.Collections.Generic.List<CoolingSpecification>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute("CoolingType", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
               [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<CoolingSpecification> CoolingType {
            get {
                return this.coolingTypeField;
            }
            set {
                this.coolingTypeField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class DaylightSuppliedArea {
        
        private float totalAreaField;
        
        private float withDaylightSuppliedAreaField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalArea {
            get {
                return this.totalAreaField;
            }
            set {
                this.totalAreaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float WithDaylightSuppliedArea {
            get {
                return this.withDaylightSuppliedAreaField;
            }
            set {
                this.withDaylightSuppliedAreaField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class Elevators {
        
        private System.Collections.Generic.List<ElevatorDetails> elevatorField;
        
        public Elevators() {
            this.elevatorField = new System.Collections.Generic.List<ElevatorDetails>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Elevator", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
               [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<ElevatorDetails> Elevator {
            get {
                return this.elevatorField;
            }
            set {
                this.elevatorField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class ElevatorUsageCategories {
        
        private System.Collections.Generic.List<ElevatorUsageCategory> elevatorUsageCategoryField;
        
        public ElevatorUsageCategories() {
            this.elevatorUsageCategoryField = new System.Collections.Generic.List<ElevatorUsageCategory>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute("ElevatorUsageCategory", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
               [System.Runtime.InteropServices.ComVisibleAttribute(false)]
public System.Collections.Generic.List<ElevatorUsageCategory> ElevatorUsageCategory {
            get {
                return this.elevatorUsageCategoryField;
            }
            set {
                this.elevatorUsageCategoryField = value;
            }
        }
    }
}
