/*
 * Gathers monthly energy values whose source type is Produced, split into heating, cooling, steam,
 * DHW and PV, wind and CHP parts, each held in its own P0MonthlyValue while the inherited monthly
 * values hold a total. Zone summaries are folded in through AddUpFinalEnergyResultsFromZone, AddUp
 * rebuilds the total from the parts, and Reset zeroes parts and total. The + and * operators build
 * new objects from the parts, and the derived properties regroup parts into categories such as
 * Heating, Cooling and RenewableElectricity.
 */
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;
using System.Xml.Serialization;

namespace DIN18599DataModel.P1Navigator {
    /// <summary>
    /// AutoDual exposes the class and its public members to COM clients through a dual interface
    /// generated from the class.
    /// </summary>
    [ClassInterface( ClassInterfaceType.AutoDual ), ComVisible( true )]
    public class P1EnergyProduced : P0MonthlyValue {
        #region Member Variables

        /// <summary>
        /// Each component starts as a new empty P0MonthlyValue, so its property is not null unless
        /// a caller assigns null through the setter.
        /// </summary>
        private P0MonthlyValue _Q_h_f_prod = new P0MonthlyValue();
        public P0MonthlyValue Q_h_f_prod {
            get { return _Q_h_f_prod; }
            set { _Q_h_f_prod = value; }
        }

        private P0MonthlyValue _Q_h_ac_f_prod = new P0MonthlyValue();
        public P0MonthlyValue Q_h_ac_f_prod {
            get { return _Q_h_ac_f_prod; }
            set { _Q_h_ac_f_prod = value; }
        }

        private P0MonthlyValue _Q_c_f_prod = new P0MonthlyValue();
        public P0MonthlyValue Q_c_f_prod {
            get { return _Q_c_f_prod; }
            set { _Q_c_f_prod = value; }
        }

        private P0MonthlyValue _Q_c_ac_f_prod = new P0MonthlyValue();
        public P0MonthlyValue Q_c_ac_f_prod {
            get { return _Q_c_ac_f_prod; }
            set { _Q_c_ac_f_prod = value; }
        }

        private P0MonthlyValue _Q_st_ac_f_prod = new P0MonthlyValue();
        public P0MonthlyValue Q_st_ac_f_prod {
            get { return _Q_st_ac_f_prod; }
            set { _Q_st_ac_f_prod = value; }
        }

        private P0MonthlyValue _Q_rv_f_prod = new P0MonthlyValue();
        public P0MonthlyValue Q_rv_f_prod {
            get { return _Q_rv_f_prod; }
            set { _Q_rv_f_prod = value; }
        }

        private P0MonthlyValue _Q_rc_f_prod = new P0MonthlyValue();
        public P0MonthlyValue Q_rc_f_prod {
            get { return _Q_rc_f_prod; }
            set { _Q_rc_f_prod = value; }
        }

        private P0MonthlyValue _Q_w_f_prod = new P0MonthlyValue();
        public P0MonthlyValue Q_w_f_prod {
            get { return _Q_w_f_prod; }
            set { _Q_w_f_prod = value; }
        }

        private P0MonthlyValue _Q_f_prod_PV = new P0MonthlyValue();
        public P0MonthlyValue Q_f_prod_PV {
            get { return _Q_f_prod_PV; }
            set { _Q_f_prod_PV = value; }
        }

        private P0MonthlyValue _Q_f_prod_WEA = new P0MonthlyValue();
        public P0MonthlyValue Q_f_prod_WEA {
            get { return _Q_f_prod_WEA; }
            set { _Q_f_prod_WEA = value; }
        }

        private P0MonthlyValue _Q_f_prod_CHP = new P0MonthlyValue();
        public P0MonthlyValue Q_f_prod_CHP {
            get { return _Q_f_prod_CHP; }
            set { _Q_f_prod_CHP = value; }
        }

        /// <summary>
        /// Only the copy constructor touches this component; the operators, AddUp, Reset and the
        /// zone import leave it as it is.
        /// </summary>
        private P0MonthlyValue _Q_h_r_f_prod = new P0MonthlyValue();
        public P0MonthlyValue Q_h_r_f_prod {
            get { return _Q_h_r_f_prod; }
            set { _Q_h_r_f_prod = value; }
        }

        #endregion

        #region Constructors

        /// <summary>
        /// base(pSource) carries over the inherited monthly values, and each component is rebuilt
        /// as a new P0MonthlyValue from the source's component, so the two objects hold distinct
        /// component instances.
        /// </summary>
        public P1EnergyProduced( P1EnergyProduced pSource ) : base( pSource ) {
            Q_h_f_prod = new P0MonthlyValue( pSource.Q_h_f_prod );
            Q_h_ac_f_prod = new P0MonthlyValue( pSource.Q_h_ac_f_prod );
            Q_c_f_prod = new P0MonthlyValue( pSource.Q_c_f_prod );
            Q_c_ac_f_prod = new P0MonthlyValue( pSource.Q_c_ac_f_prod );
            Q_st_ac_f_prod = new P0MonthlyValue( pSource.Q_st_ac_f_prod );
            Q_rv_f_prod = new P0MonthlyValue( pSource.Q_rv_f_prod );
            Q_rc_f_prod = new P0MonthlyValue( pSource.Q_rc_f_prod );
            Q_w_f_prod = new P0MonthlyValue( pSource.Q_w_f_prod );
            Q_f_prod_PV = new P0MonthlyValue( pSource.Q_f_prod_PV );
            Q_f_prod_WEA = new P0MonthlyValue( pSource.Q_f_prod_WEA );
            Q_f_prod_CHP = new P0MonthlyValue( pSource.Q_f_prod_CHP );
            Q_h_r_f_prod = new P0MonthlyValue( pSource.Q_h_r_f_prod );
        }

        /// <summary>
        /// Leaves every component at the empty value created by its field initializer.
        /// </summary>
        public P1EnergyProduced() : base() { }

        #endregion

        #region Derived Variables

        /// <summary>
        /// Computed on each read by summing components with the P0MonthlyValue + operator, so the
        /// result follows the current components; the empty setter makes assignment a no-op.
        /// </summary>
        public P0MonthlyValue Heating {
            get { return ( Q_h_f_prod + Q_h_ac_f_prod + Q_rv_f_prod ); }
            set { }
        }

        public P0MonthlyValue Cooling {
            get { return ( Q_c_f_prod + Q_c_ac_f_prod + Q_rc_f_prod ); }
            set { }
        }

        /// <summary>
        /// Read-only, unlike the other derived properties, which accept and discard a value.
        /// </summary>
        public P0MonthlyValue RenewableElectricity {
            get { return ( Q_f_prod_PV + Q_f_prod_WEA + Q_f_prod_CHP ); }
        }


        /// <summary>
        /// Returns the stored component instance itself, not a sum, so changes made through the
        /// returned object alter Q_w_f_prod; Steam behaves the same way for Q_st_ac_f_prod.
        /// </summary>
        public P0MonthlyValue DHW {
            get { return Q_w_f_prod; }
            set { }
        }

        /// <summary>
        /// Lighting, Aux and AdditionalBuildingEnergy return a fresh empty value on every read, so
        /// nothing produced is reported under these categories.
        /// </summary>
        public P0MonthlyValue Lighting {
            get { return new P0MonthlyValue(); }
            set { }
        }

        public P0MonthlyValue Steam {
            get { return Q_st_ac_f_prod; }
            set { }
        }

        public P0MonthlyValue Aux {
            get { return new P0MonthlyValue(); }
            set { }
        }

        public P0MonthlyValue AdditionalBuildingEnergy {
            get { return new P0MonthlyValue(); }
            set { }
        }


        #endregion

        #region Operator Overloading

        /// <summary>
        /// Adds the two operands component by component into a new object; the result's inherited
        /// monthly values stay at a default object's values, so AddUp must run on the result before
        /// its total is read.
        /// </summary>
        public static P1EnergyProduced operator +( P1EnergyProduced pObject1, P1EnergyProduced pObject2 ) {
            P1EnergyProduced x = new P1EnergyProduced();

            x.Q_h_f_prod = pObject1.Q_h_f_prod + pObject2.Q_h_f_prod;
            x.Q_h_ac_f_prod = pObject1.Q_h_ac_f_prod + pObject2.Q_h_ac_f_prod;
            x.Q_f_prod_PV = pObject1.Q_f_prod_PV + pObject2.Q_f_prod_PV;
            x.Q_f_prod_WEA = pObject1.Q_f_prod_WEA + pObject2.Q_f_prod_WEA;
            x.Q_f_prod_CHP = pObject1.Q_f_prod_CHP + pObject2.Q_f_prod_CHP;
            x.Q_c_f_prod = pObject1.Q_c_f_prod + pObject2.Q_c_f_prod;
            x.Q_c_ac_f_prod = pObject1.Q_c_ac_f_prod + pObject2.Q_c_ac_f_prod;
            x.Q_st_ac_f_prod = pObject1.Q_st_ac_f_prod + pObject2.Q_st_ac_f_prod;
            x.Q_rv_f_prod = pObject1.Q_rv_f_prod + pObject2.Q_rv_f_prod;
            x.Q_rc_f_prod = pObject1.Q_rc_f_prod + pObject2.Q_rc_f_prod;
            x.Q_w_f_prod = pObject1.Q_w_f_prod + pObject2.Q_w_f_prod;

            return x;
        }

        /// <summary>
        /// Scales eleven components by pMult, then hands pObject1 and pMult to the inherited
        /// MultiplyWithFactor for x's own monthly values, so, unlike +, the result's total is
        /// derived from the operand's total.
        /// </summary>
        public static P1EnergyProduced operator *( P1EnergyProduced pObject1, float pMult ) {
            P1EnergyProduced x = new P1EnergyProduced();

            x.Q_h_f_prod = pObject1.Q_h_f_prod * pMult;
            x.Q_h_ac_f_prod = pObject1.Q_h_ac_f_prod * pMult;
            x.Q_f_prod_PV = pObject1.Q_f_prod_PV * pMult;
            x.Q_f_prod_WEA = pObject1.Q_f_prod_WEA * pMult;
            x.Q_f_prod_CHP = pObject1.Q_f_prod_CHP * pMult;
            x.Q_c_f_prod = pObject1.Q_c_f_prod * pMult;
            x.Q_c_ac_f_prod = pObject1.Q_c_ac_f_prod * pMult;
            x.Q_st_ac_f_prod = pObject1.Q_st_ac_f_prod * pMult;
            x.Q_rv_f_prod = pObject1.Q_rv_f_prod * pMult;
            x.Q_rc_f_prod = pObject1.Q_rc_f_prod * pMult;
            x.Q_w_f_prod = pObject1.Q_w_f_prod * pMult;

            x.MultiplyWithFactor( pObject1, pMult );

            return x;
        }

        #endregion

        /// <summary>
        /// Components are added up first so the sum is built from their updated state; the sum of
        /// the eleven components is then added up and imported, replacing this object's inherited
        /// values with that total.
        /// </summary>
        public override void AddUp() {
            Q_h_f_prod.AddUp();
            Q_h_ac_f_prod.AddUp();
            Q_f_prod_PV.AddUp();
            Q_f_prod_WEA.AddUp();
            Q_f_prod_CHP.AddUp();
            Q_c_f_prod.AddUp();
            Q_c_ac_f_prod.AddUp();
            Q_st_ac_f_prod.AddUp();
            Q_rv_f_prod.AddUp();
            Q_rc_f_prod.AddUp();
            Q_w_f_prod.AddUp();

            P0MonthlyValue x = new P0MonthlyValue();

            x = Q_h_f_prod + Q_h_ac_f_prod + Q_f_prod_PV + Q_f_prod_WEA + Q_f_prod_CHP + Q_c_f_prod + Q_c_ac_f_prod + Q_st_ac_f_prod + Q_rv_f_prod + Q_rc_f_prod + Q_w_f_prod;

            x.AddUp();
            ImportP0MonthlyValue( x );
        }

        /// <summary>
        /// Resets eleven components and sets the inherited values to the constant 0.
        /// </summary>
        public override void Reset() {
            Q_h_f_prod.Reset();
            Q_h_ac_f_prod.Reset();
            Q_f_prod_PV.Reset();
            Q_f_prod_WEA.Reset();
            Q_f_prod_CHP.Reset();
            Q_c_f_prod.Reset();
            Q_c_ac_f_prod.Reset();
            Q_st_ac_f_prod.Reset();
            Q_rv_f_prod.Reset();
            Q_rc_f_prod.Reset();
            Q_w_f_prod.Reset();
            SetConstantValues( 0.0f );
        }

        /// <summary>
        /// Accumulates one zone summary into this object. Summaries whose energy source is not
        /// Produced return at once, so other sources never reach these totals. Each component adds
        /// the matching part of the summary's Heating, Cooling, Prod or DHW group, and the final
        /// call adds the summary's own monthly values into the total, so that total follows the
        /// summaries until AddUp recomputes it from the components.
        /// </summary>
        public void AddUpFinalEnergyResultsFromZone( P1EnergySummary pFinalZone ) {
            if ( pFinalZone.enTypeOfEnergySource != DIN18599Enumerations.P1Enums.TypeOfEnergySource.Produced ) {
                return;
            }

            Q_h_f_prod.ImportAndAddP0MonthlyValue( pFinalZone.Heating.h );
            Q_h_ac_f_prod.ImportAndAddP0MonthlyValue( pFinalZone.Heating.h_ac );
            Q_f_prod_PV.ImportAndAddP0MonthlyValue( pFinalZone.Prod.pv );
            Q_f_prod_WEA.ImportAndAddP0MonthlyValue( pFinalZone.Prod.wea );
            Q_f_prod_CHP.ImportAndAddP0MonthlyValue( pFinalZone.Prod.chp );
            Q_c_f_prod.ImportAndAddP0MonthlyValue( pFinalZone.Cooling.c );
            Q_c_ac_f_prod.ImportAndAddP0MonthlyValue( pFinalZone.Cooling.c_ac );
            Q_st_ac_f_prod.ImportAndAddP0MonthlyValue( pFinalZone.Cooling.st );
            // rv comes from the heating group and c_rc from the cooling group, matching how the
            // Heating and Cooling properties regroup them.
            Q_rv_f_prod.ImportAndAddP0MonthlyValue( pFinalZone.Heating.rv );
            Q_rc_f_prod.ImportAndAddP0MonthlyValue( pFinalZone.Cooling.c_rc );
            Q_w_f_prod.ImportAndAddP0MonthlyValue( pFinalZone.DHW );
            ImportAndAddP0MonthlyValue( pFinalZone );
        }
    }
}
