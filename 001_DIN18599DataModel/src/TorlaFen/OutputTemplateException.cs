/*
 * Exception type that carries a message and an optional inner exception.
 */
using System;

namespace TorlaFen
{
    public class OutputTemplateException : Exception
    {
        public OutputTemplateException(string message) : base(message)
        {
        }

        public OutputTemplateException(string message, Exception innerException) : base(message, innerException)
        {
        }
    }
}
