/*
 * Holds four monthly component series, wea, pv, chp and solar, and uses the inherited monthly
 * values as their sum. AddUp rebuilds that sum month by month. MultiplyWithMonthlyFactor scales
 * only the components and relies on AddUp to refresh the own values afterwards. The other scaling
 * methods and the + operator update the own values and every component side by side without
 * calling AddUp.
 */
using DIN18599DataModel.P0GeneralModel;
using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P1Navigator
{
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class P1RenewableEnergy : P0MonthlyValue, System.ICloneable
    {
        private P0MonthlyValue _wea = new P0MonthlyValue();
        private P0MonthlyValue _pv = new P0MonthlyValue();
        private P0MonthlyValue _chp = new P0MonthlyValue();
        private P0MonthlyValue _solar = new P0MonthlyValue();

        public P0MonthlyValue wea { get => _wea; set => _wea = value; }
        public P0MonthlyValue pv { get => _pv; set => _pv = value; }
        public P0MonthlyValue chp { get => _chp; set => _chp = value; }
        public P0MonthlyValue solar { get => _solar; set => _solar = value; }

        public P1RenewableEnergy() { }

        /// <summary>
        /// Copy constructor
        /// </summary>
        /// <param name="pExist">Existing instance</param>
        public P1RenewableEnergy(P1RenewableEnergy pExist) : base(pExist)
        {
            // Builds fresh component objects from those of pExist after the base copy constructor
            // has handled the own values, so the copy shares no component object with pExist.
            wea = new P0MonthlyValue(pExist.wea);
            pv = new P0MonthlyValue(pExist.pv);
            chp = new P0MonthlyValue(pExist.chp);
            solar = new P0MonthlyValue(pExist.solar);
        }

        /// <summary>
        /// Both Clone and CloneThis go through the copy constructor; CloneThis only saves the
        /// caller the cast from object.
        /// </summary>
        public System.Object Clone()
        {
            return new P1RenewableEnergy(this);
        }

        public P1RenewableEnergy CloneThis()
        {
            return new P1RenewableEnergy(this);
        }

        /// <summary>
        /// Totals each component, then overwrites the twelve own monthly values with the sum of the
        /// four components and sets fValue to the sum of those months. For example, if every
        /// component holds 1 in each month, each fValues[i] becomes 4 and fValue becomes 48.
        /// </summary>
        public override void AddUp()
        {
            wea.AddUp();
            pv.AddUp();
            chp.AddUp();
            solar.AddUp();
            fValue = 0;
            for (short i = 0; i < 12; i++)
            {
                fValues[i] = wea[i] + pv[i] + chp[i] + solar[i];
                fValue += fValues[i];
            }
        }

        /// <summary>
        /// Calls the base two-argument version for the own values, then for each component paired
        /// with the same-named component of pInput, so pInput must not be null.
        /// </summary>
        public void MultiplyWithFactor(P1RenewableEnergy pInput, float pFactor)
        {
            base.MultiplyWithFactor(pInput, pFactor);
            wea.MultiplyWithFactor(pInput.wea, pFactor);
            pv.MultiplyWithFactor(pInput.pv, pFactor);
            chp.MultiplyWithFactor(pInput.chp, pFactor);
            solar.MultiplyWithFactor(pInput.solar, pFactor);
        }

        /// <summary>
        /// Uses the same pairing as the two-argument MultiplyWithFactor, with the base
        /// MultiplyWithFactorAndAddUp applied to the own values and to each component.
        /// </summary>
        public void MultiplyWithFactorAndAddUp(P1RenewableEnergy pInput, float pFactor)
        {
            base.MultiplyWithFactorAndAddUp(pInput, pFactor);
            wea.MultiplyWithFactorAndAddUp(pInput.wea, pFactor);
            pv.MultiplyWithFactorAndAddUp(pInput.pv, pFactor);
            chp.MultiplyWithFactorAndAddUp(pInput.chp, pFactor);
            solar.MultiplyWithFactorAndAddUp(pInput.solar, pFactor);
        }

        /// <summary>
        /// Hides the base method with new, so only callers holding a P1RenewableEnergy reference
        /// also scale the four components.
        /// </summary>
        public new void MultiplyWithFactor(float pFactor)
        {
            base.MultiplyWithFactor(pFactor);
            wea.MultiplyWithFactor(pFactor);
            pv.MultiplyWithFactor(pFactor);
            chp.MultiplyWithFactor(pFactor);
            solar.MultiplyWithFactor(pFactor);
        }

        /// <summary>
        /// Scales only the components, then calls AddUp, so the own values are not scaled directly
        /// but replaced by the new component sum.
        /// </summary>
        public new void MultiplyWithMonthlyFactor(float[] pFactor)
        {
            wea.MultiplyWithMonthlyFactor(pFactor);
            pv.MultiplyWithMonthlyFactor(pFactor);
            chp.MultiplyWithMonthlyFactor(pFactor);
            solar.MultiplyWithMonthlyFactor(pFactor);
            this.AddUp();
        }

        /// <summary>
        /// Adds the operands month by month for the own values and every component, then adds their
        /// annual fValue totals directly instead of recomputing them. For example, own fValue
        /// totals of 100 and 50 give 150 in the result. Neither operand is changed.
        /// </summary>
        public static P1RenewableEnergy operator +(P1RenewableEnergy pObject1, P1RenewableEnergy pObject2)
        {
            P1RenewableEnergy lReturn = new P1RenewableEnergy();
            for (short i = 0; i < 12; i++)
            {
                lReturn.fValues[i] = pObject1.fValues[i] + pObject2.fValues[i];
                lReturn.wea.fValues[i] = pObject1.wea.fValues[i] + pObject2.wea.fValues[i];
                lReturn.pv.fValues[i] = pObject1.pv.fValues[i] + pObject2.pv.fValues[i];
                lReturn.chp.fValues[i] = pObject1.chp.fValues[i] + pObject2.chp.fValues[i];
                lReturn.solar.fValues[i] = pObject1.solar.fValues[i] + pObject2.solar.fValues[i];
            }
            lReturn.fValue = pObject1.fValue + pObject2.fValue;
            lReturn.wea.fValue = pObject1.wea.fValue + pObject2.wea.fValue;
            lReturn.pv.fValue = pObject1.pv.fValue + pObject2.pv.fValue;
            lReturn.chp.fValue = pObject1.chp.fValue + pObject2.chp.fValue;
            lReturn.solar.fValue = pObject1.solar.fValue + pObject2.solar.fValue;
            return lReturn;
        }
    }
}
