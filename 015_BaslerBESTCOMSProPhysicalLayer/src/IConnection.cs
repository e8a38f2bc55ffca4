/*
 * Abstract transport that subclasses fill in with read, write, close and status members. It
 * reports text to listeners through two events, which subclasses raise by calling the protected
 * handler methods.
 */
using System;

namespace Basler.BESTCOMSPro.PhysicalLayer
{
    internal abstract class IConnection
    {
        protected const int SLEEP_TIME = 1;
        public delegate void DelMessage(string message);
        protected IConnection() { }

        public abstract int Timeout { get; set; }
        public abstract bool Connected { get; }
        public abstract bool DataAvailable { get; }
        public abstract int AvailableDataAmount { get; }

        public abstract void Close();
        public abstract Boolean Write(byte[] buffer, int offset, int size);
        public abstract int Read(byte[] buffer, int offset, int size);
        public abstract bool LowLevelWrite(byte[] buffer, int offset, int size);
        public abstract int LowLevelRead(byte[] buffer, int offset, int size);

        public event DelMessage ClientMessage;
        public event DelMessage ClientError;

        /// <summary>
        /// Raises ClientMessage only when at least one handler is subscribed. With no subscribers
        /// the message is dropped without error.
        /// </summary>
        protected void MessageHandler(string message)
        {
            if (ClientMessage != null)
                ClientMessage(message);
        }
        /// <summary>
        /// Applies the same subscriber check as MessageHandler, for ClientError.
        /// </summary>
        protected void ErrorHandler(string message)
        {
            if (ClientError != null)
                ClientError(message);
        }

    }
}
