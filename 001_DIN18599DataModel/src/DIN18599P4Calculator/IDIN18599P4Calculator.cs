using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;

namespace DIN18599P4Calculator
{
    /// <summary>
    /// Interface of the P4 calculator to COM clients: the public steps of P4Calculator.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    public interface IDIN18599P4Calculator
    {
        void CalculateInstalledPowerInLightingDomain(P4LightingDomain pLD);
        void CheckLightingDomainAndGetParameters(DIN18599Building pBuilding, P0Zone pZone);
        float GetAreaOfPolygonalLightingDomain(P4LightingDomain pLD);
    }
}
