using DIN18599DataModel.P0BasicData;
using DIN18599DataModel.P0DataModelBasicClasses;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P7RenewabelEnergy.P7P2Supplement2;
using DIN18599DataModel.P7RenewabelEnergy;
using DIN18599DataModel.P1Lighting;
using DIN18599DataModel.P9Cost;
using DIN18599DataModel.P1Domhw;
using DIN18599DataModel.P1Heating;
using DIN18599DataModel.P1Cooling;
using DIN18599DataModel.P1BuildingZoneUsage;
using DIN18599DataModel.P1HeatingCooling;
using System.Xml.Serialization;
using DIN18599P7;
using DIN18599P1Calculator;
using BrivaLio;
using BeldeRen;
using FenraRio.Calculation;

using System.Runtime.InteropServices; //nur bei Projekten, in denen Klassen für COM exportiert werden sollen

namespace FenraRio.CalculationEnEV09
{
    internal class Supplement2CalculationEnEV09 : Supplement2Calculation
    {
        internal IBrivaLio m_calculatorInterface;

        protected internal Supplement2CalculationEnEV09(BeldeRen.AdditionalInterfaces pAdditionalInterfaces
                            , IBeldeRenBase pnav)
            : base(pAdditionalInterfaces, pnav)
        {
            m_calculatorInterface = pnav as IBrivaLio;
        }

        protected internal override void SetEnEVResults(DIN18599Building pBuilding)
        {
            m_EnEVResults = pBuilding.ResultsEnEV09;
        }

        protected internal override DIN18599DataModel.EnEV.ResultsEnEV09Building GetEnEVResults(DIN18599Building pBuilding)
        {
            return pBuilding.ResultsEnEV09;
        }

        protected internal override void CalculateBuildingAccordingEnEV(DIN18599Building pBuilding, bool pCalculateAccordingToEnEV16)
        {
            m_calculatorInterface.GetEventHandling().SwitchOffErrorsAndWarnings(true);
            m_calculatorInterface.CalculateForEnEV09(pBuilding);
            m_calculatorInterface.GetEventHandling().SwitchOffErrorsAndWarnings(false);
        }
    }

    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class Supplement2CalculatorEnEV09 : Supplement2Calculator
    {
        public override void InitFenraRio(BeldeRen.AdditionalInterfaces pAdditionalInterfaces, BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces, object pNav)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
            theCalculatorsInterfaces = pCalculatorsInterfaces;
            m_Calculator = new Supplement2Calculation(theAdditionalInterfaces, pNav);
        }
    }
}
