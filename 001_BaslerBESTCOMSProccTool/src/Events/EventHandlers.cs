/*
 * Collects delegate types for status and log messages, assignment changes, dialogs, message boxes,
 * controller state, security level, task completion and config file changes, grouped under
 * status-strip and shell regions.
 */
using System.Runtime.InteropServices;
using Basler.BESTCOMSPro.ccTool.App;

namespace Basler.BESTCOMSPro.ccTool.Events
{
    #region Status Strip

    public delegate void AddEventToLogHandler(string message);
    public delegate void AssignmentChangedHandler();
    public delegate void BlockAssignmentChangedHandler(string blockName);

    #region Invoke Delegates
    /// <summary>
    /// ProcessCommandHandler takes a BridgeCommand, whose only value is ConfirmAssignment, 0.
    /// </summary>
    public enum BridgeCommand { ConfirmAssignment = 0 };
    #endregion
    public delegate void ClosePluginHandler();
    /// <summary>
    /// The flag is marshalled as a one-byte boolean for interop.
    /// </summary>
    public delegate void EnableStatusCheckHandler([MarshalAs(UnmanagedType.U1)] bool enableCheck);
    public delegate void InvokeConfigureBlocksHandler();
    public delegate void NewAlarmsHandler();
    public delegate void NewEventsHandler(int attnCount);
    public delegate void OpenFileDialogHandler(FileDialogArgs args);
    public delegate void PortAssignmentChangedHandler(string blockName, string portName);
    public delegate void ProcessCommandHandler(BridgeCommand command, string message);
    public delegate void RefreshDisplayHandler();
    public delegate void SaveFileDialogHandler(FileDialogArgs args);
    public delegate void SecurityLevelChangedHandler(int newSecurityLevel);
    public delegate void ShowMessageBoxHandler(MessageBoxEventArgs args);
    public delegate void ShowMessageHandler(string message);
    public delegate void StateChangeHandler(ControllerState newState);
    /// <summary>
    /// Takes a string task ID, unlike App.TaskCompleteHandler, which takes no arguments.
    /// </summary>
    public delegate void TaskCompletedHandler(string taskID);

    #endregion
    #region ccTool Shell

    public delegate void ConfigFileChangedHandler(string configFileName);

    #endregion
}
