using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;
using System.Runtime.Serialization.Formatters.Soap;
using A=DIN18599DataModel.InjectedClasses;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P58HeatingDHWSystems;

using DIN18599DataModel;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.EnEV;
using AlsaDex;
using DIN18599DataModel.LCA;

namespace DalveDex
{
    /// <summary>
    /// <para>Diese Klasse stellt den Wrapper im Sinne des Mappings zwischen der DIN-Library und dem LCA-Datenmodell dar.</para>
    /// <para>Die Objekte werden aus der DIN-Library und dem SOLRETEC-Datenmodell erzeugt und übertragen</para>
    /// </summary>
    public partial class DataMappingLCA : IDataMappingLCA
    {
        /// <summary>
        /// Method that performs the mapping of the net energy demand according to DIN&nbsp;V&nbsp;18599-1 
        /// <see cref="DIN18599DataModel.P1Navigator.P1NetEnergy"/>  to the AlsaDex. 
        /// This method is used for the results of the complete PE-& FE-Calculation
        /// </summary>
        /// <param name="p1NetEnergy"> Object of the DIN&nbsp;V&nbsp;18599-1:2016  that contains the results of the net energy demand.</param> 
        /// <param name="solretecConsumption">Mapping target object</param>
        void MapP1EnEVEnergySummaryTotal(EnergyResultsWithShares solretecConsumption, P1NetEnergy p1NetEnergy)
            {
                // The total is copied as its own value, not summed here from the service values
                // below, so it matches the calculation result even if the services do not add up
                // to it.
                solretecConsumption.Total               = p1NetEnergy.fValue;
                solretecConsumption.HeatingTotal        = p1NetEnergy.Heating.fValue;
                // HeatingOnlyAC and CoolingOnlyAC hold only the share supplied through the
                // air-conditioning system, which is a part of HeatingTotal and CoolingTotal, so
                // they must not be added to the totals again.
                solretecConsumption.HeatingOnlyAC       = p1NetEnergy.Q_h_ac_b.fValue;
                solretecConsumption.CoolingTotal        = p1NetEnergy.Cooling.fValue;
                solretecConsumption.CoolingOnlyAC       = p1NetEnergy.Q_c_ac_b.fValue;
                solretecConsumption.DHW                 = p1NetEnergy.Q_w_b.fValue;
                solretecConsumption.Lighting            = p1NetEnergy.Q_l_b.fValue;
                // Every member is read without a null check, so each sub-result of p1NetEnergy
                // must be present before this call.
                solretecConsumption.Humidification      = p1NetEnergy.Q_st_ac_b.fValue;
            }

        public DataMappingLCA()
        {
        }

        /// <summary>
        /// Keyed by string; adding a key that is already present throws, so entries must be unique.
        /// </summary>
        Dictionary<string, AlsaDex.Designation> _mapSimDicBwz = new Dictionary<string, AlsaDex.Designation>();


        /// <summary>
        /// The zone's BuildingFabric is filled in place from the raw elements.
        /// </summary>
        private void Map_ZoneBuildingFabrics(AlsaDex.Zone solretecZone)
        {
            // from solretecZone extract the surrounding building fabrics and map as objectIDs in each DIN18599-zone

            A.idgOverlaps.RawBuildingFabrics_Aggregate(solretecZone.BuildingFabric, reportBuilding.BuildingFabric.RawElements);
        }
    }
}
