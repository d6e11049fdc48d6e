namespace FenreRia {
    using System.Xml.Serialization;
    using System.Runtime.InteropServices;
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class Utilization : InformationCategory {

        private ModelType modelTypeField;

        private TypeOfBuildingUse typeOfBuildingUseField;

        private UsageWeightedAverages usageWeightedAveragesField;

        public Utilization() {
            this.usageWeightedAveragesField = new UsageWeightedAverages();
            this.typeOfBuildingUseField = new TypeOfBuildingUse();
            this.modelTypeField = new ModelType();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ModelType ModelType {
            get {
                return this.modelTypeField;
            }
            set {
                this.modelTypeField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TypeOfBuildingUse TypeOfBuildingUse {
            get {
                return this.typeOfBuildingUseField;
            }
            set {
                this.typeOfBuildingUseField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UsageWeightedAverages UsageWeightedAverages {
            get {
                return this.usageWeightedAveragesField;
            }
            set {
                this.usageWeightedAveragesField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class VentilationSystem : InformationCategory {

        private int meanFullOperatingTimeField;

        private FreshAirCharacteristics freshAirField;

        private MechanicalVentilationCharacteristics supplyAirField;

        private MechanicalVentilationCharacteristics exhaustAirField;

        private System.Collections.Generic.List<VentilationUnit> unitsField;

        public VentilationSystem() {
            this.unitsField = new System.Collections.Generic.List<VentilationUnit>();
            this.exhaustAirField = new MechanicalVentilationCharacteristics();
            this.supplyAirField = new MechanicalVentilationCharacteristics();
            this.freshAirField = new FreshAirCharacteristics();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int MeanFullOperatingTime {
            get {
                return this.meanFullOperatingTimeField;
            }
            set {
                this.meanFullOperatingTimeField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public FreshAirCharacteristics FreshAir {
            get {
                return this.freshAirField;
            }
            set {
                this.freshAirField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public MechanicalVentilationCharacteristics SupplyAir {
            get {
                return this.supplyAirField;
            }
            set {
                this.supplyAirField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public MechanicalVentilationCharacteristics ExhaustAir {
            get {
                return this.exhaustAirField;
            }
            set {
                this.exhaustAirField = value;
            }
        }

        [System.Xml.Serialization.XmlArrayAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<VentilationUnit> Units {
            get {
                return this.unitsField;
            }
            set {
                this.unitsField = value;
            }
        }
    }
}
