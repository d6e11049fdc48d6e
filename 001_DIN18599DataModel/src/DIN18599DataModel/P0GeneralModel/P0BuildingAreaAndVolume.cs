/*
 * Groups three area-and-volume totals for a building (total, only thermally conditioned, and all
 * conditioned zones), each created with the object, and Reset passes the reset on to all three.
 */
namespace DIN18599DataModel.P0GeneralModel {
    [System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class P0BuildingAreaAndVolume {
        /// <summary>
        /// Each total starts as its own new instance, so Reset can call into all three without any
        /// earlier assignment.
        /// </summary>
        public P0AreaAndVolume AreaVolume_total { get; set; } = new P0AreaAndVolume();
        public P0AreaAndVolume AreaVolume_OnlyThermallyConditioned { get; set; } = new P0AreaAndVolume();
        public P0AreaAndVolume AreaVolume_AllConditionedZones { get; set; } = new P0AreaAndVolume();

        public P0BuildingAreaAndVolume () {

        }
        /// <summary>
        /// Clears the total area and volume and the two conditioned-area totals.
        /// </summary>
        public void Reset () {
            this.AreaVolume_total.Reset ();
            this.AreaVolume_OnlyThermallyConditioned.Reset ();
            this.AreaVolume_AllConditionedZones.Reset ();
        }
    }
}
