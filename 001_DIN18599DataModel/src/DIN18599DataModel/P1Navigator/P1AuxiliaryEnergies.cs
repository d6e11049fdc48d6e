/*
 * Holds auxiliary energy as twelve monthly values plus an annual value, split into six components,
 * with the object's own values meant as their total. Each operation first forwards to the
 * components and then updates the own values. Addition, plain import and single-factor scaling
 * update the own values directly. Monthly scaling and weighted import instead rebuild them from
 * the components through AddUp. The property setters never recompute the total, so after changing
 * components a caller must call AddUp before reading it.
 */
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P1Navigator
{
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P1AuxiliaryEnergies : P0MonthlyValue
	{
		public P1AuxiliaryEnergies()
		{}


        /// <summary>
        /// Builds each component through its own copy constructor, so the copy holds new component
        /// objects instead of sharing those of pExist.
        /// </summary>
        public P1AuxiliaryEnergies(P1AuxiliaryEnergies pExist)
            : base(pExist)
        {
            this.Heating = new P1HeatingEnergy(pExist.Heating);
            this.Cooling = new P1CoolingEnergy(pExist.Cooling);
            this.Ventilation = new P0MonthlyValue(pExist.Ventilation);
            this.DHW = new P0MonthlyValue(pExist.DHW);
            this.Lighting = new P0MonthlyValue(pExist.Lighting);
            this.Automation = new P0MonthlyValue(pExist.Automation);
        }

        public object Clone()
        {
            return new P1AuxiliaryEnergies(this);
        }

        public P1AuxiliaryEnergies CloneThis()
        {
            return new P1AuxiliaryEnergies(this);
        }

        /// <summary>
        /// Sums the operands month by month into a fresh object without calling AddUp. The own
        /// monthly and annual values are therefore the sums of the operands' own values, not totals
        /// rebuilt from the components. A null operand throws as soon as its members are read.
        /// </summary>
        public static P1AuxiliaryEnergies operator +(P1AuxiliaryEnergies pObject1, P1AuxiliaryEnergies pObject2)
        {
            P1AuxiliaryEnergies result = new P1AuxiliaryEnergies();

            for (short m = 0; m < 12; m++)
            {
                result.fValues[m] = pObject1.fValues[m] + pObject2.fValues[m];
                result.Ventilation.fValues[m] = pObject1.Ventilation.fValues[m] + pObject2.Ventilation.fValues[m];
                result.DHW.fValues[m] = pObject1.DHW.fValues[m] + pObject2.DHW.fValues[m];
                result.Lighting.fValues[m] = pObject1.Lighting.fValues[m] + pObject2.Lighting.fValues[m];
                result.Automation.fValues[m] = pObject1.Automation.fValues[m] + pObject2.Automation.fValues[m];

            }
            result.fValue = pObject1.fValue + pObject2.fValue;
            // Heating and Cooling are summed by their own + operators and replace the empty
            // components the result started with; the other four are written into the result's
            // existing components.
            result.Heating = pObject1.Heating + pObject2.Heating;
            result.Cooling = pObject1.Cooling + pObject2.Cooling;


            result.Ventilation.fValue = pObject1.Ventilation.fValue + pObject2.Ventilation.fValue;
            result.DHW.fValue = pObject1.DHW.fValue + pObject2.DHW.fValue;
            result.Lighting.fValue = pObject1.Lighting.fValue + pObject2.Lighting.fValue;
            result.Automation.fValue = pObject1.Automation.fValue + pObject2.Automation.fValue;

            return result;
        }

        /// <summary>
        /// Scales a new object built by the copy constructor; e.g. a January total of 40 with pMult
        /// 0.25 gives 10 in the result.
        /// </summary>
        public static P1AuxiliaryEnergies operator *(P1AuxiliaryEnergies pObject1, float pMult)
        {
            P1AuxiliaryEnergies result = new P1AuxiliaryEnergies(pObject1);
            result.MultiplyWithFactor(pMult);
            return result;
        }


        /// <summary>
        /// Components add up first so their values are current. Each own month then becomes the sum
        /// of the six components' values for that month, and the annual value the sum of their
        /// annual values. E.g. March with heating 30, ventilation 5, DHW 10, lighting 4, automation
        /// 1 and cooling 0 gives 50.
        /// </summary>
        public override void AddUp()
        {
            this.Heating.AddUp();
            this.Cooling.AddUp();
            this.Ventilation.AddUp();
            this.DHW.AddUp();
            this.Lighting.AddUp();
            this.Automation.AddUp();

            this.fValue = 0.0f;
            for (short i = 0; i < 12; i++)
            {
                this.fValues[i] =
                    this.Heating[i] + this.Cooling[i] + this.Ventilation[i] + this.DHW[i] + this.Lighting[i] + this.Automation[i];
            }
            this.fValue =
                    this.Heating.fValue + this.Cooling.fValue + this.Ventilation.fValue + this.DHW.fValue + this.Lighting.fValue + this.Automation.fValue;
        }

        /// <summary>
        /// Adds pAuxValues component by component, then adds its own monthly and annual values
        /// directly without AddUp, so the own values stay a running sum even if they differ from
        /// the components.
        /// </summary>
        public void ImportAndAddP0MonthlyValue(P1AuxiliaryEnergies pAuxValues)
        {
            this.Automation.ImportAndAddP0MonthlyValue(pAuxValues.Automation);
            this.Cooling.ImportAndAddP0MonthlyValue(pAuxValues.Cooling);
            this.DHW.ImportAndAddP0MonthlyValue(pAuxValues.DHW);
            this.Heating.ImportAndAddP0MonthlyValue(pAuxValues.Heating);
            this.Lighting.ImportAndAddP0MonthlyValue(pAuxValues.Lighting);
            this.Ventilation.ImportAndAddP0MonthlyValue(pAuxValues.Ventilation);

			this.fValues[0] += pAuxValues[0];
			this.fValues[1] += pAuxValues[1];
			this.fValues[2] += pAuxValues[2];
			this.fValues[3] += pAuxValues[3];
			this.fValues[4] += pAuxValues[4];
			this.fValues[5] += pAuxValues[5];
			this.fValues[6] += pAuxValues[6];
			this.fValues[7] += pAuxValues[7];
			this.fValues[8] += pAuxValues[8];
            this.fValues[9] += pAuxValues[9];
            this.fValues[10] += pAuxValues[10];
            this.fValues[11] += pAuxValues[11];

            this.fValue += pAuxValues.fValue;
        }

        /// <summary>
        /// Scales every component and the own values by one factor; no AddUp follows, since scaling
        /// a sum equals summing the scaled parts, up to float rounding.
        /// </summary>
        public void MultiplyWithFactor(float pFactor)
        {
            this.Automation.MultiplyWithFactor(pFactor);
            this.Cooling.MultiplyWithFactor(pFactor);
            this.DHW.MultiplyWithFactor(pFactor);
            this.Heating.MultiplyWithFactor(pFactor);
            this.Lighting.MultiplyWithFactor(pFactor);
            this.Ventilation.MultiplyWithFactor(pFactor);

            this.fValue *= pFactor;
            this.fValues[0] = this.fValues[0] * pFactor;
            this.fValues[1] = this.fValues[1] * pFactor;
            this.fValues[2] = this.fValues[2] * pFactor;
            this.fValues[3] = this.fValues[3] * pFactor;
            this.fValues[4] = this.fValues[4] * pFactor;
            this.fValues[5] = this.fValues[5] * pFactor;
            this.fValues[6] = this.fValues[6] * pFactor;
            this.fValues[7] = this.fValues[7] * pFactor;
            this.fValues[8] = this.fValues[8] * pFactor;
            this.fValues[9] = this.fValues[9] * pFactor;
            this.fValues[10] = this.fValues[10] * pFactor;
            this.fValues[11] = this.fValues[11] * pFactor;
        }

        /// <summary>
        /// The own values are not scaled here; AddUp rebuilds them from the month-scaled
        /// components, so any own value that did not equal the component sum is replaced.
        /// </summary>
        public void MultiplyWithMonthlyFactor(float[] pFactor)
        {
            this.Automation.MultiplyWithMonthlyFactor(pFactor);
            this.Cooling.MultiplyWithMonthlyFactor(pFactor);
            this.DHW.MultiplyWithMonthlyFactor(pFactor);
            this.Heating.MultiplyWithMonthlyFactor(pFactor);
            this.Lighting.MultiplyWithMonthlyFactor(pFactor);
            this.Ventilation.MultiplyWithMonthlyFactor(pFactor);

            this.AddUp();
        }

        /// <summary>
        /// Adds pObject2's components with the factor, then rebuilds the own values through AddUp
        /// instead of weighting pObject2's own values.
        /// </summary>
        public void ImportAndAddP0MonthlyValueWithFactor(P1AuxiliaryEnergies pObject2, float pFactor)
        {
            this.Automation.ImportAndAddP0MonthlyValueWithFactor(pObject2.Automation, pFactor);
            this.Cooling.ImportAndAddP0MonthlyValueWithFactor(pObject2.Cooling, pFactor);
            this.DHW.ImportAndAddP0MonthlyValueWithFactor(pObject2.DHW, pFactor);
            this.Heating.ImportAndAddP0MonthlyValueWithFactor(pObject2.Heating, pFactor);
            this.Lighting.ImportAndAddP0MonthlyValueWithFactor(pObject2.Lighting, pFactor);
            this.Ventilation.ImportAndAddP0MonthlyValueWithFactor(pObject2.Ventilation, pFactor);

            this.AddUp();
        }


		/// <summary>
		/// Every component field starts with a new instance, which operator + relies on when it
		/// writes into a default-constructed result. Setting a property to null makes AddUp, Reset
		/// and the arithmetic throw.
		/// </summary>
		private P1HeatingEnergy m_Heating = new P1HeatingEnergy();
        public P1HeatingEnergy Heating
		{
			get{return this.m_Heating;}
			set{this.m_Heating = value;}
		}

		private P1CoolingEnergy m_Cooling = new P1CoolingEnergy();
		public P1CoolingEnergy Cooling
		{
			get{return this.m_Cooling;}
			set{this.m_Cooling = value;}
		}

		private P0MonthlyValue m_Ventilation = new P0MonthlyValue();
		public P0MonthlyValue Ventilation
		{
			get{return this.m_Ventilation;}
			set{this.m_Ventilation = value;}
		}
		private P0MonthlyValue m_DHW = new P0MonthlyValue();
		public P0MonthlyValue DHW
		{
			get{return this.m_DHW;}
			set{this.m_DHW = value;}
		}
		private P0MonthlyValue m_Lighting = new P0MonthlyValue();
		public P0MonthlyValue Lighting
		{
			get{return this.m_Lighting;}
			set{this.m_Lighting = value;}
		}
		private P0MonthlyValue m_Automation = new P0MonthlyValue();
		public P0MonthlyValue Automation
		{
			get{return this.m_Automation;}
			set{this.m_Automation = value;}
		}

        /// <summary>
        /// Resets the six components, then calls SetConstantValues with zero on the object's own
        /// values.
        /// </summary>
        public override void Reset()
        {
            this.Heating.Reset();
            this.Cooling.Reset();
            this.Ventilation.Reset();
            this.DHW.Reset();
            this.Lighting.Reset();
            this.Automation.Reset();

            this.SetConstantValues(0F);
        }
    }
}
