using System;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P3AirConditioning
{
    /// <summary>
    /// Results of DIN V 18599-3 for a zone: the monthly volume flows of the mechanical
    /// ventilation on usage days and other days, the supply air temperature, the design volume
    /// flows and powers, and the energies of the AC units distributed back to the zone.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P3ResultsZone : ICloneable
    {
        private P3ACResultDetailsZone[] m_ResultsAC_nutz = new P3ACResultDetailsZone[12];
        private P3ACResultDetailsZone[] m_ResultsAC_we = new P3ACResultDetailsZone[12];
        private P0MonthlyValue m_fQ_V_E_m = new P0MonthlyValue();
        private P0MonthlyValue m_fQ_V_h_b = new P0MonthlyValue();
        private P0MonthlyValue m_fQ_V_c_b = new P0MonthlyValue();
        private P0MonthlyValue m_fQ_V_St_b = new P0MonthlyValue();
        private P0MonthlyValue m_ft_H = new P0MonthlyValue();
        private P0MonthlyValue m_ft_C = new P0MonthlyValue();
        private P0MonthlyValue m_ft_St = new P0MonthlyValue();
        private P0MonthlyValue m_theta_V_mech = new P0MonthlyValue();
        private P0MonthlyValue m_d_nutz = new P0MonthlyValue();

        public P3ResultsZone()
        {
            for (int i = 0; i < 12; i++)
            {
                m_ResultsAC_nutz[i] = new P3ACResultDetailsZone();
                m_ResultsAC_we[i] = new P3ACResultDetailsZone();
            }
        }

        public P3ResultsZone(P3ResultsZone pExistingObject) : this()
        {
            if (pExistingObject == null)
                return;
            for (int i = 0; i < 12; i++)
            {
                m_ResultsAC_nutz[i] = new P3ACResultDetailsZone(pExistingObject.m_ResultsAC_nutz[i]);
                m_ResultsAC_we[i] = new P3ACResultDetailsZone(pExistingObject.m_ResultsAC_we[i]);
            }
            m_fQ_V_E_m = new P0MonthlyValue(pExistingObject.m_fQ_V_E_m);
            m_fQ_V_h_b = new P0MonthlyValue(pExistingObject.m_fQ_V_h_b);
            m_fQ_V_c_b = new P0MonthlyValue(pExistingObject.m_fQ_V_c_b);
            m_fQ_V_St_b = new P0MonthlyValue(pExistingObject.m_fQ_V_St_b);
            m_ft_H = new P0MonthlyValue(pExistingObject.m_ft_H);
            m_ft_C = new P0MonthlyValue(pExistingObject.m_ft_C);
            m_ft_St = new P0MonthlyValue(pExistingObject.m_ft_St);
            m_theta_V_mech = new P0MonthlyValue(pExistingObject.m_theta_V_mech);
            m_d_nutz = new P0MonthlyValue(pExistingObject.m_d_nutz);
            fVdot_ac_ZUL = pExistingObject.fVdot_ac_ZUL;
            fVdot_ac_ABL = pExistingObject.fVdot_ac_ABL;
            ft_v_op_d = pExistingObject.ft_v_op_d;
            fQdot_h_ac_max = pExistingObject.fQdot_h_ac_max;
            fQdot_c_ac_max = pExistingObject.fQdot_c_ac_max;
            fQdot_St_ac_max = pExistingObject.fQdot_St_ac_max;
            ftheta_V_mech_MaxHeatingPower = pExistingObject.ftheta_V_mech_MaxHeatingPower;
            ftheta_V_mech_MaxCoolingPowerJuly = pExistingObject.ftheta_V_mech_MaxCoolingPowerJuly;
            ftheta_V_mech_MaxCoolingPowerSeptember = pExistingObject.ftheta_V_mech_MaxCoolingPowerSeptember;
        }

        public object Clone()
        {
            return new P3ResultsZone(this);
        }

        /// <summary>
        /// Clears the energies and hours that the AC units distribute back to the zone; the volume
        /// flows and temperatures stay.
        /// </summary>
        public void ResetEnergyResults()
        {
            m_fQ_V_E_m.Reset();
            m_fQ_V_h_b.Reset();
            m_fQ_V_c_b.Reset();
            m_fQ_V_St_b.Reset();
            m_ft_H.Reset();
            m_ft_C.Reset();
            m_ft_St.Reset();
        }

        [ComVisible(false)]
        public P3ACResultDetailsZone[] ResultsAC_nutz { get { return m_ResultsAC_nutz; } set { m_ResultsAC_nutz = value; } }
        [ComVisible(false)]
        public P3ACResultDetailsZone[] ResultsAC_we { get { return m_ResultsAC_we; } set { m_ResultsAC_we = value; } }
        /// <summary>fan energy [kWh]</summary>
        public P0MonthlyValue fQ_V_E_m { get { return m_fQ_V_E_m; } set { m_fQ_V_E_m = value; } }
        /// <summary>heating energy of the air heater [kWh]</summary>
        public P0MonthlyValue fQ_V_h_b { get { return m_fQ_V_h_b; } set { m_fQ_V_h_b = value; } }
        /// <summary>cooling energy of the air cooler [kWh]</summary>
        public P0MonthlyValue fQ_V_c_b { get { return m_fQ_V_c_b; } set { m_fQ_V_c_b = value; } }
        /// <summary>steam humidification energy [kWh]</summary>
        public P0MonthlyValue fQ_V_St_b { get { return m_fQ_V_St_b; } set { m_fQ_V_St_b = value; } }
        /// <summary>hours of heating</summary>
        public P0MonthlyValue ft_H { get { return m_ft_H; } set { m_ft_H = value; } }
        /// <summary>hours of cooling</summary>
        public P0MonthlyValue ft_C { get { return m_ft_C; } set { m_ft_C = value; } }
        /// <summary>hours of steam humidification</summary>
        public P0MonthlyValue ft_St { get { return m_ft_St; } set { m_ft_St = value; } }
        /// <summary>supply air temperature [°C]</summary>
        public P0MonthlyValue theta_V_mech { get { return m_theta_V_mech; } set { m_theta_V_mech = value; } }
        /// <summary>usage days</summary>
        public P0MonthlyValue d_nutz { get { return m_d_nutz; } set { m_d_nutz = value; } }
        /// <summary>supply air volume flow of the zone [m³/h]</summary>
        public float fVdot_ac_ZUL { get; set; }
        /// <summary>exhaust air volume flow of the zone [m³/h]</summary>
        public float fVdot_ac_ABL { get; set; }
        /// <summary>daily operating hours of the ventilation [h]</summary>
        public float ft_v_op_d { get; set; }
        public float fQdot_h_ac_max { get; set; }
        public float fQdot_c_ac_max { get; set; }
        public float fQdot_St_ac_max { get; set; }
        public float ftheta_V_mech_MaxHeatingPower { get; set; }
        public float ftheta_V_mech_MaxCoolingPowerJuly { get; set; }
        public float ftheta_V_mech_MaxCoolingPowerSeptember { get; set; }
    }
}
