/*
 * Wraps the enumTypeMeasure enum in an otherwise empty class, so callers refer to it as
 * Supplement2Enums.enumTypeMeasure.
 */
using System.Runtime.InteropServices;

namespace DIN18599DataModel.EnEV.Supplement2
{
    public class Supplement2Enums
    {
        public Supplement2Enums()
        {
        }

        /// <summary>
        /// Backed by short with explicit values, so the stored numbers stay fixed; the default, 0,
        /// is Undefined.
        /// </summary>
        [ComVisibleAttribute(true)] public enum enumTypeMeasure : short
        {
            Undefined = 0, SolarThermal = 1, CoGenBioGas = 2, CoGenOther = 3,
            BiomassBoiler = 4, HeatPump = 5, HeatRecovery = 6,
            RegenerativeCooling = 7, EnEV = 8, DistrictHeatingCooling = 9, Electricity = 10
        }

    }
}
