using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using CyvaNo;

namespace AlveRel
{
    public partial class Supplement3DataMapping : IAlveRel
    {
        /// <summary>
        /// The report model being filled, and the building calculation it is read from.
        /// </summary>
        Supplement3Project reportProject;
        DIN18599Building calculatedBuilding;

        /// <summary>
        /// Scales annual energy results. COP and expenditure ratios are computed from the unscaled
        /// values.
        /// </summary>
        float inverseConditionedArea;  //final energy correction factor
    }
}
