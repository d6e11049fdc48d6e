/*
 * Adds a SafeCast extension returning a nullable's value, or the given default when empty.
 */
using System;

namespace CyvaNo
{
    public static class ExtensionNullable
    {
        public static T SafeCast<T>(this Nullable<T> t, T defaultValue = default(T))
                             where T : struct
        {
            return (t.HasValue) ? t.Value : defaultValue;
        }
    }
}
