using System;

namespace DIN18599P58Calculator
{
    /// <summary>
    /// Standard values of the solar collectors (DIN V 18599-5 and -8, tables of the solar
    /// systems): with the Standard flag set the value comes from the method parameters,
    /// otherwise the value entered is kept.
    /// </summary>
    internal partial class P58CalculatorGeneration
    {
        #region Solar standard values

        /// <summary>Optical efficiency eta_0 of the kind of collector and its age.</summary>
        protected internal float Standard_eta_0(bool pStandard, float peta_0, short pCollectorType, short pGeneratorAge)
        {
            if (pStandard)
                return theAdditionalInterfaces.theP58MethodParameters.Get_eta_0(pCollectorType, pGeneratorAge);
            return peta_0;
        }

        /// <summary>Linear heat loss coefficient k_1 in W/(m²K).</summary>
        protected internal float Standard_k_1(bool pStandard, float pk_1, short pCollectorType, short pGeneratorAge)
        {
            if (pStandard)
                return theAdditionalInterfaces.theP58MethodParameters.Get_k_1(pCollectorType, pGeneratorAge);
            return pk_1;
        }

        /// <summary>Quadratic heat loss coefficient k_2 in W/(m²K²).</summary>
        protected internal float Standard_k_2(bool pStandard, float pk_2, short pCollectorType, short pGeneratorAge)
        {
            if (pStandard)
                return theAdditionalInterfaces.theP58MethodParameters.Get_k_2(pCollectorType, pGeneratorAge);
            return pk_2;
        }

        /// <summary>Incidence angle modifier at 50°.</summary>
        protected internal float Standard_IAM_50(bool pStandard, float pIAM_50, short pCollectorType)
        {
            if (pStandard)
                return theAdditionalInterfaces.theP58MethodParameters.Get_IAM_50(pCollectorType);
            return pIAM_50;
        }

        /// <summary>Effective heat capacity of the collector in kJ/(m²K).</summary>
        protected internal float Standard_c(bool pStandard, float pc, short pCollectorType)
        {
            if (pStandard)
                return theAdditionalInterfaces.theP58MethodParameters.Get_c(pCollectorType);
            return pc;
        }

        /// <summary>Slope of the collector in degrees.</summary>
        protected internal float Standard_Slope(bool pStandard, float pSlope)
        {
            if (pStandard)
                return theAdditionalInterfaces.theP58MethodParameters.Get_Slope();
            return pSlope;
        }

        /// <summary>Orientation of the collector in degrees from south.</summary>
        protected internal virtual float Standard_Orientation(bool pStandard, float pOrientation)
        {
            if (pStandard)
                return theAdditionalInterfaces.theP58MethodParameters.Get_Orientation();
            return pOrientation;
        }

        #endregion
    }
}
