/*
 * Declares key, mouse, assignment-confirmation and text events for a drawing view. Each event is
 * paired with a protected raise method that forwards its arguments to the current subscribers, and
 * raising one with no subscribers does nothing. Key and mouse subscribers get the sender and
 * Windows Forms event args, confirmation subscribers get the args object, and status and
 * cursor-coordinate subscribers get a single string.
 */
using System.CodeDom.Compiler;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Summary description for DrawViewEvents
    /// </summary>
    internal class DrawViewEvents
    {
        #region Constructors/Destructor

        internal DrawViewEvents()
        {
        }

        #endregion

        // Methods
        public void OnKeyDown(uint nChar, uint nRepCnt, uint nFlags)
        {
        }

        public void OnKeyUp(uint nChar, uint nRepCnt, uint nFlags)
        {
        }

        #region Events

        // Events
        public event KeyHandler KeyDown;

        /// <summary>
        /// Raises KeyDown event.
        /// </summary>
        protected void raise_KeyDown(object sender, KeyEventArgs e)
        {
            // The delegate is copied to a local before the null check, so a subscriber removed on
            // another thread between the check and the call cannot leave a null to invoke. The
            // other raise methods use the same pattern.
            KeyHandler handler = KeyDown;
            if (handler != null)
            {
                handler(sender, e);
            }
        }

        public event KeyHandler KeyUp;

        /// <summary>
        /// Raises KeyUp event.
        /// </summary>
        protected void raise_KeyUp(object sender, KeyEventArgs e)
        {
            KeyHandler handler = KeyUp;
            if (handler != null)
            {
                handler(sender, e);
            }
        }

        public event MouseHandler MouseDown;

        /// <summary>
        /// Raises MouseDown event.
        /// </summary>
        protected void raise_MouseDown(object sender, MouseEventArgs e)
        {
            MouseHandler handler = MouseDown;
            if (handler != null)
            {
                handler(sender, e);
            }
        }

        public event MouseHandler MouseMove;

        protected void raise_MouseMove(object sender, MouseEventArgs e)
        {
            MouseHandler handler = MouseMove;
            if (handler != null)
            {
                handler(sender, e);
            }
        }

        public event MouseHandler MouseUp;

        protected void raise_MouseUp(object sender, MouseEventArgs e)
        {
            MouseHandler handler = MouseUp;
            if (handler != null)
            {
                handler(sender, e);
            }
        }

        public event ConfirmAssignmentHandler OnConfirmAssignment;

        /// <summary>
        /// Every handler receives the same args object. A Cancel or ShowInFuture value set by one
        /// handler is therefore visible to later handlers and to the caller after this returns.
        /// </summary>
        protected void raise_OnConfirmAssignment(object sender, ConfirmAssignmentEventArgs args)
        {
            ConfirmAssignmentHandler handler = OnConfirmAssignment;
            if (handler != null)
            {
                handler(sender, args);
            }
        }

        public event SendTextHandler OnUpdateStatusMessage;

        protected void raise_OnUpdateStatusMessage(string message)
        {
            SendTextHandler handler = OnUpdateStatusMessage;
            if (handler != null)
            {
                handler(message);
            }
        }

        public event SendTextHandler OnUpdateCursorCoordinates;

        /// <summary>
        /// The coordinates arrive already formatted as text; this method does no formatting of its
        /// own.
        /// </summary>
        protected void raise_OnUpdateCursorCoordinates(string message)
        {
            SendTextHandler handler = OnUpdateCursorCoordinates;
            if (handler != null)
            {
                handler(message);
            }
        }
        #endregion
    }

}
