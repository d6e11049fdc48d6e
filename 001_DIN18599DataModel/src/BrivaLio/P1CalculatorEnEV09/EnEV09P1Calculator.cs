/*
 * Specializes the base P1 calculator by installing its own consistency checker, fixing the primary
 * energy factor for electrical energy sources at 2.6 and leaving every other source to the base
 * lookup. It also reports that additional electricity demand is not considered, and its zone-level
 * hook for adding that demand does nothing.
 */
namespace BrivaLio.P1CalculatorEnEV09
{
    internal class EnEV09P1Calculator :
        DIN18599P1Calculator.P1Calculator
    {
        /// <summary>
        /// The checker is assigned after the base constructor has run, using the same two interface
        /// sets.
        /// </summary>
        public
        EnEV09P1Calculator( BeldeRen.AdditionalInterfaces pAdditionalInterfaces,
            BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces)
            : base( pAdditionalInterfaces, pCalculatorsInterfaces )
        {
            // create the consistency checker
            CheckConsistency = new P1CheckConsistencyEnEV09(pAdditionalInterfaces, pCalculatorsInterfaces);
        }

        protected internal override
        float
        GetPrimaryEnergyFactor( DIN18599DataModel.P0GeneralModel.DIN18599Building 
                                pBuilding,
                                DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource
                                pESrc,
                                DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfPrimaryEnergyFactor
                                pTypeOfPrimaryEnergyFactor)
        {
            // The category is stored as an int, so the enum is cast for the comparison.
            if (pESrc.enumCategory == (int)DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical)
            {
                // Building and factor type are ignored here: every electrical source gets 2.6.
                return 2.6f;
            }
            else
            {
                // Non-electrical sources get the base result with all three arguments passed
                // unchanged.
                return base.GetPrimaryEnergyFactor( pBuilding, 
                                                    pESrc, 
                                                    pTypeOfPrimaryEnergyFactor );
            }
        }

        internal override 
        bool 
        ConsiderAdditionalElectricityDemand(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            return false;
        }

        /// <summary>
        /// An empty body means no extra electrical demand is added for any zone.
        /// </summary>
        protected internal override
        void
        AddUpAdditionalElectricalPowerDemand(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding,
                                             DIN18599DataModel.P0GeneralModel.P0Zone pZone)
        {
        }
    }
}
