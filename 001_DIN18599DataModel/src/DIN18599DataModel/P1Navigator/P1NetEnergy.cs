/*
 * Keeps ten monthly component series and uses the inherited monthly values as their combined
 * total. AddUp totals each component, sums all ten and passes the sum to ImportP0MonthlyValue, so
 * after a component changes, the object's own values stay stale until AddUp runs again. The
 * grouping properties combine subsets of the components on every read. The copy constructor, the
 * operators, MultiplyWithFactor and Reset repeat the same step for each component in turn.
 */
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P1Navigator
{
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class P1NetEnergy : P0MonthlyValue
    {
        /// <summary>
        /// Every component starts as its own empty P0MonthlyValue, so the sums and properties below
        /// work on a fresh instance, though the setters can still replace a component with any
        /// object, including null.
        /// </summary>
        private P0MonthlyValue _Q_h_b = new P0MonthlyValue();
        private P0MonthlyValue _Q_h_ac_b = new P0MonthlyValue();
        private P0MonthlyValue _Q_c_b = new P0MonthlyValue();
        private P0MonthlyValue _Q_c_ac_b = new P0MonthlyValue();
        private P0MonthlyValue _Q_st_ac_b = new P0MonthlyValue();
        private P0MonthlyValue _Q_rv_b = new P0MonthlyValue();
        private P0MonthlyValue _Q_rc_b = new P0MonthlyValue();
        private P0MonthlyValue _Q_w_b = new P0MonthlyValue();
        private P0MonthlyValue _Q_l_b = new P0MonthlyValue();
        private P0MonthlyValue _Q_h_r_b = new P0MonthlyValue();

        public P0MonthlyValue Q_h_b { get => _Q_h_b; set => _Q_h_b = value; }
        public P0MonthlyValue Q_h_ac_b { get => _Q_h_ac_b; set => _Q_h_ac_b = value; }
        public P0MonthlyValue Q_c_b { get => _Q_c_b; set => _Q_c_b = value; }
        public P0MonthlyValue Q_c_ac_b { get => _Q_c_ac_b; set => _Q_c_ac_b = value; }
        public P0MonthlyValue Q_st_ac_b { get => _Q_st_ac_b; set => _Q_st_ac_b = value; }
        public P0MonthlyValue Q_rv_b { get => _Q_rv_b; set => _Q_rv_b = value; }
        public P0MonthlyValue Q_rc_b { get => _Q_rc_b; set => _Q_rc_b = value; }
        public P0MonthlyValue Q_h_r_b { get => _Q_h_r_b; set => _Q_h_r_b = value; }
        public P0MonthlyValue Q_w_b { get => _Q_w_b; set => _Q_w_b = value; }
        public P0MonthlyValue Q_l_b { get => _Q_l_b; set => _Q_l_b = value; }

        public P1NetEnergy() { }

        /// <summary>
        /// Gives the copy new component objects built from those of pExist, so the copy shares no
        /// component object with pExist; the own monthly values are taken from pExist.fValues
        /// through ImportFloatArray.
        /// </summary>
        public P1NetEnergy(P1NetEnergy pExist)
        {
            Q_h_b = new P0MonthlyValue(pExist.Q_h_b);
            Q_h_ac_b = new P0MonthlyValue(pExist.Q_h_ac_b);
            Q_c_b = new P0MonthlyValue(pExist.Q_c_b);
            Q_c_ac_b = new P0MonthlyValue(pExist.Q_c_ac_b);
            Q_st_ac_b = new P0MonthlyValue(pExist.Q_st_ac_b);
            Q_rv_b = new P0MonthlyValue(pExist.Q_rv_b);
            Q_rc_b = new P0MonthlyValue(pExist.Q_rc_b);
            Q_w_b = new P0MonthlyValue(pExist.Q_w_b);
            Q_l_b = new P0MonthlyValue(pExist.Q_l_b);
            Q_h_r_b = new P0MonthlyValue(pExist.Q_h_r_b);
            ImportFloatArray(pExist.fValues);
        }

        /// <summary>
        /// Heating adds four components (Q_h_b, Q_h_ac_b, Q_rv_b, Q_h_r_b) and Cooling adds three
        /// on each read; the setters of all these grouping properties discard what is assigned.
        /// </summary>
        public P0MonthlyValue Heating { get { return Q_h_b + Q_h_ac_b + Q_rv_b + Q_h_r_b; } set { } }
        public P0MonthlyValue Cooling { get { return Q_c_b + Q_c_ac_b + Q_rc_b; } set { } }
        /// <summary>
        /// DHW, Lighting and Steam return the stored component object itself, so changes made
        /// through them reach that component.
        /// </summary>
        public P0MonthlyValue DHW { get { return Q_w_b; } set { } }
        public P0MonthlyValue Lighting { get { return Q_l_b; } set { } }
        public P0MonthlyValue Steam { get { return Q_st_ac_b; } set { } }
        /// <summary>
        /// Aux and AdditionalBuildingEnergy hand out a new empty P0MonthlyValue on every read;
        /// nothing in this class feeds them.
        /// </summary>
        public P0MonthlyValue Aux { get { return new P0MonthlyValue(); } set { } }
        public P0MonthlyValue AdditionalBuildingEnergy { get { return new P0MonthlyValue(); } set { } }

        /// <summary>
        /// Adds the two operands component by component into a fresh instance and leaves both
        /// operands unchanged; the result's own monthly values are not summed here and stay as a
        /// new instance has them until AddUp is called on it.
        /// </summary>
        public static P1NetEnergy operator +(P1NetEnergy pObject1, P1NetEnergy pObject2)
        {
            P1NetEnergy lReturn = new P1NetEnergy();
            lReturn.Q_h_b = pObject1.Q_h_b + pObject2.Q_h_b;
            lReturn.Q_h_ac_b = pObject1.Q_h_ac_b + pObject2.Q_h_ac_b;
            lReturn.Q_c_b = pObject1.Q_c_b + pObject2.Q_c_b;
            lReturn.Q_c_ac_b = pObject1.Q_c_ac_b + pObject2.Q_c_ac_b;
            lReturn.Q_st_ac_b = pObject1.Q_st_ac_b + pObject2.Q_st_ac_b;
            lReturn.Q_rv_b = pObject1.Q_rv_b + pObject2.Q_rv_b;
            lReturn.Q_rc_b = pObject1.Q_rc_b + pObject2.Q_rc_b;
            lReturn.Q_w_b = pObject1.Q_w_b + pObject2.Q_w_b;
            lReturn.Q_l_b = pObject1.Q_l_b + pObject2.Q_l_b;
            lReturn.Q_h_r_b = pObject1.Q_h_r_b + pObject2.Q_h_r_b;
            return lReturn;
        }

        /// <summary>
        /// Scales a full copy made with the copy constructor, so pObject1 itself is not changed.
        /// </summary>
        public static P1NetEnergy operator *(P1NetEnergy pObject1, float pMult)
        {
            P1NetEnergy lReturn = new P1NetEnergy(pObject1);
            lReturn.MultiplyWithFactor(pMult);
            return lReturn;
        }

        /// <summary>
        /// Declared with new rather than override, so a call made through a P0MonthlyValue
        /// reference runs only the base version and leaves the ten components unscaled. Here the
        /// own values are scaled first, then each component by the same factor. For example, a
        /// factor of 0.5 halves both the stored total and every component.
        /// </summary>
        public new void MultiplyWithFactor(float pFactor)
        {
            base.MultiplyWithFactor(pFactor);

            Q_h_b.MultiplyWithFactor(pFactor);
            Q_h_ac_b.MultiplyWithFactor(pFactor);
            Q_c_b.MultiplyWithFactor(pFactor);
            Q_c_ac_b.MultiplyWithFactor(pFactor);
            Q_st_ac_b.MultiplyWithFactor(pFactor);
            Q_rv_b.MultiplyWithFactor(pFactor);
            Q_rc_b.MultiplyWithFactor(pFactor);
            Q_w_b.MultiplyWithFactor(pFactor);
            Q_l_b.MultiplyWithFactor(pFactor);
            Q_h_r_b.MultiplyWithFactor(pFactor);
        }

        /// <summary>
        /// The components are totalled first, so the sum taken afterwards sees each component after
        /// its own AddUp. The own values are then replaced by the sum of all ten components,
        /// including those outside the Heating and Cooling groups.
        /// </summary>
        public override void AddUp()
        {
            Q_h_b.AddUp();
            Q_h_ac_b.AddUp();
            Q_c_b.AddUp();
            Q_c_ac_b.AddUp();
            Q_st_ac_b.AddUp();
            Q_rv_b.AddUp();
            Q_rc_b.AddUp();
            Q_w_b.AddUp();
            Q_l_b.AddUp();
            Q_h_r_b.AddUp();

            P0MonthlyValue lTotal = new P0MonthlyValue();
            lTotal = Q_h_b + Q_h_ac_b + Q_c_b + Q_c_ac_b + Q_st_ac_b + Q_rv_b + Q_rc_b + Q_w_b + Q_l_b + Q_h_r_b;
            ImportP0MonthlyValue(lTotal);
        }

        /// <summary>
        /// Clears every component, then sets all of the own monthly values to zero through
        /// SetConstantValues(0).
        /// </summary>
        public override void Reset()
        {
            Q_h_b.Reset();
            Q_h_ac_b.Reset();
            Q_c_b.Reset();
            Q_c_ac_b.Reset();
            Q_st_ac_b.Reset();
            Q_rv_b.Reset();
            Q_rc_b.Reset();
            Q_w_b.Reset();
            Q_l_b.Reset();
            Q_h_r_b.Reset();
            SetConstantValues(0);
        }
    }
}
