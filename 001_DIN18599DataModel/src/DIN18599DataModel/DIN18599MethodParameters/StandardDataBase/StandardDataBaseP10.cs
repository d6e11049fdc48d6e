using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;

namespace DIN18599DataModel.DIN18599MethodParameters
{
    internal static partial class StandardDataBase
    {
        /// <summary>
        /// Part 10 (boundary conditions): usage profiles, approximate DHW demands and the
        /// reference climate.
        /// </summary>
        private static void FillP10(DataTablesAndStructures db, StandardDataBaseEdition pEdition)
        {
            // DIN V 18599-10 Tabelle 4 (residential): 24 h use on 365 days, 20 °C, heating reduced
            // for 7 h a night by 4 K, minimum air change 0.5 1/h, internal gains as a total
            // (single family 45, multi family 90 Wh/(m²d)), DHW demand 12 / 16 kWh/(m²a),
            // share of the partial heating a_TB 0.25 / 0.15.
            db.m_Part10_UserProfiles.Add(Residential("w01_ResidentialBuilding_EFH", "Wohngebäude (EFH)", 45f, 12f, 0.25f));
            db.m_Part10_UserProfiles.Add(Residential("w02_ResidentialBuilding_MFH", "Wohngebäude (MFH)", 90f, 16f, 0.15f));
            // DIN V 18599-10 Tabelle 4 (2011) / 5 (2018), profile 1 "Einzelbüro": use 07-18 h on
            // 250 d, ventilation and heating 06-18 h, 21/24 °C, reduced operation 4 K, humidification
            // with tolerance, outside air 4 m³/(m²h), 500 lx at 0.8 m, k_A 0.84, absence C_A 0.3,
            // room index 1.25, partial operation F_t 0.7, gains of people 30 and of equipment
            // 42 Wh/(m²d) (medium occupancy, also used for low and high).
            P10PeopleDensityAndInternalGains officeGains = new P10PeopleDensityAndInternalGains("mittel", 0.07f, 30f, 42f);
            db.m_Part10_UserProfiles.Add(Standard(new P10UserProfile("u01_Single_Office", "Einzelbüro",
                7f, 18f, 11f, 250f, 2543f, 207f,
                6f, 18f, 12f, 250f,
                6f, 18f, 12f,
                21f, 24f, 20f, 26f, 4f, 1,
                0f, 4f, 4f, 0f, 0f, 0f, 0f,
                500f, 500f, 0.8f, 0.84f, 0.3f, 1.25f, 0.7f,
                new P10PeopleDensityAndInternalGains(officeGains), new P10PeopleDensityAndInternalGains(officeGains), new P10PeopleDensityAndInternalGains(officeGains),
                0f, 0f, 1f, 0f, (short)P10Enums.CharacteristicValueTableForP7.No_Table,
                4f, 30f, 42f, 26f, 42f,
                true, 0f, 0f, 0f, 0f, 0f, 0f, false)));

            // DIN V 18599-10 Tabelle 7: no DHW demand.
            db.m_Part10_ApproxDHWDemand.Add(new P10ApproximateDHWDemandParameter("dhw00_NoDemand", "kein Warmwasserbedarf", 0, 0f, 0f, 0));

            db.m_Part10_ClimaticZones.Add(BuildReferenceClimate());
        }

        private static P10UserProfile Residential(string pID, string pName, float pq_I, float pq_w_b, float pa_TB)
        {
            P10PeopleDensityAndInternalGains gains = new P10PeopleDensityAndInternalGains("", 0f, 0f, pq_I);
            return Standard(new P10UserProfile(pID, pName,
                0f, 24f, 24f, 365f, 4407f, 4353f,
                0f, 24f, 24f, 365f,
                6f, 23f, 17f,
                20f, 25f, 20f, 26f, 4f, 0,
                0f, 0f, 0f, 0f, 0f, 0f, 0f,
                0f, 0f, 0f, 0f, 0f, 0f, 0f,
                new P10PeopleDensityAndInternalGains(gains), new P10PeopleDensityAndInternalGains(gains), new P10PeopleDensityAndInternalGains(gains),
                0f, 0f, 1f, 0f, (short)P10Enums.CharacteristicValueTableForP7.No_Table,
                0f, 0f, pq_I, 26f, pq_I,
                false, pa_TB, pq_w_b, 0.5f, 0.5f, 0f, 0f, true));
        }

        /// <summary>Marks a profile of the table as standard profile (read-only, exchanged by edition).</summary>
        private static P10UserProfile Standard(P10UserProfile pProfile)
        {
            pProfile.CheckIfStandardProfile();
            return pProfile;
        }
    }
}
