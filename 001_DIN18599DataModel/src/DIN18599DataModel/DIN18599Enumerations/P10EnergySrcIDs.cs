/*
 * Holds a fixed list of energy source identifier strings and exposes it in two ways: by position,
 * through a count and an index lookup, and by name, through one property per entry. Each named
 * property reads a hard-coded array index, so the array order and the property indices must change
 * together.
 */
namespace DIN18599DataModel.DIN18599Enumerations
{
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class P10EnergySrcIDs
    {
        /// <summary>
        /// There are eighteen IDs, and each instance gets its own array. Inserting or moving an
        /// entry shifts every property and index lookup after it.
        /// </summary>
        string[] EnergySrcIDs = {   "id_FuelOil", "id_NaturalGas", "id_LiquidGas", "id_MineralCoal", "id_BrownCoal",
                                    "id_Wood", "id_CoGen_Fossil", "id_CoGen_Renewable", "id_HeatPlant_Fossil", "id_HeatPlant_Renewable",
                                    "id_Electrical", "id_Environmental", "id_Biomass_Liquid", "id_Biomass_Gaseous", "id_Biomass_EEWG",
                                    "id_Electrical_EnEV09", "id_Biomass", "id_RenewableElectrical"
                                    };

        public int GetNumberOfEnergySources()
        {
            return EnergySrcIDs.Length;
        }

        public string GetEnergySourceID(int pNum)
        {
            // Any index outside 0 to Length - 1, for example -1 or 18, returns an empty string
            // instead of throwing.
            if (pNum < 0 || pNum >= EnergySrcIDs.Length)
                return "";
            else
                return EnergySrcIDs[pNum];
        }

        /// <summary>
        /// Energy Sources, where we can get the Emission/Primaery Factors from to calculate Primary EnergyConsumption or Emissions for
        /// </summary>

        public string id_FuelOil { get => EnergySrcIDs[0]; set { } }
        /// <summary>
        /// The setters on these properties accept a value and discard it, so an assignment leaves
        /// the ID unchanged. Reads never fail, because every index used is below the array length
        /// of 18.
        /// </summary>
        public string id_NaturalGas { get => EnergySrcIDs[1]; set { } }
        public string id_LiquidGas { get => EnergySrcIDs[2]; set { } }
        public string id_MineralCoal { get => EnergySrcIDs[3]; set { } }
        public string id_BrownCoal { get => EnergySrcIDs[4]; set { } }
        public string id_Wood { get => EnergySrcIDs[5]; set { } }
        public string id_CoGen_Fossil { get => EnergySrcIDs[6]; set { } }
        public string id_CoGen_Renewable { get => EnergySrcIDs[7]; set { } }
        public string id_HeatPlant_Fossil { get => EnergySrcIDs[8]; set { } }
        public string id_HeatPlant_Renewable { get => EnergySrcIDs[9]; set { } }
        public string id_Electrical { get => EnergySrcIDs[10]; set { } }
        public string id_Environmental { get => EnergySrcIDs[11]; set { } }
        public string id_Biomass_Liquid { get => EnergySrcIDs[12]; set { } }
        public string id_Biomass_Gaseous { get => EnergySrcIDs[13]; set { } }
        public string id_Biomass_EEWG { get => EnergySrcIDs[14]; set { } }
        public string id_Electrical_EnEV09 { get => EnergySrcIDs[15]; set { } }
        public string id_Biomass { get => EnergySrcIDs[16]; set { } }
        public string id_RenewableElectrical { get => EnergySrcIDs[17]; set { } }
    }
}
