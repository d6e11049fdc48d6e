using BeldeRen;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.P4Lighting;

namespace DIN18599P4Calculator
{
    /// <summary>
    /// DIN 18599-4:2018-09 Kapitel 5.5.3.3
    /// </summary>
    class P4ExpenditureFactor
    {
        #region Members
        internal AdditionalInterfaces theAdditionalInterfaces;
        #endregion

        #region Initialization
        //Konstruktor
        internal P4ExpenditureFactor(AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }
        #endregion

        #region IExpenditureFactor Member
        protected internal virtual void CalculateExpenditureFactor(DIN18599Building pBuilding, P0Zone pZone, P4LightingDomain pLD)
        {
            // based on DIN 18599-4:2018-09
            // In neuen Tageslichtlabor werden nicht mehr die EnergiebedarfsZahlen berechnet, 
            // deshalb wird der Ausnutzungsgrad an die Gesamt-Nutzungsdauer in Monaten in dem Zonenmodul berechnet!
            pZone.P4LightingResults.Q_l_b = new P0MonthlyValue(pZone.P4LightingResults.Q_l_b);

        }
        #endregion
    }
}
