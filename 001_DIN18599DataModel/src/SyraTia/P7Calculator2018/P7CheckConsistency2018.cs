using DIN18599DataModel;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P7Cooling;
using BeldeRen;
using DIN18599P7Calculator;

namespace SyraTia.P7Calculator2018
{
    /// <summary>
    /// Summary description for P7CheckConsistency2018.
    /// </summary>
    internal class P7CheckConsistency2018 : P7CheckConsistency
    {
        //--------------------------------------------------------------
        public P7CheckConsistency2018(AdditionalInterfaces pAdditionalIF) : base(pAdditionalIF) { }
   }
}
