namespace DIN18599DataModel.P0GeneralModel {
    /// <summary>
    /// Summed areas and volumes of a group of zones (see P0BuildingAreaAndVolume). Like its
    /// holder it is a result object and not marked Serializable.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class P0AreaAndVolume {
        /// <summary>net floor area A_NGF [m²]</summary>
        public float fA_NGF { get; set; } = 0.0F;
        /// <summary>living area A_Wfl [m²]</summary>
        public float fA_Wfl { get; set; } = 0.0F;
        /// <summary>total envelope area [m²]</summary>
        public float fA_tot { get; set; } = 0.0F;
        /// <summary>net volume V [m³]</summary>
        public float fV { get; set; } = 0.0F;
        /// <summary>gross volume V_e [m³]</summary>
        public float fV_e { get; set; } = 0.0F;

        public P0AreaAndVolume () {

        }
        /// <summary>
        /// Sets all sums back to 0 before they are added up again.
        /// </summary>
        public void Reset () {
            this.fA_NGF = 0.0F;
            this.fA_Wfl = 0.0F;
            this.fA_tot = 0.0F;
            this.fV = 0.0F;
            this.fV_e = 0.0F;
        }
    }
}
