using DIN18599DataModel.DIN18599EventHandling;
namespace FenraRio
{
    using System.Runtime.InteropServices;

    using DIN18599DataModel.P0GeneralModel;
    using DIN18599DataModel.P1Navigator;
    using BeldeRen;

    /// <summary>
    /// Summary description for Supplement 2 calculator.
    /// </summary>
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    public class Supplement2Calculator
    {
        #region member declaration

        /// <summary>
        /// this is the member variable that holds the reference to the Calculator. 
        /// It is used internally in the public interface
        /// </summary>
        internal FenraRio.Calculation.Supplement2Calculation m_Calculator = null;

        /// <summary>
        /// theAdditionalInterfaces 
        /// </summary>
        internal AdditionalInterfaces theAdditionalInterfaces = new AdditionalInterfaces();

        /// <summary>
        /// theCalculatorsInterfaces
        /// </summary>
        internal CalculatorsInterfaces theCalculatorsInterfaces = new CalculatorsInterfaces();

        #endregion

        #region public constructors
        /// <summary>
        /// Standard constructor for class
        /// </summary>
        public Supplement2Calculator()
        {
            //blank constructor
        }
        #endregion
        #region public functions

        /// <summary>
        /// Init the DIN 18599-2 method
        /// </summary>
        /// <param name="pAdditionalInterfaces">Call by reference to the AdditionalInterfaces class instance</param>
        /// <param name="pCalculatorsInterfaces">Call by reference to the CalculatorsInterfaces class instance</param>
        /// <param name="pNav">The Navigator</param>
        public virtual void InitFenraRio(
            AdditionalInterfaces pAdditionalInterfaces,
            CalculatorsInterfaces pCalculatorsInterfaces,
            object pNav)
        {
            // Replaces the default interface instances created in the field initializers. Errors
            // raised later go through the events of the objects passed in here.
            this.theAdditionalInterfaces = pAdditionalInterfaces;
            this.theCalculatorsInterfaces = pCalculatorsInterfaces;
            // Creates a new calculation each time this is called, so calling it again discards the
            // previous calculator.
            this.m_Calculator = new FenraRio.Calculation.Supplement2Calculation(this.theAdditionalInterfaces, pNav);
        }

        /// <summary>
        /// Calculate DIN 18599-02 Supplement 2 for all new zones. 
        /// The calculation values are stored in the zone class in buildingModel.
        /// </summary>
        /// <param name="pBuilding">The DIN 18599 building instance</param>
        /// <returns>true if method called correctly and the calculation succeeded</returns>
        public bool CalculateSupplement2(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            // Also rejects a null building. Reports through the error event and returns false
            // instead of throwing, so COM callers get a result code.
            if ((pBuilding as P0BaseClass) == null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(
                    (short)ErrorCodes.generalError,
                    "general_error_0001",
                    "Building not set",
                    true);
                return false;
            }
            // Guards against a call before InitFenraRio. Without initialization the calculator
            // reference is still null.
            if (this.m_Calculator == null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(
                    (short)ErrorCodes.generalError,
                    "general_error_0001",
                    "Calculator EnEV 09 not set",
                    true);
                return false;
            }
            // Passes false as the second argument. The result, and the values written into the
            // building's zones, come from the calculation object.
            return this.m_Calculator.CalculateSupplement2(pBuilding,false);
        }

        #endregion
    }
}
