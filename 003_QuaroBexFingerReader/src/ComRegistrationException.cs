/*
 * Declares an exception type, marked serializable, with two constructors.
 */
using System;

namespace QuaroBex.FingerReader
{
    [Serializable()]
    public class ComRegistrationException : System.Exception
    {
        public ComRegistrationException() : base() {}
    
        /// <summary>
        /// Keeps the given exception as InnerException next to the message.
        /// </summary>
        public ComRegistrationException(string message, System.Exception inner) : base(message, inner) {}
    }
}
