using System;
using DIN18599DataModel.P0GeneralModel;
using CyvaNo;


namespace PelviTix
{
    /// <summary>
    /// Doing the transfer of the input and result data from DIN18599DataModel to Supplement3DataModel
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public partial class DataMappingSupplement3 : IDataMappingSupplement3
    {

        Supplement3Project sfSupp3Project;
        DIN18599Building inbuilding;
        float auxValue;
        /// <summary>
        /// The report model being filled and the building calculation read from; then the
        /// reciprocal of the conditioned net floor area the system results are scaled by.
        /// </summary>
        Supplement3Project reportProject;
        DIN18599Building calculatedBuilding;
        float inverseConditionedArea;
        #region public access methods

        ///<summary>
        ///Transferring the input and results data from different bc-files to the SOLRETEC data scheme
        ///The transfer of the input and result data from DIN18599DataModel to Supplement3DataModel
        ///</summary> 
        public Supplement3Project TransferdataFromDIN18599Building(DIN18599Building pBuilding)
        {
            try
            {
                // A fresh project is built on every call, so results from an earlier building
                // never carry over into this one.
                sfSupp3Project = new Supplement3Project
                {
                    Building = new Building
                    {
                        Utilization = new Utilization()
                    }

                };

                inbuilding = pBuilding;
                reportProject = sfSupp3Project;
                calculatedBuilding = inbuilding;
                // Returns null when no results exist or the calculation never iterated, so callers
                // must treat null as "nothing calculated" rather than as a failure.
                if (inbuilding.ResultsParameterBuilding == null ||
                    inbuilding.ResultsParameterBuilding.StatusOfCalculation.sNumberOfIterations < 1)
                    return null;


                sfSupp3Project.DoVisibilitiesCheck();
                // For example, 500 m² gives 0.002.
                inverseConditionedArea = 1f / calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
                MapBuilding(sfSupp3Project.Building);
                transfBuildingData();
                transfBuildingCalculatedData(sfSupp3Project.Building);
                // This overload takes no argument and is a separate step from the one above; both
                // must run before the zone data and the final validation.
                transfBuildingCalculatedData();
                MapZones();
                // Derived values are only computed once every transfer step has filled the model.
                sfSupp3Project.CalculateValuesAndValidateValues(true);

                return sfSupp3Project;
            }
            catch (Exception e)
            {
                // Any failure, including a null pBuilding, reaches the COM caller as a
                // DataMappingException carrying the original error.
                throw new DataMappingException("Error while Transferring data", e);
            }
        }
        #endregion

        /// <summary>
        /// Fills the characteristics of the building (heating, DHW, cooling, lighting and
        /// ventilation, final energy and renewables flags).
        /// </summary>
        private void transfBuildingData()
        {
            MapHeatingBalanceCharacteristics();
            MapDHWBalanceCharacteristics();
            MapCoolingBalanceCharacteristics();
            MapLightingVentilationBalanceCharacteristics();
            MapFinalEnergyCharacteristics();
            MapRenewableCharacteristics();
        }

        /// <summary>
        /// Maps the building services of the calculated building into pBuilding (the building of
        /// reportProject): heating by AC, static cooling and the AC cooling balances (F11 to F26; F11, F15
        /// and F23 create their systems anew, so each runs first in its group and F23 before the
        /// AC air and cold water lists), then air heating and cooling, cold generation and
        /// distribution, moistening, PV, wind, CHP, electricity balance, battery and system
        /// integration. MapCHPUnit runs before the electricity balance and battery steps, which
        /// write into the ElectricalSystem it creates.
        /// </summary>
        private void transfBuildingCalculatedData(Building pBuilding)
        {
            F11_Output_Heating_AC_Water_Res();
            F12_Output_Heating_AC_Air_Nonres();
            F13_Output_Heating_AC_Air_Res();
            F14_Output_Heating_AC_Water();
            F15_Output_Cooling();
            F16_Output_Cooling_Units();
            F23_Output_AC_Cooling_Nonres();
            F24_Output_AC_Cooling_Res();
            F25_Output_AC_Water_Cooling_Nonres();
            F26_Output_AC_Cooling_Water_Res();
            MapAirCoolingNonResidential();
            MapAirHeatingResidential();
            MapCoolingGenerationAndDistribution();
            MapMoistenerSystem();
            MapPhotovoltaicFields();
            MapMicroWindPower();
            MapCHPUnit();
            MapElectricityBalance();
            MapBatteryStorage();
            MapSystemIntegration();
        }

        /// <summary>
        /// Maps the building-wide balances: lighting with its energy balance, ventilation and DHW.
        /// </summary>
        private void transfBuildingCalculatedData()
        {
            SetDaylightCharacteristics();
            MapBalanceVentilationOverall();
            MapDHWBalanceOverall();
        }
    }
}
