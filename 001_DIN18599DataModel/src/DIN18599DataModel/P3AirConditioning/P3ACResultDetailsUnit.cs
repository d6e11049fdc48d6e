using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P3AirConditioning
{
    /// <summary>
    /// Results of one month (usage days or other days) of an AC unit (DIN V 18599-3): the volume
    /// flows and fan powers like a zone, the specific and total energies of heating, cooling and
    /// steam humidification, the fan energies and the time shares of the operating phases.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P3ACResultDetailsUnit : P3ACResultDetailsZone
    {
        public P3ACResultDetailsUnit()
        {
        }

        public P3ACResultDetailsUnit(P3ACResultDetailsUnit pExistingObject) : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            fq_H_m = pExistingObject.fq_H_m;
            fq_C_m = pExistingObject.fq_C_m;
            fq_St_m = pExistingObject.fq_St_m;
            fQ_V_h_b = pExistingObject.fQ_V_h_b;
            fQ_V_c_b = pExistingObject.fQ_V_c_b;
            fQ_V_St_b = pExistingObject.fQ_V_St_b;
            fQ_V_E_m = pExistingObject.fQ_V_E_m;
            fQ_v_E_ZUL_m = pExistingObject.fQ_v_E_ZUL_m;
            fQ_v_E_ABL_m = pExistingObject.fQ_v_E_ABL_m;
            ff_IEC = pExistingObject.ff_IEC;
            ft_H = pExistingObject.ft_H;
            ft_C = pExistingObject.ft_C;
            ft_St = pExistingObject.ft_St;
            ft_WRG = pExistingObject.ft_WRG;
            ft_VB = pExistingObject.ft_VB;
        }

        public new object Clone()
        {
            return new P3ACResultDetailsUnit(this);
        }

        /// <summary>specific heating energy [Wh/(m³/h)]</summary>
        public float fq_H_m { get; set; }
        /// <summary>specific cooling energy [Wh/(m³/h)]</summary>
        public float fq_C_m { get; set; }
        /// <summary>specific steam humidification energy [Wh/(m³/h)]</summary>
        public float fq_St_m { get; set; }
        /// <summary>heating energy of the air heater [kWh]</summary>
        public float fQ_V_h_b { get; set; }
        /// <summary>cooling energy of the air cooler [kWh]</summary>
        public float fQ_V_c_b { get; set; }
        /// <summary>steam humidification energy [kWh]</summary>
        public float fQ_V_St_b { get; set; }
        /// <summary>fan energy [kWh]</summary>
        public float fQ_V_E_m { get; set; }
        public float fQ_v_E_ZUL_m { get; set; }
        public float fQ_v_E_ABL_m { get; set; }
        /// <summary>factor of the indirect evaporative cooling</summary>
        public float ff_IEC { get; set; }
        /// <summary>time share heating</summary>
        public float ft_H { get; set; }
        /// <summary>time share cooling</summary>
        public float ft_C { get; set; }
        /// <summary>time share steam humidification</summary>
        public float ft_St { get; set; }
        /// <summary>time share heat recovery</summary>
        public float ft_WRG { get; set; }
        /// <summary>time share evaporative humidification</summary>
        public float ft_VB { get; set; }
    }
}
