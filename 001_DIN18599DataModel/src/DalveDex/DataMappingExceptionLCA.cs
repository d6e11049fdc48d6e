/*
 * An exception type for data mapping failures, carrying a message and optionally the underlying
 * cause.
 */
using System;

namespace DalveDex
{
    /// <summary>
    /// 数据映射异常
    /// </summary>
    public class DataMappingExceptionLCA : Exception
    {
        public DataMappingExceptionLCA(string message)
            : base(message)
        {
        }

        /// <summary>
        /// Keeps the triggering exception as InnerException for callers.
        /// </summary>
        public DataMappingExceptionLCA(string message, Exception innerException)
            : base(message, innerException)
        {
        }
    }
}
