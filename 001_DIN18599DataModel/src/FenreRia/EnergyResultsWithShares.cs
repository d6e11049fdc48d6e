/*
 * Holds per-service energy results for one energy carrier together with the factors used to
 * convert them, and offers three ways to change them in place. AddAndMultiply overwrites this
 * instance with a scaled copy of another, ResetValues zeroes the numbers, and
 * CalculateWeightedTotals optionally adds another instance's values before scaling. The amounts
 * Total, HeatingTotal, CoolingTotal, DHW, Lighting, Humidification and Ventilation are inherited.
 * This class adds the AC-only shares and the factors.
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
    [XmlInclude(typeof(EnergyResultWithShareAndEnergyCarriers))]
    [Serializable, DesignerCategory("code"), XmlType(Namespace = "http://www.18599siegel.de/schema/Beiblatt3"), XmlRoot(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    public class EnergyResultsWithShares : EnergyResultsByService
    {

        private float cO2FactorField;

        /// <summary>
        /// CoolingOnlyAC and HeatingOnlyAC sit beside the inherited CoolingTotal and HeatingTotal
        /// and are scaled with them in every method here; no method checks that a share stays
        /// within its total.
        /// </summary>
        private float coolingOnlyACField;

        private float heatingOnlyACField;

        private float hsHiField;

        private float primaryEnergyFactorField;

        /// <summary>
        /// Copies Name and the three factors from pAbsoluteValues unchanged and sets each amount to
        /// the source amount times pFactor, replacing what this instance held; nothing is summed.
        /// </summary>
        public void AddAndMultiply(EnergyResultsWithShares pAbsoluteValues, float pFactor)
        {

            this.Name = pAbsoluteValues.Name;
            this.HsHi = pAbsoluteValues.HsHi;
            this.CO2Factor = pAbsoluteValues.CO2Factor;
            this.PrimaryEnergyFactor = pAbsoluteValues.PrimaryEnergyFactor;

            // Example: source Total 80 and pFactor 1.5 give Total 120; HeatingOnlyAC and
            // CoolingOnlyAC are scaled the same way as the totals they belong to.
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

        /// <summary>
        /// Zeroes every factor and amount this method lists but leaves Name as it was.
        /// </summary>
        public void ResetValues()
        {
            this.HsHi = 0;
            this.CO2Factor = 0;
            this.PrimaryEnergyFactor = 0;

            this.Total = 0;
            this.HeatingTotal = 0;
            this.HeatingOnlyAC = 0;
            this.CoolingTotal = 0;
            this.CoolingOnlyAC = 0;
            this.DHW = 0;
            this.Lighting = 0;
            this.Humidification = 0;
            this.Ventilation = 0;
        }

        /// <summary>
        /// Accumulate-then-scale step. With pSingleValues given, each value becomes (own + single)
        /// * pFactor. Example: Total 10, single 5, pFactor 2 gives 30. Without pSingleValues, every
        /// value is scaled by pFactor alone.
        /// </summary>
        public void CalculateWeightedTotals(float pFactor, EnergyResultsWithShares pSingleValues = null)
        {
            // A non-null pSingleValues is the only thing that turns on the adding branch and the
            // factor copy; no other check is made on it.
            bool fIsBaseEnergyCarrier = pSingleValues != null;

            // Each line reads the current value before writing it, so calling the method twice
            // scales twice: Total 10 with pFactor 2 becomes 20, then 40.
            this.Total = ((fIsBaseEnergyCarrier) ? (this.Total + pSingleValues.Total) : this.Total) * pFactor;
            this.HeatingTotal = ((fIsBaseEnergyCarrier) ? (this.HeatingTotal + pSingleValues.HeatingTotal) : this.HeatingTotal) * pFactor;
            this.HeatingOnlyAC = ((fIsBaseEnergyCarrier) ? (this.HeatingOnlyAC + pSingleValues.HeatingOnlyAC) : this.HeatingOnlyAC) * pFactor;
            this.CoolingTotal = ((fIsBaseEnergyCarrier) ? (this.CoolingTotal + pSingleValues.CoolingTotal) : this.CoolingTotal) * pFactor;
            this.CoolingOnlyAC = ((fIsBaseEnergyCarrier) ? (this.CoolingOnlyAC + pSingleValues.CoolingOnlyAC) : this.CoolingOnlyAC) * pFactor;
            this.DHW = ((fIsBaseEnergyCarrier) ? (this.DHW + pSingleValues.DHW) : this.DHW) * pFactor;
            this.Lighting = ((fIsBaseEnergyCarrier) ? (this.Lighting + pSingleValues.Lighting) : this.Lighting) * pFactor;
            this.Humidification = ((fIsBaseEnergyCarrier) ? (this.Humidification + pSingleValues.Humidification) : this.Humidification) * pFactor;
            this.Ventilation = ((fIsBaseEnergyCarrier) ? (this.Ventilation + pSingleValues.Ventilation) : this.Ventilation) * pFactor;

            // Factors are taken from pSingleValues only in the adding case; without it CO2Factor
            // and PrimaryEnergyFactor keep their prior values, and HsHi is never changed by this
            // method.
            if (fIsBaseEnergyCarrier)
            {
                this.CO2Factor = pSingleValues.CO2Factor;
                this.PrimaryEnergyFactor = pSingleValues.PrimaryEnergyFactor;
            }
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
        public float CoolingOnlyAC
        {
            get
            {
                return this.coolingOnlyACField;
            }
            set
            {
                this.coolingOnlyACField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public float HeatingOnlyAC
        {
            get
            {
                return this.heatingOnlyACField;
            }
            set
            {
                this.heatingOnlyACField = value;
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
    }
    #pragma warning restore 1591
}
