/*
 * Holds one energy source's monthly final energy as eight P0MonthlyValue components plus source
 * fields: ID, name, two conversion factors, the value ff_HS_HI and a CO2 value. Callers fill the
 * components through the properties and then call AddUp. AddUp lets each component aggregate
 * itself, writes twelve monthly totals into the inherited fValues, and then calls the base AddUp.
 * Reset replaces every component with a fresh instance and leaves the source fields untouched.
 * Clone and the copy constructor deep-copy all components.
 */
using System;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.EnEV
{
    /// <summary>
    /// This class accumulates the monthly final energy needs based on the energy sources used.
    /// <para>
    /// Endenergie.Hz + Endenergie.TW + Endenergie_Aux_H + Endenergie_Aux_TW + Endenergie_Aux_iu + Endenergie_Kühlung + Endenergie_Aux_Kühl
    /// </para>
    /// <para>
    /// Based on the energy sources used, each final energy needs is subtracted by the produced renewable energy for this energy source.
    /// </para>
    /// </summary>
    [Serializable]
    [ClassInterface( ClassInterfaceType.AutoDual )]
    [ComVisible(true)] 
    public class ResultsEnEVFinalEnergyMonthly : P0MonthlyValue, System.ICloneable
    {
        public object Clone()
        {
            return this.CloneThis();
        }

        public ResultsEnEVFinalEnergyMonthly CloneThis()
        {
            return new ResultsEnEVFinalEnergyMonthly( this );
        }

        /// <summary>
        /// These start as empty strings, factors of 1.0 and a CO2 value of 0 until a caller sets
        /// them. AddUp and Reset do not use them.
        /// </summary>
        private string    m_strEnergySourceID          = "";
        private string    m_strEnergySourceName        = "";
        private Single    m_fConversionFactor          = 1.0F;
        private Single    m_fConversionFactorTotal     = 1.0F;
        private Single    m_ff_HS_HI                   = 1.0F;
        private Single m_fCO2 = 0F;

        private P0MonthlyValue m_Q_H_ht  = new P0MonthlyValue ();
        private P0MonthlyValue m_Q_WW_ht = new P0MonthlyValue ();

        private P0MonthlyValue m_Q_Hilf_H_ht = new P0MonthlyValue();
        private P0MonthlyValue m_Q_Hilf_WW_ht = new P0MonthlyValue();
        private P0MonthlyValue m_Q_Hilf_Vent_ht = new P0MonthlyValue();
        private P0MonthlyValue m_Q_C_ht  = new P0MonthlyValue ();

        private P0MonthlyValue m_Q_Hilf_C_ht = new P0MonthlyValue();
        /// <summary>
        /// This amount is subtracted in AddUp. It is exposed as fQ_prod_x.
        /// </summary>
        P0MonthlyValue m_Q_P_expas_ht = new P0MonthlyValue();

        public ResultsEnEVFinalEnergyMonthly()  : base()
        {
        }

        /// <summary>
        /// pSource must not be null, because its fields are read without a check. Each component is
        /// copied into a new P0MonthlyValue, so the copy and the source share no component.
        /// </summary>
        public ResultsEnEVFinalEnergyMonthly(ResultsEnEVFinalEnergyMonthly pSource)
            : base(pSource)
        {
            this.m_strEnergySourceID = pSource.m_strEnergySourceID;
            this.m_strEnergySourceName = pSource.m_strEnergySourceName;
            this.m_fConversionFactor = pSource.m_fConversionFactor;
            this.m_fConversionFactorTotal = pSource.m_fConversionFactorTotal;
            this.m_ff_HS_HI = pSource.m_ff_HS_HI;
            this.m_fCO2 = pSource.m_fCO2;
            this.m_Q_H_ht = new P0MonthlyValue(pSource.m_Q_H_ht);
            this.m_Q_WW_ht = new P0MonthlyValue(pSource.m_Q_WW_ht);
            this.m_Q_Hilf_H_ht = new P0MonthlyValue(pSource.m_Q_Hilf_H_ht);
            this.m_Q_Hilf_WW_ht = new P0MonthlyValue(pSource.m_Q_Hilf_WW_ht);
            this.m_Q_Hilf_Vent_ht = new P0MonthlyValue(pSource.m_Q_Hilf_Vent_ht);
            this.m_Q_C_ht = new P0MonthlyValue(pSource.m_Q_C_ht);
            this.m_Q_Hilf_C_ht = new P0MonthlyValue(pSource.m_Q_Hilf_C_ht);
            this.m_Q_P_expas_ht = new P0MonthlyValue(pSource.m_Q_P_expas_ht);
        }

        /// <summary>
        /// Components are replaced, not cleared. A reference that a caller took earlier through
        /// Heating, DHW or another property keeps its old values and is no longer summed.
        /// </summary>
        public override void Reset()
        {
            base.Reset ();

            this.m_Q_H_ht  = new P0MonthlyValue ();
            this.m_Q_WW_ht = new P0MonthlyValue ();

            this.m_Q_Hilf_H_ht = new P0MonthlyValue();
            this.m_Q_Hilf_WW_ht = new P0MonthlyValue();
            this.m_Q_Hilf_Vent_ht = new P0MonthlyValue();
            this.m_Q_C_ht = new P0MonthlyValue();

            this.m_Q_Hilf_C_ht = new P0MonthlyValue();
            this.m_Q_P_expas_ht = new P0MonthlyValue();
        }

        /// <summary>
        /// Each component runs its own AddUp first, so its fValues are current before they are
        /// summed below.
        /// </summary>
        public override void AddUp()
        {
            this.m_Q_H_ht.AddUp();
            this.m_Q_WW_ht.AddUp();
            this.m_Q_Hilf_H_ht.AddUp();
            this.m_Q_Hilf_WW_ht.AddUp();
            this.m_Q_Hilf_Vent_ht.AddUp();
            this.m_Q_C_ht.AddUp();
            this.m_Q_Hilf_C_ht.AddUp();
            this.m_Q_P_expas_ht.AddUp();
            

            // For each month, the seven demand components are added and the produced amount is
            // subtracted, with no clamp. Example for one month: heating 100, DHW 20, aux heating
            // 3, aux DHW 1, aux ventilation 2, cooling 0, aux cooling 0 and produced 10 give 116;
            // produced 150 would give -24.
            for (int i = 0; i < 12; i++)
                this.fValues[i] = this.m_Q_H_ht.fValues[i] +
                                  this.m_Q_WW_ht.fValues[i] +
                                  this.m_Q_Hilf_H_ht.fValues[i] +
                                  this.m_Q_Hilf_WW_ht.fValues[i] +
                                  this.m_Q_Hilf_Vent_ht.fValues[i] +
                                  this.m_Q_C_ht.fValues[i] +
                                  this.m_Q_Hilf_C_ht.fValues[i] - 
                                  this.m_Q_P_expas_ht.fValues[i];

            // Called last, so the base class works on the monthly totals just written.
            base.AddUp ();
        }



        public string strEnergySourceID
        {
            get { return this.m_strEnergySourceID; }
            set { this.m_strEnergySourceID = value;}
        }
        public string strEnergySourceName
        {
            get { return this.m_strEnergySourceName; }
            set { this.m_strEnergySourceName = value; }
        }
        public Single fConversionFactor
        {
            get { return this.m_fConversionFactor; }
            set { this.m_fConversionFactor = value; }
        }
        public Single fConversionFactorTotal
        {
            get { return this.m_fConversionFactorTotal; }
            set { this.m_fConversionFactorTotal = value; }
        }
        public Single ff_HS_HI
        {
            get { return this.m_ff_HS_HI; }
            set { this.m_ff_HS_HI = value; }
        }
        public Single fCO2
        {
            get { return this.m_fCO2; }
            set { this.m_fCO2 = value; }
        }
        
        /// <summary>
        /// These setters replace a component outright. A null component makes the next AddUp or
        /// copy constructor throw.
        /// </summary>
        public P0MonthlyValue Heating
        {
            get { return this.m_Q_H_ht; }
            set { this.m_Q_H_ht = value; }
        }
        public P0MonthlyValue DHW
        {
            get { return this.m_Q_WW_ht; }
            set { this.m_Q_WW_ht = value; }
        }
        public P0MonthlyValue Aux_Heating
        {
            get { return this.m_Q_Hilf_H_ht; }
            set { this.m_Q_Hilf_H_ht = value; }
        }
        public P0MonthlyValue Aux_DHW
        {
            get { return this.m_Q_Hilf_WW_ht; }
            set { this.m_Q_Hilf_WW_ht = value; }
        }
        public P0MonthlyValue Aux_Ventilation
        {
            get { return this.m_Q_Hilf_Vent_ht; }
            set { this.m_Q_Hilf_Vent_ht = value; }
        }
        public P0MonthlyValue Cooling
        {
            get { return this.m_Q_C_ht; }
            set { this.m_Q_C_ht = value; }
        }
        public P0MonthlyValue Aux_Cooling
        {
            get { return this.m_Q_Hilf_C_ht; }
            set { this.m_Q_Hilf_C_ht = value; }
        }
        /// <summary>
        /// Maps to the subtracted component, so values added here lower each monthly total.
        /// </summary>
        public P0MonthlyValue fQ_prod_x
        {
            get { return this.m_Q_P_expas_ht; }
            set { this.m_Q_P_expas_ht = value; }
        }
    }
}
