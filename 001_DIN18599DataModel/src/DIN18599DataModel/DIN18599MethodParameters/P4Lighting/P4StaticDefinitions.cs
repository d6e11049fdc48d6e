using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599MethodParameters.P4Lighting
{
    /// <summary>
    /// Option lists of the monthly daylight redistribution (P4MethodParameters.fny_mth).
    /// </summary>
    [ComVisible(true)]
    public static class P4StaticDefinitions
    {
        /// <summary>
        /// Shading of a fenestration system as P0ShadingSystem.iType holds it; 0 is no shading.
        /// </summary>
        [ComVisible(true)]
        public enum FenestrationShadingType : short
        {
            NoShading = 0,
            WithShadingAndExternalDC = 1,
            WithShadingButoutDC = 2,
            WithoutShadingAndExternalDC = 3
        }
    }
}
