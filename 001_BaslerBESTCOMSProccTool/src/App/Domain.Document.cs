/*
 * Domain's settings-document side: Initialize creates a NativeDoc and wires its callbacks (file
 * prompts, messages, save-changes prompts, display refresh, RAM-sent, new events and state
 * changes) to the domain's own event-raising methods, so the document reaches the plug-in only
 * through those events. The Document property resolves the wrapper from the _doc handle on every
 * read, so Initialize has to run before any member that uses Document. Configuration names,
 * opening, validation and reports pass straight through to that document, while the block
 * properties and FindTable read the domain's own lists.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.Engine;
using Basler.BESTCOMSPro.ccTool.Events;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// The rest of Domain: its settings document, the names of its configurations, and the
    /// members the plug-ins call for the settings file, reports and keys.
    /// </summary>
    public partial class Domain
    {
        /// <summary>
        /// Starts empty, so DeviceName reads as an empty string rather than null until something
        /// sets it.
        /// </summary>
        private string _deviceName = string.Empty;

        /// <summary>Makes the settings document of this domain and lists for the views.</summary>
        private unsafe void Initialize()
        {
            // Every Document access below goes through _doc, so _doc must be created before the
            // callbacks are assigned.
            _doc = NativeDoc.Create(_app);
            Document.AskFileName = AskSaveFileName;
            // Error messages get only an OK button, and their result is ignored.
            Document.ShowMessage = text => ShowMessageBox(new MessageBoxEventArgs(text, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error));
            Document.AskSaveChanges = AskSaveChanges;
            Document.AskFile = AskFile;
            Document.RefreshDisplay = RefreshDisplay;
            // A null refresh job is skipped.
            Document.RamSent = () => { if (_ramRefreshJob != null) _ramRefreshJob.Reset(); };
            Document.NewEvents = count => GetBridge().NotifyNewEvents(count);
            Document.StateChanged = state => GetBridge().NotifyStateChanged(new ControllerState(state));
            GetBridge().OnStateChange += new StateChangeHandler(NotifyStateChange);
            _diagramList = new Dictionary<IntPtr, IDiagramViewWrapper>();
            _navigationViewList = new Dictionary<IntPtr, IDiagramViewWrapper>();
        }

        /// <summary>
        /// No wrapper is cached; each read calls NativeDoc.Of on the stored handle again.
        /// </summary>
        private unsafe NativeDoc Document { get { return NativeDoc.Of(_doc); } }

        /// <summary>Asks the plug-in, through the message box event, whether to save the changes.</summary>
        private System.Windows.Forms.DialogResult AskSaveChanges()
        {
            MessageBoxEventArgs args = new MessageBoxEventArgs("Save the changes to the settings file?",
                System.Windows.Forms.MessageBoxButtons.YesNoCancel, System.Windows.Forms.MessageBoxIcon.Question);
            ShowMessageBox(args);
            // The plug-in's answer is read back from args.Result after ShowMessageBox returns.
            return args.Result;
        }

        /// <summary>Asks the plug-in, through the save dialog event, where to save the settings file.</summary>
        private string AskSaveFileName()
        {
            // The .bpf filter comes first; legacy .ccf files come second.
            FileDialogArgs args = new FileDialogArgs("Settings files (*.bpf)|*.bpf|Legacy settings files (*.ccf)|*.ccf", "Save Settings File");
            ShowSaveFileDialog(args);
            // Any result other than OK, such as Cancel, yields null instead of a file name.
            return args.Result == System.Windows.Forms.DialogResult.OK ? args.FileName : null;
        }

        /// <summary>Asks the plug-in, through the save or open dialog event, for a file.</summary>
        private string AskFile(bool save, string filter, string title)
        {
            FileDialogArgs args = new FileDialogArgs(filter, title);
            // The save flag picks the dialog. Either way, null comes back unless the result is OK.
            if (save) ShowSaveFileDialog(args);
            else ShowOpenFileDialog(args);
            return args.Result == System.Windows.Forms.DialogResult.OK ? args.FileName : null;
        }

        public string DeviceName
        {
            get { return _deviceName; }
            set { _deviceName = value; }
        }

        public string Initials
        {
            get { return _userInitials; }
            set { _userInitials = value; }
        }

        /// <summary>
        /// Has the same effect as the Initials setter.
        /// </summary>
        public void SetInitials(string initials)
        {
            _userInitials = initials;
        }

        public DeviceTypes DeviceType
        {
            get { return Document.DeviceType; }
        }

        public AutoTuneBlock AutoTuneBlock
        {
            // Both block properties look in the LoadFromFile block list. The as-cast gives null
            // when the block is missing or is of another type.
            get { return get_BlockList(ConfigType.LoadFromFile).FindBlock(AUTO_TUNE_BLOCK) as AutoTuneBlock; }
        }

        public RTMBlock RTMBlock
        {
            get { return get_BlockList(ConfigType.LoadFromFile).FindBlock(RTM_BLOCK) as RTMBlock; }
        }

        /// <summary>The diagram view opened for a configuration, or null when none is open.</summary>
        public IDiagramViewWrapper GetDiagramView(ConfigType type)
        {
            foreach (IDiagramViewWrapper view in _diagramList.Values)
            {
                // The cast assumes every stored view is a DiagramViewWrapper. The first match in
                // dictionary order is returned.
                if (((DiagramViewWrapper)view).ViewType == type) return view;
            }
            return null;
        }

        /// <summary>The start and end address of a table of the device (0, 0 when it has none).</summary>
        internal static void FindTable(IDomain domain, string name, out int start, out int end)
        {
            // Zeroed first, so an unknown name leaves 0, 0. Null entries are skipped, and the
            // first matching name wins; for entries A(100,199) and B(200,299), "B" gives 200, 299.
            start = end = 0;
            foreach (TableEntry entry in ((Domain)domain).TablesList)
            {
                if (entry != null && entry.Name == name)
                {
                    start = entry.StartAddress;
                    end = entry.EndAddress;
                    return;
                }
            }
        }

        /// <summary>The file a configuration was read from or is saved to.</summary>
        internal string GetFileName(ConfigType config)
        {
            // For File this returns the document's path; for other configurations it returns the
            // configuration name.
            return config == ConfigType.File ? Document.FileName : Document.ConfigName(config);
        }

        public string FileConfigName { get { return Document.ConfigName(ConfigType.File); } }
        public string RamConfigName
        {
            get { return Document.ConfigName(ConfigType.RAM); }
            set { Document.SetConfigName(ConfigType.RAM, value); }
        }
        public string FlashConfigName { get { return Document.ConfigName(ConfigType.FLASH); } }
        /// <summary>
        /// Returns the full file path, unlike FileConfigName, which returns the configuration's
        /// name.
        /// </summary>
        public string FileConfigNamenPath { get { return Document.FileName; } }

        public IEnumerable<string> SupportedLanguages
        {
            get
            {
                // Built lazily: if nothing has filled the list, it holds only the default
                // language.
                if (_supportedLanguages == null)
                {
                    _supportedLanguages = new List<string> { Utils.DEFAULT_LANGUAGE };
                }
                return _supportedLanguages;
            }
        }

        /// <summary>The document keeps no cipher key of its own; see ccTool.Key.</summary>
        public string DesKey { get { return string.Empty; } }
        public string DesIV { get { return string.Empty; } }

        /// <summary>Opens a settings file into the File configuration.</summary>
        public bool OpenConfigFile(string fileName)
        {
            // A handler that cancels makes the method return false before the document is touched.
            CancelConfigFileEventArgs before = new CancelConfigFileEventArgs(fileName);
            OnBeforeOpenConfigFile(this, before);
            if (before.Cancel) return false;

            bool result = Document.Open(fileName);
            if (result)
            {
                // Updated only after a successful open; a failed open keeps the old name and
                // raises neither after-event.
                _fileConfigName = Document.ConfigName(ConfigType.File);
                OnAfterOpenConfigFile(this, new ConfigFileEventArgs(fileName));
                if (OnConfigFileChanged != null) OnConfigFileChanged(fileName);
            }
            return result;
        }

        /// <summary>Names the file the File configuration is saved to.</summary>
        public void AssociateFile(string fileName)
        {
            Document.FileName = fileName;
        }

        /// <summary>
        /// Despite their names, ImportMemoryFromFile copies Flash into File, and CopyMemoryToFile
        /// copies RAM into File.
        /// </summary>
        public void ImportMemoryFromFile()
        {
            CopyFlashToFile();
        }

        public void CopyMemoryToFile()
        {
            CopyRamToFile();
        }

        public string Validate([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool errorsOnly,
                               [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool readTables, int mode)
        {
            // Only errorsOnly reaches the document; readTables and mode have no effect.
            return Document.Validate(errorsOnly);
        }

        public string VerifyResolve([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool readTables)
        {
            // Runs a full validation (errorsOnly false); readTables is not used.
            return Document.Validate(false);
        }

        public string GetConfigurationDifferences(ConfigDiffReportFilters filter)
        {
            // Compares File against RAM only; the filter limits what the report includes.
            return Document.GetDifferences(ConfigType.File, ConfigType.RAM, filter);
        }

        public string GetDetailReport()
        {
            return Document.GetDetailReport();
        }

        public string GetTableStates()
        {
            return Document.GetTableStates();
        }

        public UserAreaInfo GetUserAreaInfo(ConfigType type, bool refresh)
        {
            // Both arguments are ignored, and the document's single user area is returned for
            // every configuration.
            return Document.UserArea;
        }
    }
}
