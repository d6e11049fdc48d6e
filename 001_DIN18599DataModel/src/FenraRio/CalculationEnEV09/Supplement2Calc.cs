/*
 * Specializes the supplement-2 calculation for the EnEV09 result set. The internal calculation
 * class reads and writes a building's ResultsEnEV09 and runs the EnEV09 calculation through the
 * navigator, cast to IBrivaLio. The COM-visible calculator stores the passed interfaces and
 * creates that calculation in InitFenraRio.
 */
using DIN18599DataModel.P0GeneralModel;
using System.Xml.Serialization;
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
                            , IBeldeRenBase pNavigator)
            : base(pAdditionalInterfaces, pNavigator)
        {
            // Null when pNavigator does not implement IBrivaLio; CalculateBuildingAccordingEnEV
            // calls through this field.
            m_calculatorInterface = pNavigator as IBrivaLio;
        }

        protected internal override void SetEnEVResults(DIN18599Building pBuilding)
        {
            // Points the shared result field at the building's EnEV09 results, the same object
            // GetEnEVResults returns.
            m_EnEVResults = pBuilding.ResultsEnEV09;
        }

        protected internal override DIN18599DataModel.EnEV.ResultsEnEV09Building GetEnEVResults(DIN18599Building pBuilding)
        {
            return pBuilding.ResultsEnEV09;
        }

        protected internal override void CalculateBuildingAccordingEnEV(DIN18599Building pBuilding, bool pCalculateAccordingToEnEV16)
        {
            // Errors and warnings are switched off only for the EnEV09 calculation and are
            // switched back on right after it.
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
            // The navigator arrives as object and is cast with as, so a non-IBeldeRenBase value
            // reaches the calculation as null.
            m_Calculator = new Supplement2CalculationEnEV09(theAdditionalInterfaces, pNav as IBeldeRenBase);
        }
    }
}
