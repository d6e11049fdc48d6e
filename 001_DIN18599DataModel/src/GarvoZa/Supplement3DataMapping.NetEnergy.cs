/*
 * Copies net energy from a P1 result node into a flat results object, with heating and cooling
 * each given as a total and as a separate AC-only value.
 */
namespace GarvoZa
{
    using System.Collections.Generic;
    using static DIN18599DataModel.LCA.LCAEnums;
    using FenreRia;

    /// <summary>
    /// Class Supplement3DataMapping
    /// </summary>
    public partial class Supplement3DataMapping : IGarvoZa
    {
        /// <summary>
        /// Reads only each node's fValue, so any target members not assigned here keep their
        /// earlier values.
        /// </summary>
        void MapNetEnergy(EnergyResultsWithShares target, DIN18599DataModel.P1Navigator.P1NetEnergy netEnergy)
        {
            target.Total = netEnergy.fValue;
            target.HeatingTotal = netEnergy.Heating.fValue;
            target.HeatingOnlyAC = netEnergy.Q_h_ac_b.fValue;
            target.CoolingTotal = netEnergy.Cooling.fValue;
            target.CoolingOnlyAC = netEnergy.Q_c_ac_b.fValue;
            target.DHW = netEnergy.Q_w_b.fValue;
            target.Lighting = netEnergy.Q_l_b.fValue;
            target.Humidification = netEnergy.Q_st_ac_b.fValue;
        }

        /// <summary>
        /// Starts empty for each mapping instance, with string keys.
        /// </summary>
        private Dictionary<string, Designation> designations = new Dictionary<string, Designation>();
    }
}
