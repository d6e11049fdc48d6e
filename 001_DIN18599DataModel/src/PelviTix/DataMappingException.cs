/*
 * An exception type that carries a message and can wrap the exception that caused it.
 */
namespace PelviTix
{
    using System;

    public class DataMappingException : System.Exception
    {
        public DataMappingException(String message) : base(message)
        {
        }

        /// <summary>
        /// Passes the cause to the base class so it stays reachable as InnerException.
        /// </summary>
        public DataMappingException(String message, Exception innerException) : base(message, innerException)
        {
        }
    }
}
