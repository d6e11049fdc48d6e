/*
 * Declares the contract for a calculator that is initialised, runs a calculation on a building
 * plus a reference building, and exposes its event handling and method parameters.
 */
namespace CalreBex {
    
    
    public interface INavigatorQNG {
        
        bool Init();
        
        int StartCalculationQNG(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.DIN18599Building pReferenceBuilding);
        
        DIN18599DataModel.DIN18599EventHandling.EventHandling GetEventHandling();
        
        /// <summary>
        /// This accepts the IDIN18599EventHandling interface, while GetEventHandling returns the
        /// concrete EventHandling class.
        /// </summary>
        void ReplaceEventHandler(DIN18599DataModel.DIN18599EventHandling.IDIN18599EventHandling pEventHandling);
        
        DIN18599DataModel.DIN18599MethodParameters.MethodParameters GetMethodParameters();
    }
}
