using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P6ResidentialVentilation;
using BeldeRen;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599P7Calculator;

namespace SyraTia.P7Calculator2018
{
    /// <summary>
    /// Summary description for P7CalculatorGeneration2018.
    /// </summary>
    internal partial class P7CalculatorGeneration2018 : P7CalculatorGeneration
    {
        //--------------------------------------------------------------
        /// <summary>
        /// Constructor for P7CalcGeneration
        /// </summary>
        public P7CalculatorGeneration2018(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces) { }
    }
}
