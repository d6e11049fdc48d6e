using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P3AirConditioning
{
    /// <summary>
    /// Air volume flows and fan powers of one month (usage days or other days) of the mechanical
    /// ventilation of a zone (DIN V 18599-3).
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P3ACResultDetailsZone : ICloneable
    {
        public P3ACResultDetailsZone()
        {
        }

        public P3ACResultDetailsZone(P3ACResultDetailsZone pExistingObject)
        {
            if (pExistingObject == null)
                return;
            fVdot_mech_m = pExistingObject.fVdot_mech_m;
            fVdot_mech_b_m = pExistingObject.fVdot_mech_b_m;
            fVdot_mech_max_m = pExistingObject.fVdot_mech_max_m;
            fVdot_ABL = pExistingObject.fVdot_ABL;
            fSumVdot_ZUL = pExistingObject.fSumVdot_ZUL;
            fSumVdot_ABL = pExistingObject.fSumVdot_ABL;
            fP_V_ZUL_m = pExistingObject.fP_V_ZUL_m;
            fP_V_ABL_m = pExistingObject.fP_V_ABL_m;
        }

        public object Clone()
        {
            return new P3ACResultDetailsZone(this);
        }

        /// <summary>mean mechanical supply air volume flow of the month [m³/h]</summary>
        public float fVdot_mech_m { get; set; }
        /// <summary>mean mechanical supply air volume flow in operation [m³/h]</summary>
        public float fVdot_mech_b_m { get; set; }
        /// <summary>highest mechanical supply air volume flow of the month [m³/h]</summary>
        public float fVdot_mech_max_m { get; set; }
        /// <summary>exhaust air volume flow [m³/h]</summary>
        public float fVdot_ABL { get; set; }
        public float fSumVdot_ZUL { get; set; }
        public float fSumVdot_ABL { get; set; }
        /// <summary>electric power of the supply air fan [kW]</summary>
        public float fP_V_ZUL_m { get; set; }
        /// <summary>electric power of the exhaust air fan [kW]</summary>
        public float fP_V_ABL_m { get; set; }
    }
}
