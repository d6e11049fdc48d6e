/*
 * Two monthly-value containers derived from P0MonthlyValue are exposed to COM and hold energy
 * figures for LCA tools. P1EnergyInLCA bundles one energy source's identifiers, conversion factors
 * and CO2 value with a monthly series per use, such as heating, cooling, DHW, lighting,
 * ventilation, steam and aux, and can be built from P1FinalEnergyValues by copying its Q_f_in
 * breakdown. P1EnergyOut keeps eleven component output series and derives use-level views such as
 * Heating, Cooling and RenewableElectricity by adding components on every read. Its inherited
 * monthly values act as the grand total, which AddUp recomputes from the components. Copy
 * constructors build new P0MonthlyValue objects for every series, and Clone, CloneThis and the
 * operators rely on them.
 */
using System;
using System.Linq;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P1Navigator {
    /// <summary>
    /// AutoDual makes COM clients get a dual interface generated from the public members, so
    /// adding, removing or reordering public members changes that interface for COM callers.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P1EnergyInLCA: P0MonthlyValue, ICloneable {
        /// <summary>
        /// The identifier and name default to empty strings rather than null, so COM or string code
        /// that reads them before they are set does not meet null.
        /// </summary>
        public string strEnergySourceID {
            get { return _strEnergySourceID; }
            set { _strEnergySourceID = value; }
        }
        public string strEnergySourceName {
            get { return _strEnergySourceName; }
            set { _strEnergySourceName = value; }
        }
        public P1Enums.TypeOfEnergySource enTypeOfEnergySource {
            get { return _enTypeOfEnergySource; }
            set { _enTypeOfEnergySource = value; }
        }
        /// <summary>
        /// Both conversion factors and ff_HS_HI start at 1, so a new object that is never filled
        /// leaves any value multiplied by them unchanged; fCO2 starts at 0.
        /// </summary>
        public float fConversionFactor {
            get { return _fConversionFactor; }
            set { _fConversionFactor = value; }
        }
        public float fConversionFactorTotal {
            get { return _fConversionFactorTotal; }
            set { _fConversionFactorTotal = value; }
        }
        public float ff_HS_HI {
            get { return _ff_HS_HI; }
            set { _ff_HS_HI = value; }
        }
        public float fCO2 {
            get { return _fCO2; }
            set { _fCO2 = value; }
        }
        /// <summary>
        /// Only Heating has a property with a backing field; the other use series below are public
        /// fields, so COM and reflection see them as fields rather than properties.
        /// </summary>
        public P0MonthlyValue Heating {
            get { return _Heating; }
            set { _Heating = value; }
        }
        private string _strEnergySourceID = "";
        private string _strEnergySourceName = "";
        private P1Enums.TypeOfEnergySource _enTypeOfEnergySource;
        private float _fConversionFactor = 1;
        private float _fConversionFactorTotal = 1;
        private float _ff_HS_HI = 1;
        private float _fCO2 = 0;
        private P0MonthlyValue _Heating = new P0MonthlyValue();
        /// <summary>
        /// Each series field starts with its own new P0MonthlyValue, so no two objects share a
        /// series unless a caller assigns the same instance to both.
        /// </summary>
        public P0MonthlyValue HeatingWithoutAux = new P0MonthlyValue();
        public P0MonthlyValue Cooling = new P0MonthlyValue();
        public P0MonthlyValue CoolingWithoutAux = new P0MonthlyValue();
        public P0MonthlyValue DHW = new P0MonthlyValue();
        public P0MonthlyValue DHWWithoutAux = new P0MonthlyValue();
        public P0MonthlyValue Lighting = new P0MonthlyValue();
        public P0MonthlyValue LightingWithoutAux = new P0MonthlyValue();
        public P0MonthlyValue Ventilation = new P0MonthlyValue();
        public P0MonthlyValue Steam = new P0MonthlyValue();
        public P0MonthlyValue SteamWithoutAux = new P0MonthlyValue();
        public P0MonthlyValue Aux = new P0MonthlyValue();
        public P0MonthlyValue AuxWithoutVentilation = new P0MonthlyValue();
        public P0MonthlyValue AdditionalBuildingEnergy = new P0MonthlyValue();

        /// <summary>
        /// Leaves all metadata at the field defaults and all series as fresh P0MonthlyValue
        /// objects.
        /// </summary>
        public P1EnergyInLCA() {
        }
        /// <summary>
        /// copy constructor
        /// </summary>
        /// <param name="pExist"></param>
        public P1EnergyInLCA(P1EnergyInLCA pExist) : base(pExist) {
            // The copy constructor copies the base monthly values through base(pExist); the
            // strings and the enum are copied as values or references, which is harmless because
            // strings are immutable.
            strEnergySourceID = pExist.strEnergySourceID;
            strEnergySourceName = pExist.strEnergySourceName;
            enTypeOfEnergySource = pExist.enTypeOfEnergySource;
            fConversionFactor = pExist.fConversionFactor;
            fConversionFactorTotal = pExist.fConversionFactorTotal;
            ff_HS_HI = pExist.ff_HS_HI;
            fCO2 = pExist.fCO2;
            // Each series is rebuilt with the P0MonthlyValue copy constructor, so later edits to
            // the copy do not change pExist through a shared series object.
            Heating = new P0MonthlyValue(pExist.Heating);
            HeatingWithoutAux = new P0MonthlyValue(pExist.HeatingWithoutAux);
            Cooling = new P0MonthlyValue(pExist.Cooling);
            CoolingWithoutAux = new P0MonthlyValue(pExist.CoolingWithoutAux);
            DHW = new P0MonthlyValue(pExist.DHW);
            DHWWithoutAux = new P0MonthlyValue(pExist.DHWWithoutAux);
            Lighting = new P0MonthlyValue(pExist.Lighting);
            LightingWithoutAux = new P0MonthlyValue(pExist.LightingWithoutAux);
            Ventilation = new P0MonthlyValue(pExist.Ventilation);
            Steam = new P0MonthlyValue(pExist.Steam);
            SteamWithoutAux = new P0MonthlyValue(pExist.SteamWithoutAux);
            Aux = new P0MonthlyValue(pExist.Aux);
            AuxWithoutVentilation = new P0MonthlyValue(pExist.AuxWithoutVentilation);
            AdditionalBuildingEnergy = new P0MonthlyValue(pExist.AdditionalBuildingEnergy);
        }
        /// <summary>
        /// Initiate a new object based on P1FinalEnergyValues
        /// </summary>
        /// <param name="pExist"></param>
        public P1EnergyInLCA(P1FinalEnergyValues pExist) : base(pExist.Q_f_in) {
            // The inherited monthly values come from pExist.Q_f_in through the base constructor;
            // fCO2 is not read from pExist, so it keeps its initial 0 until a caller sets it.
            strEnergySourceID = pExist.strEnergySourceID;
            strEnergySourceName = pExist.strEnergySourceName;
            enTypeOfEnergySource = pExist.enTypeOfEnergySource;
            fConversionFactor = pExist.fConversionFactor;
            fConversionFactorTotal = pExist.fConversionFactorTotal;
            ff_HS_HI = pExist.ff_HS_HI;
            // Every use series is copied from the matching member of pExist.Q_f_in, so this object
            // has the same per-use breakdown as the final energy values it was made from.
            Heating = new P0MonthlyValue(pExist.Q_f_in.Heating);
            HeatingWithoutAux = new P0MonthlyValue(pExist.Q_f_in.HeatingWithoutAux);
            Cooling = new P0MonthlyValue(pExist.Q_f_in.Cooling);
            CoolingWithoutAux = new P0MonthlyValue(pExist.Q_f_in.CoolingWithoutAux);
            DHW = new P0MonthlyValue(pExist.Q_f_in.DHW);
            DHWWithoutAux = new P0MonthlyValue(pExist.Q_f_in.DHWWithoutAux);
            Lighting = new P0MonthlyValue(pExist.Q_f_in.Lighting);
            LightingWithoutAux = new P0MonthlyValue(pExist.Q_f_in.LightingWithoutAux);
            Ventilation = new P0MonthlyValue(pExist.Q_f_in.Ventilation);
            Steam = new P0MonthlyValue(pExist.Q_f_in.Steam);
            SteamWithoutAux = new P0MonthlyValue(pExist.Q_f_in.SteamWithoutAux);
            Aux = new P0MonthlyValue(pExist.Q_f_in.Aux);
            AuxWithoutVentilation = new P0MonthlyValue(pExist.Q_f_in.AuxWithoutVentilation);
            AdditionalBuildingEnergy = new P0MonthlyValue(pExist.Q_f_in.AdditionalBuildingEnergy);
        }

        /// <summary>
        /// Clone object without pointers
        /// </summary>
        /// <returns></returns>
        public Object Clone() {
            // ICloneable.Clone returns object, so callers must cast; the work is done by the copy
            // constructor.
            return new P1EnergyInLCA(this);
        }
        /// <summary>
        /// Clone intern object without pointers
        /// </summary>
        /// <returns></returns>
        public P1EnergyInLCA CloneThis() {
            // Same copy as Clone, returned with the concrete type so callers need no cast.
            return new P1EnergyInLCA(this);
        }
    }
    /// <summary>
    /// Contains output energy demands to be used in LCA Tools
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P1EnergyOut : P0MonthlyValue, ICloneable {
        /// <summary>
        /// Component series: heating, heating with the ac suffix, cooling, cooling with the ac
        /// suffix, steam, rv, rc, DHW, and the PV, WEA and CHP outputs; the derived views and AddUp
        /// combine them.
        /// </summary>
        public P0MonthlyValue Q_h_f_out { get { return _Q_h_f_out; } set { _Q_h_f_out = value; } }
        public P0MonthlyValue Q_h_ac_f_out { get { return _Q_h_ac_f_out; } set { _Q_h_ac_f_out = value; } }
        public P0MonthlyValue Q_c_f_out { get { return _Q_c_f_out; } set { _Q_c_f_out = value; } }
        public P0MonthlyValue Q_c_ac_f_out { get { return _Q_c_ac_f_out; } set { _Q_c_ac_f_out = value; } }
        public P0MonthlyValue Q_st_ac_f_out { get { return _Q_st_ac_f_out; } set { _Q_st_ac_f_out = value; } }
        public P0MonthlyValue Q_rv_f_out { get { return _Q_rv_f_out; } set { _Q_rv_f_out = value; } }
        public P0MonthlyValue Q_rc_f_out { get { return _Q_rc_f_out; } set { _Q_rc_f_out = value; } }
        public P0MonthlyValue Q_w_f_out { get { return _Q_w_f_out; } set { _Q_w_f_out = value; } }
        public P0MonthlyValue Q_f_out_PV { get { return _Q_f_out_PV; } set { _Q_f_out_PV = value; } }
        public P0MonthlyValue Q_f_out_WEA { get { return _Q_f_out_WEA; } set { _Q_f_out_WEA = value; } }
        public P0MonthlyValue Q_f_out_CHP { get { return _Q_f_out_CHP; } set { _Q_f_out_CHP = value; } }

        #region Individual inputs per table
        /// <summary>
        /// Every component starts as its own new P0MonthlyValue, so the operators and AddUp can
        /// read all eleven without null checks.
        /// </summary>
        private P0MonthlyValue _Q_h_f_out = new P0MonthlyValue();
        private P0MonthlyValue _Q_h_ac_f_out = new P0MonthlyValue();
        private P0MonthlyValue _Q_c_f_out = new P0MonthlyValue();
        private P0MonthlyValue _Q_c_ac_f_out = new P0MonthlyValue();
        private P0MonthlyValue _Q_st_ac_f_out = new P0MonthlyValue();
        private P0MonthlyValue _Q_rv_f_out = new P0MonthlyValue();
        private P0MonthlyValue _Q_rc_f_out = new P0MonthlyValue();
        private P0MonthlyValue _Q_w_f_out = new P0MonthlyValue();
        private P0MonthlyValue _Q_f_out_PV = new P0MonthlyValue();
        private P0MonthlyValue _Q_f_out_WEA = new P0MonthlyValue();
        private P0MonthlyValue _Q_f_out_CHP = new P0MonthlyValue();
        #endregion Individual inputs per table

        /// <summary>
        /// A new object has empty components and default inherited values until AddUp or the
        /// operators fill them.
        /// </summary>
        public P1EnergyOut() {
        }
        /// <summary>
        /// base(pExist) copies the inherited total values as they stand, then each of the eleven
        /// components is copied into a new series so the clone does not share them with pExist.
        /// </summary>
        public P1EnergyOut(P1EnergyOut pExist) : base(pExist) {
            Q_h_f_out = new P0MonthlyValue(pExist.Q_h_f_out);
            Q_h_ac_f_out = new P0MonthlyValue(pExist.Q_h_ac_f_out);
            Q_f_out_PV = new P0MonthlyValue(pExist.Q_f_out_PV);
            Q_f_out_WEA = new P0MonthlyValue(pExist.Q_f_out_WEA);
            Q_f_out_CHP = new P0MonthlyValue(pExist.Q_f_out_CHP);
            Q_c_f_out = new P0MonthlyValue(pExist.Q_c_f_out);
            Q_c_ac_f_out = new P0MonthlyValue(pExist.Q_c_ac_f_out);
            Q_st_ac_f_out = new P0MonthlyValue(pExist.Q_st_ac_f_out);
            Q_rv_f_out = new P0MonthlyValue(pExist.Q_rv_f_out);
            Q_rc_f_out = new P0MonthlyValue(pExist.Q_rc_f_out);
            Q_w_f_out = new P0MonthlyValue(pExist.Q_w_f_out);
        }
        /// <summary>
        /// Clone object without pointers
        /// </summary>
        /// <returns></returns>
        public Object Clone() {
            // Returns a copy built by the copy constructor, so the components and the inherited
            // totals are both carried over.
            return new P1EnergyOut(this);
        }
        /// <summary>
        /// Clone intern object without pointers
        /// </summary>
        /// <returns></returns>
        public P1EnergyOut CloneThis() {
            return new P1EnergyOut(this);
        }

        /// <summary>
        /// Heating is recomputed on every read as the sum of Q_h_f_out, Q_h_ac_f_out and
        /// Q_rv_f_out; changing a component later changes what the next read returns.
        /// </summary>
        public P0MonthlyValue Heating { 
            get { return Q_h_f_out + Q_h_ac_f_out + Q_rv_f_out; }
            // The empty setter discards any assigned value; the property has a setter but can only
            // be changed by changing its components.
            set { }
        }
        public P0MonthlyValue Cooling {
            get { return Q_c_f_out + Q_c_ac_f_out + Q_rc_f_out; }
            set { }
        }
        /// <summary>
        /// RenewableElectricity is the sum of the PV, WEA and CHP outputs.
        /// </summary>
        public P0MonthlyValue RenewableElectricity {
            get { return Q_f_out_PV + Q_f_out_WEA + Q_f_out_CHP; }
            set { }
        }
        /// <summary>
        /// DHW and Steam return the component series itself rather than a sum, so changes made to
        /// the returned object change the stored component.
        /// </summary>
        public P0MonthlyValue DHW {
            get { return Q_w_f_out; }
            set { }
        }
        /// <summary>
        /// Lighting, Aux and AdditionalBuildingEnergy have no component here and return a new empty
        /// P0MonthlyValue on every read.
        /// </summary>
        public P0MonthlyValue Lighting {
            get { return new P0MonthlyValue(); }
            set { }
        }
        public P0MonthlyValue Steam {
            get { return Q_st_ac_f_out; }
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

        #region Operator Overloading
        /// <summary>
        /// Summation operator for P1EnergyOut
        /// </summary>
        /// <param name="pObject1"></param>
        /// <param name="pObject2"></param>
        /// <returns></returns>
        public static P1EnergyOut operator + (P1EnergyOut pObject1, P1EnergyOut pObject2) {
            // The sum is built component by component on a new object; the result's inherited
            // values stay those of a new P0MonthlyValue until AddUp is called on it.
            P1EnergyOut pp = new P1EnergyOut();
            pp.Q_h_f_out = pObject1.Q_h_f_out + pObject2.Q_h_f_out;
            pp.Q_h_ac_f_out = pObject1.Q_h_ac_f_out + pObject2.Q_h_ac_f_out;
            pp.Q_f_out_PV = pObject1.Q_f_out_PV + pObject2.Q_f_out_PV;
            pp.Q_f_out_WEA = pObject1.Q_f_out_WEA + pObject2.Q_f_out_WEA;
            pp.Q_f_out_CHP = pObject1.Q_f_out_CHP + pObject2.Q_f_out_CHP;
            pp.Q_c_f_out = pObject1.Q_c_f_out + pObject2.Q_c_f_out;
            pp.Q_c_ac_f_out = pObject1.Q_c_ac_f_out + pObject2.Q_c_ac_f_out;
            pp.Q_st_ac_f_out = pObject1.Q_st_ac_f_out + pObject2.Q_st_ac_f_out;
            pp.Q_rv_f_out = pObject1.Q_rv_f_out + pObject2.Q_rv_f_out;
            pp.Q_rc_f_out = pObject1.Q_rc_f_out + pObject2.Q_rc_f_out;
            pp.Q_w_f_out = pObject1.Q_w_f_out + pObject2.Q_w_f_out;
            return pp;
        }

        /// <summary>
        /// Multiplication operator for P1EnergyOut
        /// </summary>
        /// <param name="pObject1"></param>
        /// <param name="pMult"></param>
        /// <returns></returns>
        public static P1EnergyOut operator * (P1EnergyOut pObject1, float pMult) {
            // Scaling is applied to each of the eleven components of pObject1; pObject1 itself is
            // not changed.
            P1EnergyOut pp = new P1EnergyOut();
            pp.Q_h_f_out = pObject1.Q_h_f_out * pMult;
            pp.Q_h_ac_f_out = pObject1.Q_h_ac_f_out * pMult;
            pp.Q_f_out_PV = pObject1.Q_f_out_PV * pMult;
            pp.Q_f_out_WEA = pObject1.Q_f_out_WEA * pMult;
            pp.Q_f_out_CHP = pObject1.Q_f_out_CHP * pMult;
            pp.Q_c_f_out = pObject1.Q_c_f_out * pMult;
            pp.Q_c_ac_f_out = pObject1.Q_c_ac_f_out * pMult;
            pp.Q_st_ac_f_out = pObject1.Q_st_ac_f_out * pMult;
            pp.Q_rv_f_out = pObject1.Q_rv_f_out * pMult;
            pp.Q_rc_f_out = pObject1.Q_rc_f_out * pMult;
            pp.Q_w_f_out = pObject1.Q_w_f_out * pMult;
            // The inherited part of the result is filled from pObject1 and pMult through the base
            // class's two-argument MultiplyWithFactor, so the result also carries pObject1's
            // totals scaled, which the sum operator does not set.
            P0MonthlyValue ppBase = pp;
            ppBase.MultiplyWithFactor(pObject1, pMult);
            return pp;
        }
        #endregion Operator Overloading

        #region Functions that only work locally (more functions are inherited from P0GeneralModel)
        /// <summary>
        /// Adds up all values
        /// </summary>
        public override void AddUp() {
            // Each component's own AddUp runs first, so any values it derives are current before
            // the components are combined.
            Q_h_f_out.AddUp();
            Q_h_ac_f_out.AddUp();
            Q_f_out_PV.AddUp();
            Q_f_out_WEA.AddUp();
            Q_f_out_CHP.AddUp();
            Q_c_f_out.AddUp();
            Q_c_ac_f_out.AddUp();
            Q_st_ac_f_out.AddUp();
            Q_rv_f_out.AddUp();
            Q_rc_f_out.AddUp();
            Q_w_f_out.AddUp();
            P0MonthlyValue helpP0 = new P0MonthlyValue();
            // All eleven components are summed, so heating, cooling, DHW, steam and renewable
            // electricity outputs go into one grand total; the first value given to helpP0 is
            // replaced at once.
            helpP0 = Q_h_f_out + Q_h_ac_f_out + Q_f_out_PV + Q_f_out_WEA + Q_f_out_CHP + Q_c_f_out + Q_c_ac_f_out + Q_st_ac_f_out + Q_rv_f_out + Q_rc_f_out + Q_w_f_out;
            // The sum is imported into this object's inherited values, which become the total over
            // all components.
            ImportP0MonthlyValue(helpP0);
        }
        public override void Reset() {
            // Every component is reset, and then the inherited totals are set to 0 in every entry,
            // so the whole object returns to an empty state.
            Q_h_f_out.Reset();
            Q_h_ac_f_out.Reset();
            Q_f_out_PV.Reset();
            Q_f_out_WEA.Reset();
            Q_f_out_CHP.Reset();
            Q_c_f_out.Reset();
            Q_c_ac_f_out.Reset();
            Q_st_ac_f_out.Reset();
            Q_rv_f_out.Reset();
            Q_rc_f_out.Reset();
            Q_w_f_out.Reset();
            SetConstantValues(0.0f);
        }
        /// <summary>
        /// Multiplies all values with pFactor
        /// </summary>
        /// <param name="pFactor"></param>
        public void MultiplyWithFactor(float pFactor) {
            // multiplication of time-series data - - - - - - - - - - - - - - - - - - - -- - - - - - - - - - - - - - - - - - - -- - - - - - - - - - - - - - - - - - - -
            base.MultiplyWithFactor(pFactor);
            // Others - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -
            Q_h_f_out.MultiplyWithFactor(pFactor);
            // Each component is scaled by the same factor after the inherited totals, so totals
            // and components stay consistent; this method is declared without override, so a call
            // made through a P0MonthlyValue reference does not reach these component steps.
            Q_h_ac_f_out.MultiplyWithFactor(pFactor);
            Q_f_out_PV.MultiplyWithFactor(pFactor);
            Q_f_out_WEA.MultiplyWithFactor(pFactor);
            Q_f_out_CHP.MultiplyWithFactor(pFactor);
            Q_c_f_out.MultiplyWithFactor(pFactor);
            Q_c_ac_f_out.MultiplyWithFactor(pFactor);
            Q_st_ac_f_out.MultiplyWithFactor(pFactor);
            Q_rv_f_out.MultiplyWithFactor(pFactor);
            Q_rc_f_out.MultiplyWithFactor(pFactor);
            Q_w_f_out.MultiplyWithFactor(pFactor);
        }
        /// <summary>
        /// Import and add P0MonthlyValue including multiplication with factor
        /// </summary>
        /// <param name="pObject2"></param>
        /// <param name="pFactor"></param>
        public void ImportAndAddP0MonthlyValueWithFactor(P1EnergyOut pObject2, float pFactor) {
            // Each component of pObject2, scaled by pFactor, is added onto the matching component
            // of this object; the inherited totals are not touched here, so AddUp is needed
            // afterwards if they should include the added amounts.
            Q_h_f_out.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_h_f_out, pFactor);
            Q_h_ac_f_out.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_h_ac_f_out, pFactor);
            Q_f_out_PV.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_f_out_PV, pFactor);
            Q_f_out_WEA.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_f_out_WEA, pFactor);
            Q_f_out_CHP.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_f_out_CHP, pFactor);
            Q_c_f_out.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_c_f_out, pFactor);
            Q_c_ac_f_out.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_c_ac_f_out, pFactor);
            Q_st_ac_f_out.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_st_ac_f_out, pFactor);
            Q_rv_f_out.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_rv_f_out, pFactor);
            Q_rc_f_out.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_rc_f_out, pFactor);
            Q_w_f_out.ImportAndAddP0MonthlyValueWithFactor(pObject2.Q_w_f_out, pFactor);
        }
        #endregion Functions that only work locally (more functions are inherited from P0GeneralModel)

    }

}
//EoF
