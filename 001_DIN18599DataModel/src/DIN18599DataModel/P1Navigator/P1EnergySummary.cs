/*
 * Holds one energy source's consumption for a calculation, split into eight sub-results (heating,
 * cooling, ventilation, domestic hot water, lighting, auxiliaries, renewable production and
 * additional power), each carrying monthly values plus an annual value. The inherited
 * monthly-value part of the object holds the total. The source's identity and its conversion,
 * calorific and CO2 factors sit beside the values. Scaling, importing and adding methods forward
 * the same operation to the total and to every sub-result. AddUp rebuilds the total from the
 * sub-results, so after changing sub-results directly it must run before the totals are read. The
 * GetTotal methods pair each use with its auxiliary share from Aux.
 */
using System;



using DIN18599DataModel.P0GeneralModel;
using TypeOfEnergySource = DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfEnergySource;
using System.Runtime.InteropServices;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;

namespace DIN18599DataModel.P1Navigator {
    /// <summary>
    /// This class describes the energy partition with regard to multiple occurrences
    /// of each DIN V 18599 1 cycle (heating, cooling, domestic hot water, ...)
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)] 
    [ComVisible(true)]
    public class P1EnergySummary : P0MonthlyValue, ICloneable {
        /// <summary>
        /// Every sub-result starts as its own new object, so a new summary holds no null sub-result
        /// unless a setter later assigns null.
        /// </summary>
        private P1HeatingEnergy m_Heating = new P1HeatingEnergy();
        private P1CoolingEnergy m_Cooling = new P1CoolingEnergy();
        private P0MonthlyValue m_Ventilation = new P0MonthlyValue();
        private P0MonthlyValue m_DHW = new P0MonthlyValue();
        private P0MonthlyValue m_Lighting = new P0MonthlyValue();
        private P1AuxiliaryEnergies m_Aux = new P1AuxiliaryEnergies();
        private P1RenewableEnergy m_Prod = new P1RenewableEnergy();
        private P0MonthlyValue m_AdditionalPower = new P0MonthlyValue();
        private string m_strEnergySourceID = "";
        private string m_strEnergySourceName = "";
        private TypeOfEnergySource m_enTypeOfEnergySource;
        /// <summary>
        /// Both conversion factors and ff_HS_HI default to 1 and fCO2 to 0. Scaling by these
        /// defaults leaves values unchanged, and the calorific conversions do nothing while
        /// ff_HS_HI is 1.
        /// </summary>
        private float m_fConversionFactor = 1;
        private float m_fConversionFactorTotal = 1;
        private float m_ff_HS_HI = 1;
        private float m_fCO2 = 0;

        public P1HeatingEnergy Heating {
            get { return this.m_Heating; }
            set { this.m_Heating = value; }
        }

        public P1CoolingEnergy Cooling {
            get { return this.m_Cooling; }
            set { this.m_Cooling = value; }
        }

        public P0MonthlyValue Ventilation {
            get { return this.m_Ventilation; }
            set { this.m_Ventilation = value; }
        }

        public P0MonthlyValue DHW {
            get { return this.m_DHW; }
            set { this.m_DHW = value; }
        }

        public P0MonthlyValue Lighting {
            get { return this.m_Lighting; }
            set { this.m_Lighting = value; }
        }

        public P1AuxiliaryEnergies Aux {
            get { return this.m_Aux; }
            set { this.m_Aux = value; }
        }

        public P1RenewableEnergy Prod {
            get { return this.m_Prod; }
            set { this.m_Prod = value; }
        }

        public P0MonthlyValue AdditionalPower {
            get { return this.m_AdditionalPower; }
            set { this.m_AdditionalPower = value; }
        }

        public string strEnergySourceID {
            get { return this.m_strEnergySourceID; }
            set { this.m_strEnergySourceID = value; }
        }

        public string strEnergySourceName {
            get { return this.m_strEnergySourceName; }
            set { this.m_strEnergySourceName = value; }
        }


        public TypeOfEnergySource enTypeOfEnergySource {
            get { return this.m_enTypeOfEnergySource; }
            set { this.m_enTypeOfEnergySource = value; }
        }

        public float fConversionFactor {
            get { return this.m_fConversionFactor; }
            set { this.m_fConversionFactor = value; }
        }

        public float fConversionFactorTotal {
            get { return this.m_fConversionFactorTotal; }
            set { this.m_fConversionFactorTotal = value; }
        }

        public float ff_HS_HI {
            get { return this.m_ff_HS_HI; }
            set { this.m_ff_HS_HI = value; }
        }

        public float fCO2 {
            get { return this.m_fCO2; }
            set { this.m_fCO2 = value; }
        }

        /// <summary>
		/// constructor
		/// </summary>
		public P1EnergySummary() {
        }

        /// <summary>
        /// improved constructor
        /// </summary>
        public P1EnergySummary(P1EnergySource pEnergySource) : this() {
            // The source's non-renewable factor becomes fConversionFactor and its total factor
            // becomes fConversionFactorTotal; only identity and factors are taken, no consumption
            // values.
            this.strEnergySourceID = pEnergySource.strObjectID;
            this.strEnergySourceName = pEnergySource.strName;
            this.fConversionFactor = pEnergySource.ff_p_notRenewable;
            this.fConversionFactorTotal = pEnergySource.ff_p_total;
            this.ff_HS_HI = pEnergySource.ff_HS_HI;
            this.fCO2 = pEnergySource.fCO2;
            this.enTypeOfEnergySource = pEnergySource.enTypeOfEnergySource;
        }

        /// <summary>
        /// constructor
        /// </summary>
        /// <param name="pEnergySourceID"></param>
        /// <param name="pTypeOfEnergySource"></param>
        public P1EnergySummary(string pEnergySourceID, TypeOfEnergySource pTypeOfEnergySource) {
            // The ID doubles as the name, and the factors are set to neutral values.
            // fConversionFactorTotal is not assigned here, so it keeps its field default of 1.
            this.strEnergySourceID = pEnergySourceID;
            this.strEnergySourceName = pEnergySourceID;
            this.fConversionFactor = 1;
            this.ff_HS_HI = 1;
            this.fCO2 = 0;
            this.enTypeOfEnergySource = pTypeOfEnergySource;
        }

        /// <summary>
        /// this constructor copies a previously created energy summary into a newly created.
        /// </summary>
        /// <param name="pExist">previously created energy summary</param>
        public P1EnergySummary(P1EnergySummary pExist) : base(pExist) {
            // The base part is passed to the base copy constructor; the identity, factors and type
            // are copied one by one below.
            this.strEnergySourceID = pExist.strEnergySourceID;
            this.strEnergySourceName = pExist.strEnergySourceName;
            this.fConversionFactor = pExist.fConversionFactor;
            this.fConversionFactorTotal = pExist.fConversionFactorTotal;
            this.ff_HS_HI = pExist.ff_HS_HI;
            this.fCO2 = pExist.fCO2;
            this.enTypeOfEnergySource = pExist.enTypeOfEnergySource;
            this.strEnergySourceID = pExist.strEnergySourceID;


            // Each sub-result is a new object built from pExist's counterpart, so this copy holds
            // no reference to pExist's sub-result objects and replacing or rescaling them leaves
            // pExist untouched.
            this.Heating = new P1HeatingEnergy(pExist.Heating);
            this.Cooling = new P1CoolingEnergy(pExist.Cooling);
            this.Ventilation = new P0MonthlyValue(pExist.Ventilation);
            this.DHW = new P0MonthlyValue(pExist.DHW);
            this.Lighting = new P0MonthlyValue(pExist.Lighting);
            this.Aux = new P1AuxiliaryEnergies(pExist.Aux);
            this.Prod = new P1RenewableEnergy(pExist.Prod);
            this.AdditionalPower = new P0MonthlyValue(pExist.AdditionalPower);
        }

      

        #region ICloneable Members

        /// <summary>
        /// Returns a deep copy of this instance
        /// </summary>
		public object Clone() {
			// Clone returns object to meet ICloneable; CloneThis below builds the same copy but
			// returns it typed.
			return new P1EnergySummary(this);
		}

        /// <summary>
        /// returns a deep copy of this instance
        /// </summary>
		public P1EnergySummary CloneThis() {
			return new P1EnergySummary(this);
		}
        #endregion

        #region methods
        /// <summary>
        /// resets all monthly and annual values to 0
        /// </summary>
        public override void Reset() {
            // The sub-results are replaced with new objects rather than reset in place, so any
            // outside reference to an old sub-result keeps its values. Only the ID is cleared;
            // name, factors and source type stay.
            base.Reset();

            this.Heating = new P1HeatingEnergy();
            this.Cooling = new P1CoolingEnergy();
            this.Ventilation = new P0MonthlyValue();
            this.DHW = new P0MonthlyValue();
            this.Lighting = new P0MonthlyValue();
            this.Aux = new P1AuxiliaryEnergies();
            this.Prod = new P1RenewableEnergy();
            this.AdditionalPower = new P0MonthlyValue();
            this.strEnergySourceID = "";

        }

        /// <summary>
        /// Each sub-result first aggregates itself, then the total is the plain sum of the eight
        /// sub-results. Example: January heating 100, DHW 20, Aux 5 and the rest 0 gives fValues[0]
        /// = 125. Prod is added, not subtracted. The annual total sums the sub-results' annual
        /// values instead of this object's monthly ones.
        /// </summary>
        public override void AddUp() {
            
            this.Heating.AddUp();
            this.Cooling.AddUp();
            this.Ventilation.AddUp();
            this.DHW.AddUp();
            this.Lighting.AddUp();
            this.Aux.AddUp();
            this.Prod.AddUp();
            this.AdditionalPower.AddUp();
            for (short i = 0; i < 12; i++) {
                this.fValues[i] = this.Heating.fValues[i] + this.Cooling.fValues[i] + this.Ventilation.fValues[i] +
                    this.DHW.fValues[i] + this.Lighting.fValues[i] + this.Aux.fValues[i] + this.Prod.fValues[i] + this.AdditionalPower.fValues[i];
            }
            this.fValue = this.Heating.fValue + this.Cooling.fValue + this.Ventilation.fValue + this.DHW.fValue +
                this.Lighting.fValue + this.Aux.fValue + this.Prod.fValue + this.AdditionalPower.fValue;
            
        }

        /// <summary>
        /// this method multiplies each value with a specific factor
        /// it sets the resulting values to this instance
        /// </summary>
        public void MultiplyWithFactor(P1EnergySummary pInput, float pFactor) {
            // Writes pInput's values times pFactor into this object and each sub-result. Cooling
            // and Aux are passed as P0MonthlyValue, so the overload taking that type is chosen for
            // those two.
            base.MultiplyWithFactor((P0MonthlyValue)pInput, pFactor);
            this.Heating.MultiplyWithFactor(pInput.Heating, pFactor);
            this.Cooling.MultiplyWithFactor((P0MonthlyValue)pInput.Cooling, pFactor);
            this.Ventilation.MultiplyWithFactor(pInput.Ventilation, pFactor);
            this.DHW.MultiplyWithFactor(pInput.DHW, pFactor);
            this.Lighting.MultiplyWithFactor(pInput.Lighting, pFactor);
            this.Aux.MultiplyWithFactor((P0MonthlyValue)pInput.Aux, pFactor);
            this.Prod.MultiplyWithFactor(pInput.Prod, pFactor);
            this.AdditionalPower.MultiplyWithFactor(pInput.AdditionalPower, pFactor);
        }

        /// <summary>
        /// this method multiplies each value with a specific factor
        /// and adds the resulting values to this instance
        /// </summary>
        public void MultiplyWithFactorAndAddUp(P1EnergySummary pInput, float pFactor) {
            // Adds pInput times pFactor onto the current values, both for the total and for each
            // sub-result. Running it once per zone with that zone's weighting accumulates a
            // weighted sum in this object.
            base.MultiplyWithFactorAndAddUp(pInput, pFactor);
            this.Heating.MultiplyWithFactorAndAddUp(pInput.Heating, pFactor);
            this.Cooling.MultiplyWithFactorAndAddUp(pInput.Cooling, pFactor);
            this.Ventilation.MultiplyWithFactorAndAddUp(pInput.Ventilation, pFactor);
            this.DHW.MultiplyWithFactorAndAddUp(pInput.DHW, pFactor);
            this.Lighting.MultiplyWithFactorAndAddUp(pInput.Lighting, pFactor);
            this.Aux.MultiplyWithFactorAndAddUp(pInput.Aux, pFactor);
            this.Prod.MultiplyWithFactorAndAddUp(pInput.Prod, pFactor);
            this.AdditionalPower.MultiplyWithFactorAndAddUp(pInput.AdditionalPower, pFactor);
        }

        /// <summary>
        /// Scales in place. Example: with factor 0.5, a total of 200 and heating of 120 become 100
        /// and 60. Total and sub-results scale alike, so the AddUp relation between them is kept.
        /// </summary>
        public void MultiplyWithFactor(float pFactor) {
            base.MultiplyWithFactor(pFactor);
            this.Heating.MultiplyWithFactor(pFactor);
            this.Cooling.MultiplyWithFactor(pFactor);
            this.Ventilation.MultiplyWithFactor(pFactor);
            this.DHW.MultiplyWithFactor(pFactor);
            this.Lighting.MultiplyWithFactor(pFactor);
            this.Aux.MultiplyWithFactor(pFactor);
            this.Prod.MultiplyWithFactor(pFactor);
            this.AdditionalPower.MultiplyWithFactor(pFactor);
        }

        /// <summary>
        /// The same monthly factor array is applied to the total and to every sub-result, so the
        /// relation between them holds month by month.
        /// </summary>
        public void MultiplyWithMonthlyFactor(float[] pFactor) {
            base.MultiplyWithMonthlyFactor(pFactor);
            this.Heating.MultiplyWithMonthlyFactor(pFactor);
            this.Cooling.MultiplyWithMonthlyFactor(pFactor);
            this.Ventilation.MultiplyWithMonthlyFactor(pFactor);
            this.DHW.MultiplyWithMonthlyFactor(pFactor);
            this.Lighting.MultiplyWithMonthlyFactor(pFactor);
            this.Aux.MultiplyWithMonthlyFactor(pFactor);
            this.Prod.MultiplyWithMonthlyFactor(pFactor);
            this.AdditionalPower.MultiplyWithMonthlyFactor(pFactor);
        }

        /// <summary>
        /// The result takes identity, type and factors from pObject1 only; pObject2's are ignored,
        /// so operand order matters when the sources differ. Heating, Cooling, Aux and Prod are
        /// combined by their own + operators. Ventilation, DHW, Lighting and AdditionalPower are
        /// summed month by month and annually below. The total is summed directly, not rebuilt with
        /// AddUp.
        /// </summary>
        public static P1EnergySummary operator +(P1EnergySummary pObject1, P1EnergySummary pObject2) {
            P1EnergySummary t = new P1EnergySummary();
            t.enTypeOfEnergySource = pObject1.enTypeOfEnergySource;
            t.strEnergySourceID = pObject1.strEnergySourceID;
            t.strEnergySourceName = pObject1.strEnergySourceName;
            t.fConversionFactor = pObject1.fConversionFactor;
            t.fConversionFactorTotal = pObject1.fConversionFactorTotal;
            t.ff_HS_HI = pObject1.ff_HS_HI;
            t.fCO2 = pObject1.fCO2;
            for (short j = 0; j < 12; j++) {
                t.fValues[j] = pObject1.fValues[j] + pObject2.fValues[j];
                t.Ventilation.fValues[j] = pObject1.Ventilation.fValues[j] + pObject2.Ventilation.fValues[j];
                t.DHW.fValues[j] = pObject1.DHW.fValues[j] + pObject2.DHW.fValues[j];
                t.Lighting.fValues[j] = pObject1.Lighting.fValues[j] + pObject2.Lighting.fValues[j];
                t.Ventilation.fValues[j] = pObject1.Ventilation.fValues[j] + pObject2.Ventilation.fValues[j];
                t.AdditionalPower.fValues[j] = pObject1.AdditionalPower.fValues[j] + pObject2.AdditionalPower.fValues[j];
            } // for j
            t.fValue = pObject1.fValue + pObject2.fValue;
            t.Lighting.fValue = pObject1.Lighting.fValue + pObject2.Lighting.fValue;
            t.Ventilation.fValue = pObject1.Ventilation.fValue + pObject2.Ventilation.fValue;
            t.DHW.fValue = pObject1.DHW.fValue + pObject2.DHW.fValue;
            t.Heating = pObject1.Heating + pObject2.Heating;
            t.Cooling = pObject1.Cooling + pObject2.Cooling;
            t.Aux = pObject1.Aux + pObject2.Aux;
            t.Prod = pObject1.Prod + pObject2.Prod;
            t.AdditionalPower.fValue = pObject1.AdditionalPower.fValue + pObject2.AdditionalPower.fValue;
            return t;
        }

        /// <summary>
        /// the method computes an annual sum of heating including its auxiliaries
        /// </summary>
        public float GetTotalHeating() {
            // Annual heating plus the heating share of the auxiliary energies.
            return (this.Heating.fValue + this.Aux.Heating.fValue);
        }

        /// <summary>
        /// pMonth is a zero-based index into the same monthly arrays that AddUp fills for indices 0
        /// to 11.
        /// </summary>
        public float GetTotalHeatingPerMonth(int pMonth) {
            return (this.Heating.fValues[pMonth] + this.Aux.Heating.fValues[pMonth]);
        }

        /// <summary>
        /// Cooling plus the auxiliary cooling share. Both may contain an st part, which the two
        /// methods below separate out.
        /// </summary>
        public float GetTotalCoolingIncludingHumidification() {
            return (this.Cooling.fValue + this.Aux.Cooling.fValue);
        }

        public float GetTotalCoolingIncludingHumidificationPerMonth(int pMonth) {
            return (this.Cooling.fValues[pMonth] + this.Aux.Cooling.fValues[pMonth]);
        }

        public float GetTotalJustCooling() {
            // Cooling without its st part, clamped at zero. Example: cooling 80 plus aux 10, minus
            // st 30 plus aux st 5, gives 90 − 35 = 55. If the st parts exceed the cooling total, 0
            // is returned instead of a negative value.
            float t = this.Cooling.fValue + this.Aux.Cooling.fValue - (this.Cooling.st.fValue + this.Aux.Cooling.st.fValue);
            if (t < 0) return 0;
            return t;
        }

        /// <summary>
        /// Monthly form of the split above, with the same clamp at zero.
        /// </summary>
        public float GetTotalJustCoolingPerMonth(int pMonth) {
            float t = this.Cooling.fValues[pMonth] + this.Aux.Cooling.fValues[pMonth] -
                (this.Cooling.st.fValues[pMonth] + this.Aux.Cooling.st.fValues[pMonth]);
            if (t < 0) return 0;
            return t;
        }

        /// <summary>
        /// The st parts of cooling and of auxiliary cooling. Unless the clamp above applies, this
        /// plus GetTotalJustCooling equals GetTotalCoolingIncludingHumidification.
        /// </summary>
        public float GetTotalJustHumidification() {
            return (this.Cooling.st.fValue + this.Aux.Cooling.st.fValue);
        }

        public float GetTotalJustHumidificationPerMonth(int pMonth) {
            return (this.Cooling.st.fValues[pMonth] + this.Aux.Cooling.st.fValues[pMonth]);
        }

        /// <summary>
        /// the method computes an annual sum of mechanical ventilation including its auxiliaries
        /// </summary>
        public float GetTotalVentilation() {
            // Ventilation plus its auxiliary share in Aux.
            return (this.Ventilation.fValue + this.Aux.Ventilation.fValue);
        }

        public float GetTotalVentilationPerMonth(int pMonth) {
            return (this.Ventilation.fValues[pMonth] + this.Aux.Ventilation.fValues[pMonth]);
        }

        /// <summary>
        /// DHW plus its auxiliary share in Aux.
        /// </summary>
        public float GetTotalDHW() {
            return (this.DHW.fValue + this.Aux.DHW.fValue);
        }

        public float GetTotalDHWPerMonth(int pMonth) {
            return (this.DHW.fValues[pMonth] + this.Aux.DHW.fValues[pMonth]);
        }

        /// <summary>
        /// the method computes an annual sum of lighting including its auxiliaries
        /// </summary>
        public float GetTotalLighting() {
            // Lighting plus its auxiliary share in Aux.
            return (this.Lighting.fValue + this.Aux.Lighting.fValue);
        }

        public float GetTotalLightingPerMonth(int pMonth) {
            return (this.Lighting.fValues[pMonth] + this.Aux.Lighting.fValues[pMonth]);
        }

        /// <summary>
        /// the method returns the annual sum of renewable production
        /// </summary>
        public float GetTotalProd() {
            // Production is returned alone; unlike the other totals, no auxiliary share is added.
            return this.Prod.fValue;
        }

        public float GetTotalProdPerMonth(int pMonth) {
            return this.Prod.fValues[pMonth];
        }

        /// <summary>
        /// the method imports a specific P0 model result and adds 
        /// it to this P0 monthly or annual values
        /// </summary>
        /// <param name="pMonthlyValue"></param>
        public void ImportAndAddP0MonthlyValue(P1EnergySummary pMonthlyValue) {
            // Each sub-result adds its counterpart first. The total then adds the input's twelve
            // monthly values, read through the indexer, and its annual value. Sub-results and
            // total are added independently, and AddUp is not called.
            this.Prod.ImportAndAddP0MonthlyValue(pMonthlyValue.Prod);
            this.Lighting.ImportAndAddP0MonthlyValue(pMonthlyValue.Lighting);
            this.Aux.ImportAndAddP0MonthlyValue(pMonthlyValue.Aux);
            this.Heating.ImportAndAddP0MonthlyValue(pMonthlyValue.Heating);
            this.Cooling.ImportAndAddP0MonthlyValue(pMonthlyValue.Cooling);
            this.DHW.ImportAndAddP0MonthlyValue(pMonthlyValue.DHW);
            this.Ventilation.ImportAndAddP0MonthlyValue(pMonthlyValue.Ventilation);
            this.AdditionalPower.ImportAndAddP0MonthlyValue(pMonthlyValue.AdditionalPower);

            this.fValues[0] += pMonthlyValue[0];
            this.fValues[1] += pMonthlyValue[1];
            this.fValues[2] += pMonthlyValue[2];
            this.fValues[3] += pMonthlyValue[3];
            this.fValues[4] += pMonthlyValue[4];
            this.fValues[5] += pMonthlyValue[5];
            this.fValues[6] += pMonthlyValue[6];
            this.fValues[7] += pMonthlyValue[7];
            this.fValues[8] += pMonthlyValue[8];
            this.fValues[9] += pMonthlyValue[9];
            this.fValues[10] += pMonthlyValue[10];
            this.fValues[11] += pMonthlyValue[11];
            this.fValue += pMonthlyValue.fValue;
        }

        /// <summary>
        /// the method imports a specific P0 model result and adds 
        /// it to this P0 monthly or annual values
        /// </summary>
        /// <param name="pEnergySummary"></param>
        /// <param name="pFactor"></param>
        public void ImportAndAddP0MonthlyValueWithFactor(P1EnergySummary pEnergySummary, float pFactor) {
            // Each sub-result imports its counterpart scaled by pFactor. AddUp then rebuilds the
            // total from the sub-results, so this object's earlier total is overwritten rather
            // than added to, and pEnergySummary's own total is never read.
            this.Prod.ImportAndAddP0MonthlyValueWithFactor(pEnergySummary.Prod, pFactor);
            this.Lighting.ImportAndAddP0MonthlyValueWithFactor(pEnergySummary.Lighting, pFactor);
            this.Aux.ImportAndAddP0MonthlyValueWithFactor(pEnergySummary.Aux, pFactor);
            this.Heating.ImportAndAddP0MonthlyValueWithFactor(pEnergySummary.Heating, pFactor);
            this.Cooling.ImportAndAddP0MonthlyValueWithFactor(pEnergySummary.Cooling, pFactor);
            this.DHW.ImportAndAddP0MonthlyValueWithFactor(pEnergySummary.DHW, pFactor);
            this.Ventilation.ImportAndAddP0MonthlyValueWithFactor(pEnergySummary.Ventilation, pFactor);
            this.AdditionalPower.ImportAndAddP0MonthlyValueWithFactor(pEnergySummary.AdditionalPower, pFactor);

            this.AddUp();
        }
        #endregion

        #region comparisons with other monthly sources
        /// <summary>
        /// Divides all values by ff_HS_HI through MultiplyWithFactor, so the sub-results are
        /// converted too. Factors of 0.01 or less are skipped, which keeps the division away from
        /// zero or tiny divisors. Example: with ff_HS_HI 1.11, a value of 111 becomes 100.
        /// </summary>
        public void ConvertToRelatedToLowerCalorificValue() {
            if (this.ff_HS_HI > 0.01) {
                if (this.ff_HS_HI != 1) {
                    this.MultiplyWithFactor(1 / this.ff_HS_HI);
                } // if != 1
            } // if > 0.01
        }

        /// <summary>
        /// The inverse of the method above: multiplies all values by ff_HS_HI under the same
        /// guards. Running both in turn returns the original values apart from float rounding.
        /// </summary>
        public void ConvertToRelatedToUpperCalorificValue() {
            if (this.ff_HS_HI > 0.01) {
                if (this.ff_HS_HI != 1) {
                    this.MultiplyWithFactor(this.ff_HS_HI);
                } // if != 1
            } // if > 0.01
        }
        #endregion

    }
}
