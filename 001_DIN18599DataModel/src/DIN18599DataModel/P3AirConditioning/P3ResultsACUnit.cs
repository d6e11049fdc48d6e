using System;
using System.Collections;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

using AirConditioning = DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning;
using HumidificationRequirement = DIN18599DataModel.DIN18599Enumerations.P3Enums.HumidificationRequirement;

namespace DIN18599DataModel.P3AirConditioning
{
    /// <summary>
    /// Results of DIN V 18599-3 for an AC unit: the functions collected from its zones, the
    /// configurations of the tables it is interpolated between, operating times, design values,
    /// the monthly results on usage days and other days, and the part-load cases. Created new
    /// for every calculation (P3CheckConsistency.CheckLinksToACSystemUnit).
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P3ResultsACUnit : ICloneable
    {
        private P3ACResultDetailsUnit[] m_ResultsAC_nutz = new P3ACResultDetailsUnit[12];
        private P3ACResultDetailsUnit[] m_ResultsAC_we = new P3ACResultDetailsUnit[12];
        private P0MonthlyValue m_fQ_V_E_m = new P0MonthlyValue();
        private P0MonthlyValue m_fQ_V_h_b = new P0MonthlyValue();
        private P0MonthlyValue m_fQ_V_c_b = new P0MonthlyValue();
        private P0MonthlyValue m_fQ_V_St_b = new P0MonthlyValue();
        private P0MonthlyValue m_ft_H = new P0MonthlyValue();
        private P0MonthlyValue m_ft_C = new P0MonthlyValue();
        private P0MonthlyValue m_ft_St = new P0MonthlyValue();
        private P0MonthlyValue m_ft_WRG = new P0MonthlyValue();
        private P0MonthlyValue m_ft_VB = new P0MonthlyValue();
        private P0MonthlyValue m_theta_V_mech = new P0MonthlyValue();
        private P0MonthlyValue m_d_nutz = new P0MonthlyValue();
        private P0MonthlyValue m_d_we = new P0MonthlyValue();
        /// <summary>P3PartLoadVolumeFlow objects of the zones supplied</summary>
        private ArrayList m_PartLoadCases = new ArrayList();

        public P3ResultsACUnit()
        {
            for (int i = 0; i < 12; i++)
            {
                m_ResultsAC_nutz[i] = new P3ACResultDetailsUnit();
                m_ResultsAC_we[i] = new P3ACResultDetailsUnit();
            }
            strSystemIDLowerBound = "";
            strSystemIDUpperBound = "";
        }

        public P3ResultsACUnit(P3ResultsACUnit pExistingObject) : this()
        {
            if (pExistingObject == null)
                return;
            for (int i = 0; i < 12; i++)
            {
                m_ResultsAC_nutz[i] = new P3ACResultDetailsUnit(pExistingObject.m_ResultsAC_nutz[i]);
                m_ResultsAC_we[i] = new P3ACResultDetailsUnit(pExistingObject.m_ResultsAC_we[i]);
            }
            m_fQ_V_E_m = new P0MonthlyValue(pExistingObject.m_fQ_V_E_m);
            m_fQ_V_h_b = new P0MonthlyValue(pExistingObject.m_fQ_V_h_b);
            m_fQ_V_c_b = new P0MonthlyValue(pExistingObject.m_fQ_V_c_b);
            m_fQ_V_St_b = new P0MonthlyValue(pExistingObject.m_fQ_V_St_b);
            m_ft_H = new P0MonthlyValue(pExistingObject.m_ft_H);
            m_ft_C = new P0MonthlyValue(pExistingObject.m_ft_C);
            m_ft_St = new P0MonthlyValue(pExistingObject.m_ft_St);
            m_ft_WRG = new P0MonthlyValue(pExistingObject.m_ft_WRG);
            m_ft_VB = new P0MonthlyValue(pExistingObject.m_ft_VB);
            m_theta_V_mech = new P0MonthlyValue(pExistingObject.m_theta_V_mech);
            m_d_nutz = new P0MonthlyValue(pExistingObject.m_d_nutz);
            m_d_we = new P0MonthlyValue(pExistingObject.m_d_we);
            m_PartLoadCases = new ArrayList(pExistingObject.m_PartLoadCases);
            fVdot_ac_ZUL = pExistingObject.fVdot_ac_ZUL;
            fVdot_ac_ABL = pExistingObject.fVdot_ac_ABL;
            ft_v_op_d = pExistingObject.ft_v_op_d;
            ft_v_op_d_Start = pExistingObject.ft_v_op_d_Start;
            ft_v_op_d_End = pExistingObject.ft_v_op_d_End;
            fd_op_a = pExistingObject.fd_op_a;
            fQdot_h_ac_max = pExistingObject.fQdot_h_ac_max;
            fQdot_c_ac_max = pExistingObject.fQdot_c_ac_max;
            fQdot_St_ac_max = pExistingObject.fQdot_St_ac_max;
            feta_WRG = pExistingObject.feta_WRG;
            fh_ZUL_So = pExistingObject.fh_ZUL_So;
            fh_ZUL_Wi = pExistingObject.fh_ZUL_Wi;
            ff_h_H = pExistingObject.ff_h_H;
            ff_h_C = pExistingObject.ff_h_C;
            ft_H_r = pExistingObject.ft_H_r;
            ft_C_r = pExistingObject.ft_C_r;
            ft_St_r = pExistingObject.ft_St_r;
            ft_WRG_r = pExistingObject.ft_WRG_r;
            ft_VB_r = pExistingObject.ft_VB_r;
            fFacInterpolation = pExistingObject.fFacInterpolation;
            bWithHeating = pExistingObject.bWithHeating;
            bWithCooling = pExistingObject.bWithCooling;
            bWithHumidification = pExistingObject.bWithHumidification;
            bWithHumidificationBySteam = pExistingObject.bWithHumidificationBySteam;
            bWithHumidificationByEvaporation = pExistingObject.bWithHumidificationByEvaporation;
            bHumidificationWithoutTolerance = pExistingObject.bHumidificationWithoutTolerance;
            bWithHeatRecovery = pExistingObject.bWithHeatRecovery;
            bHasSupplyAir = pExistingObject.bHasSupplyAir;
            bHasExhaustAir = pExistingObject.bHasExhaustAir;
            bHasIndirectEvaporativeCooling = pExistingObject.bHasIndirectEvaporativeCooling;
            bIsKVS = pExistingObject.bIsKVS;
            bIsVVS = pExistingObject.bIsVVS;
            bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow = pExistingObject.bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow;
            bInterpolate = pExistingObject.bInterpolate;
            enAirConditioning = pExistingObject.enAirConditioning;
            enHumidificationRequirement = pExistingObject.enHumidificationRequirement;
            strSystemIDLowerBound = pExistingObject.strSystemIDLowerBound;
            strSystemIDUpperBound = pExistingObject.strSystemIDUpperBound;
        }

        public object Clone()
        {
            return new P3ResultsACUnit(this);
        }

        [ComVisible(false)]
        public P3ACResultDetailsUnit[] ResultsAC_nutz { get { return m_ResultsAC_nutz; } set { m_ResultsAC_nutz = value; } }
        [ComVisible(false)]
        public P3ACResultDetailsUnit[] ResultsAC_we { get { return m_ResultsAC_we; } set { m_ResultsAC_we = value; } }
        public ArrayList PartLoadCases { get { return m_PartLoadCases; } set { m_PartLoadCases = value; } }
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
        /// <summary>hours of heat recovery</summary>
        public P0MonthlyValue ft_WRG { get { return m_ft_WRG; } set { m_ft_WRG = value; } }
        /// <summary>hours of evaporative humidification</summary>
        public P0MonthlyValue ft_VB { get { return m_ft_VB; } set { m_ft_VB = value; } }
        /// <summary>supply air temperature [°C]</summary>
        public P0MonthlyValue theta_V_mech { get { return m_theta_V_mech; } set { m_theta_V_mech = value; } }
        /// <summary>usage days</summary>
        public P0MonthlyValue d_nutz { get { return m_d_nutz; } set { m_d_nutz = value; } }
        /// <summary>other days</summary>
        public P0MonthlyValue d_we { get { return m_d_we; } set { m_d_we = value; } }
        /// <summary>supply air volume flow of the unit [m³/h]</summary>
        public float fVdot_ac_ZUL { get; set; }
        /// <summary>exhaust air volume flow of the unit [m³/h]</summary>
        public float fVdot_ac_ABL { get; set; }
        /// <summary>daily operating hours [h]</summary>
        public float ft_v_op_d { get; set; }
        /// <summary>start of the daily operation [h]</summary>
        public float ft_v_op_d_Start { get; set; }
        /// <summary>end of the daily operation [h]</summary>
        public float ft_v_op_d_End { get; set; }
        /// <summary>operating days per year</summary>
        public float fd_op_a { get; set; }
        /// <summary>design heating power [kW]</summary>
        public float fQdot_h_ac_max { get; set; }
        /// <summary>design cooling power [kW]</summary>
        public float fQdot_c_ac_max { get; set; }
        /// <summary>design steam humidification power [kW]</summary>
        public float fQdot_St_ac_max { get; set; }
        /// <summary>heat recovery rate</summary>
        public float feta_WRG { get; set; }
        /// <summary>supply air enthalpy summer [kJ/kg]</summary>
        public float fh_ZUL_So { get; set; }
        /// <summary>supply air enthalpy winter [kJ/kg]</summary>
        public float fh_ZUL_Wi { get; set; }
        /// <summary>correction of the heating energy</summary>
        public float ff_h_H { get; set; }
        /// <summary>correction of the cooling energy</summary>
        public float ff_h_C { get; set; }
        /// <summary>reference hours heating</summary>
        public float ft_H_r { get; set; }
        /// <summary>reference hours cooling</summary>
        public float ft_C_r { get; set; }
        /// <summary>reference hours steam humidification</summary>
        public float ft_St_r { get; set; }
        /// <summary>reference hours heat recovery</summary>
        public float ft_WRG_r { get; set; }
        /// <summary>reference hours evaporative humidification</summary>
        public float ft_VB_r { get; set; }
        /// <summary>interpolation factor between the lower and upper configuration</summary>
        public float fFacInterpolation { get; set; }
        public bool bWithHeating { get; set; }
        public bool bWithCooling { get; set; }
        public bool bWithHumidification { get; set; }
        public bool bWithHumidificationBySteam { get; set; }
        public bool bWithHumidificationByEvaporation { get; set; }
        public bool bHumidificationWithoutTolerance { get; set; }
        public bool bWithHeatRecovery { get; set; }
        public bool bHasSupplyAir { get; set; }
        public bool bHasExhaustAir { get; set; }
        public bool bHasIndirectEvaporativeCooling { get; set; }
        public bool bIsKVS { get; set; }
        public bool bIsVVS { get; set; }
        public bool bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow { get; set; }
        public bool bInterpolate { get; set; }
        /// <summary>highest air conditioning of the zones supplied</summary>
        public AirConditioning enAirConditioning { get; set; }
        /// <summary>strictest humidification requirement of the zones supplied</summary>
        public HumidificationRequirement enHumidificationRequirement { get; set; }
        /// <summary>ID of the table configuration below the unit (interpolation)</summary>
        public string strSystemIDLowerBound { get; set; }
        /// <summary>ID of the table configuration above the unit (interpolation)</summary>
        public string strSystemIDUpperBound { get; set; }
    }
}
