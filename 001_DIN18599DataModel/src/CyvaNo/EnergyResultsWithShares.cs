using System;
using System.Xml.Serialization;

namespace CyvaNo {

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [XmlInclude(typeof(EnergyResultsWithSharesAndListOfEnergyCarriers))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.norlerel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.norlerel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class EnergyResultsWithShares : BaseObject {
        
        private float cO2FactorField;
        
        private float coolingOnlyACField;
        
        private float coolingTotalField;
        
        private float dHWField;
        
        private float heatingOnlyACField;
        
        private float heatingTotalField;
        
        private float hsHiField;
                
        private float humidificationField;
        
        private float lightingField;
        
        private float primaryEnergyFactorField;
        
        private float totalField;
        
        private float ventilationField;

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
        public float CoolingOnlyAC {
            get {
                return this.coolingOnlyACField;
            }
            set {
                this.coolingOnlyACField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float CoolingTotal {
            get {
                return this.coolingTotalField;
            }
            set {
                this.coolingTotalField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float DHW {
            get {
                return this.dHWField;
            }
            set {
                this.dHWField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float HeatingOnlyAC {
            get {
                return this.heatingOnlyACField;
            }
            set {
                this.heatingOnlyACField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float HeatingTotal {
            get {
                return this.heatingTotalField;
            }
            set {
                this.heatingTotalField = value;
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
        public float Humidification {
            get {
                return this.humidificationField;
            }
            set {
                this.humidificationField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Lighting {
            get {
                return this.lightingField;
            }
            set {
                this.lightingField = value;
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
        public float Total {
            get {
                return this.totalField;
            }
            set {
                this.totalField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Ventilation {
            get {
                return this.ventilationField;
            }
            set {
                this.ventilationField = value;
            }
        }

        public void AddAndMultiply(EnergyResultsWithShares pAbsoluteValues, float pFactor)
        {
            this.Name = pAbsoluteValues.Name;
            this.HsHi = pAbsoluteValues.HsHi;
            this.CO2Factor = pAbsoluteValues.CO2Factor;
            this.PrimaryEnergyFactor = pAbsoluteValues.PrimaryEnergyFactor;
            this.Total = pAbsoluteValues.Total * pFactor;
            this.HeatingTotal = pAbsoluteValues.HeatingTotal * pFactor;
            this.HeatingOnlyAC = pAbsoluteValues.HeatingOnlyAC * pFactor;
            this.CoolingTotal = pAbsoluteValues.CoolingTotal * pFactor;
            this.CoolingOnlyAC = pAbsoluteValues.CoolingOnlyAC * pFactor;
            this.DHW = pAbsoluteValues.DHW * pFactor;
            this.Lighting = pAbsoluteValues.Lighting * pFactor;
            this.Humidification = pAbsoluteValues.Humidification * pFactor;
            this.Ventilation = pAbsoluteValues.Ventilation * pFactor;
        }

        public void ResetValues()
        {
            this.HsHi = 0.0f;
            this.CO2Factor = 0.0f;
            this.PrimaryEnergyFactor = 0.0f;
            this.Total = 0.0f;
            this.HeatingTotal = 0.0f;
            this.HeatingOnlyAC = 0.0f;
            this.CoolingTotal = 0.0f;
            this.CoolingOnlyAC = 0.0f;
            this.DHW = 0.0f;
            this.Lighting = 0.0f;
            this.Humidification = 0.0f;
            this.Ventilation = 0.0f;
        }

        public void CalculateWeightedTotals(float pFactor, EnergyResultsWithShares pSingleValues = null)
        {
            bool lSingleValuesAvailable = pSingleValues != null ? true : false;
            this.Total = ((lSingleValuesAvailable) ? (this.Total + pSingleValues.Total) : this.Total) * pFactor;
            this.HeatingTotal = ((lSingleValuesAvailable) ? (this.HeatingTotal + pSingleValues.HeatingTotal) : this.HeatingTotal) * pFactor;
            this.HeatingOnlyAC = ((lSingleValuesAvailable) ? (this.HeatingOnlyAC + pSingleValues.HeatingOnlyAC) : this.HeatingOnlyAC) * pFactor;
            this.CoolingTotal = ((lSingleValuesAvailable) ? (this.CoolingTotal + pSingleValues.CoolingTotal) : this.CoolingTotal) * pFactor;
            this.CoolingOnlyAC = ((lSingleValuesAvailable) ? (this.CoolingOnlyAC + pSingleValues.CoolingOnlyAC) : this.CoolingOnlyAC) * pFactor;
            this.DHW = ((lSingleValuesAvailable) ? (this.DHW + pSingleValues.DHW) : this.DHW) * pFactor;
            this.Lighting = ((lSingleValuesAvailable) ? (this.Lighting + pSingleValues.Lighting) : this.Lighting) * pFactor;
            this.Humidification = ((lSingleValuesAvailable) ? (this.Humidification + pSingleValues.Humidification) : this.Humidification) * pFactor;
            this.Ventilation = ((lSingleValuesAvailable) ? (this.Ventilation + pSingleValues.Ventilation) : this.Ventilation) * pFactor;
            if (lSingleValuesAvailable)
            {
                this.CO2Factor = pSingleValues.CO2Factor;
                this.PrimaryEnergyFactor = pSingleValues.PrimaryEnergyFactor;
            }
        }
    }
}
