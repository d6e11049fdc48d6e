/*
 * Copies net energy figures from a DIN18599DataModel navigator node into a CyvaNo results object,
 * one value per energy use.
 */
using System;
using System.Collections.Generic;

namespace PelviTix
{ 
    public partial class DataMappingSupplement3 : IDataMappingSupplement3
    {

        Dictionary<String, CyvaNo.Designation> _mapWallArea = new Dictionary<string, CyvaNo.Designation> { };


       /// <summary>
       /// Overwrites each listed destModel field with the fValue of the matching sourceModel node;
       /// destModel fields not listed keep their values.
       /// </summary>
       void WriteEnergyResultValues(CyvaNo.EnergyResultsWithShares destModel, DIN18599DataModel.P1Navigator.P1NetEnergy sourceModel)
        {
            destModel.Total = sourceModel.fValue;
            // Totals and AC-only parts are read from separate source nodes, so nothing here sums
            // or derives them.
            destModel.HeatingTotal = sourceModel.Heating.fValue;
            destModel.HeatingOnlyAC = sourceModel.Q_h_ac_b.fValue;
            destModel.CoolingTotal = sourceModel.Cooling.fValue;
            destModel.CoolingOnlyAC = sourceModel.Q_c_ac_b.fValue;
            destModel.DHW = sourceModel.Q_w_b.fValue;
            destModel.Lighting = sourceModel.Q_l_b.fValue;
            destModel.Humidification = sourceModel.Q_st_ac_b.fValue;
        }
    }
}
