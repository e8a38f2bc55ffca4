using System;
using System.Collections.Generic;
using System.Threading;
using Basler.BESTCOMSPro.Communications;
using Basler.BESTCOMSPro.DataLibrary;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.Utilities.Events;
using Basler.BESTCOMSPro.ccTool.Events;

namespace Basler.BESTCOMSPro.ccTool.App.AutoTune {
  public sealed partial class AutoTuneTask : IDisposable {
    private IDomain _domain;
    private IBlock _block;
    private TaskArguments _arguments;
    private AsyncManager<TaskProgress, bool> _manager;
    private IAutoTuneWorker _worker;
    private bool _isAssigned;
    private static string AUTO_HDR = "AUTOTUNE_HDR";
    private DeviceState _currentState;
    private List<object> _contextList;
    private object _lock;

    #region Private Methods

    // Protected implementation of Dispose pattern.
    private void Dispose(bool disposing) { 
      if (disposing) {
        // dispose managed resources

        // Unsubscribe to domain's events.
        ((Domain)_domain).OnStateChange -= new StateChangeHandler(OnStateChanged);
        ((Domain)_domain).OnAssignmentChanged -= new AssignmentChangedHandler(OnAssignmentChanged);

        // clean up task.
        if (_manager != null) {
          _manager.WorkerProgress -= new EventHandler<WorkerProgressEventArgs<TaskProgress>>(WorkerProgress);
          // Stopping and waiting before disposing the manager keeps the worker from running
          // against a disposed manager.
          if (_manager.IsWorkerBusy == true) {
            _manager.StopWorkerAndWait();
            Utils.AddEventForTesting("Stop AutoTune task");
          }
          _manager.Dispose();
        }
        if (_worker != null) { 
          (_worker as IDisposable)?.Dispose();
        }
        if (_arguments != null) { 
          (_arguments as IDisposable)?.Dispose();
        }

        // clean up contexts.
        if (_contextList != null) { 
          _contextList.Clear();
          (_contextList as IDisposable)?.Dispose();
        }

        // clean up lock.
        object lockObj = _lock;
        if (lockObj != null) {
          (lockObj as IDisposable)?.Dispose();
        }
      }
      // Because this class has no unmanaged resources,
      // it doesn't need to implement a finalizer.
    }

    #endregion Private Methods

    #region Internal Methods

    internal void StartTask() { 
      DeviceState currentState = ((Domain)_domain).CurrentControllerState.State;

      // The worker starts only when there is a manager, it is idle and the block has a running
      // assignment; a running worker is never restarted here.
      if (_manager != null && _manager.IsWorkerBusy == false && _isAssigned == true) {
        // Only start the AutoTune task when the controller is online.
        if (currentState == DeviceState.ExecutingApplication || currentState == DeviceState.ExecutingBlocks) { 
          Utils.AddEventForTesting("Start AutoTune task");
          _manager.StartWorker(true);
        }
      }
    }

    /// <summary>
    /// With waitForComplete false the worker is killed rather than asked to stop, so a read in
    /// progress may not finish.
    /// </summary>
    internal void StopTask(bool waitForComplete) {
      if (_manager != null && _manager.IsWorkerBusy == true) {
        if (waitForComplete) { 
          _manager.StopWorkerAndWait();
          Utils.AddEventForTesting("Stop AutoTune task");
        } else {
          Utils.AddEventForTesting("Kill AutoTune task");
          _manager.KillWorker();
        }
      }
    }

    /// <summary>
    /// A context is added at most once; attaching the same object twice needs only one Detach to
    /// remove it.
    /// </summary>
    internal void Attach(object context) {
      lock (_lock) { 
        if (_contextList != null && !_contextList.Contains(context)) {
          _contextList.Add(context);
        }
      }
    }

    internal void Detach(object context) { 
      lock (_lock) {
        if (_contextList != null) { 
          _contextList.Remove(context);
        }
      }
    }

    /// <summary>
    /// The worker polls the device only while this returns true, so at least one attached context
    /// is needed for any reading.
    /// </summary>
    internal bool AttachedContexts() { 
      bool attached = false;
      lock (_lock) {
        if (_contextList != null && _contextList.Count > 0) { 
          attached = true;
        }
      }
      return attached;
    }

    internal List<AutoTunePoint> GetNextBuffer() {
      return _worker.GetNextBuffer();
    }

    internal void ResetBuffers() {
      _worker.ResetBuffers();
    }

    #endregion Internal Methods

    #region Event Handlers

    /// <summary>
    /// Only a change from a non-executing state into ExecutingApplication or ExecutingBlocks starts
    /// the task; switching between those two states does nothing. Any other state stops the worker
    /// and waits.
    /// </summary>
    private void OnStateChanged(ControllerState newState) {
      if (_currentState != newState.State) {
        switch (newState.State) {
          case DeviceState.ExecutingApplication:
          case DeviceState.ExecutingBlocks:
            if (_currentState != DeviceState.ExecutingApplication && _currentState != DeviceState.ExecutingBlocks) {
              StartTask();
            }
            break;
          default:
            if (_manager != null && _manager.IsWorkerBusy == true) { 
              _manager.StopWorkerAndWait();
              Utils.AddEventForTesting("Stop AutoTune task");
            }
            break;
        }
        _currentState = newState.State;
      }
    }

    private void OnAssignmentChanged() {
    }

    /// <summary>
    /// The worker is started or stopped only on a change of the running assignment, not when it
    /// stays the same.
    /// </summary>
    private void OnBlockAssignmentChanged(string blockName) {
      bool assigned = _block.get_IsAssigned(ConfigType.RunningConfig);
      if (_isAssigned == true && assigned == false) {
        if (_manager != null && _manager.IsWorkerBusy == true) {
          _manager.StopWorkerAndWait();
          Utils.AddEventForTesting("Stop AutoTune task");
        }
      } else if (_isAssigned == false && assigned == true) {
        StartTask();
      }
      _isAssigned = assigned;
    }

    private void WorkerProgress(object sender, WorkerProgressEventArgs<TaskProgress> e) {
    }

    /// <summary>
    /// Worker exceptions are logged here and not rethrown.
    /// </summary>
    private void WorkerComplete(object sender, WorkerDoneEventArgs<bool> e) {
      if (e.Exception != null) {
        Utils.AddExceptionToEventsLog(e.Exception, true);
      }
    }

    #endregion Event Handlers

    #region IDisposable Members

    /// <summary>
    /// Dispose of the object to release resources.
    /// </summary>
    public void Dispose() {
      // Dispose of managed and unmanaged resources.
      Dispose(true);

      // Tell the garbage collector not to bother running the destructor
      // for this object.
      GC.SuppressFinalize(this);
    }

    #endregion IDisposable Members
  }

  internal class TaskArguments {
    private IDomain _domain;
    private IBlock _block;
    private int _headerStartAddress;
    private int _headerEndAddress;
    private AutoTuneTask _owner;

    internal TaskArguments(IDomain domain, IBlock block, int headerStartAddress, int headerEndAddress, AutoTuneTask owner) {
      _domain = domain;
      _block = block;
      _headerStartAddress = headerStartAddress;
      _headerEndAddress = headerEndAddress;
      _owner = owner;
    }

    internal IDomain GetDomain() {
      return _domain;
    }

    internal IBlock Block {
      get { return _block; }
    }

    internal int HeaderStartAddress {
      get { return _headerStartAddress; }
    }

    internal int HeaderEndAddress {
      get { return _headerEndAddress; }
    }

    internal AutoTuneTask OwningTask {
      get { return _owner; }
    }
  }

  /// <summary>
  /// Every access to the point list holds a lock on this instance, so the worker thread and readers
  /// can share it.
  /// </summary>
  internal class TaskProgress : IDisposable {
    private List<AutoTunePoint> _points = null;

    public TaskProgress() {
      _points = new List<AutoTunePoint>();
    }

    /// <summary>
    /// This returns a copy, so callers can enumerate it while the worker keeps adding points.
    /// </summary>
    public List<AutoTunePoint> Points {
      get {
        List<AutoTunePoint> points = new List<AutoTunePoint>();
        System.Threading.Monitor.Enter(this);
        try {
          points.AddRange(_points);
        } finally {
          System.Threading.Monitor.Exit(this);
        }
        return points;
      }
    }

    public void AddPoint(float genVolts, float regVolts) {
      System.Threading.Monitor.Enter(this);
      try {
        _points.Add(new AutoTunePoint(genVolts, regVolts));
      } finally {
        System.Threading.Monitor.Exit(this);
      }
    }

    public void Reset() {
      System.Threading.Monitor.Enter(this);
      try {
        _points.Clear();
      } finally {
        System.Threading.Monitor.Exit(this);
      }
    }

    #region IDisposable Members

    // Dispose(bool disposing) executes in two distinct scenarios.
    // If disposing is true, the method has been called directly
    // or indirectly by a user's code. Managed and unmanaged resources
    // can be disposed.
    // If disposing is false, the method has been called by the
    // runtime from inside the finalizer and you should not reference
    // other objects. Only unmanaged resources can be disposed.
    protected virtual void Dispose(bool disposing) {
      if (disposing) {
        // dispose managed resources
        if (_points != null) { 
          _points.Clear();
          (_points as IDisposable)?.Dispose();
        }
      }
      // Because this class has no unmanaged resources,
      // it doesn't need to implement a finalizer.
    }

    /// <summary>
    /// Dispose of the object to release resources.
    /// </summary>
    public void Dispose() {
      // Dispose of managed and unmanaged resources.
      Dispose(true);

      // Tell the garbage collector not to bother running the destructor
      // for this object.
      GC.SuppressFinalize(this);
    }

    #endregion IDisposable Members
  }

  internal class AutoTuneWorker : Basler.BESTCOMSPro.Utilities.Worker.WorkerBase<TaskArguments, TaskProgress, bool>, IDatabaseObserver, IAutoTuneWorker {
    private TaskArguments _arguments;
    private TaskProgress _progress;
    private int _lastRead;
    private int _bufferStart;
    private int _bufferEnd;
    private int _bufferPtr;
    private int _interval;
    private List<AutoTunePoint> _currentBuffer = null;
    private List<AutoTunePoint> _returnBuffer = null;
    private object _lock = null;
    private static int QSTART_OFFSET = 2;
    private static int QEND_OFFSET = 6;
    private static int QPTR_OFFSET = 10;
    private static int BASE_SLEEP = 50;

    internal AutoTuneWorker(TaskArguments arguments) : base(arguments) {
      _arguments = arguments;
      _progress = null;
      _lastRead = -1;
      _interval = 250;

      bool ok = false;
      try {
        // Get the initial app setting value and subscribe to the AppSettings table changes.
        this.GetAppSettings();
        AppDatabase.SubscribeToAppSettingsChanges(this);

        _currentBuffer = new List<AutoTunePoint>();
        _returnBuffer = new List<AutoTunePoint>();

        _lock = new object();
        ok = true;
      } finally {
        if (ok == false) {
          base.Dispose(true);
        }
      }
    }

    #region Base Overrides

    /// <summary>
    /// Each run re-reads the header and restarts with no point read, so the first pass reads from
    /// the buffer start.
    /// </summary>
    protected override bool DoWork(TaskArguments arguments) {
      int count;

      DeviceReadData dataPoints = null;

      _arguments = arguments;
      _lastRead = -1;
      this.ParseHeader();
      _progress = new TaskProgress();

      // The interval is waited out in 50 ms sleeps so interruption is seen quickly; 250 ms gives 5
      // sleeps. Integer division rounds down, so 270 ms also gives 5.
      int countDown = Convert.ToInt32(Math.Ceiling((double)(_interval / 50)));
      int lastInterval = _interval;
      int counter = 0;
      bool doSleep = false;
      if (this.InterruptionRequested == false) {
        do {
          // Only poll for new points at the requested interval
          if (doSleep == true && counter < countDown) {
            counter++;

            int oldInterval = _interval;
            // A new polling interval from the app settings takes effect inside the current wait.
            if (oldInterval != lastInterval) {
              countDown = Convert.ToInt32(Math.Ceiling((double)(oldInterval / 50)));
              lastInterval = _interval;
            }
            
            Thread.Sleep(BASE_SLEEP);
            continue;
          }

          // Check if there is a reason to read the circular buffer:
          // 1. There are tasks attached.
          // 2. The evaluation is enabled and the mode is on.
          int lastReadPtr;
          bool isContextAttached = arguments.OwningTask.AttachedContexts();
          if (isContextAttached == true) {
            AutoTuneBlock blk = arguments.Block as AutoTuneBlock;
            bool enabled = blk.Enabled;
            AutoTuneMode mode = blk.Mode;
            if (enabled == true && mode != AutoTuneMode.Inactive) { 
              // The circular buffer must be enabled.
              this.GetCurrentPtr();
              
              lastReadPtr = _bufferPtr;
              // A pointer that has not moved since the last read means no new samples, so nothing
              // is read.
              if (lastReadPtr != _lastRead) {
                Basler.BESTCOMSPro.Communications.ConnectStatus status =
                  Basler.BESTCOMSPro.Communications.ConnectStatus.NO_CONNECTION;

                // Are we reading for the first time.
                if (_lastRead == -1) {
                  // There has not been a point read from the buffer.. it could be
                  // that it has not been enabled yet or it has not been enabled long enough to
                  // reach the end of the buffer.

                  // In order to get some value to disply, try reading from the start of the
                  // buffer to the current pointer.

                  int countOffset = _bufferStart;
                  // With no earlier read, only the span from the buffer start to the pointer is
                  // read; a pointer at the start reads nothing.
                  if (lastReadPtr > countOffset) {
                    // Read from this point to the last read point.
                    count = lastReadPtr - countOffset;

                    // Read the data.
                    dataPoints = _arguments.GetDomain().ReadMemory(countOffset, count);
                    status = dataPoints.Status;
                  }
                } else if (lastReadPtr > _lastRead) { 
                  // Read from this point to the last read point.
                  count = lastReadPtr - _lastRead;
                  
                  // Read the data.
                  dataPoints = _arguments.GetDomain().ReadMemory(_lastRead, count);
                  status = dataPoints.Status;
                } else if (lastReadPtr < _lastRead) {
                  // Wraparound case..
                  count = _bufferEnd - _lastRead;
                  dataPoints = _arguments.GetDomain().ReadMemory(_lastRead, count);
                  status = dataPoints.Status;

                  if (status == Communications.ConnectStatus.Success) { 
                    int countOffset = _bufferStart;
                    int newCount = _bufferPtr - countOffset;
                    
                    DeviceReadData wrappedData = _arguments.GetDomain().ReadMemory(countOffset, newCount);
                    status = wrappedData.Status;
                    
                    if (status == Communications.ConnectStatus.Success) { 
                      dataPoints.Append(wrappedData);
                    }
                  }
                }

                // After an interruption the data just read is dropped and not parsed.
                if (this.InterruptionRequested == true) {
                  break;
                }

                // If everything worked, parse the values and update the task progress.
                if (status == Communications.ConnectStatus.Success) {
                  // The read position advances only on a successful read, so a failed read is
                  // tried again from the same point next time.
                  _lastRead = _bufferPtr;
                  ParseData(_progress, dataPoints);
                  this.WorkerProgressSignal(_progress);
                }

                int blockStatus = (arguments.Block as AutoTuneBlock).Status;
              }
            } else {
              // Resync
              _lastRead = -1;
            }
          } else {
            // Resync
            _lastRead = -1;
          }
          
          // Init
          doSleep = true;
          // Resetting the counter makes the next pass wait a full interval before polling again.
          counter = 0;
        } while (this.InterruptionRequested == false);
      }

      return false;
    }

    #endregion Base Overrides

    #region IDatabaseObserver Members

    public virtual void NotifyAppSettingsChange() {
      // Something changed in the AppSettings table, get the new app setting value for
      // the polling interval...
      GetAppSettings();
    }

    #endregion IDatabaseObserver Members

    #region Enums

    private enum BufferType { 
      Current = 0,
      Return,
    }

    #endregion Enums
    #region IAutoTuneWorker Members

    /// <summary>
    /// The return buffer is reused, so the list handed out is cleared and refilled by the next
    /// call; callers should copy it if they keep it.
    /// </summary>
    public virtual List<AutoTunePoint> GetNextBuffer() {
      System.Threading.Monitor.Enter(_lock);
      try {
        ClearBuffer(BufferType.Return);
        _returnBuffer.AddRange(_currentBuffer);
        ClearBuffer(BufferType.Current);
      } finally {
        System.Threading.Monitor.Exit(_lock);
      }
      return _returnBuffer;
    }

    public virtual void ResetBuffers() { 
      System.Threading.Monitor.Enter(_lock);
      try {
        ClearBuffer(BufferType.Current);
        ClearBuffer(BufferType.Return);
      } finally {
        System.Threading.Monitor.Exit(_lock);
      }
    }
    #endregion IAutoTuneWorker Members
    #region Private Methods

    private void ParseHeader() {
      DeviceReadData data;
      int startAddress = _arguments.HeaderStartAddress;
      // The header is read whole; the start, end and pointer are 32-bit values at offsets 2, 6 and
      // 10 in it.
      int count = _arguments.HeaderEndAddress - _arguments.HeaderStartAddress;
      data = _arguments.GetDomain().ReadMemory(startAddress, count);

      // A successful read returns a status of "CONNECT_SUCCESS".
      // the static_cast<long>(Communications::CommSolution::CONNECT_SUCCESS) is '0'
      // so '==0' can be used to compare the data.Status.
      if (data.Status == 0) {
        _bufferStart = data.ReadInt32(QSTART_OFFSET);
        _bufferEnd = data.ReadInt32(QEND_OFFSET);
        _bufferPtr = data.ReadInt32(QPTR_OFFSET);
      }
    }

    private void GetCurrentPtr() {
      DeviceReadData data;
      int startAddress = _arguments.HeaderStartAddress;
      int count = _arguments.HeaderEndAddress - _arguments.HeaderStartAddress;
      data = _arguments.GetDomain().ReadMemory(startAddress, count);

      // A successful read returns a status of "CONNECT_SUCCESS".
      // the static_cast<long>(Communications::CommSolution::CONNECT_SUCCESS) is '0'
      // so '==0' can be used to compare the data.Status.
      if (data.Status == 0) {
        _bufferPtr = data.ReadInt32(QPTR_OFFSET);
      }
    }

    /// <summary>
    /// Each sample is 8 bytes, two 4-byte floats; a read that is not a multiple of 8 is dropped
    /// whole, so 20 bytes gives no points.
    /// </summary>
    private void ParseData(TaskProgress progress, DeviceReadData data) {
      int index = 0;

      if (data.Count % 8 != 0) {
        Utils.AddEventForTesting(string.Format("{0} not multiple of sample size {1}", data.Count, 8));
        return;
      }

      System.Threading.Monitor.Enter(_lock);
      try {
        while (index < data.Count) {
          int nextIndex = index + 8;

          if (nextIndex > data.Count) {
            break;
          }

          float genVolts = data.ReadSingle(index);
          float regVolts = data.ReadSingle(index + 4);
          _currentBuffer.Add(new AutoTunePoint(genVolts, regVolts));
          index = nextIndex;
        }
      } finally {
        System.Threading.Monitor.Exit(_lock);
      }
    }

    // When we get a database observer nofition that the app settings have changed, we want to update 
    // the polling interval appsetting.
    private void GetAppSettings() {
      int pollingIntervalVal = 0;

      // Get the polling interval value from the app settings database...
      if (int.TryParse(AppDatabase.ReadSettingShared(AppSettingsEnum.Monitor_PollingInterval, "250"), out pollingIntervalVal) == false) {                
        pollingIntervalVal = 250;
        AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.Monitor_PollingInterval, "250");
      }

      // The polling interval is in milliseconds, which is what the interval expects.
      TimeSpan time = TimeSpan.FromMilliseconds(pollingIntervalVal);

      // Set the worker's interval to the ms value.
      _interval = Convert.ToInt32(time.TotalMilliseconds);
    }

    /// <summary>
    /// The buffers are cleared without taking the lock; callers that share them with ParseData
    /// hold the lock around this.
    /// </summary>
    private void ClearBuffer(BufferType bufferType) {
      switch (bufferType) {
        case BufferType.Return: 
          if (_returnBuffer != null) {
            foreach (AutoTunePoint pt in _returnBuffer) {
              // Dipose of each point...
              (pt as IDisposable)?.Dispose();
            }
            _returnBuffer.Clear();
          }
          break;
        case BufferType.Current:
          if (_currentBuffer != null) {
            foreach (AutoTunePoint pt in _currentBuffer) {
              // Dipose of each point...
              (pt as IDisposable)?.Dispose();
            }
            _currentBuffer.Clear();
          }
          break;
      }
    }

    #endregion Private Methods

    #region Worker Base Members

    [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
    protected override void Dispose(bool disposing) {
      if (disposing) {
        try {
          // dispose managed resources
          AppDatabase.UnSubscribeToAppSettingsChanges(this);

          if (_progress != null) {
            _progress.Dispose();
          }

          if (_currentBuffer != null) { 
            ClearBuffer(BufferType.Current);
            (_currentBuffer as IDisposable)?.Dispose();
          }
          if (_returnBuffer != null) {
            ClearBuffer(BufferType.Return);
            (_returnBuffer as IDisposable)?.Dispose();
          }
          
          object lockObj = _lock;
          if (lockObj != null) {
            (lockObj as IDisposable)?.Dispose();
          }
        } finally {
          base.Dispose(true);
        }
      } else {
        base.Dispose(false);
      }
    }

    #endregion Worker Base Members

  }
}
