namespace FenreRia {
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class BuildingGeometry : CharacteristicGeometry {
        
        private int numberOfFullFloorsField;
        
        private int numberOfZonesNotThermallyConditionedField;
        
        private int numberOfZonesThermallyConditionedField;
        
        private CharacteristicGeometry lowRoomHeightZonesGeometryField;
        
        private ConditionedAreaQuantities thermalConditionedAreasField;
        
        private ConditionedAreaQuantities notConditionedAreasField;
        
        private ConditionedAreaQuantities notConditionedAreaSharesField;
        
        private ConditionedAreaQuantities totalAreasField;
        
        private ConditionedAreaQuantities totalAreaSharesField;
        
        private ConditionedAreaQuantities thermalConditionedAreaSharesField;
        
        private ResidentialQuantity residentialField;
        
        public BuildingGeometry() {
            this.residentialField = new ResidentialQuantity();
            this.thermalConditionedAreaSharesField = new ConditionedAreaQuantities();
            this.totalAreaSharesField = new ConditionedAreaQuantities();
            this.totalAreasField = new ConditionedAreaQuantities();
            this.notConditionedAreaSharesField = new ConditionedAreaQuantities();
            this.notConditionedAreasField = new ConditionedAreaQuantities();
            this.thermalConditionedAreasField = new ConditionedAreaQuantities();
            this.lowRoomHeightZonesGeometryField = new CharacteristicGeometry();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfFullFloors {
            get {
                return this.numberOfFullFloorsField;
            }
            set {
                this.numberOfFullFloorsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfZonesNotThermallyConditioned {
            get {
                return this.numberOfZonesNotThermallyConditionedField;
            }
            set {
                this.numberOfZonesNotThermallyConditionedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfZonesThermallyConditioned {
            get {
                return this.numberOfZonesThermallyConditionedField;
            }
            set {
                this.numberOfZonesThermallyConditionedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CharacteristicGeometry LowRoomHeightZonesGeometry {
            get {
                return this.lowRoomHeightZonesGeometryField;
            }
            set {
                this.lowRoomHeightZonesGeometryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities ThermalConditionedAreas {
            get {
                return this.thermalConditionedAreasField;
            }
            set {
                this.thermalConditionedAreasField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities NotConditionedAreas {
            get {
                return this.notConditionedAreasField;
            }
            set {
                this.notConditionedAreasField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities NotConditionedAreaShares {
            get {
                return this.notConditionedAreaSharesField;
            }
            set {
                this.notConditionedAreaSharesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities TotalAreas {
            get {
                return this.totalAreasField;
            }
            set {
                this.totalAreasField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities TotalAreaShares {
            get {
                return this.totalAreaSharesField;
            }
            set {
                this.totalAreaSharesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities ThermalConditionedAreaShares {
            get {
                return this.thermalConditionedAreaSharesField;
            }
            set {
                this.thermalConditionedAreaSharesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ResidentialQuantity Residential {
            get {
                return this.residentialField;
            }
            set {
                this.residentialField = value;
            }
        }
        
        public float CurrentReferenceArea {
            get {
                BuildingGeometry thisType = this;
                ReferenceArea[] areaList = new ReferenceArea[] {
                        thisType.ThermalConditionedAreas,
                        thisType.NotConditionedAreas,
                        thisType.TotalAreas,
                        thisType.Residential.NetFloorAreaFromLivingArea,
                        thisType.Residential.NetFloorAreaFromOtherQuantity};
                foreach(ReferenceArea item in areaList) {
                    if((item.IsReferenceArea)) {
                        return item.Area;
                    }
                }
                return 0;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Zone))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(VentilationUnit))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SystemPart))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Storage))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Generation))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Distribution))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ControlAndEmission))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SuppliedDHWDemand))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LightingArea))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ElementBase))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TransparentElement))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(OpaqueElement))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultEPCZone))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Designation))]
    public class Code : BaseObject {
        
        private int indexField;
        
        private enumCodePrefix prefixField;
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public string strCode {
            get {
                return this.Prefix.ToString() + this.Index;
            }
            set {
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int Index {
            get {
                return this.indexField;
            }
            set {
                this.indexField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public enumCodePrefix Prefix {
            get {
                return this.prefixField;
            }
            set {
                this.prefixField = value;
            }
        }
    }
}
