/*
 * Keeps the additional interfaces given at construction and offers a virtual building consistency
 * check that does nothing here, so subclasses supply any checks.
 */
namespace DIN18599P7Calculator
{
    class P7CheckConsistency
    {
        internal BeldeRen.AdditionalInterfaces theAdditionalInterfaces;

        protected internal P7CheckConsistency(BeldeRen.AdditionalInterfaces pAdditionalInterfaces) 
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }

        protected internal virtual void CheckConsistency(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
        }
    }
}
