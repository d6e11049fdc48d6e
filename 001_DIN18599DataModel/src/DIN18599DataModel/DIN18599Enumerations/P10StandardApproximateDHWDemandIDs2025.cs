/*
 * Holds the newer demand-ID list of 31 strings for COM clients, as a standalone class that does
 * not derive from P10StandardApproximateDHWDemandIDs. The array is set by its field initializer,
 * and each property returns one entry by a hard-coded index. There is no count or by-position
 * lookup method here, so clients reach IDs only through the named properties. Unlike in the older
 * lists, position no longer matches the number in an ID.
 */
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599Enumerations
{
    /// <summary>
    /// As with the other ID classes, the COM interface is generated from the public properties, so
    /// their order and names are part of what COM clients bind to.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P10StandardApproximateDHWDemandIDs2025
    {
        #region Variables

        // Variables

        protected string[] pDHWDemandIDs = new string[] {
            "dhw00_NoDemand",
            "dhw01_OfficeBuilding",
            "dhw24_OpenPlanOffice",
            "dhw22_Laboratory",
            "dhw25_School_only_handwash",
            "dhw03_School_without_showers",
            "dhw26_Auditorium",
            "dhw13_Sports_facilities_with_showers",
            "dhw23_FitnessRoom",
            "dhw27_Event",
            "dhw05_Retail_store",
            "dhw06_Workshop_Assembly_Production",
            "dhw28_Commercial_use_without_showers",
            "dhw21_Sauna",
            "dhw12_Barracks",
            "dhw11_Asylum",
            "dhw09_Hotel_Deluxe",
            "dhw08_Hotel_Mid",
            "dhw07_Hotel_Simple",
            "dhw29_Restaurant_only_handwash",
            "dhw10_Canteen_Restaurant",
            "dhw30_Doctors_offices",
            "dhw31_Treatment_rooms",
            "dhw32_Hospital_With_Showers",
            "dhw02_Bedroom_Hospital",
            "dhw33_Hospital_with_showers_and_dishwasher",
            "dhw34_Kitchen_up_to_500meals_only_handwash",
            "dhw35_Kitchen_up_to_500meals_with_dishwasher",
            "dhw36_Kitchen_more_than_500meals_only_handwash",
            "dhw14_Kitchen_Canteen",
            "dhw37_Canteen"
        };

        #endregion Variables

        #region Constructors

        /// <summary>
        /// Chaining to base() calls only the object constructor; the field initializer has already
        /// filled the array before this body runs.
        /// </summary>
        public P10StandardApproximateDHWDemandIDs2025() : base()
        { }

        #endregion Constructors

        #region Properties
        /// <summary>
        /// Each getter returns its fixed slot, and the empty setter discards any value.
        /// </summary>
        public string dhw00_NoDemand
        {
            get { return pDHWDemandIDs[(int)0]; }
            set { }
        }

        public string dhw01_OfficeBuilding
        {
            get { return pDHWDemandIDs[(int)1]; }
            set { }
        }

        public string dhw24_OpenPlanOffice
        {
            // Index 2 holds dhw24, not dhw02. The array follows its own sequence, so a property's
            // index must be read from the array, never from the number in its name.
            get { return pDHWDemandIDs[(int)2]; }
            set { }
        }

        public string dhw22_Laboratory
        {
            // An example of the shift: dhw22_Laboratory sits at index 3, whereas the 2011 list
            // keeps it at 22.
            get { return pDHWDemandIDs[(int)3]; }
            set { }
        }

        public string dhw25_School_only_handwash
        {
            get { return pDHWDemandIDs[(int)4]; }
            set { }
        }

        public string dhw03_School_without_showers
        {
            get { return pDHWDemandIDs[(int)5]; }
            set { }
        }

        public string dhw26_Auditorium
        {
            get { return pDHWDemandIDs[(int)6]; }
            set { }
        }

        public string dhw13_Sports_facilities_with_showers
        {
            get { return pDHWDemandIDs[(int)7]; }
            set { }
        }

        public string dhw23_FitnessRoom
        {
            get { return pDHWDemandIDs[(int)8]; }
            set { }
        }

        public string dhw27_Event
        {
            get { return pDHWDemandIDs[(int)9]; }
            set { }
        }

        public string dhw05_Retail_store
        {
            get { return pDHWDemandIDs[(int)10]; }
            set { }
        }

        public string dhw06_Workshop_Assembly_Production
        {
            get { return pDHWDemandIDs[(int)11]; }
            set { }
        }

        public string dhw28_Commercial_use_without_showers
        {
            get { return pDHWDemandIDs[(int)12]; }
            set { }
        }

        public string dhw21_Sauna
        {
            get { return pDHWDemandIDs[(int)13]; }
            set { }
        }

        public string dhw12_Barracks
        {
            get { return pDHWDemandIDs[(int)14]; }
            set { }
        }

        public string dhw11_Asylum
        {
            get { return pDHWDemandIDs[(int)15]; }
            set { }
        }

        public string dhw09_Hotel_Deluxe
        {
            get { return pDHWDemandIDs[(int)16]; }
            set { }
        }

        public string dhw08_Hotel_Mid
        {
            get { return pDHWDemandIDs[(int)17]; }
            set { }
        }

        /// <summary>
        /// The three hotel IDs appear in reverse of their numbering: dhw09 at 16, dhw08 at 17,
        /// dhw07 at 18.
        /// </summary>
        public string dhw07_Hotel_Simple
        {
            get { return pDHWDemandIDs[(int)18]; }
            set { }
        }

        public string dhw29_Restaurant_only_handwash
        {
            get { return pDHWDemandIDs[(int)19]; }
            set { }
        }

        public string dhw10_Canteen_Restaurant
        {
            get { return pDHWDemandIDs[(int)20]; }
            set { }
        }

        public string dhw30_Doctors_offices
        {
            get { return pDHWDemandIDs[(int)21]; }
            set { }
        }

        public string dhw31_Treatment_rooms
        {
            get { return pDHWDemandIDs[(int)22]; }
            set { }
        }

        public string dhw32_Hospital_With_Showers
        {
            get { return pDHWDemandIDs[(int)23]; }
            set { }
        }

        public string dhw02_Bedroom_Hospital
        {
            // dhw02_Bedroom_Hospital is at index 24 here. The IDs dhw04 and dhw15 to dhw20 from
            // the older lists have no slot in this array at all.
            get { return pDHWDemandIDs[(int)24]; }
            set { }
        }

        public string dhw33_Hospital_with_showers_and_dishwasher
        {
            get { return pDHWDemandIDs[(int)25]; }
            set { }
        }

        public string dhw34_Kitchen_up_to_500meals_only_handwash
        {
            get { return pDHWDemandIDs[(int)26]; }
            set { }
        }

        public string dhw35_Kitchen_up_to_500meals_with_dishwasher
        {
            get { return pDHWDemandIDs[(int)27]; }
            set { }
        }

        public string dhw36_Kitchen_more_than_500meals_only_handwash
        {
            get { return pDHWDemandIDs[(int)28]; }
            set { }
        }

        public string dhw14_Kitchen_Canteen
        {
            get { return pDHWDemandIDs[(int)29]; }
            set { }
        }

        public string dhw37_Canteen
        {
            // Index 30 is the last slot, and the 31 properties map one-to-one onto indices 0 to
            // 30, so adding an ID means extending the array and giving the new property the next
            // index.
            get { return pDHWDemandIDs[(int)30]; }
            set { }
        }
        #endregion Properties
    }
}
