using System.Runtime.InteropServices;

namespace DIN18599DataModel.GModG
{
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class ResultsGModGBuilding
    {

        /// <summary>
        /// Each "ByShares" object is created eagerly so ResetValues can call Reset on it without a
        /// null check; assigning null from outside would make ResetValues throw.
        /// </summary>
        public ResultsGmodGEnergyAbsoluteAndSpecific PrimaryEnergy_AsIs_ByShares { get; set; } = new ResultsGmodGEnergyAbsoluteAndSpecific();
        /// <summary>
        /// Breakdown by use that sits beside the maximum allowed primary energy values below.
        /// </summary>
        public ResultsGmodGEnergyAbsoluteAndSpecific Q_p_max_ByShares { get; set; } = new ResultsGmodGEnergyAbsoluteAndSpecific();
        public ResultsGmodGEnergyAbsoluteAndSpecific DeliveredEnergy_AsIs_ByShares { get; set; } = new ResultsGmodGEnergyAbsoluteAndSpecific();
        public ResultsGmodGEnergyAbsoluteAndSpecific DeliveredEnergy_NotionalBuilding_ByShares { get; set; } = new ResultsGmodGEnergyAbsoluteAndSpecific();
        public ResultsGmodGEnergyAbsoluteAndSpecific NetEnergy_AsIs_ByShares { get; set; } = new ResultsGmodGEnergyAbsoluteAndSpecific();
        public ResultsGmodGEnergyAbsoluteAndSpecific NetEnergy_NotionalBuilding_ByShares { get; set; } = new ResultsGmodGEnergyAbsoluteAndSpecific();
        public ResultsGmodGEnergyAbsoluteAndSpecific CO2_Emissions_AsIs_ByShares { get; set; } = new ResultsGmodGEnergyAbsoluteAndSpecific();
        public ResultsGmodGEnergyAbsoluteAndSpecific CO2_Emissions_NotionalBuilding_ByShares { get; set; } = new ResultsGmodGEnergyAbsoluteAndSpecific();

        /// <summary>
        /// Only area-like value shown here; the "ByShares" objects need an area passed to
        /// GetSpecificValuesFromAbsoluteValues to fill their specific values.
        /// </summary>
        public float A_NRF_Thermally_Conditioned { get; set; }
        public float A_NRF_Total { get; set; }     // alle KG 300 bis 500
        /// <summary>
        /// Both zone flags may be true at once for a mixed-use building.
        /// </summary>
        public bool AreThereAnyResidentialZones { get; set; }
        public bool AreThereAnyNonResidentialZones { get; set; }
        // Eigenschaften des Gebäudes
        public float PrimaryEnergy_AsIs { get; set; }                       // kWh/(m²a); was tatsächlich genutzt wird
        public float MaximumAllowedPrimaryEnergy { get; set; }  // kWh/(m²a) Was in diesem Bezugsbereich laut Gesetz maximal zur Verfügung stehen darf
        public float MaximumAllowedPrimaryEnergy_NewBuildings { get; set; }  // kWh/(m²a)  Was ein Neubau maximal viel verbrauchen darf
        public float MaximumAllowedPrimaryEnergy_ExistingBuildings { get; set; }  // kWh/(m²a) Was ein Bestandsgebäude maximal viel verbrauchen darf
        public float PrimaryEnergy_NotionalBuilding { get; set; }           // kWh/(m²a); was ein Referenzgebäude verbrauchen darf
        /// <summary>
        /// Reset to 0 together with the other results; nothing in this class derives it from the
        /// primary energy values.
        /// </summary>
        public float EnergyPerformance { get; set; }
        public float DeliveredEnergy_AsIs { get; set; }                     // kWh/(m²a); was tatsächlich benötigt wird
        public float DeliveredEnergy_NotionalBuilding { get; set; }         // kWh/(m²a); was ein Referenzgebäude verbrauchen dürfte
        /// <summary>
        /// The initializer matches ResetValues, so a new instance and a reset instance start from
        /// the same 0.
        /// </summary>
        public float ProducedEnergy_FromRenewableSources { get; set; } = 0; // kWh/(m²a); 
        public float NetEnergy_AsIs { get; set; }                          // kWh/(m²a)  Aussentemperaturkorrigierter Tagesverbrauch des tatsächlichen Gebäudes
        public float NetEnergy_NotionalBuilding { get; set; }              // kWh/(m²a)  Aussentemperaturkorrigierter Tagesverbrauch des Referenzgebäudes

        // Weitere Eigenschaften des Gebäudes
        public float CO2_Emissions_AsIs { get; set; }
        public float CO2_Emissions_NotionalBuilding { get; set; }
        /// <summary>
        /// Gross and net volume; ResetValues clears both with the energy figures.
        /// </summary>
        public float V_gross { get; set; }
        public float V_net { get; set; }
        // Daten zur Heizung
        public bool Heating_LowTemperatureCapable { get; set; }
        /// <summary>
        /// The heating source flags are independent booleans, so more than one may be set for a
        /// building with several generators.
        /// </summary>
        public bool Heating_UsingBiomass { get; set; }
        public bool Heating_UsingDirectElectricity { get; set; }
        public bool Heating_UsingNaturalGas { get; set; }
        public bool Heating_UsingDistrictHeating { get; set; }
        public bool Heating_UsingFuelOil { get; set; }
        public bool Heating_UsingHeatPump { get; set; }
        // Warmwasser
        public bool DomesticHotWater_UsingDecentralElectricity { get; set; }
        public bool DomesticHotWater_UsingCentralHeating { get; set; }
        // Erzeugte Energie
        public float Share_SolarThermalDomesticHotWater { get; set; }
        public float Share_PhotovoltaicElectricity { get; set; }
        public float Share_RenewableEnergy { get; set; }
        public float RenewableEnergyGeneration { get; set; }
        // Lüftung
        public bool Ventilation_WithHeatRecovery { get; set; }
        public bool Ventilation_WithoutHeatRecovery { get; set; }
        public bool HasWindowVentilation { get; set; }
        public bool HasShaftVentilation { get; set; }
        // Kühlen
        public bool Cooling_UsingDistrictCooling { get; set; }
        /// <summary>
        /// Cooling_UsingNone is its own flag, not derived from the other cooling flags, so a caller
        /// has to keep it consistent.
        /// </summary>
        public bool Cooling_UsingNone { get; set; }
        public bool Cooling_UsingPassive { get; set; }
        public bool Cooling_UsingElectricity { get; set; }
        public bool Cooling_UsingThermal { get; set; }

        /// <summary>
        /// Clears every scalar result and every breakdown so the instance can be reused for a new
        /// run. It resets the breakdown objects in place rather than replacing them, so references
        /// held by COM clients stay valid. A field added to the class must also be added here, or a
        /// value from the previous run carries over.
        /// </summary>
        internal void ResetValues()
        {
            A_NRF_Thermally_Conditioned = 0;
            A_NRF_Total = 0;     // alle KG 300 bis 500
             AreThereAnyResidentialZones = false;
             AreThereAnyNonResidentialZones = false;
             // Eigenschaften des Gebäudes
            PrimaryEnergy_AsIs = 0;                        // kWh/(m²a); was tatsächlich genutzt wird
            MaximumAllowedPrimaryEnergy = 0;   // kWh/(m²a) Was in diesem Bezugsbereich laut Gesetz maximal zur Verfügung stehen darf
            MaximumAllowedPrimaryEnergy_NewBuildings = 0;   // kWh/(m²a)  Was ein Neubau maximal viel verbrauchen darf
            MaximumAllowedPrimaryEnergy_ExistingBuildings = 0;   // kWh/(m²a) Was ein Bestandsgebäude maximal viel verbrauchen darf
            PrimaryEnergy_NotionalBuilding = 0;            // kWh/(m²a); was ein Referenzgebäude verbrauchen darf
            // Clears both the absolute and the specific values of the breakdown.
            PrimaryEnergy_AsIs_ByShares.Reset();
            Q_p_max_ByShares.Reset();
            EnergyPerformance = 0;
            DeliveredEnergy_AsIs = 0;                      // kWh/(m²a); was tatsächlich benötigt wird
            DeliveredEnergy_NotionalBuilding = 0;          // kWh/(m²a); was ein Referenzgebäude verbrauchen dürfte
            DeliveredEnergy_AsIs_ByShares.Reset();
            DeliveredEnergy_NotionalBuilding_ByShares.Reset();
            ProducedEnergy_FromRenewableSources = 0; // kWh/(m²a); 
            NetEnergy_AsIs = 0;                           // kWh/(m²a)  Aussentemperaturkorrigierter Tagesverbrauch des tatsächlichen Gebäudes
            NetEnergy_NotionalBuilding = 0;               // kWh/(m²a)  Aussentemperaturkorrigierter Tagesverbrauch des Referenzgebäudes
            NetEnergy_AsIs_ByShares.Reset();
            NetEnergy_NotionalBuilding_ByShares.Reset();

            // Weitere Eigenschaften des Gebäudes
            CO2_Emissions_AsIs = 0;
            CO2_Emissions_NotionalBuilding = 0;        
            CO2_Emissions_AsIs_ByShares.Reset();
            CO2_Emissions_NotionalBuilding_ByShares.Reset();        
            V_gross = 0;
            V_net = 0;
            // Daten zur Heizung
            Heating_LowTemperatureCapable = false;
            Heating_UsingBiomass = false;
            Heating_UsingDirectElectricity = false;
            Heating_UsingNaturalGas = false;
            Heating_UsingDistrictHeating = false;
            Heating_UsingFuelOil = false;
            Heating_UsingHeatPump = false;
            // Warmwasser
            DomesticHotWater_UsingDecentralElectricity = false;
            DomesticHotWater_UsingCentralHeating = false;
            // Erzeugte Energie
            Share_SolarThermalDomesticHotWater = 0;
            Share_PhotovoltaicElectricity = 0;
            Share_RenewableEnergy = 0;
            RenewableEnergyGeneration = 0; 
            // Lüftung
            Ventilation_WithHeatRecovery = false;
            Ventilation_WithoutHeatRecovery = false;
            HasWindowVentilation = false;
            HasShaftVentilation = false;
            // Kühlen
            Cooling_UsingDistrictCooling = false;
            Cooling_UsingNone = false;
            Cooling_UsingPassive = false;
            Cooling_UsingElectricity = false;
            Cooling_UsingThermal = false;
    }
    }
}
