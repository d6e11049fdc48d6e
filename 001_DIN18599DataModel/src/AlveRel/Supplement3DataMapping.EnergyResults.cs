/*
 * Copies net-energy values from a P1NetEnergy source into an EnergyResultsWithShares target, one
 * field per end use, and holds a per-instance dictionary from string keys to Designation values.
 */
using DIN18599DataModel.P0GeneralModel;
using CyvaNo;
using System.Collections.Generic;
using DIN18599DataModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P7Cooling;


namespace AlveRel
{
    /// <summary>
    /// Klasse mit der Implementierung von IAlveRel
    /// </summary>
    public partial class Supplement3DataMapping : IAlveRel
    {
#region member variables
        /// <summary>
        /// Starts empty for each instance and uses the default case-sensitive string comparison for
        /// keys.
        /// </summary>
        private Dictionary<string, Designation> assignments = new Dictionary<string, Designation>();
#endregion

        /// <summary>
        /// Overwrites the target's fields in place and returns nothing; a null argument or
        /// sub-object throws NullReferenceException.
        /// </summary>
        private void MapEnergyResults(
            EnergyResultsWithShares targetTotalEnergies,
            DIN18599DataModel.P1Navigator.P1NetEnergy energyv10)
        {
            targetTotalEnergies.Total = energyv10.fValue;
            targetTotalEnergies.HeatingTotal = energyv10.Heating.fValue;
            // The AC-only values are read from separate source fields, not derived from the
            // totals.
            targetTotalEnergies.HeatingOnlyAC = energyv10.Q_h_ac_b.fValue;
            targetTotalEnergies.CoolingTotal = energyv10.Cooling.fValue;
            targetTotalEnergies.CoolingOnlyAC = energyv10.Q_c_ac_b.fValue;
            targetTotalEnergies.DHW = energyv10.Q_w_b.fValue;
            targetTotalEnergies.Lighting = energyv10.Q_l_b.fValue;
            targetTotalEnergies.Humidification = energyv10.Q_st_ac_b.fValue;
        }
    }
}
