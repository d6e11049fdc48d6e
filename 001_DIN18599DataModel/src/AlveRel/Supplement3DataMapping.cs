using DIN18599DataModel.P0GeneralModel;
using CyvaNo;
using TorlaFen;

namespace AlveRel
{
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public partial class Supplement3DataMapping : IAlveRel
    {
        private Supplement3Project ivSupplement3Project;
        private DIN18599Building ivDin18599Building;
        private float ivSizeToMinimumDemand;

        /// <summary>
        /// Maps a finished calculation of pBuilding into a new Supplement3Project. Returns null
        /// when there is no result set or no iteration has run. Any exception inside, including a
        /// null pBuilding, is replaced by an OutputTemplateException, so the inner exception and
        /// stack trace are lost.
        /// </summary>
        public Supplement3Project TransferdataFromDIN18599Building(DIN18599Building pBuilding) {
            try
            {
                // A fresh project is built on every call, so nothing carries over from an earlier
                // transfer. Building and Utilization are created up front so the transfer steps
                // can write into them directly.
                ivSupplement3Project = new Supplement3Project {Building = new Building {Utilization = new Utilization()}};
                ivDin18599Building = pBuilding;
                reportProject = ivSupplement3Project;
                calculatedBuilding = ivDin18599Building;
                // A missing result set means no calculation exists, so there is nothing to report.
                if (ivDin18599Building.ResultsParameterBuilding == null) {return null;}
                // Fewer than one iteration means the calculation never completed. Values from it
                // would be meaningless, so null is returned instead of a partial report.
                if (ivDin18599Building.ResultsParameterBuilding.StatusOfCalculation.sNumberOfIterations < 1) {return null;}
                ivSupplement3Project.DoVisibilitiesCheck();
                // The energy results of the system parts are reported per m² of conditioned net floor area.
                inverseConditionedArea = 1f / calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
                // Order matters here. The general part and table values are filled before the zone
                // parts, and all data is in place before the final calculate-and-validate call
                // runs over it.
                GetSupplement3Data(ivSupplement3Project.Building);
                fillTableValues();
                MapZones();
                transferThermalZonePart();
                getParametersForEnergytransferAndDemand();
                // Runs last so that the checks see the fully populated model.
                ivSupplement3Project.CalculateValuesAndValidateValues(true);
                return ivSupplement3Project;
            }
            catch {throw new OutputTemplateException("Error while Transferring data");}

        }

        /// <summary>
        /// Fills the characteristics table of the building (heating, DHW, cooling, ventilation,
        /// final energy and renewables flags).
        /// </summary>
        private void fillTableValues()
        {
            mapHeating();
            mapDHW();
            mapCooling();
            mapVentilation();
            mapGridUsedByEnergySourceHs();
            mapRenewables();
        }

        /// <summary>
        /// Maps the lighting of the zones and its energy balance.
        /// </summary>
        private void transferThermalZonePart()
        {
            MapLighting();
        }

        /// <summary>
        /// Maps the cooling systems (AC energy balances first, since MapCoolingEnergyBalanceAC
        /// creates CoolingSystem_AC anew), the electrical system (CHP, electricity balance,
        /// battery, PV and wind) and the system integration. MapCHPUnit runs before the balance
        /// and battery steps, which write into the ElectricalSystem it creates.
        /// </summary>
        private void getParametersForEnergytransferAndDemand()
        {
            MapCoolingEnergyBalanceAC();
            MapCoolingEnergyBalanceResAC();
            MapCoolingEnergyBalanceWaterForACNonRes();
            MapCoolingEnergyBalanceWaterForACRes();
            MapCoolingACControlAndEmissionAndDistributionNonRes();
            MapCoolingACControlAndEmissionAndDistributionRes();
            MapCoolingACGenerationAndStorage();
            MapCoolingEnergyBalanceMoistenerAC();
            MapCoolingGenerationAndStorage();
            MapCHPUnit();
            MapElectricityBalance();
            MapBatteryStorage();
            MapSystemIntegration();
            MapRenewableElectricalSystemPhotovoltaicField();
            MapRenewableElectricalSystemMicroWindPower();
        }
    }
}
