namespace DIN18599DataModel.P0GeneralModel {
    /// <summary>
    /// Building automation classes (DIN V 18599-11) for heating and cooling, as values of
    /// DIN18599Enumerations.P0Enums.AutomationClass. Part of the results of the zone and the
    /// building, and an input of the zone (P0Zone.AutomationClassForZone), which is saved with
    /// the zone.
    /// </summary>
    [System.Serializable]
    [System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class P0AutomationClass {
        /// <summary>automation class of the heating (see P0Enums.AutomationClass)</summary>
        public short enumAutomationClassHeating { get; set; } = 0;
        /// <summary>automation class of the cooling (see P0Enums.AutomationClass)</summary>
        public short enumAutomationClassCooling { get; set; } = 0;

        public P0AutomationClass () {

        }
        /// <summary>copy constructor</summary>
        public P0AutomationClass (P0AutomationClass pExistingObject) {
            if (pExistingObject == null)
                return;
            this.enumAutomationClassHeating = pExistingObject.enumAutomationClassHeating;
            this.enumAutomationClassCooling = pExistingObject.enumAutomationClassCooling;
        }
    }
}
