/*
 * Wraps a native ccToolApp pointer and a CFCAdminDoc pointer and exposes configuration, device and
 * view services to managed callers. Helper objects are created lazily on first access and cached
 * in fields: block lists per ConfigType, comment lists, tables, alarms, the job scheduler and its
 * jobs, the bridge and its server connection. Document operations pass _doc to Module1 functions,
 * turn their int results into bool and raise the assignment events on success. Bridge callbacks
 * are forwarded to this object's own events. The expected order is: construct with the app
 * pointer, call CompleteInitialization to submit the background jobs and resume the scheduler,
 * call CheckClose or ClosePlugin to halt tasks, then call Dispose, whose Cleanup unhooks events,
 * disposes the caches and zeroes both pointers.
 */
using System;
using System.Windows.Forms;
using System.Collections.Generic;
using System.Threading;
using System.Runtime.InteropServices;
using Basler.BESTCOMSPro.Communications;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.Bridge;
using Basler.BESTCOMSPro.ccTool.Events;
using Basler.BESTCOMSPro.ccTool.Jobs;
using Microsoft.VisualC;
using Basler.BESTCOMSPro.DataLibrary;
using System.Diagnostics;
using Basler.BESTCOMSPro.ccTool.TelecommReport;
using Basler.BESTCOMSPro.ccTool.ComtradeViewer;
using System.IO;
using Basler.ConfigSettings.PackageTools;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Represents the domain application object that is exposed via the ccTool.pla interface
    /// </summary>
    public partial class Domain : IDomain, IDisposable
    {
        #region [Definitions]

        private static string RTM_BLOCK = "RTM";
        private static string AUTO_TUNE_BLOCK = "AUTOTUNE";

        #endregion

        #region [Instance Variables]

        /// <summary>
        /// Stored by the constructor and reset to a null pointer in Cleanup; no shown method reads
        /// it.
        /// </summary>
        private unsafe ccToolApp* _app;          // Pointer to the C++ ccToolApp object
        /// <summary>
        /// Every Module1 call in this class receives this pointer, either directly or through
        /// GetDocument. Cleanup zeroes it, so after disposal GetDocument returns null and
        /// CurrentControllerState reports NotConnected.
        /// </summary>
        private unsafe CFCAdminDoc* _doc;        // Pointer to the C++ administration document

        private IConnection _connection;         // Used to get direct access to communications
        private Bridge.Bridge _bridge;                // Bridge to the COM bridge
        private Bridge.Connection _srv;               // Server connection to the bridge

        /// <summary>
        /// Created on first use of TablesList and disposed in Cleanup.
        /// </summary>
        private TableList _tablesList;           // Table objects
        /// <summary>
        /// Holds at most one BlockList per ConfigType, filled on demand by get_BlockList and
        /// PurchaseBlocks. Cleanup disposes every value and sets the dictionary to null, so
        /// get_BlockList throws NullReferenceException after disposal.
        /// </summary>
        private Dictionary<ConfigType, BlockList> _blockListDictionary; // List of protection block objects
        private AlarmList _alarmList;            // List of all alarms
        private string _userInitials;            // User initials entered and stored by the Validation utility

        private string _fileConfigName;          // Name of the file configuration active in BESTlogic instance

        private Scheduler _scheduler;            // Run background task to communicate with device
        private ReadAllPortsJob _ramRefreshJob;  // Job object to refresh the RAM configuration from the device
        private UploadControllerStateTask _controllerStateTask;     // Task to watch for changes in the device state
        /// <summary>
        /// Maps a host window handle to its view wrapper so that each window gets one wrapper,
        /// reused on later requests. ReleaseDiagramView removes entries from this map and from the
        /// navigation map below.
        /// </summary>
        private Dictionary<IntPtr, IDiagramViewWrapper> _diagramList;         // List of diagram objects keyed by the window handle
        private Dictionary<IntPtr, IDiagramViewWrapper> _navigationViewList;  // List of navigation views keyed by the window handle

        private DataLoggers _dataLoggers;        // Collection of data logger objects
        private EventRecorders _eventRecorders;      // Collection of event recorder objects

        /// <summary>
        /// Created lazily by ReadSelectedPortsTask or CompleteInitialization, halted in StopTasks
        /// and disposed in Cleanup.
        /// </summary>
        private Basler.BESTCOMSPro.ccTool.Jobs.ReadMeteringPorts _selectedPortsJob;

        private BlockFactory _blockFactory;      // Contains rules and methods to create new block objects

        private Attentions _attentions;              // Keeps the list of newly generated alarms and attentions

        private Alarms _alarms;                  // Processes and handles the alarms in the system
        private List<string> _supportedLanguages;     // List of supported file languages

        private bool _alarmsDbReady = false;         // for faster alarm list loading from dll

        // Common lists
        private CommentList _fileCommentBlockCollection;        // Comment block objects from a file
        /// <summary>
        /// The three comment lists are created on demand by the CommentBlockList indexer, one per
        /// File, RAM and FLASH configuration, and are disposed in Cleanup.
        /// </summary>
        private CommentList _ramCommentBlockCollection;         // Comment block objects from RAM
        private CommentList _flashCommentBlockCollection;       // Comment block objects from FLASH

        #endregion

        #region [Events]

        #region AppEvents
        /// <summary>
        /// Most of these events are raised by a private or internal wrapper method further down,
        /// which first checks for subscribers. Those wrappers also serve as handlers for the
        /// matching bridge events, so a bridge callback reaches this object's subscribers through
        /// them.
        /// </summary>
        public event ShowMessageHandler OnDisplayMessage;
        public event AddEventToLogHandler OnAddEventToLog;
        public event ProcessCommandHandler OnProcessCommand;
        public event AssignmentChangedHandler OnAssignmentChanged;
        public event BlockAssignmentChangedHandler OnBlockAssignmentChanged;
        public event PortAssignmentChangedHandler OnPortAssignmentChanged;
        public event ShowMessageBoxHandler OnShowMessageBox;
        public event OpenFileDialogHandler OnOpenFileDialog;
        public event SaveFileDialogHandler OnSaveFileDialog;
        public event StateChangeHandler OnStateChange;
        public event RefreshDisplayHandler OnRefreshDisplay;
        public event SecurityLevelChangedHandler OnSecurityLevelChanged;
        public event ClosePluginHandler OnClosePlugin;
        public event InvokeConfigureBlocksHandler OnInvokeConfigureBlocksDialog;
        public event NewEventsHandler OnNewEvents;
        public event NewAlarmsHandler OnNewAlarms;
        public event EventHandler<CancelConfigFileEventArgs> BeforeSaveConfigFile ;
        public event EventHandler<ConfigFileEventArgs> AfterSaveConfigFile;
        public event EventHandler<CancelConfigFileEventArgs> BeforeOpenConfigFile;
        public event EventHandler<ConfigFileEventArgs> AfterOpenConfigFile;
        public event ConfigFileChangedHandler OnConfigFileChanged;
        #endregion

        #endregion

        #region [Constructors]

        /// <summary>
        /// Keeps the native application pointer, creates the empty block-list dictionary and leaves
        /// every cached helper null so that its accessor builds it on first use.
        /// </summary>
        unsafe internal Domain(ccToolApp* app)
            : base()
        {
            _app = app;
            _blockListDictionary = new Dictionary<ConfigType, BlockList>();
            _scheduler = null;
            _ramRefreshJob = null;
            _controllerStateTask = null;
            _dataLoggers = null;
            _eventRecorders = null;
            _selectedPortsJob = null;
            _blockFactory = null;
            _attentions = null;
            _alarms = null;
            _supportedLanguages = null;
            _alarmsDbReady = false;

            // Called last, after every field above has its starting value, so Initialize sees the
            // block-list dictionary already created.
            Initialize();
        }

        #endregion

        #region [Destructors]

        /// <summary>
        /// The single teardown path, shared by explicit disposal and finalization.
        /// </summary>
        private void InternalDispose()
        {
            Cleanup();
        }

        // Finalizer
        // ************
        ~Domain()
        {
            Dispose(false);
        }

        /// <summary>
        /// Both branches call InternalDispose, so the finalizer and an explicit Dispose run the
        /// same Cleanup. The U1 marshaling passes the flag to native callers as a one-byte bool.
        /// </summary>
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                // Explicit dispose
                InternalDispose();
            }
            else
            {
                // Finalizer cleanup
                InternalDispose();
            }

        }

        /// <summary>
        /// Suppressing finalization after Cleanup stops the finalizer from running the teardown a
        /// second time on the same object.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion

        #region [Public Methods]

        /// <summary>
        /// Release View by Window's Handle from pool 
        /// </summary>
        /// <param name="view"></param>
        internal void ReleaseDiagramView(IDiagramViewWrapper view)
        {
            // A null view is ignored. Any other view is cast to DiagramViewWrapper to read its
            // Handle, so a different IDiagramViewWrapper implementation throws
            // InvalidCastException. The handle is removed from both maps because the same window
            // could have been registered as a diagram or as a navigation view.
            if (view != null)
            {
                if (_diagramList != null && _diagramList.ContainsKey(((DiagramViewWrapper)view).Handle))
                {
                    _diagramList.Remove(((DiagramViewWrapper)view).Handle);
                }
                if (_navigationViewList != null && _navigationViewList.ContainsKey(((DiagramViewWrapper)view).Handle))
                {
                    _navigationViewList.Remove(((DiagramViewWrapper)view).Handle);
                }
            }
        }


        /// <summary>
        /// Retrieve a refernece to the bridge.
        /// </summary>
        /// <returns>Bridge object</returns>
        internal Bridge.Bridge GetBridge()
        {
                // Creates the bridge on first call and returns the same instance afterwards.
                // GetServer and CompleteInitialization also rely on this field, and Cleanup
                // disposes it and sets it to null.
                if (_bridge == null)
                    _bridge = new Bridge.Bridge();

            return _bridge;
        }

        #region [Event Wrapper Methods]

        /// <summary>
        /// Display the message in the message area.
        /// </summary>
        /// <param name="message"></param>
        internal void DisplayMessage(string message)
        {
            // Does nothing when there are no subscribers. It is also the handler attached to the
            // bridge's OnDisplayMessage event.
            if (OnDisplayMessage != null)
            {
                OnDisplayMessage(message);
            }
        }

        /// <summary>
        /// Write the message to the global event log.
        /// </summary>
        /// <param name="message"></param>
        internal void LogEvent(string message)
        {
            // Adds a timestamp in the current culture's long time format. For example, "Connected"
            // at 3:04:05 PM is logged as "3:04:05 PM - Connected". The message goes to EventUtils
            // and does not raise OnAddEventToLog.
            DateTime now = DateTime.Now;
            EventUtils.AddEventToEventLog(string.Format("{0} - {1}", now.ToLongTimeString(), message));
        }


        /// <summary>
        /// Retrieve or create a DiagramView for the block.
        /// </summary>
        /// <param name="type">Configuration type</param>
        /// <param name="hwnd">Window handle of the container window for hosting the view</param>
        /// <returns>Diagram view</returns>
        public IDiagramViewWrapper GetDiagramView(ConfigType type, IntPtr hwnd)
        {
            // Views are cached by window handle only. A second call with the same hwnd returns the
            // first view even if type differs, and a different hwnd with the same type creates a
            // separate wrapper. _diagramList must exist, because TryGetValue on the null left by
            // Cleanup throws.
            IDiagramViewWrapper view = null;
            if(!_diagramList.TryGetValue(hwnd, out view))
            {
                view = new DiagramViewWrapper(this, type, hwnd, DrawingViewMode.DiagramView);
                _diagramList.Add(hwnd, view);
                Trace.WriteLine(String.Format("Create DiagramView for {0}", type.ToString()));
            } 

            return view;
        }

        /// <summary>
        /// Also the handler for the bridge's OnAssignmentChanged. The copy methods and
        /// SaveConfigFileAs raise OnAssignmentChanged directly rather than through this wrapper.
        /// </summary>
        internal void NotifyAssignmentChanged()
        {
            if (this.OnAssignmentChanged != null)
            {
                this.OnAssignmentChanged();
            }
        }

        /// <summary>
        /// The copy methods raise this event with an empty block name, and RemoveBlock raises it
        /// with the name it was given.
        /// </summary>
        internal void NotifyBlockAssignmentChanged(string blockName)
        {
            if (this.OnBlockAssignmentChanged != null)
            {
                this.OnBlockAssignmentChanged(blockName);
            }
        }

        internal void NotifyPortAssignmentChanged(string blockName, string portName)
        {
            if (this.OnPortAssignmentChanged != null)
            {
                this.OnPortAssignmentChanged(blockName, portName);
            }
        }


        /// <summary>
        /// Lazily builds a single factory bound to this domain. Cleanup disposes it, and the next
        /// access builds a new one.
        /// </summary>
        internal BlockFactory BlockFactory
        {
            get
            {
                if (_blockFactory == null)
                {
                    _blockFactory = new BlockFactory(this);
                }

                return _blockFactory;
            }
        }

        /// <summary>
        /// Display a message box to the user
        /// </summary>
        /// <param name="args"></param>
        internal void ShowMessageBox(MessageBoxEventArgs args)
        {
            // Also the target of the bridge's OnShowMessageBox event. The args object is handed to
            // subscribers as it is.
            if (this.OnShowMessageBox != null)
            {
                this.OnShowMessageBox(args);
            }
        }

        /// <summary>
        /// Returns a pointer to the BESTlogic document.
        /// </summary>
        /// <returns>Admin Doc pointer</returns>
        public virtual unsafe CFCAdminDoc* GetDocument()
        {
            // Returns the raw native pointer without any check. It is virtual, so an override
            // changes the pointer seen by the methods that call GetDocument instead of using _doc.
            return _doc;
        }

        /// <summary>
        /// Communications connection object
        /// </summary>
        public virtual IConnection Connection
        {
            // Replacing the connection does not rebuild the cached bridge server. GetServer keeps
            // the connection that _srv was created with until Cleanup clears it.
            get
            {
                return _connection;
            }
            set
            {
                _connection = value;
            }
        }

        /// <summary>
        /// Returns the Scheduler object that is configured during startup.  If the scheduler is
        /// not configured, it will be automatically initialized during this call.
        /// </summary>
        public Scheduler JobScheduler
        {
            // Returns the same scheduler that CompleteInitialization, Reload and UpdateStatusCheck
            // use, because they all create it into this one field only when it is null.
            get
            {
                if (_scheduler == null)
                {
                    _scheduler = Scheduler.Initialize();
                }
                return _scheduler;
            }
        }

        /// <summary>
        /// Returns the Scheduler job the RAM refresh jobs
        /// </summary>
        public ReadAllPortsJob RamRefreshTask
        {
            // This is the same instance that CompleteInitialization runs once and then submits. If
            // it is accessed after Cleanup has nulled the field, a new job is created that has not
            // been submitted.
            get
            {
                if (_ramRefreshJob == null)
                {
                    _ramRefreshJob = new ReadAllPortsJob(this);
                }

                return _ramRefreshJob;
            }
        }

        /// <summary>
        /// Returns the job to refresh metering ports
        /// </summary>
        public ReadMeteringPorts ReadSelectedPortsTask
        {
            // This is the metering job that CompleteInitialization submits to the scheduler and
            // StopTasks halts.
            get
            {
                if (_selectedPortsJob == null)
                    _selectedPortsJob = new ReadMeteringPorts(this);

                return _selectedPortsJob;
            }
        }


        /// <summary>
        /// Indicate if the domain is only configured to work with file configurations
        /// </summary>
        public bool ConfigFileOnly
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                // The result is true only when both conditions hold. For example, a File
                // connection whose command is anything other than OpenViewInCfc gives false.
                // _connection must be set, or this throws.
                bool fileOnly = false;
                if(_connection.ConnectionParms.ConnectionMethod == ConnectionMethod.File &&
                   _connection.ConnectionParms.ConnectionCommand == ConnectionCommand.OpenViewInCfc)
                    fileOnly = true;

                return fileOnly;
            }
        }

        /// <summary>
        /// Provides access to the user defined names
        /// </summary>
        public UserDefinitionsList UserDefinitions
        {
            // Each access returns a new list bound to this domain, so nothing stored on one
            // returned instance is shared with the next.
            get
            {
                return new UserDefinitionsList(this);
            }
        }

        public Attentions Attentions
        {
            get
            {
                // Created once and kept until Cleanup disposes it.
                if (_attentions == null)
                {
                    _attentions = new Attentions(this);
                }

                return _attentions;
            }
        }

        public TableList TablesList
        {
            get
            {
                if (_tablesList == null)
                {
                    _tablesList = new TableList(this);
                }

                return _tablesList;
            }
        }


        /// <summary>
        /// Returns the list of protection blocks in the configuration or active block.
        /// </summary>
        /// <param name="type">Indicates which configuration type to use</param>
        /// <returns>List of protection block objects in configuration</returns>
        public BlockList get_BlockList(ConfigType type)
        {
            // Creates one BlockList per configuration type on first request and returns that same
            // instance on every later call. PurchaseBlocks fills the LoadFromFile entry the same
            // way.
            BlockList blockList = null;
            if (!_blockListDictionary.TryGetValue(type, out blockList))
            {
                blockList = new BlockList(this, type);
                _blockListDictionary.Add(type, blockList);
            }

            return blockList;
        }

        /// <summary>
        /// Returns the protection blocks in the device flash memory.  This method
        /// allows the caller to find information about blocks regardless of the 
        /// configuration that is loaded.
        /// </summary>
        public BlockList BlockList
        {
            // Despite the summary, this returns the cached LoadFromFile list, the same instance as
            // get_BlockList(ConfigType.LoadFromFile). StopTasks and RemoveBlock use the same list.
            get
            {

                //The active protection block list will be invalid unless
                //the redundant RAM blocks have valid settings and the RAM
                //blocks don't have unlogic defined.
                return get_BlockList(ConfigType.LoadFromFile);

            }
        }

        public ProductInfo ProductInfo
        {
            get
            {
                // Each access builds a new ProductInfo bound to this domain.
                return new ProductInfo(this);
            }
        }


        /// <summary>
        /// Return the current control state this is active
        /// </summary>
        public unsafe ControllerState CurrentControllerState
        {
            // Locks on this object while it reads the document pointer and the state. If the
            // document pointer is null, the result stays NotConnected.
            get
            {
                CFCAdminDoc* doc;
                ControllerState state = new ControllerState(DeviceState.NotConnected);
                System.Threading.Monitor.Enter(this);
                try
                {
                    DeviceState deviceState = DeviceState.NotConnected;

                    doc = _doc;
                    if (doc != null)
                    {
                        // Reads a 32-bit int at byte offset 648 of the native document and casts
                        // it to DeviceState. SetControllerState reads the same offset and passes
                        // it to the native request as the current value.
                        deviceState = (DeviceState)(*(int*)((byte*)doc + 648));
                    }

                    state = new ControllerState(deviceState);
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }

                return state;
            }
        }

        public Alarms Alarms
        {
            get
            {
                // CompleteInitialization also creates this object when it is missing, and both
                // paths fill the same field, so every caller gets one shared Alarms instance.
                if (_alarms == null)
                {
                    _alarms = new Alarms(this);
                }
                return _alarms;
            }
        }

        /// <summary>
        /// Provide access to the security setup 
        /// </summary>
        public Security Security
        {
            get
            {
                // A new Security object on every access.
                return new Security(this);
            }
        }

        public EventRecorders get_EventRecorders(ConfigType config)
        {
            // There is one shared recorder collection for every configuration. Each call
            // overwrites its Context.Configuration, so the instance reflects the last type
            // requested. For example, get_EventRecorders(ConfigType.RAM) followed by the
            // EventRecorders property leaves it set to File.
            if (_eventRecorders == null)
            {
                _eventRecorders = new EventRecorders(this, config);
            }

            _eventRecorders.Context.Configuration = config;

            return _eventRecorders;
        }

        public EventRecorders EventRecorders
        {
            get
            {
                // Every access resets the shared collection's configuration to File.
                return get_EventRecorders(ConfigType.File);
            }
        }

        /// <summary>
        /// Provide access to the configuration list and change settings
        /// </summary>
        public ConfigList ConfigurationList
        {
            get
            {
                // A new list on every access, bound to this domain.
                return new ConfigList(this);
            }
        }

        public DataLoggers get_DataLoggerBlocks(ConfigType config)
        {
            // Uses the same single-instance pattern as get_EventRecorders. The shared logger
            // collection's Context.Configuration is overwritten with the type passed on each call.
            if (_dataLoggers == null)
            {
                _dataLoggers = new DataLoggers(this, config);
            }

            _dataLoggers.Context.Configuration = config;

            return _dataLoggers;
        }

        public DataLoggers DataLoggerBlocks
        {
            get
            {
                // Resets the shared logger collection to the File configuration on every access.
                return get_DataLoggerBlocks(ConfigType.File);
            }
        }

        /// <summary>
        /// For faster alarm read from dll
        /// </summary>
        public bool AlarmsDbReady
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                // A plain flag with no side effects. The U1 attributes marshal it as a one-byte
                // bool for native callers.
                return _alarmsDbReady;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                _alarmsDbReady = value;
            }
        }

        /// <summary>
        /// IndexerName exposes this indexer under the name CommentBlockList to other languages and
        /// to interop. File, RAM and FLASH each get one lazily created list.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("CommentBlockList")]
        public CommentList this[ConfigType type]
        {
            get
            {
                switch (type)
                {
                    case ConfigType.File:
                        if (_fileCommentBlockCollection == null)
                        {
                            _fileCommentBlockCollection = new CommentList(this, ConfigType.File);
                        }
                        return _fileCommentBlockCollection;
                    case ConfigType.RAM:
                        if (_ramCommentBlockCollection == null)
                        {
                            _ramCommentBlockCollection = new CommentList(this, ConfigType.RAM);
                        }
                        return _ramCommentBlockCollection;
                    case ConfigType.FLASH:
                        if (_flashCommentBlockCollection == null)
                        {
                            _flashCommentBlockCollection = new CommentList(this, ConfigType.FLASH);
                        }
                        return _flashCommentBlockCollection;
                    default:
                        // Any other type, for example ConfigType.LoadFromFile, gets null rather
                        // than a list, so callers must check the result.
                        return null;
                        
                }
            }
        }
        #endregion

        public virtual Bridge.Connection GetServer()
        {
            // Built only on the first call, from the connection current at that moment, and
            // returned unchanged until Cleanup disposes it.
            if (_srv == null)
            {

                    _srv = new Bridge.Connection(_connection);

                    if (_bridge == null)
                        _bridge = new Bridge.Bridge();

                    // Write verification is copied from the bridge's application info once, when
                    // the server is created. A later change to that setting is not applied to the
                    // cached server.
                    _srv.SetWriteVerification(_bridge.AppInfo.GetWriteVerification());
            }

            return _srv;
        }

        public void CompleteInitialization()
        {
            // Meant to run once after construction. Each call creates a new controller state task
            // and adds another NotifyNewEvents subscription to the bridge.
            Utils.LogVerbose("Domain::CompleteInitialization");

            // Start the status/read job
            if (_ramRefreshJob == null)
            {
                _ramRefreshJob = new ReadAllPortsJob(this);
            }

            // First job is always submitted to do the initial refresh
            _ramRefreshJob.RunOnce();

            if (_ramRefreshJob == null)
            {
                _ramRefreshJob = new ReadAllPortsJob(this);
            }

            // The job that has just run once is the one handed to the scheduler below, the same
            // instance RamRefreshTask returns.
            ReadAllPortsJob job = _ramRefreshJob;
            if(_scheduler == null)
            {
                _scheduler = Scheduler.Initialize();
            }

            // Submit the job to the Scheduler
            _scheduler.SubmitJob(job);

            // Start the attentions/alarms task to check status on an interval
            _controllerStateTask = new UploadControllerStateTask(this);
            // Alarm notifications from the task re-raise this object's OnNewAlarms. Cleanup
            // removes this subscription before it disposes the task.
            _controllerStateTask.OnNewAlarms += new NewAlarmsHandler(NotifyNewAlarms);
            // The alarms' task reads the device's alarm log while the device executes.
            if (_alarms == null) _alarms = new Alarms(this);
            // The controller state task's passes tell of the device's attentions through the bridge.
            GetBridge().OnNewEvents += new NewEventsHandler(NotifyNewEvents);

            if(_scheduler == null)
            {
                _scheduler = Scheduler.Initialize();
            }

            // This task is submitted at AboveNormal priority. The RAM refresh job and the metering
            // job are submitted without a priority argument.
            _scheduler.SubmitJob(_controllerStateTask, Scheduler.JobPriorityLevels.AboveNormal);

            // Start the reader job to refresh the open metering views
            if (this._selectedPortsJob == null)
                this._selectedPortsJob = new ReadMeteringPorts(this);

            ReadMeteringPorts readPortsJob = this._selectedPortsJob;
            if(_scheduler == null)
            {
                _scheduler = Scheduler.Initialize();
            }

            // The metering job is the third job submitted. All three are in place before the
            // scheduler is resumed below.
            _scheduler.SubmitJob(readPortsJob);

            if(_scheduler == null)
            {
                _scheduler = Scheduler.Initialize();
            }

            // Resume the scheduler that started paused during initialization
            _scheduler.ResumeScheduler();
        }


        /// <summary>
        /// Navigation views are cached by window handle like diagram views. A new one reuses the
        /// wrapped draw view of the diagram view for the same type, so both panes show one drawing.
        /// </summary>
        public unsafe IDiagramViewWrapper GetNavigationView(ConfigType type, IntPtr hwnd)
        {
            IDiagramViewWrapper view = null;
            if (!_navigationViewList.TryGetValue(hwnd, out view))
            {
                IDiagramViewWrapper dview = GetDiagramView(type);
                if (dview != null)
                    view = new DiagramViewWrapper(this, type, hwnd, DrawingViewMode.NavigationView, 
                                ((DiagramViewWrapper)dview).WrappedDrawView);
                // If no diagram view exists, view stays null and nothing is cached, so a later
                // call tries again.
                if (view != null)
                {
                    _navigationViewList.Add(hwnd, view);
                    Trace.WriteLine(String.Format("Create NavigationView for {0}", type.ToString()));
                }
            }

            return view;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool SaveConfigFile()
        {
            // The native int result becomes a bool, where any non-zero value means success. Unlike
            // SaveConfigFileAs, no event is raised and the connection is not updated.
            return Convert.ToBoolean(Module1.AdminDocSave(_doc));
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool SaveConfigFileAs()
        {
            // Only on success: for a File connection, the new name and path are stored in the
            // connection parameters so later file operations use the renamed file, and
            // OnAssignmentChanged is raised. A failed or cancelled save changes nothing.
            bool retVal = Convert.ToBoolean(Module1.AdminDocSaveAs(_doc));
            if (retVal)
            {
                //Set the Config File Name and Path in connection Parms
                if (this.Connection.ConnectionParms.ConnectionMethod == ConnectionMethod.File)
                    this.Connection.ConnectionParms.FileName = this.FileConfigNamenPath;

                //Broadcast Config Path State Changed
                if( OnAssignmentChanged != null )
                    this.OnAssignmentChanged();
            }

            return retVal;
        }

        public EventsDocument OpenEventRecorderFile(string fileName)
        {
            // Returns null when the document cannot be opened, so callers must check the result.
            // The same contract holds for the other open and import methods below.
            EventsDocument doc = new EventsDocument(this, EventType.EventRecorder);
            if(!doc.OpenDocument(fileName))
            {
                doc = null;
            }
            
            return doc;
        }

        public EventsDocument ImportEventRecorderFile(string fileName)
        {
            // Reads the file through ImportChannelData instead of OpenDocument. As with opening,
            // failure yields null.
            EventsDocument doc = new EventsDocument(this, EventType.EventRecorder);
            if (!doc.ImportChannelData(fileName))
            {
                doc = null;
            }

            return doc;
        }

        public EventsDocument OpenDataLoggerFile(string fileName)
        {
            EventsDocument doc = new EventsDocument(this, EventType.DataLogger);
            if(!doc.OpenDocument(fileName))
            {
                doc = null;
            }

            return doc;
        }

        public EventsDocument ImportDataLoggerFile(string fileName)
        {
            EventsDocument doc = new EventsDocument(this, EventType.DataLogger);
            if (!doc.ImportChannelData(fileName))
            {
                doc = null;
            }

            return doc;
        }

        public BodeEventsDocument OpenSSEPlotFile(string fileName)
        {
            // The SSE variants use BodeEventsDocument with EventType.SSEBlockEvent and otherwise
            // follow the same null-on-failure contract.
            BodeEventsDocument doc = new BodeEventsDocument(this, EventType.SSEBlockEvent);
            if (!doc.OpenDocument(fileName))
            {
                doc = null;
            }
            return doc;
        }

        public BodeEventsDocument ImportSSEPlotFile(string fileName)
        {
            BodeEventsDocument doc = new BodeEventsDocument(this, EventType.SSEBlockEvent);
            if (!doc.ImportChannelData(fileName))
            {
                doc = null;
            }
            return doc;
        }

        #region [Export Methods]

        /// <summary>
        /// Create a utilitiy object to provide extended access to the Active Configuration View
        /// </summary>
        /// <returns></returns>
        public ACTViewUtils GetACTViewUtils()
        {
            // Each export getter in this region returns a new utility object bound to this domain.
            // Nothing is cached, so two calls give independent objects.
            return new ACTViewUtils(this);

        }

        /// <summary>
        /// Create a utilitiy object to provide extended access to the Mainline Configuration View
        /// </summary>
        /// <returns>Object to manage mailne view</returns>
        public IMainlineViewUtils GetMainlineViewUtils()
        {
            return new MainlineViewUtils(this);
        }

        /// <summary>
        /// Create a utility object to provide extended access to the Execution View
        /// </summary>
        /// <returns>Object to manage execution view</returns>
        public ExeViewUtils GetExecutionViewUtils()
        {
            return new ExeViewUtils(this);
        }

        /// <summary>
        /// Create a utility object to provide extended access to the Memory View
        /// </summary>
        /// <returns></returns>
        public MemoryViewController GetMemoryViewController()
        {
            return new MemoryViewController(this);
        }

        /// <summary>
        /// Create a utility object for the metering monitor section within a monitor
        /// </summary>
        /// <param name="monitorName">Monitor name</param>
        /// <returns></returns>
        public MonitorViewUtils GetMonitorUtils(string monitorName)
        {
            return new MonitorViewUtils(this, monitorName);
        }

        public CrossReferenceReport GetCrossReferenceReport()
        {
            return new CrossReferenceReport(this);
        }

        #endregion
        public void ClosePlugin()
        {
            // Background tasks are stopped before OnClosePlugin is raised, so subscribers act
            // after the jobs have been halted. This is also the bridge's OnClosePlugin handler.
            Trace.WriteLine("BESTCOMSPro::ccTool::App::Domain::ClosePlugin");
            StopTasks();
            if(OnClosePlugin != null)
            {
                OnClosePlugin();
            }
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool CheckClose()
        {
            // If the native document refuses to close, the method returns false at once and the
            // background tasks keep running. Otherwise, or when there is no document, the tasks
            // are stopped and true is returned.
            bool retVal = true;

            CFCAdminDoc* doc = _doc;
            if (doc != null)
            {
                retVal = Convert.ToBoolean(Module1.AdminDocCheckClose(doc));   // CheckClose
                if(retVal == false)
                    return retVal;
            }

            StopTasks();

            return retVal;
        }

        public unsafe void Close(System.ComponentModel.CancelEventArgs e)
        {
            Trace.WriteLine("BESTCOMSPro::ccTool::App::Domain::Close");
            // Cancel is cleared only when a document exists. With no document, e keeps whatever
            // value the caller passed in.
            if(_doc != null)
            {
                e.Cancel = false;
                Module1.AdminDocClose(_doc);      // Close
            }
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool CopyRamToFile()
        {
            // Success raises OnBlockAssignmentChanged with an empty block name, then
            // OnAssignmentChanged. A failed copy raises neither event. The four copy methods below
            // follow the same pattern.
            bool retVal = Convert.ToBoolean(Module1.AdminDocCopyRamToFile(_doc, 1));

            if (retVal)
            {
                //Invoke Bespoke Handler
                string blockName = string.Empty;
                if (OnBlockAssignmentChanged != null)
                    OnBlockAssignmentChanged(blockName);

                if (this.OnAssignmentChanged != null)
                    this.OnAssignmentChanged();
            }
            return retVal;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool CopyFlashToFile()
        {
            // Same result handling as CopyRamToFile. Only the native copy call differs.
            bool retVal = Convert.ToBoolean(Module1.AdminDocCopyFlashToFile(_doc));

            if (retVal)
            {
                //Invoke Bespoke Handler
                string blockName = string.Empty;
                if (OnBlockAssignmentChanged != null)
                    OnBlockAssignmentChanged(blockName);

                if (this.OnAssignmentChanged != null)
                    this.OnAssignmentChanged();
            }

            return retVal;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool CopyRamToFlash()
        {
            // Same result handling as CopyRamToFile.
            bool retVal = Convert.ToBoolean(Module1.AdminDocCopyRamToFlash(_doc, 1));

            if (retVal)
            {
                //Invoke Bespoke Handler
                string blockName = string.Empty;
                if (OnBlockAssignmentChanged != null)
                    OnBlockAssignmentChanged(blockName);

                if (this.OnAssignmentChanged != null)
                    this.OnAssignmentChanged();
            }

            return retVal;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool CopyFileToRam()
        {
            // Same result handling as CopyRamToFile.
            bool retVal = Convert.ToBoolean(Module1.AdminDocCopyFileToRam(_doc));

            if (retVal)
            {
                //Invoke Bespoke Handler
                string blockName = string.Empty;
                if (OnBlockAssignmentChanged != null)
                    OnBlockAssignmentChanged(blockName);

                if (this.OnAssignmentChanged != null)
                    this.OnAssignmentChanged();
            }
            return retVal;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool CopyFlashToRam()
        {
            // Same result handling as CopyRamToFile.
            bool retVal = Convert.ToBoolean(Module1.AdminDocCopyFlashToRam(_doc));

            if (retVal)
            {
                //Invoke Bespoke Handler
                string blockName = string.Empty;
                if (OnBlockAssignmentChanged != null)
                    OnBlockAssignmentChanged(blockName);

                if (this.OnAssignmentChanged != null)
                    this.OnAssignmentChanged();
            }

            return retVal;
        }

        public unsafe void ExportUserDefinitions()
        {
            // These import and export calls hand the document to native code and return nothing,
            // and they raise no assignment events.
            Module1.AdminDocExportUserDefinitions(_doc);
        }

        public unsafe void ImportUserDefinitions()
        {
            Module1.AdminDocImportUserDefinitions(_doc);
        }

        public unsafe void ExportUserDescriptions()
        {
            Module1.AdminDocExportUserDescriptions(_doc);
        }

        public unsafe void ImportUserDescriptions()
        {
            Module1.AdminDocImportUserDescriptions(_doc);
        }

        public unsafe void RemoveBlock(string blockName)
        {
            // Looks up the block in the LoadFromFile list and casts it to Block to reach its
            // wrapped native block. A name that is not found skips the native removal.
            Block block = (Block)this.get_BlockList(ConfigType.LoadFromFile).GetBlock(blockName);
            if (block != null)
            {
                Module1.AdminDocRemoveBlock(_doc, block.WrappedBlock);
            }

            // Raised with the requested name even when no block was found or removed.
            if (this.OnBlockAssignmentChanged != null)
                this.OnBlockAssignmentChanged(blockName);
        }

        public unsafe void SetPCSecurity()
        {
            // Passes the document to Module1.dst. Unlike SetSecurityLevel, this raises no security
            // event.
            Module1.dst(_doc);
        }

        public unsafe void SetSecurityLevel()
        {
            // After Module1.dsu, the level read back from the document is pushed to
            // OnSecurityLevelChanged subscribers through UpdateSecurityLevel.
            Module1.dsu(_doc);
            UpdateSecurityLevel(GetSecurityLevel());
        }

        // Set the control state to the specified state
        public unsafe DeviceState SetControllerState(DeviceState state)
        {
            CFCAdminDoc* doc = _doc;
            // Passes the current value read at offset 648 together with the requested state. The
            // returned DeviceState is whatever the native call produces, which need not equal the
            // requested state.
            int controllerState = Module1.AdminDocRequestControllerState(doc, *(int*)((byte*)doc + 648), (int)state);
            return (DeviceState)controllerState;
        }

        public unsafe void SetControllerState()
        {
            // Both parameterless controller-state calls only hand the document to native code and
            // return nothing.
            Module1.AdminDocSetControllerState(_doc);
        }

        public unsafe void SaveControllerState()
        {
            Module1.AdminDocSaveControllerState(_doc);
        }

        // Order the blocks with the specified block number
        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool PurchaseBlock(int blockNumber)
        {
            bool retVal = false;
            // Uses the LoadFromFile list. If no block has that number, the method returns false,
            // but Module1.dtm is still called below.
            IBlock block = get_BlockList(ConfigType.LoadFromFile).FindBlock(blockNumber);
            if (block != null)
            {
                block.PurchaseBlock();
                retVal = true;
            }
            // Called whether or not a block was found.
            Module1.dtm(_doc);
            return retVal;
        }

        // Order all of the blocks in the specified list
        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool PurchaseBlocks(List<string> blockList)
        {
            // Returns true if at least one name matched. An empty list gives false, but
            // Module1.dtm is still called. A null list throws when the loop starts.
            BlockList blocks = null;
            IBlock block = null;

            bool retVal = false;
            foreach (string blockName in blockList)
            {
                // Same lazy creation as get_BlockList. The list is created on the first pass and
                // found by the lookup on every later one.
                if (!this._blockListDictionary.TryGetValue(ConfigType.LoadFromFile, out blocks))
                {
                    blocks = new BlockList(this, ConfigType.LoadFromFile);
                    this._blockListDictionary.Add(ConfigType.LoadFromFile, blocks);
                }

                block = blocks.FindBlock(blockName);
                if (block != null)
                {
                    block.PurchaseBlock();
                    retVal = true;
                }
            }

            Module1.dtm(_doc);
            return retVal;
        }
        // Return the current security level
        public unsafe int GetSecurityLevel()
        {
            // Reads one byte at offset 352 of the native document and widens it, so the result is
            // always from 0 to 255.
            return (int)(*(byte*)((byte*)_doc + 352));
        }

        /// <summary>
        /// Validate the data as a complete file.
        /// </summary>
        /// <param name="errorsOnly">Only process for errors if true, otherwise give full output</param>
        /// <param name="readTables">Read device tables if true</param>
        /// <returns>Validation output string</returns>
        /// <remarks>Note: This will also clear the change flags for individual assignmets, I/O names 
        /// and column names.  This notifies the user that the settings are valid for 
        /// the device.</remarks>
        public string Validate( [MarshalAs(UnmanagedType.U1)] bool errorsOnly, [MarshalAs(UnmanagedType.U1)] bool readTables)
        {
            // Both overloads delegate to the three-argument Validate. The parameterless one uses
            // false for errorsOnly and readTables.
            return Validate(errorsOnly, readTables, 1);
        }

        public string Validate()
        {
            return Validate(false, false, 1);
        }

        /// <summary>
        /// Validate the data as a complete file then verify and resolve changes.
        /// </summary>
        /// <returns>Validation output string</returns>
        public string VerifyResolve()
        {
            // Delegates to the one-argument overload with false.
            return VerifyResolve(false);
        }

        public void ExportMemory()
        {
        }

        public unsafe void SaveInputAssignments()
        {
            // These three assignment calls only pass the document to Module1 and raise no
            // assignment events.
            Module1.AdminDocSaveInputAssignments(_doc);
        }

        public unsafe void ImportInputAssignments()
        {
            Module1.AdminDocImportInputAssignments(_doc);
        }

        public unsafe void ImportNewInputAssignments()
        {
            Module1.AdminDocImportNewInputAssignments(_doc);
        }

        /// <summary>
        /// Imports a monitor from a file.
        /// </summary>
        /// 
        public Monitor ImportMonitor(string filename)
        {
            // Returns a new Monitor built from the file. Failure handling is left to the Monitor
            // constructor.
            return new Monitor(this, filename);
        }

        public void UpdateAssignments(ConfigType config, List<object> assignmentList)
        {
        }

        public unsafe void Reload()
        {
            // Stop background jobs from reading from services while we reload the configuration
            if (_scheduler == null)
            {
                // The scheduler is paused first so background jobs do not read through the
                // services while the configuration is reset.
                _scheduler = Scheduler.Initialize();
            }
            _scheduler.PauseScheduler();

            // Reset the configuration only while disconnected
            if (_connection.ConnectionState == ConnectionState.Disconnected)
            {
                // The reset runs only while disconnected. When connected, this method just pauses
                // and resumes the scheduler.
                Module1.AdminDocResetConfiguration(_doc);
            }

            if(_scheduler == null)
            {
                _scheduler = Scheduler.Initialize();
            }
            _scheduler.ResumeScheduler();
        }

        public unsafe void DoLegacyFirmwareUpload()
        {
            // Uses GetDocument rather than _doc, so an override of that virtual method supplies
            // the pointer here and in CompactRamUserArea.
            Module1.AdminDocLegacyFirmwareUpload(GetDocument());
        }

        public unsafe void CompactRamUserArea()
        {
            Module1.AdminDocCompactUserArea(GetDocument());
        }

        /// <summary>
        /// Read memory from the device.
        /// </summary>
        /// <param name="startAddress">Start address</param>
        /// <param name="byteCount">Number of bytes (rounded up to the next 4 byte increment)</param>
        /// <returns>Return the start of the received memory</returns>
        public virtual DeviceReadData ReadMemory(Int32 startAddress, Int32 byteCount)
        {
            // The signed address is cast to uint, so negative values wrap around. For example, -1
            // becomes 0xFFFFFFFF. Goes through the virtual Connection property.
            return Connection.ReadDevice((uint)startAddress, byteCount);
        }

        public unsafe void SetModifiedState(ConfigType config, [MarshalAs(UnmanagedType.U1)] bool state)
        {
            // File and RAM both set the same native modified flag, with true sent as 1 and false
            // as 0. Other types, such as FLASH and LoadFromFile, are ignored.
            switch (config)
            {
                case ConfigType.File:
                    {
                        Module1.AdminDocSetModifiedFlag(_doc, state == true ? 1 : 0);
                        break;
                    }
                case ConfigType.RAM:
                    {
                        Module1.AdminDocSetModifiedFlag(_doc, state == true ? 1 : 0);
                        break;
                    }
            }
        }
        #endregion

        #region [Private Methods]

        private unsafe void Cleanup()
        {
            // Unsubscribing with a new delegate works because delegate equality compares the
            // target object and the method. Bridge events are detached first so no callback
            // reaches this object while the rest is torn down.
            if (_bridge != null)
            {
                // Unregister bridge events
                _bridge.OnDisplayMessage -= new ShowMessageHandler(DisplayMessage);
                _bridge.OnAddEventToLog -= new AddEventToLogHandler(LogEvent);
                _bridge.OnProcessCommand -= new ProcessCommandHandler(ProcessCommand);
                _bridge.OnAssignmentChanged -= new AssignmentChangedHandler(NotifyAssignmentChanged);
                _bridge.OnShowMessageBox -= new ShowMessageBoxHandler(ShowMessageBox);
                _bridge.OnOpenFileDialog -= new OpenFileDialogHandler(ShowOpenFileDialog);
                _bridge.OnSaveFileDialog -= new SaveFileDialogHandler(ShowSaveFileDialog);
                _bridge.OnStateChange -= new StateChangeHandler(NotifyStateChange);
                _bridge.OnRefreshDisplay -= new RefreshDisplayHandler(RefreshDisplay);
                _bridge.OnSecurityLevelChanged -= new SecurityLevelChangedHandler(UpdateSecurityLevel);
                _bridge.OnClosePlugin -= new ClosePluginHandler(ClosePlugin);
                _bridge.OnInvokeConfigureBlocksDialog -= new InvokeConfigureBlocksHandler(InvokeConfigureBlocksDialog);
                _bridge.OnNewEvents -= new NewEventsHandler(NotifyNewEvents);
                _bridge.OnNewAlarms -= new NewAlarmsHandler(NotifyNewAlarms);
                _bridge.OnEnableStatusCheck -= new EnableStatusCheckHandler(UpdateStatusCheck);
                _bridge.BeforeSaveConfigFile -= new EventHandler<CancelConfigFileEventArgs>(OnBeforeSaveConfigFile);
                _bridge.AfterSaveConfigFile -= new EventHandler<ConfigFileEventArgs>(OnAfterSaveConfigFile);
                _bridge.BeforeOpenConfigFile -= new EventHandler<CancelConfigFileEventArgs>(OnBeforeOpenConfigFile);
                _bridge.AfterOpenConfigFile -= new EventHandler<ConfigFileEventArgs>(OnAfterOpenConfigFile);

                // The bridge is disposed only after every handler has been removed, and the field
                // is set to null so GetBridge would create a new one.
                _bridge.Dispose();
                _bridge = null;
            }

            // The jobs are disposed before the scheduler. Each field is set to null, which makes a
            // second Cleanup skip it.
            if (_ramRefreshJob != null)
            {
                _ramRefreshJob.Dispose();
                _ramRefreshJob = null;
            }

            if (_selectedPortsJob != null)
            {
                this._selectedPortsJob.Dispose();
                _selectedPortsJob = null;
            }

            if (_controllerStateTask != null)
            {
                // Detached before disposal so the disposed task holds no reference back into this
                // domain.
                _controllerStateTask.OnNewAlarms -= new NewAlarmsHandler(NotifyNewAlarms);
                _controllerStateTask.Dispose();
                _controllerStateTask = null;
            }

            if (_scheduler != null)
            {
                // Pausing first stops jobs from being dispatched while the scheduler is being
                // disposed.
                _scheduler.PauseScheduler();
                _scheduler.Dispose();
                _scheduler = null;
            }


            if (_alarms != null)
            {
                _alarms.Dispose();
                _alarms = null;
            }

            if (_attentions != null)
            {
                _attentions.Dispose();
                _attentions = null;
            }

            if (_diagramList != null)
            {
                // The map is cleared, but the view wrappers it held are not disposed individually
                // here.
                _diagramList.Clear();
                IDisposable dispose = _diagramList as IDisposable;
                if (dispose != null)
                {
                    dispose.Dispose();
                }
                _diagramList = null;
            }

            if (_navigationViewList != null)
            {
                _navigationViewList.Clear();
                IDisposable dispose = _navigationViewList as IDisposable;
                if (dispose != null)
                {
                    dispose.Dispose();
                }
                _navigationViewList = null;
            }

            if (_eventRecorders != null)
            {
                _eventRecorders.Dispose();
                _eventRecorders = null;
            }

            if (_dataLoggers != null)
            {
                _dataLoggers.Dispose();
                _dataLoggers = null;
            }


            if (_blockFactory != null)
            {
                _blockFactory.Dispose();
                _blockFactory = null;
            }

            if (_tablesList != null)
            {
                _tablesList.Dispose();
                _tablesList = null;
            }

            if (_blockListDictionary != null)
            {
                // Each cached block list is disposed, and null entries are skipped, before the
                // dictionary is cleared and released.
                foreach (IDisposable blockList in _blockListDictionary.Values)
                {
                    if (blockList != null)
                    {
                        blockList.Dispose();
                    }
                }

                _blockListDictionary.Clear();
                _blockListDictionary = null;
            }

            if (_alarmList != null)
            {
                _alarmList.Dispose();
                _alarmList = null;
            }

            if (_srv != null)
            {
                // The bridge server is disposed only if it implements IDisposable, and the field
                // is always set to null.
                IDisposable srv = _srv as IDisposable;
                if (srv != null)
                {
                    srv.Dispose();
                }
                _srv = null;
            }

            if (_fileCommentBlockCollection != null)
            {
                _fileCommentBlockCollection.Dispose();
                _fileCommentBlockCollection = null;
            }
            if (_flashCommentBlockCollection != null)
            {
                _flashCommentBlockCollection.Dispose();
                _flashCommentBlockCollection = null;
            }
            if (_ramCommentBlockCollection != null)
            {
                _ramCommentBlockCollection.Dispose();
                _ramCommentBlockCollection = null;
            }

            // Zeroing the pointers makes GetDocument return null after teardown, and
            // CurrentControllerState then reports NotConnected.
            _connection = null;

            _app = (ccToolApp*)0;
            _doc = (CFCAdminDoc*)0;
        }


        [return: MarshalAs(UnmanagedType.U1)]
        private bool ExportMonitor(string filename)
        {
            // A thin wrapper over the static Monitor.Export that returns its result unchanged.
            return Monitor.Export(filename);
        }

        // Bridge event handlers

        /// <summary>
        /// Pass the command to an external listener
        /// </summary>
        /// <param name="command">Command that occurred</param>
        /// <param name="message">Message associated with the command</param>
        private void ProcessCommand(BridgeCommand command, string message)
        {
            // Handler for the bridge's OnProcessCommand. It passes the command and message on to
            // OnProcessCommand subscribers, and does nothing when there are none.
            if (OnProcessCommand != null)
            {
                OnProcessCommand(command, message);
            }

        }

        private void ShowOpenFileDialog(FileDialogArgs args)
        {
            // This and the following private wrappers are bridge event handlers. Each forwards its
            // arguments unchanged to the matching public event only when that event has
            // subscribers.
            if (OnOpenFileDialog != null)
            {
                OnOpenFileDialog(args);
            }
        }

        private void ShowSaveFileDialog(FileDialogArgs args)
        {
            if (this.OnSaveFileDialog != null)
            {
                OnSaveFileDialog(args);
            }
        }

        private void NotifyStateChange(ControllerState newState)
        {
            if (OnStateChange != null)
            {
                OnStateChange(newState);
            }
        }

        private void RefreshDisplay()
        {
            if (OnRefreshDisplay != null)
            {
                OnRefreshDisplay();
            }
        }

        private void UpdateSecurityLevel(int newSecurityLevel)
        {
            // Also called by SetSecurityLevel with the level read from the document.
            if (OnSecurityLevelChanged != null)
            {
                OnSecurityLevelChanged(newSecurityLevel);
            }
        }

        private void InvokeConfigureBlocksDialog()
        {
            if (OnInvokeConfigureBlocksDialog != null)
            {
                OnInvokeConfigureBlocksDialog();
            }
        }

        private void NotifyNewEvents(int attnCount)
        {
            // Subscribed to the bridge's OnNewEvents in CompleteInitialization. The attention
            // count is passed through unchanged.
            if (this.OnNewEvents != null)
            {
                this.OnNewEvents(attnCount);
            }
        }

        private void NotifyNewAlarms()
        {
            // Fed by the controller state task's OnNewAlarms subscription made in
            // CompleteInitialization.
            if (this.OnNewAlarms != null)
            {
                this.OnNewAlarms();
            }
        }

        private void StopTasks()
        {
            // Stops the controller task's alarm work, the AutoTune and RTM background tasks, the
            // alarm tasks and the three jobs, then the SSE block. Each step is skipped when its
            // object is absent. CheckClose and ClosePlugin call this.
            if (_controllerStateTask != null)
            {
                _controllerStateTask.StopAlarmsTask();
            }

            //If we have RTM and AutoTune open on close - stop monitoring thier state
            if (this.AutoTuneBlock != null)
                this.AutoTuneBlock.StopBackgroundTask();

            if (this.RTMBlock != null)
                this.RTMBlock.StopBackgroundTask();

            //If the alarms task is running; halt it
            if (_alarms != null)
                _alarms.HaltTasks();

            // Halt additional background jobs
            if (_ramRefreshJob != null)
                _ramRefreshJob.Halt();

            if (_selectedPortsJob != null)
                ((ReadSelectedPortsJob)_selectedPortsJob).Halt();

            // Besides StopAlarmsTask above, the controller state task is halted as a scheduled job
            // here.
            if (_controllerStateTask != null)
                _controllerStateTask.Halt();
            
            //Get the SSE Block
            try
            {
                // The SSE lookup uses the LoadFromFile block list and casts the result to
                // SseBlock. Any exception from the lookup or the stop is logged, so closing goes
                // on.
                IBlock block = this.BlockList.GetBlock("SSE");
                if (block != null)
                {
                    ((SseBlock)block).StopBackgroundTask();
                }
            }
            catch (Exception e)
            {
                Utils.AddExceptionToEventsLog(e, true);
            }
        }

        private void UpdateStatusCheck([MarshalAs(UnmanagedType.U1)] bool enableCheck)
        {
            // Resumes or pauses only the controller state job, by its JobID. _controllerStateTask
            // must already exist, which CompleteInitialization ensures.
            if (enableCheck)
            {
                if (_scheduler == null)
                {
                    _scheduler = Scheduler.Initialize();
                }

                _scheduler.ResumeJob(_controllerStateTask.JobID);
            }
            else
            {
                if (_scheduler == null)
                {
                    _scheduler = Scheduler.Initialize();
                }

                _scheduler.PauseJob(_controllerStateTask.JobID);
            }
        }

        private void OnBeforeOpenConfigFile(object sender, CancelConfigFileEventArgs e)
        {
            // The same CancelConfigFileEventArgs instance is forwarded with this domain as the
            // sender, so a cancel set by a subscriber is visible to the bridge that raised the
            // event.
            if (BeforeOpenConfigFile != null)
            {
                BeforeOpenConfigFile(this, e);
            }
        }

        private void OnAfterOpenConfigFile(object sender, ConfigFileEventArgs e)
        {
            // Forwards the bridge's after-open notification with this domain replacing the bridge
            // as sender.
            if (AfterOpenConfigFile != null)
            {
                AfterOpenConfigFile(this, e);
            }
        }

        private void OnBeforeSaveConfigFile(object sender, CancelConfigFileEventArgs e)
        {
            // Like the open case, a subscriber's change to the shared args is seen by the bridge
            // caller.
            if (this.BeforeSaveConfigFile != null)
            {
                this.BeforeSaveConfigFile(this, e);
            }
        }

        private void OnAfterSaveConfigFile(object sender, ConfigFileEventArgs e)
        {
            // Forwards the bridge's after-save notification with this domain as the sender.
            if (this.AfterSaveConfigFile != null)
            {
                this.AfterSaveConfigFile(this, e);
            }

        }
        #endregion
    }
}
