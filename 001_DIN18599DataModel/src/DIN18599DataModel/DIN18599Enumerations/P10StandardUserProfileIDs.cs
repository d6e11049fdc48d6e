/*
 * Supplies the fixed catalogue of 47 standard user-profile IDs to COM clients. A private array set
 * by its field initializer is the only state. Each named property returns one entry by a
 * hard-coded index, GetNumberOfProfiles gives the array length, and GetUserProfileID fetches by
 * position with a guard that returns an empty string out of range. Index order follows the array,
 * not the numbers in the IDs: after u01 to u33 come two residential IDs, three sub-variants of
 * u22, u34 to u41, and finally u31a.
 */
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599Enumerations
{
    /// <summary>
    /// AutoDual derives the COM interface from the public members, so adding, removing or
    /// reordering properties changes the interface that early-bound COM clients use.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P10StandardUserProfileIDs
    {
        #region Variables

        // Variablen

        private string[] pUserProfileTypeIDs = new string[] { "u01_Single_Office", "u02_office_small","u03_office_big",
    "u04_meeting_room","u05_counter_area","u06_retail_store_no_cooling","u07_retail_store_with_cooling","u08_classroom_school",
    "u09_auditorium","u10_bed_room", "u11_hotel_room","u12_canteen","u13_restaurant","u14_kitchen_in_nonresidental_buildings",
    "u15_kitchen_prearrangement_storage","u16_toilet_sanitary_facilities","u17_miscellaneous_lounge",
    "u18_auxiliary_spaces","u19_circulation_area","u20_storage_plant_archive","u21_computer_centre",
    "u22_workshop_assembly_production","u23_spectator_area","u24_foyer","u25_stage","u26_fair_congress",
     "u27_exhibition_room_museum","u28_library_reading_room", "u29_library_freehand","u30_library_repository",
     "u31_sports_hall","u32_parking_garage_private_office_use", "u33_parking_garage_public_use",
     "w01_ResidentialBuilding_EFH", "w02_ResidentialBuilding_MFH", "u22_1_CommercialAndIndustrialHall_RoughWork",
     "u22_2_CommercialAndIndustrialHall_MediumWork", "u22_3_CommercialAndIndustrialHall_FineWork","u34_Sauna","u35_FitnessRoom",
     "u36_Laboratory","u37_ExaminationAndTreatmentRooms","u38_SpecialCare","u39_CorridorsOfGeneralCareAreas","u40_DoctorsSurgeriesAndTreatmentInstitutions","u41_StorehousesAndLogisticsBuildings","u31a_swimmingpool" };

        #endregion Variables

        #region Constructors

        // Constructors
        public P10StandardUserProfileIDs() { }

        // Destructor
        ~P10StandardUserProfileIDs() { }
        #endregion Constructors

        #region Properties

        /// <summary>
        /// Reads the same slot as u01_Single_Office, so two property names lead to index 0, and the
        /// number of properties (48) exceeds the number of IDs (47).
        /// </summary>
        public string m_u01_Single_Office
        {
            get { return pUserProfileTypeIDs[(int)0]; }
            set { }
        }

        /// <summary>
        /// Each property returns its fixed slot; the empty setter accepts a value and discards it,
        /// so a client cannot change an ID.
        /// </summary>
        public string u01_Single_Office
        {
            get { return pUserProfileTypeIDs[(int)0]; }
            set { }
        }

        public string u02_office_small
        {
            get { return pUserProfileTypeIDs[(int)1]; }
            set { }
        }

        public string u03_office_big
        {
            get { return pUserProfileTypeIDs[(int)2]; }
            set { }
        }

        public string u04_meeting_room
        {
            get { return pUserProfileTypeIDs[(int)3]; }
            set { }
        }

        public string u05_counter_area
        {
            get { return pUserProfileTypeIDs[(int)4]; }
            set { }
        }

        public string u06_retail_store_no_cooling
        {
            get { return pUserProfileTypeIDs[(int)5]; }
            set { }
        }

        public string u07_retail_store_with_cooling
        {
            get { return pUserProfileTypeIDs[(int)6]; }
            set { }
        }

        public string u08_classroom_school
        {
            get { return pUserProfileTypeIDs[(int)7]; }
            set { }
        }

        public string u09_auditorium
        {
            get { return pUserProfileTypeIDs[(int)8]; }
            set { }
        }

        public string u10_bed_room
        {
            get { return pUserProfileTypeIDs[(int)9]; }
            set { }
        }

        public string u11_hotel_room
        {
            get { return pUserProfileTypeIDs[(int)10]; }
            set { }
        }

        public string u12_canteen
        {
            get { return pUserProfileTypeIDs[(int)11]; }
            set { }
        }

        public string u13_restaurant
        {
            get { return pUserProfileTypeIDs[(int)12]; }
            set { }
        }

        public string u14_kitchen_in_nonresidental_buildings
        {
            get { return pUserProfileTypeIDs[(int)13]; }
            set { }
        }

        public string u15_kitchen_prearrangement_storage
        {
            get { return pUserProfileTypeIDs[(int)14]; }
            set { }
        }

        public string u16_toilet_sanitary_facilities
        {
            get { return pUserProfileTypeIDs[(int)15]; }
            set { }
        }

        public string u17_miscellaneous_lounge
        {
            get { return pUserProfileTypeIDs[(int)16]; }
            set { }
        }

        public string u18_auxiliary_spaces
        {
            get { return pUserProfileTypeIDs[(int)17]; }
            set { }
        }

        public string u19_circulation_area
        {
            get { return pUserProfileTypeIDs[(int)18]; }
            set { }
        }

        public string u20_storage_plant_archive
        {
            get { return pUserProfileTypeIDs[(int)19]; }
            set { }
        }

        public string u21_computer_centre
        {
            get { return pUserProfileTypeIDs[(int)20]; }
            set { }
        }

        /// <summary>
        /// u22 stays at index 21, while its three hall variants u22_1 to u22_3 sit at indices 35 to
        /// 37, far from it.
        /// </summary>
        public string u22_workshop_assembly_production
        {
            get { return pUserProfileTypeIDs[(int)21]; }
            set { }
        }

        public string u23_spectator_area
        {
            get { return pUserProfileTypeIDs[(int)22]; }
            set { }
        }

        public string u24_foyer
        {
            get { return pUserProfileTypeIDs[(int)23]; }
            set { }
        }

        public string u25_stage
        {
            get { return pUserProfileTypeIDs[(int)24]; }
            set { }
        }

        public string u26_fair_congress
        {
            get { return pUserProfileTypeIDs[(int)25]; }
            set { }
        }
        public string u27_exhibition_room_museum
        {
            get { return pUserProfileTypeIDs[(int)26]; }
            set { }
        }

        public string u28_library_reading_room
        {
            get { return pUserProfileTypeIDs[(int)27]; }
            set { }
        }

        public string u29_library_freehand
        {
            get { return pUserProfileTypeIDs[(int)28]; }
            set { }
        }

        public string u30_library_repository
        {
            get { return pUserProfileTypeIDs[(int)29]; }
            set { }
        }

        /// <summary>
        /// u31_sports_hall is at index 30, while the related u31a_swimmingpool is the last entry at
        /// 46.
        /// </summary>
        public string u31_sports_hall
        {
            get { return pUserProfileTypeIDs[(int)30]; }
            set { }
        }

        public string u32_parking_garage_private_office_use
        {
            get { return pUserProfileTypeIDs[(int)31]; }
            set { }
        }

        /// <summary>
        /// Index 32 ends the consecutive u01 to u33 block, where each ID's number is its index plus
        /// one; from index 33 on, that relation no longer holds.
        /// </summary>
        public string u33_parking_garage_public_use
        {
            get { return pUserProfileTypeIDs[(int)32]; }
            set { }
        }

        /// <summary>
        /// The residential IDs w01 and w02 take indices 33 and 34, between the u-series blocks.
        /// </summary>
        public string w01_ResidentialBuilding_EFH
        {
            get { return pUserProfileTypeIDs[(int)33]; }
            set { }
        }

        public string w02_ResidentialBuilding_MFH
        {
            get { return pUserProfileTypeIDs[(int)34]; }
            set { }
        }

        public string u22_1_CommercialAndIndustrialHall_RoughWork
        {
            get { return pUserProfileTypeIDs[(int)35]; }
            set { }
        }

        public string u22_2_CommercialAndIndustrialHall_MediumWork
        {
            get { return pUserProfileTypeIDs[(int)36]; }
            set { }
        }

        public string u22_3_CommercialAndIndustrialHall_FineWork
        {
            get { return pUserProfileTypeIDs[(int)37]; }
            set { }
        }

        /// <summary>
        /// u34 to u41 run consecutively from index 38 to 45, so in this block the index is the
        /// number plus four.
        /// </summary>
        public string u34_Sauna
        {
            get { return pUserProfileTypeIDs[(int)38]; }
            set { }
        }

        public string u35_FitnessRoom
        {
            get { return pUserProfileTypeIDs[(int)39]; }
            set { }
        }

        public string u36_Laboratory
        {
            get { return pUserProfileTypeIDs[(int)40]; }
            set { }
        }

        public string u37_ExaminationAndTreatmentRooms
        {
            get { return pUserProfileTypeIDs[(int)41]; }
            set { }
        }

        public string u38_SpecialCare
        {
            get { return pUserProfileTypeIDs[(int)42]; }
            set { }
        }

        public string u39_CorridorsOfGeneralCareAreas
        {
            get { return pUserProfileTypeIDs[(int)43]; }
            set { }
        }

        public string u40_DoctorsSurgeriesAndTreatmentInstitutions
        {
            get { return pUserProfileTypeIDs[(int)44]; }
            set { }
        }

        public string u41_StorehousesAndLogisticsBuildings
        {
            get { return pUserProfileTypeIDs[(int)45]; }
            set { }
        }

        /// <summary>
        /// This is the last slot, 46. A new ID appended after it keeps every existing index valid,
        /// whereas inserting one earlier would shift all later entries and require changing each
        /// later property's hard-coded index.
        /// </summary>
        public string u31a_swimmingpool
        {
            get { return pUserProfileTypeIDs[(int)46]; }
            set { }
        }

        #endregion Properties

        #region Methoden

        public int GetNumberOfProfiles()
        {
            // Always 47, because the private array is set once and never replaced.
            return (pUserProfileTypeIDs.Length);
        }

        public string GetUserProfileID(int pNum)
        {
            // Guards both ends: negative values and values of 47 or more return an empty string,
            // e.g. pNum = 47 gives "" and pNum = 46 gives "u31a_swimmingpool".
            if (pNum < 0 || pNum >= pUserProfileTypeIDs.Length)
            {
                return "";
            }
            // Looping pNum from 0 to GetNumberOfProfiles() - 1 visits the IDs in array order, not
            // numeric order, and ends with u31a_swimmingpool.
            return (pUserProfileTypeIDs[pNum]);
        }

        #endregion Methoden
    }
}
