/*
 * Derives a 2018 calculator that adds nothing to Calculator13370LowerCompletion beyond calling its
 * parameterless constructor.
 */
using DIN18599DataModel.P0GeneralModel;

namespace BeldeRen.DIN13370Calculator
{
    public class Calculator13370LowerCompletion2018 : Calculator13370LowerCompletion
    {
        public Calculator13370LowerCompletion2018() : base()
        {
        }
    }
}
