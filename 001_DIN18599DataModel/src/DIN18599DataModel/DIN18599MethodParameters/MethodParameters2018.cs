using BeldeRen;

namespace DIN18599DataModel.DIN18599MethodParameters
{
    /// <summary> Contains all methodparameters that are depended from DIN V 18599 Ver2018.
    /// In addition to the method parmeters in MethodParameters.cs.
    /// This derived class cacsulates theMethodParameters from the Calculator.
    /// The calculators use function form this class to call to method depended function
    /// ==> Each MethodParameters, e.g. 2018 is only within the scope of the calculator 2018!
    /// </summary>
    public class MethodParameters2018 : MethodParameters
    {
        /// <summary> Constructor of 'MethodParameters2018'. Sets the pointer to the
        /// <seealso cref="AdditionalInterfaces"></seealso> struct.
        /// </summary>
        /// <param name="theAdditionalInterfaces">[in,out] If non-null, the additional interfaces.</param>
        public MethodParameters2018(AdditionalInterfaces theAdditionalInterfaces)
            : base(theAdditionalInterfaces)
        {
            // The 2018 P2 and P10 parameter sets are installed here, so any code that reaches them
            // through theCalculatorsAndAdditionalInterfaces sees the 2018 rules, not the base versions.
            theCalculatorsAndAdditionalInterfaces.theP2MethodParameters = new P2HeatingCooling.P2MethodParameters2018(theCalculatorsAndAdditionalInterfaces);
            theCalculatorsAndAdditionalInterfaces.theP10MethodParameters = new P10BoundaryConditions.P10MethodParameters2018(theCalculatorsAndAdditionalInterfaces);
        }

        /// <summary>
        /// The electricity primary energy factor is returned unchanged; this version applies no
        /// correction to the passed value.
        /// </summary>
        public override float GetCurrentPrimaryEnergyFactorForElectricity(float pValue)
        {
            return pValue;
        }
    }
}
