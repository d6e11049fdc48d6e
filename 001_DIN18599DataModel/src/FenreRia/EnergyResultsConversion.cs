/*
 * Holds one conversion result row: delivered energy, the factors used to convert it, and the
 * resulting primary energy or CO2 value. AddAndMultiply fills an instance from another one scaled
 * by a factor, and all five values are serialized as unqualified XML elements.
 */
namespace FenreRia
{
    using System.Xml.Serialization;
    using System.Xml;
    using System.ComponentModel;
    using System.Xml.Schema;
    using System;
    using System.Runtime.InteropServices;

    
    #pragma warning disable 1591

    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    [XmlInclude(typeof(EnergyResultConversionAndEnergyCarriers))]
    [Serializable, DesignerCategory("code"), XmlType(Namespace = "http://www.18599siegel.de/schema/Beiblatt3"), XmlRoot(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    public class EnergyResultsConversion : SimpleCoreObject
    {

        private float cO2FactorField;

        private float deliveredEnergyField;

        private float hsHiField;

        private float primaryEnergyFactorField;

        /// <summary>
        /// PrimaryEnergyOrCO2 is one field for either result; nothing in this class records which
        /// of the two it holds.
        /// </summary>
        private float primaryEnergyOrCO2Field;

       
        /// <summary>
        /// No running sum is kept: the previous values of this instance are overwritten. Name and
        /// the three factors are copied unchanged, and only the two energy amounts are scaled.
        /// </summary>
        public void AddAndMultiply(EnergyResultsConversion pAbsoluteValues, float pFactor)
        {
            // A null pAbsoluteValues throws NullReferenceException here, before anything is
            // written.
            this.Name = pAbsoluteValues.Name;
            this.HsHi = pAbsoluteValues.HsHi;
            this.CO2Factor = pAbsoluteValues.CO2Factor;
            this.PrimaryEnergyFactor = pAbsoluteValues.PrimaryEnergyFactor;
            // Example: source DeliveredEnergy 200 and PrimaryEnergyOrCO2 240 with pFactor 0.25
            // give 50 and 60, while CO2Factor and PrimaryEnergyFactor stay as in the source.
            this.DeliveredEnergy = pAbsoluteValues.DeliveredEnergy * pFactor;
            this.PrimaryEnergyOrCO2 = pAbsoluteValues.PrimaryEnergyOrCO2 * pFactor;
        }
        

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float CO2Factor
        {
            get
            {
                return this.cO2FactorField;
            }
            set
            {
                this.cO2FactorField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float DeliveredEnergy
        {
            get
            {
                return this.deliveredEnergyField;
            }
            set
            {
                this.deliveredEnergyField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float HsHi
        {
            get
            {
                return this.hsHiField;
            }
            set
            {
                this.hsHiField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float PrimaryEnergyFactor
        {
            get
            {
                return this.primaryEnergyFactorField;
            }
            set
            {
                this.primaryEnergyFactorField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float PrimaryEnergyOrCO2
        {
            get
            {
                return this.primaryEnergyOrCO2Field;
            }
            set
            {
                this.primaryEnergyOrCO2Field = value;
            }
        }
    }
    #pragma warning restore 1591
}
