/*
 * Extends the demand-ID list to 24 entries. After the base constructor has stored its 21 IDs, this
 * constructor replaces the inherited array, so the base count and the index lookup cover indices 0
 * to 23, and three new properties read the added slots.
 */
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599Enumerations
{
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P10StandardApproximateDHWDemandIDs2011 : P10StandardApproximateDHWDemandIDs
    {
        #region Constructor

        public P10StandardApproximateDHWDemandIDs2011()
        {
            // The first 21 entries repeat the base list in the same order, which keeps every
            // inherited property's index valid; only the last three are new.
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
                "dhw20_Dairy",
                "dhw21_Sauna",
                "dhw22_Laboratory",
                "dhw23_FitnessRoom"
            };

            pDHWDemandIDs = vIDs;
        }
        #endregion Constructor

        #region Properties

        /// <summary>
        /// Hides the base virtual property instead of overriding it, so it answers only when called
        /// through this type; called through the base type, the result is an empty string.
        /// </summary>
        public string dhw21_Sauna
        {
            get { return pDHWDemandIDs[(int)21]; }
            set { }
        }

        public string dhw22_Laboratory
        {
            get { return pDHWDemandIDs[(int)22]; }
            set { }
        }

        public string dhw23_FitnessRoom
        {
            get { return pDHWDemandIDs[(int)23]; }
            set { }
        }

        #endregion Properties
    }
}
