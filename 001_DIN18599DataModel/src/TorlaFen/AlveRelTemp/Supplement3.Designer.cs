namespace TorlaFen.AlveRelTemp
{
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Globalization;
    using System.Resources;

    /// <summary>
    /// A strongly-typed resource class for looking up localized strings.
    /// </summary>
    [GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
    [DebuggerNonUserCode]
    internal class Supplement3
    {
        private static ResourceManager resourceMan;

        private static CultureInfo resourceCulture;

        internal Supplement3()
        {
        }

        /// <summary>
        /// Returns the cached ResourceManager instance used by this class.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        internal static ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                {
                    ResourceManager temp = new ResourceManager("TorlaFen.AlveRelTemp.Supplement3", typeof(Supplement3).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }

        /// <summary>
        /// Overrides the current thread's CurrentUICulture property for all
        /// resource lookups using this strongly typed resource class.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        internal static CultureInfo Culture
        {
            get
            {
                return resourceCulture;
            }
            set
            {
                resourceCulture = value;
            }
        }

        internal static string Daylight_Good
        {
            get
            {
                return ResourceManager.GetString("Daylight_Good", resourceCulture);
            }
        }

        internal static string Daylight_Low
        {
            get
            {
                return ResourceManager.GetString("Daylight_Low", resourceCulture);
            }
        }

        internal static string Daylight_Middle
        {
            get
            {
                return ResourceManager.GetString("Daylight_Middle", resourceCulture);
            }
        }

        internal static string Daylight_None
        {
            get
            {
                return ResourceManager.GetString("Daylight_None", resourceCulture);
            }
        }

        internal static string ModeCalculateC_wirk_DIN_EN_13786
        {
            get
            {
                return ResourceManager.GetString("ModeCalculateC_wirk_DIN_EN_13786", resourceCulture);
            }
        }

        internal static string ModeCalculateC_wirk_Simplified_Heavyweight
        {
            get
            {
                return ResourceManager.GetString("ModeCalculateC_wirk_Simplified_Heavyweight", resourceCulture);
            }
        }

        internal static string ModeCalculateC_wirk_Simplified_Lightweight
        {
            get
            {
                return ResourceManager.GetString("ModeCalculateC_wirk_Simplified_Lightweight", resourceCulture);
            }
        }

        internal static string ModeCalculateC_wirk_Simplified_Middleweight
        {
            get
            {
                return ResourceManager.GetString("ModeCalculateC_wirk_Simplified_Middleweight", resourceCulture);
            }
        }
    }
}
