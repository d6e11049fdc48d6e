namespace CyvaNo {
    using System.Collections.Generic;
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ElectricalSystem {
        private BatteryStorage batteryStorageField;
        
        private CHPUnitInBuilding cHPUnitInBuildingField;
        
        private ElectricityBalance balanceField;
        
        private System.Collections.Generic.List<MicroWindPower> microWindPowerField;
        
        private System.Collections.Generic.List<PhotovoltaicField> photovoltaicFieldField;
        
        public ElectricalSystem() {
            this.photovoltaicFieldField = new List<PhotovoltaicField>();
            this.microWindPowerField = new List<MicroWindPower>();
            this.balanceField = new ElectricityBalance();
            this.cHPUnitInBuildingField = new CHPUnitInBuilding();
            this.batteryStorageField = new BatteryStorage();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BatteryStorage BatteryStorage {
            get {
                return this.batteryStorageField;
            }
            set {
                this.batteryStorageField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CHPUnitInBuilding CHPUnitInBuilding {
            get {
                return this.cHPUnitInBuildingField;
            }
            set {
                this.cHPUnitInBuildingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElectricityBalance Balance {
            get {
                return this.balanceField;
            }
            set {
                this.balanceField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("MicroWindPower", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<MicroWindPower> MicroWindPower {
            get {
                return this.microWindPowerField;
            }
            set {
                this.microWindPowerField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("PhotovoltaicField", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<PhotovoltaicField> PhotovoltaicField {
            get {
                return this.photovoltaicFieldField;
            }
            set {
                this.photovoltaicFieldField = value;
            }
        }
    }
}
