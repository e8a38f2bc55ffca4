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

        /// <summary>
        /// Holds the diagram view's key, mouse, confirmation and status events. The raise methods
        /// copy the delegate first, so a handler removed during the call cannot cause a null
        /// invocation.
        /// </summary>
        internal DrawViewEvents()
        {
        }

        #endregion

        // Methods
        public void OnKeyDown(uint nChar, uint nRepCnt, uint nFlags)
        {
        }

        /// <summary>
        /// Empty, like OnKeyDown. No key event is raised from these methods.
        /// </summary>
        public void OnKeyUp(uint nChar, uint nRepCnt, uint nFlags)
        {
        }

        #region Events

        // Events
        public event KeyHandler KeyDown;

        /// <summary>
        /// Raises KeyDown event.
        /// </summary>
        protected void raise_KeyDown(object value0, KeyEventArgs value1)
        {
            KeyHandler handler = KeyDown;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }

        public event KeyHandler KeyUp;

        /// <summary>
        /// Raises KeyUp event.
        /// </summary>
        protected void raise_KeyUp(object value0, KeyEventArgs value1)
        {
            KeyHandler handler = KeyUp;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }

        public event MouseHandler MouseDown;

        /// <summary>
        /// Raises MouseDown event.
        /// </summary>
        protected void raise_MouseDown(object value0, MouseEventArgs value1)
        {
            MouseHandler handler = MouseDown;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }

        public event MouseHandler MouseMove;

        protected void raise_MouseMove(object value0, MouseEventArgs value1)
        {
            MouseHandler handler = MouseMove;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }

        public event MouseHandler MouseUp;

        protected void raise_MouseUp(object value0, MouseEventArgs value1)
        {
            MouseHandler handler = MouseUp;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }

        public event ConfirmAssignmentHandler OnConfirmAssignment;

        protected void raise_OnConfirmAssignment(object value0, ConfirmAssignmentEventArgs value1)
        {
            ConfirmAssignmentHandler handler = OnConfirmAssignment;
            if (handler != null)
            {
                handler(value0, value1);
            }
        }

        public event SendTextHandler OnUpdateStatusMessage;

        protected void raise_OnUpdateStatusMessage(string value0)
        {
            SendTextHandler handler = OnUpdateStatusMessage;
            if (handler != null)
            {
                handler(value0);
            }
        }

        public event SendTextHandler OnUpdateCursorCoordinates;

        protected void raise_OnUpdateCursorCoordinates(string value0)
        {
            SendTextHandler handler = OnUpdateCursorCoordinates;
            if (handler != null)
            {
                handler(value0);
            }
        }
        #endregion
    }

}
