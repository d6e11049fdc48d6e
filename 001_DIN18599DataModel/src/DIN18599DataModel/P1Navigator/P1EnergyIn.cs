/*
 * Keeps thirteen energy components (twelve P0MonthlyValue fields and one P1AuxiliaryEnergies)
 * alongside the monthly total it inherits. AddUp sets that total to the sum of the components
 * minus Q_prod_x. Read-only properties group the components by use, such as heating, cooling, hot
 * water, lighting, steam and auxiliary energy, each with and without the matching auxiliary part.
 * Operators build new objects by combining components with another P1EnergyIn, subtracting a
 * P1EnergyOut, adding a P1EnergyProduced, or scaling by a factor. The in-place methods AddEnergy,
 * ImportAndAddP0MonthlyValueWithFactor, MultiplyWithMonthlyFactor and TransferEnergiesFrom_Q_f
 * finish by calling AddUp. The operators and MultiplyWithFactor do not call it.
 */
using System;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P1Navigator
{
    /// <summary>
    /// AutoDual makes COM generate a dual class interface from the public members, so adding,
    /// removing or reordering public members changes the interface COM clients bind to.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual), ComVisible(true)]
    public class P1EnergyIn : DIN18599DataModel.P0GeneralModel.P0MonthlyValue, ICloneable
    {
        /// <summary>DIN V 18599:2016    7.1.3 Monatlich benötigte Endenergie (Nutz, ergibt sich aus Raum)
        /// 22.09.2016 Tab. 7: Die Nutzenergiedemand ist wie hier beschrieben aufgeteilt worden.
        /// </summary>
        /// <remarks>Nutzenergiedamand, die vom Heizgerät gedeckt wird, ohne Aux-Energien (Ventilation) </remarks>
        public P0MonthlyValue Q_h_f_in
        {
            get { return this.mQ_h_f_in; }
            set { this.mQ_h_f_in = value; }
        }
        /// <summary>DIN V 18599:2016    7.1.3 Monatlich benötigte Endenergie (Nutz, ergibt sich aus Raum)
        /// 22.09.2016 Tab. 7: Die Nutzenergiedemand ist wie hier beschrieben aufgeteilt worden.
        /// </summary>
        /// <remarks>Nutzenergiedamand, die von Lüftungsanlagen gedeckt wird</remarks>
        public P0MonthlyValue Q_h_ac_f_in
        {
            get { return this.mQ_h_ac_f_in; }
            set { this.mQ_h_ac_f_in = value; }
        }
        /// <summary>DIN V 18599:2016    7.1.3 Monatlich benötigte Endenergie (Nutz, ergibt sich aus Raum)
        /// 22.09.2016 Tab. 7: Die Nutzenergiedemand ist wie hier beschrieben aufgeteilt worden.
        /// </summary>
        /// <remarks>Nutzenergiedamand, die vom Kältegerät gedeckt wird, ohne Aux-Energien (Ventilation)</remarks>
        public P0MonthlyValue Q_c_f_in
        {
            get { return this.mQ_c_f_in; }
            set { this.mQ_c_f_in = value; }
        }
        /// <summary>DIN V 18599:2016    7.1.3 Monatlich benötigte Endenergie (Nutz, ergibt sich aus Raum)
        /// 22.09.2016 Tab. 7: Die Nutzenergiedemand ist wie hier beschrieben aufgeteilt worden.
        /// </summary>
        /// <remarks>Nutzenergiedamand, die von Luftkühlern gedeckt wird</remarks>
        public P0MonthlyValue Q_c_ac_f_in
        {
            get { return this.mQ_c_ac_f_in; }
            set { this.mQ_c_ac_f_in = value; }
        }

        /// <summary>DIN V 18599:2016    7.1.3 Monatlich benötigte Endenergie (Nutz, ergibt sich aus Raum)
        /// 22.09.2016 Tab. 7: Die Nutzenergiedemand ist wie hier beschrieben aufgeteilt worden.
        /// </summary>
        /// <remarks>Anteil an der Humidifikationsarbeit für Prozesse, der von Wärmetauschern bereitgestellt wird</remarks>
        public P0MonthlyValue Q_st_ac_f_in
        {
            get { return this.mQ_st_ac_f_in; }
            set { this.mQ_st_ac_f_in = value; }
        }

        /// <summary>
        /// Counted in Heating and HeatingWithoutAux, and offset against Q_rv_f_out by the
        /// subtraction operator.
        /// </summary>
        public P0MonthlyValue Q_rv_f_in
        {
            get { return this.mQ_rv_f_in; }
            set { this.mQ_rv_f_in = value; }
        }

        /// <summary>
        /// Counted in Cooling and CoolingWithoutAux, and offset against Q_rc_f_out by the
        /// subtraction operator.
        /// </summary>
        public P0MonthlyValue Q_rc_f_in
        {
            get { return this.mQ_rc_f_in; }
            set { this.mQ_rc_f_in = value; }
        }

        /// <summary>
        /// Makes up DHWWithoutAux on its own and is offset against Q_w_f_out by the subtraction
        /// operator.
        /// </summary>
        public P0MonthlyValue Q_w_f_in
        {
            get { return this.mQ_w_f_in; }
            set { this.mQ_w_f_in = value; }
        }
        /// <summary>
        /// Makes up LightingWithoutAux. The operators with P1EnergyOut and P1EnergyProduced pass it
        /// through unchanged instead of combining it with a counterpart.
        /// </summary>
        public P0MonthlyValue Q_l_f_in
        {
            get { return this.mQ_l_f_in; }
            set { this.mQ_l_f_in = value; }
        }

        /// <summary>
        /// Auxiliary energies by use. The grouping properties read its Heating, Cooling, DHW,
        /// Lighting, Ventilation and Automation parts, and Cooling.st for Steam. It is also added
        /// whole into the AddUp total and returned whole by Aux.
        /// </summary>
        public P1AuxiliaryEnergies W_f_in
        {
            get { return this.mW_f_in; }
            set { this.mW_f_in = value; }
        }
        /// <remarks>7.1.11.7     Zusätzliche elektrische Energie für den energetischen Betrieb des Gebäudes</remarks>
        public P0MonthlyValue Q_el_f_in
        {
            get { return this.mQ_el_f_in; }
            set { this.mQ_el_f_in = value; }
        }
        /// <remarks>Wärmerückgewinnung von Gerätewärme</remarks>
        public P0MonthlyValue Q_h_r_f_in
        {
            get { return this.mQ_h_r_f_in; }
            set { this.mQ_h_r_f_in = value; }
        }
        /// <remarks>Wärmerückgewinnung von Prozesswärme</remarks>
        public P0MonthlyValue Q_prod_x
        {
            // The only component that AddUp subtracts rather than adds when it forms the inherited
            // total.
            get { return this.mQ_prod_x; }
            set { this.mQ_prod_x = value; }
        }
        /// <summary>
        /// Each component starts as its own new instance, so a freshly built object never hands
        /// null to the operators, AddUp, Reset or the multiply methods, which all dereference every
        /// component.
        /// </summary>
        private P0MonthlyValue mQ_h_f_in = new P0MonthlyValue();
        private P0MonthlyValue mQ_h_ac_f_in = new P0MonthlyValue();
        private P0MonthlyValue mQ_c_f_in = new P0MonthlyValue();
        private P0MonthlyValue mQ_c_ac_f_in = new P0MonthlyValue();
        private P0MonthlyValue mQ_st_ac_f_in = new P0MonthlyValue();
        private P0MonthlyValue mQ_rv_f_in = new P0MonthlyValue();
        private P0MonthlyValue mQ_rc_f_in = new P0MonthlyValue();
        private P0MonthlyValue mQ_w_f_in = new P0MonthlyValue();
        private P0MonthlyValue mQ_l_f_in = new P0MonthlyValue();
        private P1AuxiliaryEnergies mW_f_in = new P1AuxiliaryEnergies();
        private P0MonthlyValue mQ_el_f_in = new P0MonthlyValue();
        private P0MonthlyValue mQ_h_r_f_in = new P0MonthlyValue();
        private P0MonthlyValue mQ_prod_x = new P0MonthlyValue();
        /// <summary>
        /// Default-Konstruktor
        /// </summary>
        public P1EnergyIn()
        {

        }
        /// <summary>
        /// Copy-Konstruktor
        /// </summary>
        /// <param name="pExist"></param>
        public P1EnergyIn(P1EnergyIn pExist) : base(pExist)
        {
            // base(pExist) has already copied the inherited total. Each component is then rebuilt
            // through its own copy constructor, so the new object holds none of pExist's component
            // instances.
            this.Q_h_f_in = new P0MonthlyValue(pExist.Q_h_f_in);
            this.Q_h_ac_f_in = new P0MonthlyValue(pExist.Q_h_ac_f_in);
            this.Q_c_f_in = new P0MonthlyValue(pExist.Q_c_f_in);
            this.Q_c_ac_f_in = new P0MonthlyValue(pExist.Q_c_ac_f_in);
            this.Q_st_ac_f_in = new P0MonthlyValue(pExist.Q_st_ac_f_in);
            this.Q_rv_f_in = new P0MonthlyValue(pExist.Q_rv_f_in);
            this.Q_rc_f_in = new P0MonthlyValue(pExist.Q_rc_f_in);
            this.Q_w_f_in = new P0MonthlyValue(pExist.Q_w_f_in);
            this.Q_l_f_in = new P0MonthlyValue(pExist.Q_l_f_in);
            this.W_f_in = new P1AuxiliaryEnergies(pExist.W_f_in);
            this.Q_el_f_in = new P0MonthlyValue(pExist.Q_el_f_in);
            this.Q_h_r_f_in = new P0MonthlyValue(pExist.Q_h_r_f_in);
            this.Q_prod_x = new P0MonthlyValue(pExist.Q_prod_x);
        }
        /// <summary>
        /// Clone-Konstruktor ('Hack', damit diese Klasse von Systemen erkannt wird, die IClonable brauchen.)
        /// </summary>
        public object Clone()
        {
            // Returns object to satisfy ICloneable. CloneThis below returns the same copy already
            // typed as P1EnergyIn.
            return new P1EnergyIn(this);
        }
        public P1EnergyIn CloneThis()
        {
            return new P1EnergyIn(this);
        }

        /// <summary>
        /// Heating energy with auxiliary share. Example for one month: Q_h_f_in 100, Q_h_ac_f_in
        /// 20, Q_rv_f_in 5, Q_h_r_f_in 3 and W_f_in.Heating 2 give 130.
        /// </summary>
        public P0MonthlyValue Heating
        {
            get
            {
                return Q_h_f_in + Q_h_ac_f_in + Q_rv_f_in + Q_h_r_f_in + W_f_in.Heating;
            }
            // The setter discards any assigned value, so this and the other grouping properties
            // always reflect the current components.
            set { }
        }
        public P0MonthlyValue HeatingWithoutAux
        {
            get
            {
                // The same four terms as Heating without W_f_in.Heating, so Heating minus this
                // equals the auxiliary heating part.
                return Q_h_f_in + Q_h_ac_f_in + Q_rv_f_in + Q_h_r_f_in;
            }
            set { }
        }
        public P0MonthlyValue Cooling
        {
            get
            {
                // Cooling energy with auxiliary share. Q_c_f_in, Q_c_ac_f_in and Q_rc_f_in are
                // added to W_f_in.Cooling.
                return Q_c_f_in + Q_c_ac_f_in + Q_rc_f_in + W_f_in.Cooling;
            }
            set { }
        }
        public P0MonthlyValue CoolingWithoutAux
        {
            get
            {
                return Q_c_f_in + Q_c_ac_f_in + Q_rc_f_in;
            }
            set { }
        }
        public P0MonthlyValue DHW
        {
            get
            {
                // Hot water adds only Q_w_f_in and the DHW part of the auxiliary energies.
                return Q_w_f_in + W_f_in.DHW;
            }
            set { }
        }
        public P0MonthlyValue DHWWithoutAux
        {
            get
            {
                return Q_w_f_in;
            }
            set { }
        }
        public P0MonthlyValue Lighting
        {
            get
            {
                // Lighting adds only Q_l_f_in and the Lighting part of the auxiliary energies.
                return Q_l_f_in + W_f_in.Lighting;
            }
            set { }
        }
        public P0MonthlyValue LightingWithoutAux
        {
            get
            {
                return Q_l_f_in;
            }
            set { }
        }
        public P0MonthlyValue Ventilation
        {
            get
            {
                // Ventilation has no non-auxiliary component here. It is purely the Ventilation
                // part of W_f_in.
                return W_f_in.Ventilation;
            }
            set { }
        }
        public P0MonthlyValue Steam
        {
            get
            {
                // The auxiliary share for steam is read from the st member of the Cooling
                // auxiliary part, not from a separate steam part of W_f_in.
                return Q_st_ac_f_in + W_f_in.Cooling.st;
            }
            set { }
        }
        public P0MonthlyValue SteamWithoutAux
        {
            get
            {
                return Q_st_ac_f_in;
            }
            set { }
        }
        public P0MonthlyValue Aux
        {
            get
            {
                // Returns the W_f_in instance itself, not a copy.
                return W_f_in;
            }
            set { }
        }
        public P0MonthlyValue AuxWithoutVentilation
        {
            get
            {
                // Five auxiliary parts are summed, leaving out Ventilation. With Heating 2,
                // Cooling 4, DHW 1, Lighting 3 and Automation 0.5 in a month, the result is 10.5.
                return W_f_in.Heating + W_f_in.Cooling + W_f_in.DHW + W_f_in.Lighting + W_f_in.Automation;
            }
            set { }
        }
        public P0MonthlyValue AdditionalBuildingEnergy
        {
            get
            {
                return Q_el_f_in;
            }
            set { }
        }

        /// <summary>
        /// Combines the thirteen components pairwise into a new object. Unlike AddEnergy, it leaves
        /// both operands untouched and does not call AddUp on the result.
        /// </summary>
        public static P1EnergyIn operator +(P1EnergyIn pObject1, P1EnergyIn pObject2)
        {
            P1EnergyIn lResult = new P1EnergyIn();
            lResult.Q_h_f_in = pObject1.Q_h_f_in + pObject2.Q_h_f_in;
            lResult.Q_h_ac_f_in = pObject1.Q_h_ac_f_in + pObject2.Q_h_ac_f_in;
            lResult.Q_c_f_in = pObject1.Q_c_f_in + pObject2.Q_c_f_in;
            lResult.Q_c_ac_f_in = pObject1.Q_c_ac_f_in + pObject2.Q_c_ac_f_in;
            lResult.Q_st_ac_f_in = pObject1.Q_st_ac_f_in + pObject2.Q_st_ac_f_in;
            lResult.Q_rv_f_in = pObject1.Q_rv_f_in + pObject2.Q_rv_f_in;
            lResult.Q_rc_f_in = pObject1.Q_rc_f_in + pObject2.Q_rc_f_in;
            lResult.Q_w_f_in = pObject1.Q_w_f_in + pObject2.Q_w_f_in;
            lResult.Q_l_f_in = pObject1.Q_l_f_in + pObject2.Q_l_f_in;
            lResult.W_f_in = pObject1.W_f_in + pObject2.W_f_in;
            lResult.Q_el_f_in = pObject1.Q_el_f_in + pObject2.Q_el_f_in;
            lResult.Q_h_r_f_in = pObject1.Q_h_r_f_in + pObject2.Q_h_r_f_in;
            lResult.Q_prod_x = pObject1.Q_prod_x + pObject2.Q_prod_x;
            return lResult;
        }
        /// <summary>
        /// Eight components are reduced by their P1EnergyOut counterparts. Q_l, W, Q_h_r and
        /// Q_prod_x are copied from pObject1 as they are.
        /// </summary>
        public static P1EnergyTotalValues operator -(P1EnergyIn pObject1, P1EnergyOut pObject2)
        {
            P1EnergyTotalValues lResult = new P1EnergyTotalValues();
            lResult.Q_h = pObject1.Q_h_f_in - pObject2.Q_h_f_out;
            lResult.Q_h_ac = pObject1.Q_h_ac_f_in - pObject2.Q_h_ac_f_out;
            lResult.Q_c = pObject1.Q_c_f_in - pObject2.Q_c_f_out;
            lResult.Q_c_ac = pObject1.Q_c_ac_f_in - pObject2.Q_c_ac_f_out;
            lResult.Q_st_ac = pObject1.Q_st_ac_f_in - pObject2.Q_st_ac_f_out;
            lResult.Q_rv = pObject1.Q_rv_f_in - pObject2.Q_rv_f_out;
            lResult.Q_rc = pObject1.Q_rc_f_in - pObject2.Q_rc_f_out;
            lResult.Q_w = pObject1.Q_w_f_in - pObject2.Q_w_f_out;
            lResult.Q_l = pObject1.Q_l_f_in;
            lResult.W = pObject1.W_f_in;
            // Electricity is reduced by all three electrical outputs. With Q_el_f_in 500,
            // Q_f_out_PV 120, Q_f_out_CHP 80 and Q_f_out_WEA 0 in a month, Q_el becomes 300.
            lResult.Q_el = pObject1.Q_el_f_in-pObject2.Q_f_out_PV - pObject2.Q_f_out_CHP - pObject2.Q_f_out_WEA;
            lResult.Q_h_r = pObject1.Q_h_r_f_in;
            lResult.Q_prod_x = pObject1.Q_prod_x;
            return lResult;
        }
        /// <summary>
        /// Mirrors the subtraction operator but adds the P1EnergyProduced counterparts. The same
        /// four components pass through unchanged.
        /// </summary>
        public static P1EnergyTotalValues operator +(P1EnergyIn pObject1, P1EnergyProduced pObject2)
        {
            P1EnergyTotalValues lResult = new P1EnergyTotalValues();
            lResult.Q_h = pObject1.Q_h_f_in + pObject2.Q_h_f_prod;
            lResult.Q_h_ac = pObject1.Q_h_ac_f_in + pObject2.Q_h_ac_f_prod;
            lResult.Q_c = pObject1.Q_c_f_in + pObject2.Q_c_f_prod;
            lResult.Q_c_ac = pObject1.Q_c_ac_f_in + pObject2.Q_c_ac_f_prod;
            lResult.Q_st_ac = pObject1.Q_st_ac_f_in + pObject2.Q_st_ac_f_prod;
            lResult.Q_rv = pObject1.Q_rv_f_in + pObject2.Q_rv_f_prod;
            lResult.Q_rc = pObject1.Q_rc_f_in + pObject2.Q_rc_f_prod;
            lResult.Q_w = pObject1.Q_w_f_in + pObject2.Q_w_f_prod;
            lResult.Q_l = pObject1.Q_l_f_in;
            lResult.W = pObject1.W_f_in;
            // With Q_el_f_in 500 and produced PV 120, CHP 80 and WEA 0, Q_el becomes 700.
            lResult.Q_el = pObject1.Q_el_f_in + pObject2.Q_f_prod_PV + pObject2.Q_f_prod_CHP + pObject2.Q_f_prod_WEA;
            lResult.Q_h_r = pObject1.Q_h_r_f_in;
            lResult.Q_prod_x = pObject1.Q_prod_x;
            return lResult;
        }
        /// <summary>
        /// Each component of the new object is scaled by pMult, and pObject1 itself is not changed.
        /// </summary>
        public static P1EnergyIn operator *(P1EnergyIn pObject1, float pMult)
        {
            P1EnergyIn lResult = new P1EnergyIn();
            lResult.Q_h_f_in = pObject1.Q_h_f_in * pMult;
            lResult.Q_h_ac_f_in = pObject1.Q_h_ac_f_in * pMult;
            lResult.Q_c_f_in = pObject1.Q_c_f_in * pMult;
            lResult.Q_c_ac_f_in = pObject1.Q_c_ac_f_in * pMult;
            lResult.Q_st_ac_f_in = pObject1.Q_st_ac_f_in * pMult;
            lResult.Q_rv_f_in = pObject1.Q_rv_f_in * pMult;
            lResult.Q_rc_f_in = pObject1.Q_rc_f_in * pMult;
            lResult.Q_w_f_in = pObject1.Q_w_f_in * pMult;
            lResult.Q_l_f_in = pObject1.Q_l_f_in * pMult;
            lResult.W_f_in = pObject1.W_f_in * pMult;
            lResult.Q_el_f_in = pObject1.Q_el_f_in * pMult;
            lResult.Q_h_r_f_in = pObject1.Q_h_r_f_in * pMult;
            lResult.Q_prod_x = pObject1.Q_prod_x * pMult;
            // The result's own inherited values are loaded from pObject1's fValues via
            // ImportFloatArray, not recomputed from the scaled components.
            lResult.ImportFloatArray(pObject1.fValues);
            return lResult;
        }
        /// <summary>
        /// override-Methode, um  Summe zu aktualisieren
        /// </summary>
        public override void AddUp()
        {
            // Every component runs its own AddUp before the components are combined below.
            Q_h_f_in.AddUp();
            Q_h_ac_f_in.AddUp();
            Q_c_f_in.AddUp();
            Q_c_ac_f_in.AddUp();
            Q_st_ac_f_in.AddUp();
            Q_rv_f_in.AddUp();
            Q_rc_f_in.AddUp();
            Q_w_f_in.AddUp();
            Q_l_f_in.AddUp();
            W_f_in.AddUp();
            Q_el_f_in.AddUp();
            Q_h_r_f_in.AddUp();
            Q_prod_x.AddUp();

            // The sum adds twelve components and subtracts Q_prod_x. Example for a month:
            // components summing to 900 with Q_prod_x 50 give 850 as this object's total.
            P0MonthlyValue lResultvariable = new P0MonthlyValue();

            // 1.Q_h_f_in
            // 2.Q_h_ac_f_in
            // 3.Q_c_f_in
            // 4.Q_c_ac_f_in
            // 5.Q_st_ac_f_in
            // 6.Q_rv_f_in
            // 7.Q_rc_f_in
            // 8.Q_w_f_in
            // 9.Q_l_f_in
            // 10.W_f_in
            // 11.Q_el_f_in
            // 12.Q_h_r_f_in
            // 13.Q_prod_x
            lResultvariable = Q_h_f_in + Q_h_ac_f_in + Q_c_f_in + Q_c_ac_f_in + Q_st_ac_f_in + Q_rv_f_in + Q_rc_f_in + Q_w_f_in + Q_l_f_in + W_f_in + Q_el_f_in + Q_h_r_f_in - Q_prod_x;
            // Writes the combined result into the inherited monthly value, which is what the
            // base-class view of this object reports.
            this.ImportP0MonthlyValue(lResultvariable);
        }
        /// <summary>
        /// override-Methode, um  Variablen und Gesamtsumme zurückzusetzen
        /// </summary>
        public override void Reset()
        {
            // Each component is reset in place, keeping the same instances.
            Q_h_f_in.Reset();
            Q_h_ac_f_in.Reset();
            Q_c_f_in.Reset();
            Q_c_ac_f_in.Reset();
            Q_st_ac_f_in.Reset();
            Q_rv_f_in.Reset();
            Q_rc_f_in.Reset();
            Q_w_f_in.Reset();
            Q_l_f_in.Reset();
            W_f_in.Reset();
            Q_el_f_in.Reset();
            Q_h_r_f_in.Reset();
            Q_prod_x.Reset();
            // The inherited total is reset last, after all components.
            base.Reset();
        }
        /// <summary>
        /// Methode, um alle Variablen mit einem Zahlenwert zu multiplizieren.
        /// </summary>
        /// <param name="pFactor"></param>
        public void MultiplyWithFactor(float pFactor)
        {
            // The inherited total is scaled directly alongside each component, and AddUp is not
            // called. The stored total therefore tracks the factor rather than being rebuilt from
            // the components.
            base.MultiplyWithFactor(pFactor);
            Q_h_f_in.MultiplyWithFactor(pFactor);
            Q_h_ac_f_in.MultiplyWithFactor(pFactor);
            Q_c_f_in.MultiplyWithFactor(pFactor);
            Q_c_ac_f_in.MultiplyWithFactor(pFactor);
            Q_st_ac_f_in.MultiplyWithFactor(pFactor);
            Q_rv_f_in.MultiplyWithFactor(pFactor);
            Q_rc_f_in.MultiplyWithFactor(pFactor);
            Q_w_f_in.MultiplyWithFactor(pFactor);
            Q_l_f_in.MultiplyWithFactor(pFactor);
            W_f_in.MultiplyWithFactor(pFactor);
            Q_el_f_in.MultiplyWithFactor(pFactor);
            Q_h_r_f_in.MultiplyWithFactor(pFactor);
            Q_prod_x.MultiplyWithFactor(pFactor);
        }

        public void MultiplyWithMonthlyFactor(float[] pFactor)
        {
            // The same per-month factor array is passed to every component, so all components are
            // scaled the same way for a given month.
            Q_h_f_in.MultiplyWithMonthlyFactor(pFactor);
            Q_h_ac_f_in.MultiplyWithMonthlyFactor(pFactor);
            Q_c_f_in.MultiplyWithMonthlyFactor(pFactor);
            Q_c_ac_f_in.MultiplyWithMonthlyFactor(pFactor);
            Q_st_ac_f_in.MultiplyWithMonthlyFactor(pFactor);
            Q_rv_f_in.MultiplyWithMonthlyFactor(pFactor);
            Q_rc_f_in.MultiplyWithMonthlyFactor(pFactor);
            Q_w_f_in.MultiplyWithMonthlyFactor(pFactor);
            Q_l_f_in.MultiplyWithMonthlyFactor(pFactor);
            W_f_in.MultiplyWithMonthlyFactor(pFactor);
            Q_el_f_in.MultiplyWithMonthlyFactor(pFactor);
            Q_h_r_f_in.MultiplyWithMonthlyFactor(pFactor);
            Q_prod_x.MultiplyWithMonthlyFactor(pFactor);
            // Here the inherited total is not scaled directly. AddUp rebuilds it from the newly
            // scaled components.
            AddUp();
        }

        /// <summary>
        /// Replaces, rather than adds to, each component with a new P0MonthlyValue or
        /// P1AuxiliaryEnergies built from the matching P1EnergyTotalValues field. This is the
        /// reverse mapping of the fields filled by the P1EnergyOut and P1EnergyProduced operators.
        /// </summary>
        public void TransferEnergiesFrom_Q_f(P1EnergyTotalValues pFinalZone)
        {
            // Components are replaced with new instances, so any reference a caller held to an
            // earlier component object no longer belongs to this object.
            Q_h_f_in = new P0MonthlyValue(pFinalZone.Q_h);
            Q_h_ac_f_in = new P0MonthlyValue(pFinalZone.Q_h_ac);
            Q_c_f_in = new P0MonthlyValue(pFinalZone.Q_c);
            Q_c_ac_f_in = new P0MonthlyValue(pFinalZone.Q_c_ac);
            Q_st_ac_f_in = new P0MonthlyValue(pFinalZone.Q_st_ac);
            Q_rv_f_in = new P0MonthlyValue(pFinalZone.Q_rv);
            Q_rc_f_in = new P0MonthlyValue(pFinalZone.Q_rc);
            Q_w_f_in = new P0MonthlyValue(pFinalZone.Q_w);
            Q_l_f_in = new P0MonthlyValue(pFinalZone.Q_l);
            W_f_in = new P1AuxiliaryEnergies(pFinalZone.W);
            Q_el_f_in = new P0MonthlyValue(pFinalZone.Q_el);
            Q_h_r_f_in = new P0MonthlyValue(pFinalZone.Q_h_r);
            Q_prod_x = new P0MonthlyValue(pFinalZone.Q_prod_x);
            // The total is recomputed because every component was replaced above.
            AddUp();
        }
        /// <summary>
        /// Accumulates pObject2 into this object's existing component instances. pObject2 is only
        /// read.
        /// </summary>
        public void AddEnergy(P1EnergyIn pObject2)
        {
            // Adds in place through each component's ImportAndAddP0MonthlyValue, so any outside
            // reference to these component objects sees the increase.
            Q_h_f_in.ImportAndAddP0MonthlyValue(pObject2.Q_h_f_in);
            Q_h_ac_f_in.ImportAndAddP0MonthlyValue(pObject2.Q_h_ac_f_in);
            Q_c_f_in.ImportAndAddP0MonthlyValue(pObject2.Q_c_f_in);
            Q_c_ac_f_in.ImportAndAddP0MonthlyValue(pObject2.Q_c_ac_f_in);
            Q_st_ac_f_in.ImportAndAddP0MonthlyValue(pObject2.Q_st_ac_f_in);
            Q_rv_f_in.ImportAndAddP0MonthlyValue(pObject2.Q_rv_f_in);
            Q_rc_f_in.ImportAndAddP0MonthlyValue(pObject2.Q_rc_f_in);
            Q_w_f_in.ImportAndAddP0MonthlyValue(pObject2.Q_w_f_in);
            Q_l_f_in.ImportAndAddP0MonthlyValue(pObject2.Q_l_f_in);
            W_f_in.ImportAndAddP0MonthlyValue(pObject2.W_f_in);
            Q_el_f_in.ImportAndAddP0MonthlyValue(pObject2.Q_el_f_in);
            Q_h_r_f_in.ImportAndAddP0MonthlyValue(pObject2.Q_h_r_f_in);
            Q_prod_x.ImportAndAddP0MonthlyValue(pObject2.Q_prod_x);
            // Recomputes the total from the increased components, so it includes pObject2's
            // contribution less its Q_prod_x.
            AddUp();
        }
        /// <summary>
        /// Like AddEnergy, but each component of pObject2 is weighted by pFactor as it is added.
        /// For example, a factor of 0.5 with pObject2.Q_w_f_in 40 adds 20 to Q_w_f_in.
        /// </summary>
        public void ImportAndAddP0MonthlyValueWithFactor(P1EnergyIn pObject2, float pFactor)
        {
            Q_h_f_in.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_h_f_in, pFactor);
            Q_h_ac_f_in.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_h_ac_f_in, pFactor);
            Q_c_f_in.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_c_f_in, pFactor);
            Q_c_ac_f_in.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_c_ac_f_in, pFactor);
            Q_st_ac_f_in.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_st_ac_f_in, pFactor);
            Q_rv_f_in.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_rv_f_in, pFactor);
            Q_rc_f_in.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_rc_f_in, pFactor);
            Q_w_f_in.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_w_f_in, pFactor);
            Q_l_f_in.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_l_f_in, pFactor);
            W_f_in.ImportAndAddP0MonthlyValueWithFactor(pObject2.W_f_in, pFactor);
            Q_el_f_in.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_el_f_in, pFactor);
            Q_h_r_f_in.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_h_r_f_in, pFactor);
            Q_prod_x.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_prod_x, pFactor);
            // The total is recomputed from the weighted components rather than by weighting
            // pObject2's own total.
            AddUp();
        }
    }
}
