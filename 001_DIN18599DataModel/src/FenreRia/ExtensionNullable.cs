using System;

namespace FenreRia
{
    public static class ExtensionNullable
    {
        /// <summary>
        /// Returns the value, or defaultValue when there is none. For T being int, for example, the
        /// default is 0.
        /// </summary>
        public static T SafeCast<T>(this Nullable<T> t, T defaultValue =default(T)) where T : struct
        {
            if (t.HasValue == false)
                return defaultValue;
            return t.Value;
        }
    }
}
