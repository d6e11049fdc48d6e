/*
 * Supplies the fixed list of approximate hot-water demand IDs as strings to COM clients. The
 * constructor fills a protected array once. Each named property returns one entry by a hard-coded
 * index. The two methods let a client count the entries and fetch one by position, with a guard
 * for out-of-range positions. The array is the only state, and the 2011 subclass replaces it after
 * this constructor has run, so the count and the index lookup follow whichever list the last
 * constructor stored. Properties for IDs beyond the array return an empty string here.
 */
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599Enumerations
{
    /// <summary>
    /// With AutoDual the COM class interface is generated from the public members, so adding,
    /// removing or reordering them changes what early-bound COM clients see.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P10StandardApproximateDHWDemandIDs
    {
        #region Variables

        // Variables

        protected string[] pDHWDemandIDs;

        #endregion Variables


        #region Constructor / Destructor

        // Constructor

        public P10StandardApproximateDHWDemandIDs()
        {
            // Position in this array is the lookup index used by the properties and by
            // GetApproximateDHWDemandID, and here each ID's two-digit number equals its position:
            // 21 entries, indices 0 to 20.
            string[] vIDs =
            {
                    "dhw00_NoDemand",
                    "dhw01_OfficeBuilding",
                    "dhw02_Bedroom_Hospital",
                    "dhw03_School_without_showers",
                    "dhw04_School_with_showers",
                    "dhw05_Retail_store",
                    "dhw06_Workshop_Assembly_Production",
                    "dhw07_Hotel_Simple",
                    "dhw08_Hotel_Mid",
                    "dhw09_Hotel_Deluxe",
                    "dhw10_Canteen_Restaurant",
                    "dhw11_Asylum",
                    "dhw12_Barracks",
                    "dhw13_Sports_facilities_with_showers",
                    "dhw14_Kitchen_Canteen",
                    "dhw15_Backery",
                    "dhw16_Barber",
                    "dhw17_Butchers_shop_with_production",
                    "dhw18_Laundry",
                    "dhw19_Brewery",
                    "dhw20_Dairy"
            };

            // Any derived constructor runs after this assignment and may replace the array; a
            // plain instance keeps these 21 entries.
            pDHWDemandIDs = vIDs;
        }

        #endregion Constructor / Destructor


        #region Properties

        /// <summary>
        /// Each getter reads its fixed slot; the empty setter accepts and discards a value, so a
        /// write from a client leaves the ID unchanged.
        /// </summary>
        public virtual string dhw00_NoDemand
        {
            get { return pDHWDemandIDs[(int)0]; }
            set { }
        }

        public virtual string dhw01_OfficeBuilding
        {
            get { return pDHWDemandIDs[(int)1]; }
            set { }
        }

        public virtual string dhw02_Bedroom_Hospital
        {
            get { return pDHWDemandIDs[(int)2]; }
            set { }
        }

        public virtual string dhw03_School_without_showers
        {
            get { return pDHWDemandIDs[(int)3]; }
            set { }
        }

        public virtual string dhw04_School_with_showers
        {
            get { return pDHWDemandIDs[(int)4]; }
            set { }
        }

        public virtual string dhw05_Retail_store
        {
            get { return pDHWDemandIDs[(int)5]; }
            set { }
        }

        public virtual string dhw06_Workshop_Assembly_Production
        {
            get { return pDHWDemandIDs[(int)6]; }
            set { }
        }

        public virtual string dhw07_Hotel_Simple
        {
            get { return pDHWDemandIDs[(int)7]; }
            set { }
        }

        public virtual string dhw08_Hotel_Mid
        {
            get { return pDHWDemandIDs[(int)8]; }
            set { }
        }

        public virtual string dhw09_Hotel_Deluxe
        {
            get { return pDHWDemandIDs[(int)9]; }
            set { }
        }

        public virtual string dhw10_Canteen_Restaurant
        {
            get { return pDHWDemandIDs[(int)10]; }
            set { }
        }

        public virtual string dhw11_Asylum
        {
            get { return pDHWDemandIDs[(int)11]; }
            set { }
        }

        public virtual string dhw12_Barracks
        {
            get { return pDHWDemandIDs[(int)12]; }
            set { }
        }

        public virtual string dhw13_Sports_facilities_with_showers
        {
            get { return pDHWDemandIDs[(int)13]; }
            set { }
        }

        public virtual string dhw14_Kitchen_Canteen
        {
            get { return pDHWDemandIDs[(int)14]; }
            set { }
        }

        public virtual string dhw15_Backery
        {
            get { return pDHWDemandIDs[(int)15]; }
            set { }
        }

        public virtual string dhw16_Barber
        {
            get { return pDHWDemandIDs[(int)16]; }
            set { }
        }

        public virtual string dhw17_Butchers_shop_with_production
        {
            get { return pDHWDemandIDs[(int)17]; }
            set { }
        }

        public virtual string dhw18_Laundry
        {
            get { return pDHWDemandIDs[(int)18]; }
            set { }
        }

        public virtual string dhw19_Brewery
        {
            get { return pDHWDemandIDs[(int)19]; }
            set { }
        }

        public virtual string dhw20_Dairy
        {
            get { return pDHWDemandIDs[(int)20]; }
            set { }
        }

        public virtual string dhw21_Sauna
        {
            // The 21-entry list has no slot for this ID, so the empty string is returned. The 2011
            // class declares a same-named non-virtual property that reads index 21, but a caller
            // holding a P10StandardApproximateDHWDemandIDs reference still reaches this getter.
            get { return ""; }
            set { }
        }

        public virtual string dhw22_Laboratory
        {
            get { return ""; }
            set { }
        }

        public virtual string dhw23_FitnessRoom
        {
            get { return ""; }
            set { }
        }

        #endregion Properties

        #region Methoden

        /// <summary>
        /// Returns 21 for a plain instance and 24 for a 2011 instance, because it reads whichever
        /// array the last constructor stored.
        /// </summary>
        public int GetNumberOfDHWDemands()
        {
            return pDHWDemandIDs.Length;
        }

        public string GetApproximateDHWDemandID(int pNum)
        {
            // Negative or too-large positions yield an empty string instead of an exception; e.g.
            // pNum = 21 gives "" here but "dhw21_Sauna" on a 2011 instance.
            if (pNum < 0 || pNum >= pDHWDemandIDs.Length)
            {
                return "";
            }
            return pDHWDemandIDs[pNum];
        }

        #endregion Methoden
    }
}
