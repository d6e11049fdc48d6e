using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using CyvaNo;

namespace AlveRel
{
    public partial class Supplement3DataMapping : IAlveRel
    {
        /// <summary>
        /// fcd is the report model being filled, and fce is the building calculation read from.
        /// </summary>
        Supplement3Project fcd;
        DIN18599Building fce;

        /// <summary>
        /// Scales annual energy results. COP and expenditure ratios are computed from the unscaled
        /// values.
        /// </summary>
        float fcf;  //final energy correction factor
    }
}
