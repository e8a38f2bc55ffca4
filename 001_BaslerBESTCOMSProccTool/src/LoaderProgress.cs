using System;

namespace Basler.BESTCOMSPro.ccTool
{
    /// <summary>
    /// This class is passed to the call back function to inform the user of
    /// progress in the loading of the application.  It also allows the user
    /// to cancel the loading process.
    /// </summary>
    public class LoaderProgress
    {
        private bool _cancel;
        private LoaderAction _action;
        private LoaderState _state;

        /// <summary>
        /// Loading starts in the connecting, in-progress state, not cancelled.
        /// </summary>
        internal LoaderProgress()
        {
            _cancel = false;
            _action = LoaderAction.Connecting;
            _state = LoaderState.InProgress;
        }

        /// <summary>
        /// A callback sets this to true to ask the loader to stop loading.
        /// </summary>
        public bool Cancel { get { return _cancel; } set { _cancel = value; } }
        public LoaderAction Action { get { return _action; } set { _action = value; } }
        public LoaderState State { get { return _state; } set { _state = value; } }
    }
}
