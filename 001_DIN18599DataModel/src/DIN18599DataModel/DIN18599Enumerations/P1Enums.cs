using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599Enumerations
{
    /// <summary> 
    /// This class provides all enums for Part 1: General terms and reference values 
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P1Enums
    {
        #region Enums

        /// <summary> 
        /// This Enum provides the direction of an energy flow, or says that the energy source was given as undefined and causes a default value. 
        /// </summary>
        [ComVisible(true)]
        public enum TypeOfEnergySource : short
        {
            /// <summary>
            /// The energy source is not defined and causes a default value.
            /// </summary>
            Undefined = -1,
            /// <summary>
            /// In means that the flow goes into the building.
            /// </summary>
            In = 0,
            /// <summary>
            /// Produced means that this energy flow is produced locally by the user system.
            /// </summary>
            Produced = 1,
            /// <summary>
            /// Exported means that this energy flow leaves the building.
            /// </summary>
            Exported = 2,
        }

        /// <summary> 
        /// This Enum provides a categorisation of energy sources in the system view.
        /// </summary>
        [ComVisible(true)]
        public enum CategoryEnergySource : short
        {
            /// <summary>
            /// It has not been distincted what kind of energy source is used.
            /// </summary>
            Undefined = -1,
            /// <summary>
            /// Reserved for a future use.
            /// </summary>
            Fuel = 0,
            /// <summary>
            /// The heat is produced in a co-generation plant.
            /// </summary>
            DistrictHeating_Cogeneration = 1,
            /// <summary>
            /// The heat is produced in a heat plant.
            /// </summary>
            DistrictHeating_HeatPlant = 2,
            /// <summary>
            /// Reserved for a future use.
            /// </summary>
            Electrical = 3,
            /// <summary>
            /// Environmental energy, e.g. gained from ambient air, ground or solar radiation.
            /// </summary>
            Environmental = 4,
            /// <summary>
            /// Reserved for a future use.
            /// </summary>
            Gas = 5,
            /// <summary>
            /// Reserved for a future use.
            /// </summary>
            Oil = 6,
            /// <summary>
            /// Reserved for a future use.
            /// </summary>
            SolidFossilFuel = 7,
            /// <summary>
            /// Reserved for a future use.
            /// </summary>
            Biogas = 8,
            /// <summary>
            /// Reserved for a future use.
            /// </summary>
            Biooil = 9,
            /// <summary>
            /// Reserved for a future use.
            /// </summary>
            Biomass = 10,
            /// <summary>
            /// Reserved for a future use.
            /// </summary>
            Renewable = 11,
            /// <summary>
            /// Reserved for a future use.
            /// </summary>
            DistrictCooling = 12,
        }

        /// <summary>
        /// This Enum provides a property of the primary energy factor, wether a total value should be used or a value for non renewables.
        /// </summary>
        [ComVisible(true)]
        public enum TypeOfPrimaryEnergyFactor : short
        {
            /// <summary>
            /// The primary energy value is only defined by non renewable intensity.
            /// </summary>
            NonRenewable = 0,
            /// <summary>
            /// The total primary energy factor is used for the calculation of primary energy intensity.
            /// </summary>
            Total = 1
        }


        /// <summary>
        /// Finer category of an energy source as the EnEV transfers and the 2011 calculators read it
        /// (one value per kind, unlike the coarser CategoryEnergySource).
        /// </summary>
        [ComVisible(true)]
        public enum EnergySourceCategory : short
        {
            Electrical = 0,
            Electricity = 1,
            ElectricalRenewable = 2,
            Gaseous = 3,
            NaturalGasHL = 4,
            Hydrogen = 5,
            BiogasEnEV2009 = 6,
            BiogasUNICO = 7,
            FossilLiquid = 8,
            HeatingOilEL = 9,
            BiomassOil = 10,
            BiomassOilEnEV2009 = 11,
            BiomassLiquid = 12,
            Solid = 13,
            GroundHeatingSystemCoal = 14,
            OtherCarbon = 15,
            BiomassPellets = 16,
            BiomassNonSustainable = 17,
            DistrictHeating = 18,
            HeaterDistrict = 19,
            CHPDistrict = 20,
            CoGen = 21,
            EnvironmentalEnergy = 22,
            EnvironmentalEnthalpy = 23,
            RenewableEnvironmental = 24,
            LocalRenewable = 25,
            ImmissionsschutzGesetz = 26,
        }
        /// <summary>
        /// Operation modes of the heating written to a zone's results by the older P1 checks.
        /// </summary>
        [ComVisible(true)]
        public enum OperationModeHeating : short
        {
            ContinuousEnvelopHeating = 1,
            IntermittedPartlyHeatedEnvelopeHeating = 2,
        }

        /// <summary>
        /// The same modes as the GModG 2026 check assigns them to a short field, so constants, not an enum.
        /// </summary>
        public static class OperationModeHeatingDuringNonOperatingTimes
        {
            public const short MeintainRoomTemperature = 1;
            public const short IntensifiedHeatingAccrodingToPhysicalRequirements = 2;
        }
        #endregion Enums
    }
}
