using BeldeRen;
using DIN18599DataModel.P0GeneralModel;

namespace BrivaLio
{
    /// <summary>
    /// Reference technology of the EnEV 2009 reference building: the heat generation of the GEG
    /// reference (TalveLio.ReferenceHeatGenerationSetup), which the EnEV 2009 reference technology of Anlage 1 and 2 shares.
    /// In the KfW mode the decentral electric DHW heaters of the building are replaced by the
    /// reference technology as well.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    internal class ReferenceHeatGenerationSetupEnEV09 : TalveLio.ReferenceHeatGenerationSetup
    {
        internal ReferenceHeatGenerationSetupEnEV09(AdditionalInterfaces pAdditionalInterfaces) : base(new CalculatorsInterfaces(), pAdditionalInterfaces)
        {
        }

        /// <summary>
        /// Set before every calculation, so the rules always match the latest call.
        /// </summary>
        internal void SetOverrulingForKfW(bool pWithOverrulingForKfW)
        {
            bKeepDecentralElectricDHW = !pWithOverrulingForKfW;
        }

        internal void SetUpReferenceHeatGeneration(DIN18599Building pReferenceBuilding, DIN18599Building pOriginalBuilding)
        {
            BeforeMainCalculaitionForReferenceBuilding(pReferenceBuilding, pOriginalBuilding);
        }
    }
}
