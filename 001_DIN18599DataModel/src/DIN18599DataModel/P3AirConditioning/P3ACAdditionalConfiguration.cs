using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.DIN18599MethodParameters.P3AirConditioning;

namespace DIN18599DataModel.P3AirConditioning
{
    /// <summary>
    /// Configuration of an AC unit of the same kind as the default configurations of the data
    /// tables (P3ACDefaultConfiguration), kept on the unit. Its annual and monthly specific
    /// characteristics are results of a calculation and are cleared before each one.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P3ACAdditionalConfiguration : P3ACDefaultConfiguration, ISerializable, ICloneable
    {
        public P3ACAdditionalConfiguration()
        {
        }

        public P3ACAdditionalConfiguration(P3ACAdditionalConfiguration pExistingObject) : base(pExistingObject)
        {
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P3ACAdditionalConfiguration CloneThis()
        {
            return new P3ACAdditionalConfiguration(this);
        }

        /// <summary>
        /// Clears the specific characteristics of the last calculation: the annual values and each
        /// month start again from new, empty characteristics.
        /// </summary>
        public void ResetResults()
        {
            AnnualCharacteristics = new P3ACSpecificEnergyCharacteristics();
            P3ACSpecificEnergyCharacteristics[] lMonthly = new P3ACSpecificEnergyCharacteristics[12];
            for (int i = 0; i < 12; i++)
                lMonthly[i] = new P3ACSpecificEnergyCharacteristics();
            MonthlyCharacteristics = lMonthly;
        }

        protected P3ACAdditionalConfiguration(SerializationInfo info, StreamingContext context) : base(info, context)
        {
        }
    }
}
