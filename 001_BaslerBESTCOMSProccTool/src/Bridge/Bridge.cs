namespace Basler.BESTCOMSPro.ccTool.Bridge
{
    using System;
    using Basler.BESTCOMSPro.ccTool;
    using Basler.BESTCOMSPro.ccTool.App;
    using Basler.BESTCOMSPro.ccTool.Data;
    using Basler.BESTCOMSPro.ccTool.Events;
    using Basler.BESTCOMSPro.ccTool.Factories;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using Basler.BESTCOMSPro.Communications;
    using Basler.BESTCOMSPro.ccTool.Protocols;
    using System.Xml.Serialization;
    using Basler.BESTCOMSPro.DataLibrary;
    using Basler.BESTCOMSPro.DataLibrary.Msg;
    using Basler.BESTCOMSPro.Utilities;
    using System.Windows;
    using Basler.BESTCOMSPro;

    public partial class Bridge : IDisposable
    {

        private string _deviceDatabase;
        private string _applicationDatabase;
        private ApplicationInfo _appInfo;
        internal Bridge() {
            // AppInfo is created lazily on first read, so it stays null until something asks for
            // it.
            _appInfo = null;
        }      
        public ApplicationInfo AppInfo
        {
            get
            {
                // Not locked, so two threads reading AppInfo for the first time at once could each
                // create an instance.
                if (_appInfo == null)
                {
                    _appInfo = new ApplicationInfo();
                }
                return _appInfo;
            }
        }

        #region Events



        /// <summary> Notify to display message in message box. </summary>
        public event ShowMessageHandler OnDisplayMessage;


        /// <summary> Notify to add information to the log file. </summary>
        public event AddEventToLogHandler OnAddEventToLog;


        /// <summary> Notify to process a command from Native Code. </summary>
        public event ProcessCommandHandler OnProcessCommand;

        /// <summary> Notify when Logic Assignment changed. </summary>
        public event AssignmentChangedHandler OnAssignmentChanged;


        /// <summary> Notify to show a message box. </summary>
        public event ShowMessageBoxHandler OnShowMessageBox;


        /// <summary> Notify to open file dialog. </summary>
        public event OpenFileDialogHandler OnOpenFileDialog;

        /// <summary> Notify to show a Save dialog. </summary>
        public event SaveFileDialogHandler OnSaveFileDialog;


        /// <summary> The event State Change. </summary>
        public event StateChangeHandler OnStateChange;


        /// <summary> Notify to refresh display. </summary>
        public event RefreshDisplayHandler OnRefreshDisplay;


        /// <summary> Notify when security level is changed. </summary>
        public event SecurityLevelChangedHandler OnSecurityLevelChanged;

        /// <summary>
        /// Raised by ClosePlugin; does nothing when nobody has subscribed.
        /// </summary>
        public event ClosePluginHandler OnClosePlugin;


        /// <summary> Instructs the plug-in to invoke the configure blocks dialog. </summary>
        public event InvokeConfigureBlocksHandler OnInvokeConfigureBlocksDialog;
        /// <summary> Notify when new events.  </summary>
        public event NewEventsHandler OnNewEvents;
        /// <summary>
        /// Raised by NotifyNewAlarms with no arguments; subscribers fetch the alarm data
        /// themselves.
        /// </summary>
        public event NewAlarmsHandler OnNewAlarms;
        /// <summary>
        /// One event for both directions: HaltStatusCheck passes false and ResumeStatusCheck passes
        /// true.
        /// </summary>
        public event EnableStatusCheckHandler OnEnableStatusCheck;
        public event EventHandler<CancelConfigFileEventArgs> BeforeSaveConfigFile;
        public event EventHandler<ConfigFileEventArgs> AfterSaveConfigFile;
        public event EventHandler<CancelConfigFileEventArgs> BeforeOpenConfigFile;
        public event EventHandler<ConfigFileEventArgs> AfterOpenConfigFile;
        #endregion
        #region Engine to GUI methods

        /// <summary>  Show Message to display in message box. </summary>
        /// <param name="stringID">The string id.</param>
        /// <param name="nType">The message box type.</param>
        public DlgResult ShowMessageBox(int stringID, uint nType)
        {
            // The third argument is always 1 when this overload is used.
            return ShowMessageBox(stringID, nType, 1);
        }       

        public void NotifyAssignmentChanged()
        {
            // Copying the event into a local before the null check means a handler removed on
            // another thread between the check and the call cannot cause a null invocation.
            AssignmentChangedHandler handler = OnAssignmentChanged;
            if (handler != null)
            {
                handler();
            }
        }

        /// <summary> Notify State Change. </summary>
        public void NotifyStateChanged(ControllerState newState)
        {
            // Subscribers receive a fresh ControllerState built from the device state rather than
            // the instance passed in.
            ControllerState arg = new ControllerState(newState.State);
            StateChangeHandler handler = OnStateChange;
            if (handler != null)
            {
                handler(arg);
            }
        }

        
        /// <summary> Notify Refresh Display. </summary>
        public void RefreshDisplay()
        {
            RefreshDisplayHandler handler = OnRefreshDisplay;
            if (handler != null)
            {
                handler();
            }
        }
                
        /// <summary>
        /// Passes the new level to subscribers unchanged; no range check is made here.
        /// </summary>
        public void UpdateSecurityLevel(int newSecurityLevel)
        {
            SecurityLevelChangedHandler handler = (SecurityLevelChangedHandler)OnSecurityLevelChanged;
            if (handler != null)
            {
                handler(newSecurityLevel);
            }
        }

        /// <summary>
        ///   Closes the plugin.
        /// </summary>
        public void ClosePlugin()
        {
            ClosePluginHandler onClosePlugin;
            onClosePlugin = OnClosePlugin;
            if ( onClosePlugin != null )
            {
                onClosePlugin();
            }
        }

        /// <summary>
        ///   Instructs the PlugIn to invoke the configure blocks dialog.
        /// </summary>
        public void InvokeConfigureBlocksDialog()
        {
            InvokeConfigureBlocksHandler handler;
            handler = OnInvokeConfigureBlocksDialog;
            if ( handler != null )
            {
                handler();
            }
        }
        /// <summary>
        /// Notify new events.
        /// </summary>
        /// <param name="attnCount">
        /// The number of attention events
        /// </param>
        public void NotifyNewEvents(int attnCount)
        {
            NewEventsHandler handler;
            handler = OnNewEvents;
            if ( handler != null )
            {
                handler(attnCount);
            }
        }

        /// <summary>
        /// Notify Alarms Changed
        /// </summary>
        public void NotifyNewAlarms()
        {

            NewAlarmsHandler handler;
            handler = OnNewAlarms;
            if (handler != null)
            {
                handler();
            }
        }

        /// <summary>
        /// Halts status checks
        /// </summary>
        public void HaltStatusCheck()
        {

            EnableStatusCheckHandler handler;
            handler = OnEnableStatusCheck;
            if (handler != null)
            {
                // Every subscriber is told to stop status checks; a matching ResumeStatusCheck
                // call is needed to turn them back on.
                handler(false);
            }
        }

        /// <summary>
        /// Resumes status checks
        /// </summary>
        public void ResumeStatusCheck()
        {

            EnableStatusCheckHandler handler;
            handler = OnEnableStatusCheck;
            if (handler != null)
            {
                handler(true);
            }
        }

        private DlgResult ConvertDialogResult(DialogResult result)
        {
            // Any DialogResult not listed below falls through as IDABORT, so an unmapped result is
            // reported to the engine as an abort.
            DlgResult dr = DlgResult.IDABORT;
            if (result == DialogResult.Abort)
            {
                dr = DlgResult.IDABORT;
            }
            else if (result == DialogResult.Cancel)
            {
                dr = DlgResult.IDCANCEL;
            }
            else if (result == DialogResult.Ignore)
            {
                dr = DlgResult.IDIGNORE;
            }
            else if (result == DialogResult.No)
            {
                dr = DlgResult.IDNO;
            }
            else if (result == DialogResult.None)
            {
                // A dialog closed without a choice (None) is reported as a cancel, not an abort.
                dr = DlgResult.IDCANCEL;
            }
            else if (result == DialogResult.OK)
            {
                dr = DlgResult.IDOK;
            }
            else if (result == DialogResult.Retry)
            {
                dr = DlgResult.IDRETRY;
            }
            else if (result == DialogResult.Yes)
            {
                dr = DlgResult.IDYES;
            }
            return dr;
        }

        #endregion

        #region private methods

        /// <summary> Raises the Before save configuration file event. </summary>
        /// <param name="sender">The event sender.</param>
        /// <param name="e">The CancelConfigFileEventArgs instance containing the event data.</param>
        protected void raise_BeforeSaveConfigFile(object sender, CancelConfigFileEventArgs e)
        {
            // Subscribers may set the cancel flag on e; the caller reads it after this returns to
            // decide whether the save goes ahead.
            EventHandler<CancelConfigFileEventArgs> handler = BeforeSaveConfigFile;

            if (handler != null)
            {
                handler(sender, e);
            }
        }

        /// <summary> Raises the Before open configuration file event. </summary>
        /// <param name="sender">The event sender.</param>
        /// <param name="e">The CancelConfigFileEventArgs instance containing the event data.</param>
        protected void raise_BeforeOpenConfigFile(object sender, CancelConfigFileEventArgs e)
        {
            // Subscribers may set the cancel flag on e; the caller reads it after this returns to
            // decide whether the open goes ahead.
            EventHandler<CancelConfigFileEventArgs> handler = BeforeOpenConfigFile;

            if (handler != null)
            {
                handler(sender, e);
            }
        }

        /// <summary> Raises the After open configuration file event. </summary>
        /// <param name="sender">The event sender.</param>
        /// <param name="e">The ConfigFileEventArgs instance containing the event data.</param>
        protected void raise_AfterOpenConfigFile(object sender, ConfigFileEventArgs e)
        {
            EventHandler<ConfigFileEventArgs> handler = AfterOpenConfigFile;

            if (handler != null)
            {
                handler(sender, e);
            }
        }

        /// <summary> Raises the After save configuration file event. </summary>
        /// <param name="sender">The event sender.</param>
        /// <param name="e">The ConfigFileEventArgs instance containing the event data.</param>
        protected void raise_AfterSaveConfigFile(object sender, ConfigFileEventArgs e)
        {
            EventHandler<ConfigFileEventArgs> handler = AfterSaveConfigFile;

            if (handler != null)
            {
                handler(sender, e);
            }
        }
        #endregion

        #region IDisposable Members

        private void DisposeManaged()
        {
            // Only an AppInfo that was actually created is disposed; if AppInfo was never read
            // there is nothing to release.
            ApplicationInfo appInfo = _appInfo;
            if (appInfo != null)
            {
                // The cast is checked at run time, so nothing is disposed if ApplicationInfo does
                // not implement IDisposable.
                IDisposable disposable = appInfo as IDisposable;
                if (disposable != null)
                {
                    disposable.Dispose();
                }
            }
        }

        /// <summary>
        /// The flag is marshalled as a one-byte boolean. Only the true (managed) path does any work
        /// here.
        /// </summary>
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                DisposeManaged();
            }
        }

        public void Dispose()
        {
            // SuppressFinalize follows the managed dispose so a finalizer does not repeat the
            // cleanup.
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion

    }
}
