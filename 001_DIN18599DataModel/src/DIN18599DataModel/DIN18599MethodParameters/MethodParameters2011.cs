using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using DIN18599DataModel.P0GeneralModel;


namespace DIN18599DataModel.DIN18599MethodParameters
{
    /// <summary>
    /// Methodenparameter nach DIN V 18599:2011.
    /// </summary>
    public class MethodParameters2011 : MethodParameters
    {


        /// <summary>
        /// Konstruktor von Klasse MethodParameters2011
        /// </summary>
        public MethodParameters2011(BeldeRen.AdditionalInterfaces theAdditionalInterfaces) : base(theAdditionalInterfaces)
        {

            // Methodenparameter fuer die Nutzungsrandbedingungen
            this.theCalculatorsAndAdditionalInterfaces.theP10MethodParameters = new P10MethodParameters2011(this.theCalculatorsAndAdditionalInterfaces);
        }

    }
}
