/*
 * Carries a request to confirm an assignment to event handlers. It holds an optional message to
 * show, a Cancel flag a handler sets to refuse, and a ShowInFuture flag. Both constructors start
 * with Cancel false and ShowInFuture true; the parameterless one leaves DisplayMessage null.
 */
using System.Runtime.InteropServices;
using System.ComponentModel;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Summary description for ConfirmAssignmentEventArgs
    /// </summary>
    public class ConfirmAssignmentEventArgs : CancelEventArgs
    {
        #region Private Data
        private bool _cancel;
        private bool _showInFuture;
        private string _displayMessage;
        #endregion

        #region Constructors/Destructor

        internal ConfirmAssignmentEventArgs(string message)
        {
            this._cancel = false;
            this._showInFuture = true;
            this._displayMessage = message;
        }

        internal ConfirmAssignmentEventArgs()
        {
            this._cancel = false;
            this._showInFuture = true;
        }
        #endregion

        #region Properties

        /// <summary>
        /// Backed by _cancel, not by the base class's property. Code that holds this object as a
        /// CancelEventArgs reference reads and writes a separate value.
        /// </summary>
        public bool Cancel
        {
            [return: MarshalAs(UnmanagedType.Bool)]
            get
            {
                return this._cancel;
            }
            [param: MarshalAs(UnmanagedType.Bool)]
            set
            {
                this._cancel = value;
            }
        }

        public bool ShowInFuture
        {
            [return: MarshalAs(UnmanagedType.Bool)]
            get
            {
                return this._showInFuture;
            }
            [param: MarshalAs(UnmanagedType.Bool)]
            set
            {
                this._showInFuture = value;
            }
        }

        public string DisplayMessage
        {
            get
            {
                return this._displayMessage;
            }
            set
            {
                this._displayMessage = value;
            }
        }
        #endregion
    }
}
