/*
 * Wraps an AutoTune program block: it finds the block's enable, mode and rate inputs and its
 * active and status outputs by name suffix, then reads or writes their values only while the block
 * has a running assignment. For USB connections it creates an AutoTuneTask that reads the device's
 * point buffer in the background. Attach, Detach, GetNextBuffer and Start() pass through to that
 * task and do nothing, or return null, when there is none. Mode changes go through SetMode.
 * Dispose shuts the task down before the I/O wrappers and the base block.
 */
using System;
using System.Collections.Generic;

using Basler.BESTCOMSPro.ccTool.App.AutoTune;
using Basler.BESTCOMSPro.ccTool.Events;
using Basler.BESTCOMSPro.Communications;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App {
  /// <summary>
  /// AutoTune block class.
  /// Setup - Enabled
  /// Task methods - Start(), IsActive(), Mode, Rate, Status, Stop()
  /// </summary>
  public sealed partial class AutoTuneBlock : Block {
    /// <summary>
    /// Stays null unless the connection method is one of the USB kinds, so every method that uses
    /// it checks for null first.
    /// </summary>
    private AutoTuneTask _task;
    private IBlockIO _enableInput;
    private IBlockIO _modeInput;
    private IBlockIO _activeOutput;
    private IBlockIO _rateInput;
    private IBlockIO _statusOutput;
    private List<AutoTunePoint> _currentBuffer = null;
    private static string AUTO_TUNE_BLOCK = "AUTOTUNE";
    /// <summary>
    /// Initialize matches names by case-insensitive suffix, so an input named "X_mode" binds to
    /// _modeInput just as "X_MODE" would.
    /// </summary>
    private static string AUTO_ENABLE = "_ENABLE";
    private static string AUTO_MODE = "_MODE";
    private static string AUTO_ACTIVE = "_ACTIVE";
    private static string AUTO_RATE = "_RATE";
    private static string AUTO_STATUS = "_STATUS";
    /// <summary>
    /// Cached from the running assignment in Initialize; the Enabled setter and SetMode check this
    /// flag instead of re-reading the assignment as the getters do.
    /// </summary>
    private bool _isAssigned;
    private DeviceState _currentState;
    private bool _enabled;
    private AutoTuneMode _mode;

    #region Constructors

    /// <summary>
    /// If Initialize throws, the base block is disposed before the exception propagates, so a
    /// half-built block does not keep its base resources.
    /// </summary>
    internal unsafe AutoTuneBlock(CProgramBlock* block, IDomain domain, ConfigType config) : base(block, domain, config) {
      bool ok = false;
      try {
        Initialize();
        ok = true;
      } finally {
        if (ok == false) {
          base.Dispose(true);
        }
      }
    }

    /// <summary>
    /// Same guarded initialization as the other constructor, without a config argument.
    /// </summary>
    internal unsafe AutoTuneBlock(CProgramBlock* block, IDomain domain) : base(block, domain) {
      bool ok = false;
      try {
        Initialize();
        ok = true;
      } finally {
        if (ok == false) {
          base.Dispose(true);
        }
      }
    }

    #endregion Constructors

    #region Public Methods

    /// <summary>
    /// Stop any background tasks and ensure that the task has stopped before exiting.
    /// </summary>
    internal void StopBackgroundTask() {
      if (_task != null) { 
        // Passing true waits for the worker to finish instead of killing it.
        _task.StopTask(true);
      }
    }

    #endregion Public Methods

    #region Public Properties

    /// <summary>
    /// Reading the value refreshes the cached flag and returns false whenever the block has no
    /// running assignment or no enable input.
    /// </summary>
    internal bool Enabled {
      [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
      get {
        // Reset first so an unassigned block or a missing enable input reports false and also
        // overwrites the cached value.
        _enabled = false;
        if (this.get_IsAssigned(ConfigType.RunningConfig) == true) {
          if (_enableInput != null) {
            int value = _enableInput.GetCurrentValue(ConfigType.RunningConfig).IntegerValue;
            // Any nonzero integer counts as enabled, e.g. 2 gives true.
            _enabled = Convert.ToBoolean(value);
          }
        }
        return _enabled;
      }
      [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
      set {
        // The write is silently skipped here, and the cached _enabled is left unchanged.
        if (_isAssigned == false || _enableInput == null) {
          return;
        }

        try {
          if (value == true) {
            _enableInput.AssignLogicTrue(ConfigType.RunningConfig);
          } else {
            _enableInput.AssignLogicFalse(ConfigType.RunningConfig);
          }
          // Updated only after the assignment call returns; on an AssignmentException the old
          // value stays and the error is logged.
          _enabled  = value;
        } catch (AssignmentException ex) {
          Utils.AddExceptionToEventsLog(ex, true);
        }
      }
    }

    #endregion Public Properties

    #region Internal Methods

    /// <summary>
    /// Start by clearing the AutoTune task buffers.
    /// </summary>
    public void Start() {
      // Only clears the task's point buffers; the device mode is not changed.
      if (_task != null) { 
        _task.ResetBuffers();
      }
    }

    /// <summary>
    /// Start the AutoTune control.
    /// </summary>
    /// <param name="mode">
    /// New AutoTune control mode.
    /// </param>
    /// <param name="statusMessage">
    /// Status message
    /// </param>
    /// <returns>
    /// True, when the AutoTune control is ready to start.
    /// </returns>
    internal bool Start(AutoTuneMode mode, ref string statusMessage) {
      bool started = false;
      // The mode is written only when IsReady accepts it; IsReady can set statusMessage through
      // the ref parameter.
      if (this.IsReady(mode, ref statusMessage) == true) {
        this.SetMode(mode);
        started = true;
      }
      return started;
    }

    /// <summary>
    /// True when active.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal bool IsActive() {
      bool active = false;
      if (this.get_IsAssigned(ConfigType.RunningConfig) == true) {
        if (_activeOutput != null) {
          // The active and status outputs are read from the Settings config, while the inputs are
          // read from RunningConfig.
          active = Convert.ToBoolean(_activeOutput.GetCurrentValue(ConfigType.Settings).IntegerValue);
        }
      }
      return active;
    }

    #endregion Internal Methods

    #region Public Properties

    /// <summary>
    /// Gets the AutoTune mode.
    /// </summary>
    public AutoTuneMode Mode {
      get {
        // When unassigned or without a mode input, the last cached mode is returned, which starts
        // as the enum value zero.
        if (this.get_IsAssigned(ConfigType.RunningConfig) == true) {
          if (_modeInput != null) {
            _mode = (AutoTuneMode)_modeInput.GetCurrentValue(ConfigType.RunningConfig).IntegerValue;
          }
        }
        return _mode;
      }
    }

    /// <summary>
    /// Gets the AutoTune rate.
    /// </summary>
    public ValueType Rate {
      get {
        ValueType value = TimeSpan.FromSeconds(0);
        if (this.get_IsAssigned(ConfigType.RunningConfig) == true) {
          if (_rateInput != null) {
            // The input's integer is taken as milliseconds, e.g. 500 gives 0.5 s; the result is a
            // boxed TimeSpan, zero when unavailable.
            value = TimeSpan.FromMilliseconds(_rateInput.GetCurrentValue(ConfigType.RunningConfig).IntegerValue);
          }
        }
        return value;
      }
    }

    /// <summary>
    /// Gets the AutoTune Status.
    /// </summary>
    public int Status {
      get {
        int value = 0;
        if (this.get_IsAssigned(ConfigType.RunningConfig) == true) {
          if (_statusOutput != null) { 
            value = _statusOutput.GetCurrentValue(ConfigType.Settings).IntegerValue;
          }
        }
        return value;
      }
    }

    /// <summary>
    /// Stop the AutoTune control.
    /// </summary>
    public void Stop() {
      // The task's worker skips buffer reads while the mode is Inactive, so this also pauses data
      // collection.
      SetMode(AutoTuneMode.Inactive);
    }

    /// <summary>
    /// Attach to the AutoTune Task.
    /// </summary>
    /// <param name="context"></param>
    public void Attach(object context) { 
      if (_task != null) { 
        // The task ignores a context that is already attached; its worker polls the device only
        // while at least one context is attached.
        _task.Attach(context);
      }
    }

    /// <summary>
    /// Detach from the AutoTune Task.
    /// </summary>
    /// <param name="context"></param>
    public void Detach(object context) { 
      if (_task != null) {
        _task.Detach(context);
      }
    }

    /// <summary>
    /// Get the next buffer of AutoTunePoint objects.
    /// </summary>
    /// <returns></returns>
    public List<AutoTunePoint> GetNextBuffer() { 
      // Null, not an empty list, when no task exists.
      List<AutoTunePoint> buffer = null;
      if (_task != null) { 
        buffer = _task.GetNextBuffer();
      }
      return buffer;
    }
    #endregion Public Properties

    #region Private Methods

    private unsafe void Initialize() {
      foreach (BlockInput input in get_InputList(true)) {
        if (input == null) {
          continue;
        }

        if (input.Name.EndsWith(AUTO_ENABLE, StringComparison.InvariantCultureIgnoreCase) == true) {
          // A new wrapper is built around the underlying input and tied to this block; Dispose
          // releases it.
          _enableInput = new BlockInput(input.WrappedInput, _domain, this);
        } else if (input.Name.EndsWith(AUTO_MODE, StringComparison.InvariantCultureIgnoreCase) == true) {
          _modeInput = new BlockInput(input.WrappedInput, _domain, this);
        } else if (input.Name.EndsWith(AUTO_RATE, StringComparison.InvariantCultureIgnoreCase) == true) {
          _rateInput = new BlockInput(input.WrappedInput, _domain, this);
        }
      }

      foreach (BlockOutput output in this.OutputList) {
        if (output == null) {
          continue;
        }

        if (output.Name.EndsWith(AUTO_ACTIVE, StringComparison.InvariantCultureIgnoreCase) == true) {
          _activeOutput = new BlockOutput(output.WrappedOutput, _domain, this);
        } else if (output.Name.EndsWith(AUTO_STATUS, StringComparison.InvariantCultureIgnoreCase) == true) {
          _statusOutput = new BlockOutput(output.WrappedOutput, _domain, this);
        } 
      }

      // Verify the state and assignment
      _isAssigned = this.get_IsAssigned(ConfigType.RunningConfig);
      _currentState = ((Domain)_domain).CurrentControllerState.State;

      // Create the task for the supported connection methods.
      switch (((Domain)_domain).Connection.ConnectionParms.ConnectionMethod) {
        case ConnectionMethodEnum.FrontPanelUsb:
        case ConnectionMethodEnum.RearPortUsb:
        case ConnectionMethodEnum.CsmPortUsb:
        case ConnectionMethodEnum.BaslerHubUsb:
          _task = new AutoTuneTask(_domain, this);
          break;
        case ConnectionMethodEnum.CsmPortLan:
        case ConnectionMethodEnum.Dnp3Tcp:
        case ConnectionMethodEnum.GooseUdp:
        case ConnectionMethodEnum.Iec61850Udp:
        case ConnectionMethodEnum.Mirrored:
        case ConnectionMethodEnum.NetworkUdp:
        case ConnectionMethodEnum.SerialUdp:
        case ConnectionMethodEnum.NetworkOverSerial:
        case ConnectionMethodEnum.ModbusTcp:
        case ConnectionMethodEnum.IntraRelayLan:
        case ConnectionMethodEnum.ModbusSerial:
        case ConnectionMethodEnum.BaslerHubCell:
        case ConnectionMethodEnum.None:
        default:
          break;
      }
    }

    /// <summary>
    /// Set the AutoTune controller mode.
    /// </summary>
    /// <param name="mode">
    /// New AutoTune controller mode.
    /// </param>
    private void SetMode(AutoTuneMode mode) {
      // Does nothing when the block was unassigned at construction or has no mode input.
      if (_isAssigned == true && _modeInput != null) {
        try {
          Assignment assignment = _modeInput.get_Assignment(ConfigType.RunningConfig);
          // Skips the write when the assignment already holds the mode, e.g. Stop on an already
          // Inactive block writes nothing.
          if (assignment != null && assignment.Value.IntegerValue != Convert.ToInt32(mode)) {
            int iVal = Convert.ToInt32(mode);
            // The enum's integer is written as a decimal string, read in the input's display base,
            // then pushed to the running config.
            assignment.Update(iVal.ToString(), _modeInput.DisplayBase);
            _modeInput.UpdateAssignment(assignment, ConfigType.RunningConfig);
          }
        } catch (AssignmentException ex) {
          Utils.AddExceptionToEventsLog(ex, true);
        }
      }
    }

    #endregion Private Methods

    #region Block Members

    [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
    protected sealed override void Dispose(bool disposing) {
      if (disposing) {
        try {
          // Put disposable class here..
          if (_task != null) { 
            // Disposed first: AutoTuneTask.Dispose stops a busy worker and waits, so the
            // background loop ends before the inputs it reads through this block are disposed.
            _task.Dispose();
          }

          if (_enableInput != null) {
            (_enableInput as IDisposable)?.Dispose();
          }

          if (_modeInput != null) {
            (_modeInput as IDisposable)?.Dispose();
          }

          if (_rateInput != null) {
            (_rateInput as IDisposable)?.Dispose();
          }

          if (_statusOutput != null) { 
            (_statusOutput as IDisposable)?.Dispose();
          }

          if (_activeOutput != null) {
            (_activeOutput as IDisposable)?.Dispose();
          }

          if (_currentBuffer != null) { 
            foreach (AutoTunePoint pt in _currentBuffer) {
              (pt as IDisposable)?.Dispose();
            }
            (_currentBuffer as IDisposable)?.Dispose();
          }

        } finally {
          // In a finally block so the base block is released even if disposing a child throws.
          base.Dispose(true);
        }
      } else {
        base.Dispose(false);
      }
    }

    #endregion //Block Members
  }
}
