namespace DIN18599P9Calculator {
    /// <summary>
    /// Interface of the P9 calculator to COM clients: the public standard values of P9Calculator.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    public interface IDIN18599P9Calculator {
        float Standard_beta_CombinedHeatPowerGeneration(bool pStandard, float pbeta);
        float Standard_C_CombinedHeatPowerGeneration(bool pStandard, float pC);
    }
}
