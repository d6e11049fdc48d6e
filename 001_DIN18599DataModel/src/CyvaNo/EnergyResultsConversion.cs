using System;
using System.Xml.Serialization;

namespace CyvaNo 
{
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [XmlInclude(typeof(EnergyResultConversionSharesAndListOfEnergyCarriers))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.norlerel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.norlerel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class EnergyResultsConversion : BaseObject {
        
        private float cO2FactorField;
        
        private float deliveredEnergyField;
        
        private float hsHiField;
        
        private float primaryEnergyFactorField;
        
        private float primaryEnergyOrCO2Field;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float CO2Factor {
            get {
                return this.cO2FactorField;
            }
            set {
                this.cO2FactorField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float DeliveredEnergy {
            get {
                return this.deliveredEnergyField;
            }
            set {
                this.deliveredEnergyField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float HsHi {
            get {
                return this.hsHiField;
            }
            set {
                this.hsHiField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float PrimaryEnergyFactor {
            get {
                return this.primaryEnergyFactorField;
            }
            set {
                this.primaryEnergyFactorField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float PrimaryEnergyOrCO2 {
            get {
                return this.primaryEnergyOrCO2Field;
            }
            set {
                this.primaryEnergyOrCO2Field = value;
            }
        }

        public void AddAndMultiply(EnergyResultsConversion pAbsoluteValues, float pFactor)
        {
            this.Name = pAbsoluteValues.Name;
            this.HsHi = pAbsoluteValues.HsHi;
            this.CO2Factor = pAbsoluteValues.CO2Factor;
            this.PrimaryEnergyFactor = pAbsoluteValues.PrimaryEnergyFactor;
            this.DeliveredEnergy = pAbsoluteValues.DeliveredEnergy * pFactor;
            this.PrimaryEnergyOrCO2 = pAbsoluteValues.PrimaryEnergyOrCO2 * pFactor;
        }
    }
}
