/*
 * Adds no parameters of its own; the constructor hands the interfaces object unchanged to the base
 * class.
 */
namespace DIN18599DataModel.DIN18599MethodParameters {
    public class MethodParametersGEG20 : MethodParameters2018 {

        public MethodParametersGEG20(BeldeRen.AdditionalInterfaces theAdditionalInterfaces) : base(theAdditionalInterfaces) {

        }
    }
}
