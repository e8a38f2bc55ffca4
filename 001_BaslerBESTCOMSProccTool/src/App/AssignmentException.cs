/*
 * Signals a failed assignment. It is serializable and offers the usual message, inner-exception
 * and deserialization constructors.
 */
using System;
using System.Runtime.Serialization;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Exception type for assignment errors.
    /// </summary>
    [Serializable]
    public class AssignmentException : Exception
    {
        private static string defaultMessage;

        protected AssignmentException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }

        public AssignmentException(string message, Exception inner)
            : base(message, inner)
        {
        }

        public AssignmentException(string message)
            : base(message)
        {
        }

        /// <summary>
        /// defaultMessage is not set anywhere in this class, so it passes null, and Exception then
        /// supplies its own default text.
        /// </summary>
        public AssignmentException()
            : base(defaultMessage)
        {
        }
    }
}
