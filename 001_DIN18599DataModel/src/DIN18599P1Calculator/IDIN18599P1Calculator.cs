using DIN18599DataModel.P0GeneralModel;

namespace DIN18599P1Calculator
{
    /// <summary>
    /// Interface of the P1 calculator to COM clients: the public steps of P1Calculator.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    public interface IDIN18599P1Calculator
    {
        void DistributeEnergiesFromHVACToZonesP589(DIN18599Building pBuilding);
        void GetGeneratorFraction(DIN18599Building pBuilding);
        void CalculateHtrelatedAndMeanUValue(DIN18599Building pBuilding);
        void RemoveAllTechnicalSystems(DIN18599Building pBuilding, bool pAlsoClearLighting);
    }
}
