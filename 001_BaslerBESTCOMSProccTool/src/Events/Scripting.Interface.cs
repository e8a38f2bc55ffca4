using System;
using System.Windows.Forms;

namespace Basler.BESTCOMSPro.ccTool.Events
{
    /// <summary>
    /// An instance of this class is passed with the FileDialog notification event.
    /// </summary>
    public class FileDialogArgs
    {
        /// <summary>
        /// Left null until a handler fills it in after the dialog closes.
        /// </summary>
        string _fileName;
        string _filter;
        string _title;
        /// <summary>
        /// Not set by either constructor, so it starts at 0 until a handler assigns it.
        /// </summary>
        int _filterIndex;
        DialogResult _result;
        bool _overwritePrompt;
        bool _checkPathExists;

        /// <summary>
        /// Constructs an instance of this class.
        /// </summary>
        /// <param name="Filter">The file type filter that the dialog should use.</param>
        /// <param name="Title">The window title for the dialog box.</param>
        /// <param name="overwritePrompt">Whether dialog will prompt for confirmation if the user types a file name that already exists (only relevant for Save File dialogs).</param>
        /// <param name="checkPathExists">If true, the dialog box displays a warning if the user specifies a path that does not exist.</param>
        internal FileDialogArgs(string Filter, string Title, bool overwritePrompt, bool checkPathExists)
        {
            _filter = Filter;
            _title = Title;
            // Abort marks the dialog as not yet answered until a handler sets Result.
            _result = DialogResult.Abort;
            _overwritePrompt = overwritePrompt;
            _checkPathExists = checkPathExists;
        }

        /// <summary>
        /// Constructs an instance of this class. The OverwritePrompt and CheckPathExists properties are set to true.
        /// </summary>
        /// <param name="Filter">The file type filter that the dialog should use.</param>
        /// <param name="Title">The window title for the dialog box.</param>
        internal FileDialogArgs(string Filter, string Title)
        {
            _filter = Filter;
            _title = Title;
            _result = DialogResult.Abort;
            // This overload always enables both checks; use the other constructor to turn them
            // off.
            _overwritePrompt = true;
            _checkPathExists = true;
        }
    
        /// <summary>
        /// The name of the file that the user selected in the dialog.
        /// </summary>
        public string FileName
        {
            get { return _fileName; }
            set { _fileName = value; }
        }

        /// <summary>
        /// The filter specified when this instance was created.
        /// </summary>
        public string Filter
        {
            get { return _filter; }
            set { _filter = value; }
        }

        /// <summary>
        /// The index of the selected filter.
        /// </summary>
        public int FilterIndex
        {
            get { return _filterIndex; }
            set { _filterIndex = value; }
        }

        /// <summary>
        /// The window title specified when this instance was created.
        /// </summary>
        public string Title
        {
            get { return _title; }
            set { _title = value; }
        }

        /// <summary>
        /// The response from the dialog box telling what button the user clicked (either OK or Cancel).
        /// </summary>
        public DialogResult Result
        {
            get { return _result; }
            set { _result = value; }
        }

        /// <summary>
        /// The overwritePrompt value specified when this instance was created.
        /// </summary>
        public bool OverwritePrompt 
        { 
            get{return _overwritePrompt;}
            set{_overwritePrompt = value;}
        }

        /// <summary>
        /// The checkPathExists value specified when this instance was created.
        /// </summary>
        public bool CheckPathExists
        {
            get{return _checkPathExists;}
            set{_checkPathExists = value;}
        }
    }

    /// <summary>
    /// An instance of this class is passed to the Message Box notification event.
    /// </summary>
    public class MessageBoxEventArgs
    {
        string _prompt;
        /// <summary>
        /// Typed as Enum so any enum can be passed; the constructors below supply MessageBoxButtons
        /// and MessageBoxIcon values, and handlers must cast back to those types.
        /// </summary>
        Enum _buttons;
        Enum _icon;
        /// <summary>
        /// Not set by any constructor, so it holds the default DialogResult.None until a handler
        /// assigns the answer.
        /// </summary>
        DialogResult _result;
        /// <summary>
        /// Defaults to false; no constructor sets it.
        /// </summary>
        bool _isModal;

        /// <summary>
        /// Constructs an instance of this class.
        /// </summary>
        /// <param name="prompt">The message box display text.</param>
        /// <param name="buttons">The message box display buttons.</param>
        /// <param name="icon">The message box display icon.</param>
        internal MessageBoxEventArgs(string prompt, Enum buttons, Enum icon)
        {
            _prompt = prompt;
            _buttons = buttons;
            _icon = icon;
        }

        /// <summary>
        /// Constructs an instance of this class. Icon type will be Icon.Information.
        /// </summary>
        /// <param name="prompt">The message box display text.</param>
        /// <param name="buttons">The message box display buttons.</param>
        internal MessageBoxEventArgs(string prompt, Enum buttons)
        {
            _prompt = prompt;
            _buttons = buttons;
            // Asterisk is the Information icon in MessageBoxIcon, matching the summary above.
            _icon = MessageBoxIcon.Asterisk;
        }

        /// <summary>
        /// Constructs an instance of this class. Button type will be Buttons.OK, icon type will be Icon.Information.
        /// </summary>
        /// <param name="prompt">The message box display text.</param>
        internal MessageBoxEventArgs (string prompt)
        {
            _prompt = prompt;
            _buttons = MessageBoxButtons.OK;
            _icon = MessageBoxIcon.Asterisk;
        }

        /// <summary>
        /// The message box display text.
        /// </summary>
        public string Prompt
        {
            get { return _prompt; }
            set { _prompt = value; }
        }

        /// <summary>
        /// The message box display buttons.
        /// </summary>
        public Enum Buttons
        {
            get { return _buttons; }
            set { _buttons = value; }
        }

        /// <summary>
        /// The message box display icon.
        /// </summary>
        public Enum Icon 
        {
            get { return _icon; }
            set { _icon = value; }
        }

        /// <summary>
        /// The message box's return value after it is closed.
        /// </summary>
        public DialogResult Result
        {
            get { return _result; }
            set { _result = value; }
        }

        /// <summary>
        /// Whether the message box should be shown as modal.
        /// </summary>
        public bool IsModal 
        { 
            get { return _isModal; }
            set { _isModal = value; }
        }
    }

    /// <summary>
    /// An event that passes a config file (BCF) name.
    /// </summary>
    public class ConfigFileEventArgs : System.EventArgs
    {
        string _fileName;

        /// <summary>
        /// Constructs a ConfigFileEventArgs instance.
        /// </summary>
        /// <param name="fileName">The name of the BCF file.</param>
        internal ConfigFileEventArgs(string fileName)
        {
            _fileName = fileName;
        }

        /// <summary>
        /// The name of the BCF file.
        /// </summary>
        public string FileName
        {
            get { return _fileName; }
            set { _fileName = value; }
        }
    }

    /// <summary>
    /// An event that passes a config file (BCF) name.
    /// <para>It also has a settable Cancel property.</para>
    /// </summary>
    public class CancelConfigFileEventArgs : ConfigFileEventArgs
    {
        /// <summary>
        /// Starts false so the event proceeds unless a handler sets Cancel.
        /// </summary>
        bool _cancelled;

        /// <summary>
        /// Constructs a CancelConfigFileEventArgs instance.
        /// </summary>
        /// <param name="fileName">The name of the BCF file.</param>
        internal CancelConfigFileEventArgs(string fileName) : base(fileName)
        {
            _cancelled = false;
        }

        /// <summary>
        /// If true, the related event is cancelled; otherwise the event proceeds.
        /// </summary>
        public bool Cancel
        {
            get { return _cancelled; }
            set { _cancelled = value; }
        }
    }
}
