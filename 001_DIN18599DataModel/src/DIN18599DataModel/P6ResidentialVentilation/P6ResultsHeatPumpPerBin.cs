/*
 * Collects heat pump results for one bin, held mostly as P0MonthlyValue properties that each start
 * as a new object, plus a bin number, a type code and a list of per-case strings. Reset clears a
 * fixed group of ten of these monthly values, and AddUp totals the same ten. The remaining monthly
 * properties, strCase, sType and sBin are left alone by both methods.
 */
using static DIN18599DataModel.DIN18599Enumerations.P6Enums;
using DIN18599DataModel.P0GeneralModel;
using System;
using System.Collections.Generic;

namespace DIN18599DataModel.P6ResidentialVentilation
{
    /// <summary>
    /// Results of the heat pump functions per bin
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class P6ResultsHeatPumpPerBin : ICloneable
    {
        public object Clone()
        {
            return CloneThis();
        }
        public P6ResultsHeatPumpPerBin CloneThis()
        {
            return new P6ResultsHeatPumpPerBin(this);
        }

        public P0MonthlyValue fQ_rv_x_outg_max_i { get; set; } = new P0MonthlyValue();

        public P0MonthlyValue fQ_rv_x_outg_min_i { get; set; } = new P0MonthlyValue();

        public P0MonthlyValue fQ_rv_w_outg_max_i { get; set; } = new P0MonthlyValue();   

        public P0MonthlyValue ft_on_h_max_i { get; set; } = new P0MonthlyValue();    

        public P0MonthlyValue ft_on_x_i { get; set; } = new P0MonthlyValue();    

        public P0MonthlyValue ft_on_w_max_i { get; set; } = new P0MonthlyValue();
     
        public P0MonthlyValue ft_on_w_i { get; set; } = new P0MonthlyValue();    

        public P0MonthlyValue fCOP_x_Pint_i { get; set; } = new P0MonthlyValue();    

        public P0MonthlyValue f_w_h_i { get; set; } = new P0MonthlyValue();    

        public P0MonthlyValue f_w_w_i { get; set; } = new P0MonthlyValue();    

        public P0MonthlyValue Q_x_outg_i { get; set; } = new P0MonthlyValue();

        public P0MonthlyValue fThetaSource { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue fThetaSink { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue fCOP_x_max { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue fCOP_x_min { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue fp_el_min { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue fp_el_max { get; set; } = new P0MonthlyValue();
        /// <summary>
        /// Hidden from COM because generic types cannot be exposed through COM interop. It starts
        /// with twelve empty entries, so indices 0 to 11 can be assigned without adding items
        /// first.
        /// </summary>
        [System.Runtime.InteropServices.ComVisible(false)]
        public List<string> strCase { get; set; } = new List<string> { "", "", "", "", "", "", "", "", "", "", "", "" };
        /// <summary>
        /// Starts at -1. Neither Reset nor AddUp changes it.
        /// </summary>
        public Int16 sType { get; set; } = -1;
        public P0MonthlyValue fPhi_rv_x_outg { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue fQ_rv_x_outg_i { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue fFC { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue fPint { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue fz_x { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue fp_el_x_theta_hp { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue fPhi_rv_x_outg_max { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue fPhi_rv_x_outg_min { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue fQ_rv_g_hp { get; set; } = new P0MonthlyValue();

        public Int16 sBin { get; set; }//Value of the current bin

        public P6ResultsHeatPumpPerBin(P6ResultsHeatPumpPerBin pExistingObject)
        {
        }

        /// <summary>
        /// constructor
        /// </summary>
        public P6ResultsHeatPumpPerBin()
        {
        }

        /// <summary>
        /// Reset all to default values
        /// </summary>
        public void Reset()
        {
            // Only these ten monthly values are cleared. fThetaSource, fThetaSink, the COP and
            // power limits, fFC, fPint, fz_x and fQ_rv_g_hp keep their values. Any member that
            // should also be cleared has to be added here and, if it is to be totalled, in AddUp
            // too.
            fQ_rv_x_outg_max_i.Reset();
            fQ_rv_w_outg_max_i.Reset();
            fQ_rv_x_outg_min_i.Reset();
            ft_on_h_max_i.Reset();
            ft_on_w_max_i.Reset();
            ft_on_x_i.Reset();
            ft_on_w_i.Reset();
            fCOP_x_Pint_i.Reset();
            fPhi_rv_x_outg.Reset();
            fQ_rv_x_outg_i.Reset();
        }
        public void AddUp()
        {
            fQ_rv_x_outg_max_i.AddUp();
            fQ_rv_x_outg_min_i.AddUp();
            fQ_rv_w_outg_max_i.AddUp();
            ft_on_h_max_i.AddUp();
            ft_on_w_max_i.AddUp();
            ft_on_x_i.AddUp();
            ft_on_w_i.AddUp();
            // fCOP_x_Pint_i and fPhi_rv_x_outg go through AddUpAverage, while the other eight use
            // AddUp. Keep this split when adding members to the group.
            fCOP_x_Pint_i.AddUpAverage();
            fPhi_rv_x_outg.AddUpAverage();
            fQ_rv_x_outg_i.AddUp();
        }

    }
}
