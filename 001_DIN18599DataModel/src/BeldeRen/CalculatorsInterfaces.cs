/*
 * Groups the seven calculator parts in one shared object; each field stays null until the
 * navigator's constructor assigns it.
 */
using DIN18599DataModel;

namespace BeldeRen {
    //General DIN 18599 interfaces
    public class CalculatorsInterfaces {
        /// <summary>
        /// P1 and P2 receive this holder itself when they are built, before the later fields are
        /// set.
        /// </summary>
        public DIN18599P1Calculator.P1Calculator CalculatorP1;

        public DIN18599P2Calculator.P2Calculator CalculatorP2;

        public DIN18599P3Calculator.P3Calculator CalculatorP3;

        public DIN18599P4Calculator.P4Calculator CalculatorP4;

        public DIN18599P58Calculator.P58Calculator CalculatorP58;

        public DIN18599P7Calculator.P7Calculator CalculatorP7;

        public DIN18599P9Calculator.P9Calculator CalculatorP9;

    }
}
