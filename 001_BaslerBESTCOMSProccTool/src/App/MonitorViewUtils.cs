/*
 * Runs a repeating read of monitored device values and can record each round's results.
 * MonitorViewUtils creates a MonitorJob and submits it to the domain's job scheduler. Each round,
 * the job turns its entry list into port, memory and register read tasks, starts those that have
 * work, writes each task's results into the matching entries, and raises OnTaskComplete once every
 * started task has reported. MonitorViewUtils handles that event by pausing the job, optionally
 * appending a snapshot of the entries to a MonitorDocument, notifying its own listeners and
 * restarting the job. The document keeps one MonitorChannel per entry UniqueID, and each channel
 * holds a growing list of float samples.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Timers;
using System.Windows.Forms;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;

using Basler.BESTCOMSPro.Communications;
using Basler.BESTCOMSPro.DataLibrary;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.Utilities.DeviceDns;
using Basler.BESTCOMSPro.ccTool.Events;
using Basler.BESTCOMSPro.ccTool.Jobs;

namespace Basler.BESTCOMSPro.ccTool.App
{
  /// <summary>
  /// Wraps a monitor job that periodically reads the selected block ports,
  /// memory addresses and registers, and can collect the values read into
  /// a monitor document for graphic view or export.
  /// </summary>
  public class MonitorViewUtils : IDisposable
  {
    #region Constructor and Initialization

    /// <summary>
    /// Constructor.
    /// </summary>
    /// <param name="domain">The domain of the connected device.</param>
    /// <param name="monitorName">The name of the monitor.</param>
    internal MonitorViewUtils (IDomain domain, string monitorName)
    {
      _domain       = domain;
      _monitorName  = monitorName;
      _list         = null;
      _job          = null;
      _runOnce      = false;
      _exportingMonitor  = false;

      // Create the job
      _job = new MonitorJob(_domain);
      _job.OnTaskComplete += new TaskCompleteHandler(JobComplete);

      // Submit the job
      Domain dom = (Domain)_domain;
      // The cast to the concrete Domain throws InvalidCastException if the IDomain passed in is
      // some other implementation.
      dom.JobScheduler.SubmitJob(_job);
    }

    #endregion // Constructor and Initialization

    #region Dispose

    private bool _disposed = false;

    /// <summary>
    /// Dispose method calls the Dispose2() method to perform the dispose.
    /// </summary>
    public void Dispose()
    {
      Dispose(true);

      GC.SuppressFinalize(this);
    }

    /// <summary>
    /// Work is done only when disposing is true; called with false, this releases nothing.
    /// </summary>
    protected virtual void Dispose (bool disposing)
    {
      if (disposing)
      {
        Dispose2();
      }
    }

    /// <summary>
    /// Perform the "C#" dispose type logic.
    /// </summary>
    private void Dispose2()
    {
      // Teardown order is snapshot list, then job, then document. The job's completion handler is
      // detached before the job is disposed, so a late completion cannot call back into this
      // object.
      if (null != _list)
      {
        // Dispose all of the data collection blocks.
        IDisposable iDispose = _list as IDisposable;

        if (null != iDispose)
        {
          iDispose.Dispose();
        }
      }

      if (null != _job)
      {
        // Stop listening to job events
        _job.OnTaskComplete -= new TaskCompleteHandler(JobComplete);

        // dispose the current job
        IDisposable iDispose = _job as IDisposable;

        if (null != iDispose)
        {
          iDispose.Dispose ();
        }
      }

      // Clear the document
      if (null != _doc)
      {
        IDisposable iDoc = _doc as IDisposable;

        if (null != iDoc)
        {
          iDoc.Dispose();
        }
      }
    }

    #endregion

		#region C++/CLI Interface
		/// <summary>
		/// Enabling sets the state to Run only when the job is neither Run nor Active, so a round
		/// already in flight (Active) is left alone. Disabling pauses the job.
		/// </summary>
		public bool Enable
		{
			get 
			{ 
				return _job.Enabled; 
			}

			set
			{ 
				_job.Enabled = value;

				if (true == value)
				{
					// If the job is inactive or completed, set the state to run, else leave it as is..
					if (_job.State != JobState.Run  &&  _job.State != JobState.Active)
						_job.State = JobState.Run;
				}

				// if we are disabling the job, pause the job
				else
					_job.Pause();
			}
		}

    /// <summary>
    /// This forwards to the job. GetDocument copies the interval only when it first creates the
    /// document, so later changes do not reach an existing document.
    /// </summary>
    public TimeSpan Interval
    {
      set
      {
        _job.Interval = value;
      }

      get
      {
        return _job.Interval;
      }
    }

    /// <summary>
    /// Each call clears and refills the same _list instance with entries wrapped by the
    /// MonitorEntry copy constructor. A reference returned by an earlier call is therefore emptied
    /// and refilled as well.
    /// </summary>
    public IEnumerable<MonitorEntry> MonitorList
    {
      get
      {
        // The lock is taken on this wrapper object, not on the job, so it serializes only callers
        // of this property.
        System.Threading.Monitor.Enter(this);

        try
        {
          if (null == _list)
          {
            _list = new List<MonitorEntry>();
          }

          _list.Clear();

          if (null != _job)
          {
            List<MonitorEntry> monitorList = _job.MonitorList;

            foreach (MonitorEntry entry in monitorList)
            {
              _list.Add (new MonitorEntry (entry));
            }
          }
        }
        finally
        {
          System.Threading.Monitor.Exit(this);
        }

        return _list;
      }
    }

		#endregion // C++ Interface

	#region Job Complete Handler
		public event TaskCompleteHandler OnTaskComplete;

		/// <summary>
		/// Called from MonitorJob.AllJobsCompleted after the job has restored its pre-round state.
		/// For example, in a normal round _oldState was Run, so the state is Run again and this
		/// passes. A round forced from Pause restores Pause, so only the _runOnce flag lets it
		/// through.
		/// </summary>
		private void JobComplete()
		{
			// Only re-trigger the task if it's in the run state
			if (_job.State == JobState.Run  ||  true == _runOnce)
			{
        // Cleared first, so one forced round yields exactly one notification.
        _runOnce = false;

        // The job stays paused while the snapshot is taken and listeners run; Restart at the end
        // resumes it.
        _job.Pause();

				// Notify the client that the job is complete.
				TaskCompleteHandler delTaskHandler = OnTaskComplete;

        if (true == _exportingMonitor)
        {
          IEnumerable<MonitorEntry> list = this.MonitorList;

          // MonitorList returns _list, a List, so this cast succeeds. The document is created on
          // the first exported round.
          this.GetDocument().AddDataPoints((List<MonitorEntry>)list);
        }

				if (null != delTaskHandler)
				{
					delTaskHandler();
				}

				_job.Restart();
			}
		}
		#endregion // Job Complete Handler

    /// <summary>
    /// The entry is appended straight to the job's list. Read tasks are rebuilt from that list only
    /// while the job's _resetFlag is set, which the job's constructor and Reset do.
    /// </summary>
    public void AddEntry(MonitorEntry entry)
    {
      if (null != _job)
      {
        _job.MonitorList.Add(entry);
      }
    }

    /// <summary>
    /// Empties the job's entry list and flags a rebuild, so the next round clears all read tasks.
    /// </summary>
    public void Clear()
    {
      if (null != _job)
      {
        _job.Reset();
      }
    }

    /// <summary>
    /// _runOnce is set before the round is forced, so JobComplete accepts the result even if the
    /// job is not in the Run state.
    /// </summary>
    public void RunOnce()
    {
			_runOnce = true;
      _job.RunOnce();
    }

    public void Pause()
    {
      _job.Pause();
    }

    /// <summary>
    /// Acts only from Pause: it forces one round, with _runOnce set so its result is reported, then
    /// restarts the job.
    /// </summary>
    public void Resume()
    {
      if (JobState.Pause == _job.State)
      {
        _runOnce = true;

        _job.RunOnce();
        _job.Restart();
      }
    }

    /// <summary>
    /// The document is created lazily and takes the job's interval only at creation.
    /// </summary>
    public MonitorDocument GetDocument()
    {
      if (null == _doc)
      {
        _doc = new MonitorDocument(_domain, _monitorName);

        TimeSpan interval = _job.Interval;

        _doc.SetInterval (interval);
      }

      return _doc;
    }

    /// <summary>
    /// From the next completed round on, JobComplete appends each round's entry values to the
    /// document.
    /// </summary>
    public void StartExport()
    {
      _exportingMonitor = true;
    }

    public void StopExport()
    {
      _exportingMonitor = false;
    }

    #region Instance Variables
    IDomain                   _domain;
    string                    _monitorName;

    List<MonitorEntry>        _list;
    MonitorJob                _job;

    bool                      _runOnce;   // Ends a monitor run.

    MonitorDocument           _doc;       // For graphic view

    bool                      _exportingMonitor;

    JobState                  _priorJobState;
    bool                      _priorJobEnabled;
    #endregion
  }

  /// <summary>
  /// A scheduled job that fans each round out to three read tasks. For each kind it tracks whether
  /// a completion is expected and whether one has been received.
  /// </summary>
  class MonitorJob : BaseJob, IDatabaseObserver
  {
    #region Constructor and Initialization

    /// <summary>
    /// _resetFlag starts true so the first round builds the read tasks. If any step throws, the
    /// finally runs base.Dispose(true) before the exception propagates.
    /// </summary>
    internal MonitorJob (IDomain domain)
    {
      _domain       = domain;
      _list         = null;
      _resetFlag    = true;

			bool constructed = false;

			try
			{
				_portsJob = new ReadPortsTask(_domain);
				_portsJob.OnTaskComplete += new ReadPortTaskCompletedHandler(ReadPortsComplete);

				_memoryJob = new ReadMemoryTask(_domain);
				_memoryJob.OnTaskComplete += new ReadMemoryCompletedHandler(ReadMemoryComplete);

				_registerTask = new ReadRegisterTask(_domain);
				_registerTask.OnTaskComplete += new ReadRegisterCompletedHandler(ReadRegisterComplete);

				_overrideAppInterval = false;

				Domain dom = (Domain)_domain;

				dom.OnStateChange += new StateChangeHandler (OnStateChanged);
				// The current controller state is recorded so OnStateChanged reacts only to real
				// transitions.
				_currentState = ((Domain)_domain).CurrentControllerState.State;

				constructed = true;
			}
			finally
			{
				if (!constructed)
				{
					base.Dispose (true);
				}
			}
		}
    #endregion // Constructor and Intialization

    #region Dispose Logic

    /// <summary>
    /// The attribute lets this method's finally run even for corrupted-state exceptions, so
    /// base.Dispose still runs if Dispose2 fails that way.
    /// </summary>
    [HandleProcessCorruptedStateExceptions]
    protected override void Dispose (bool disposing)
    {
      if (disposing)
      {
        try
        {
          Dispose2();
        }
        finally
        {
          base.Dispose (true);
        }
      }
      else
      {
        base.Dispose (false);
      }
    }

    /// <summary>
    /// Halts the job and detaches the controller-state handler. Each task's completion handler is
    /// removed before that task is disposed, so a completion raised during teardown does not update
    /// entries.
    /// </summary>
    private void Dispose2()
    {
      AppDatabase.UnSubscribeToAppSettingsChanges (this);

      State = JobState.Halt;

      Domain dom = (Domain)_domain;

      dom.OnStateChange -= new StateChangeHandler (OnStateChanged);

      if (null != _portsJob)
      {
        _portsJob.OnTaskComplete -= new ReadPortTaskCompletedHandler(ReadPortsComplete);
        IDisposable disposable = _portsJob as IDisposable;

        if (null != disposable)
        {
          disposable.Dispose();
        }
      }

      if (null != _memoryJob)
      {
        _memoryJob.OnTaskComplete -= new ReadMemoryCompletedHandler(ReadMemoryComplete);
        IDisposable disposable = _memoryJob as IDisposable;

        if (null != disposable)
        {
          disposable.Dispose();
        }
      }

      if (null != _registerTask)
      {
        _registerTask.OnTaskComplete -= new ReadRegisterCompletedHandler(ReadRegisterComplete);
        IDisposable disposable = _registerTask as IDisposable;

        if (null != disposable)
        {
          disposable.Dispose();
        }
      }
    }
    #endregion // Dispose Logic

    #region Public Interface

    /// <summary>
    /// The lock guards only the lazy creation. The returned list is shared, and callers enumerate
    /// or modify it outside the lock.
    /// </summary>
    public List<MonitorEntry> MonitorList
    {
      get
      {
        System.Threading.Monitor.Enter(this);

        try
        {
          if (null == _list)
          {
            _list = new List<MonitorEntry>();
          }
        }
        finally
        {
          System.Threading.Monitor.Exit(this);
        }

        return _list;
      }
    }
    #endregion // Public Interface

    #region Job Complete Handler
    public event TaskCompleteHandler OnTaskComplete;
    #endregion // Job Complete Handler

    #region Job Overrides

    /// <summary>
    /// Run the monitor job, reading the configured
    /// ports, memory addresses and registers.
    /// </summary>
    public override void Run()
    {
      // RunJob reads only when the state is Run; RunOnce forces a round whatever the state.
      RunJob (false);
    }

    public override void RunOnce()
    {
      RunJob (true);
    }

    public override void Halt()
    {
      State = JobState.Halt;
    }

    /// <summary>
    /// The rebuild flag is set in the finally, so a rebuild is requested even if clearing the list
    /// throws.
    /// </summary>
    public void Reset()
    {
      System.Threading.Monitor.Enter (this);

      try
      {
        if (null != _list)
        {
          _list.Clear();
        }
      }
      finally
      {
        _resetFlag = true;

        System.Threading.Monitor.Exit(this);
      }
    }

    /// <summary>
    /// During an active round the change is only recorded in _appSettingsChanged; in any other
    /// state the job is paused.
    /// </summary>
    public virtual void NotifyAppSettingsChange()
    {
      if (State == JobState.Active)
      {
        _appSettingsChanged = true;
      }
      else
      {
        State = JobState.Pause;
      }
    }

    /// <summary>
    /// For example, a move from a state outside the Run..TestMode range into Run restarts the job.
    /// A move from Run to TestMode does nothing, because the check compares enum values numerically
    /// and both lie within that range. Any other new state pauses the job.
    /// </summary>
    private void OnStateChanged (ControllerState newState)
    {
      if (_currentState != newState.State)
      {
        switch (newState.State)
        {
          case DeviceState.Run:
          case DeviceState.TestMode:
            {
              DeviceState oldState = this._currentState;

              if (oldState < DeviceState.Run || oldState > DeviceState.TestMode)
                Restart();

              break;
            }

          default:
            Pause();
            break;
        }

        // Updated after the switch, so the next event is compared with this state.
        this._currentState = newState.State;
      }
    }
    #endregion // Job Overrides

    #region ReadTask Complete Handlers

    /// <summary>
    /// Values come from each block port's RamValue in the domain's block list, not from event
    /// arguments. Entries whose block or port is not found keep their previous Value.
    /// </summary>
    private void ReadPortsComplete()
    {
      List<MonitorEntry>.Enumerator enumer = this.MonitorList.GetEnumerator();

      if (enumer.MoveNext())
      {
        MonitorEntry entry = null;

        do
        {
          entry = enumer.Current;

          switch (entry.EntryType)
          {
            case MonitorEntryType.Input:
            case MonitorEntryType.Output:
              Block block = (Block)((Domain)_domain).BlockList.GetBlock(entry.BlockNumber);

              if (null != block)
              {
                IBlockIO blockIO;
                if (entry.EntryType == MonitorEntryType.Input)
                  blockIO = block.FindInput(entry.PortNumber);
                else
                  blockIO = block.FindOutput(entry.PortNumber);

                if (null != blockIO)
                {
                  entry.Value = blockIO.RamValue;

                  entry.Value.Context.ShowEngineeringUnits = true;
                  entry.Value.Context.DisplayBase = blockIO.get_DisplayBase(ConfigType.Test);
                  entry.Value.Context.EngUnits = blockIO.get_EngineerUnits(ConfigType.Test);
                }
              }

              break;
          }
        } while (enumer.MoveNext());
      }

      // Round bookkeeping changes only when this round started the ports task. A completion
      // outside a round still refreshes entries.
      if (_portsCompletionExpected == true)
      {
        _portsCompletionReceived = true;
        this.AllJobsCompleted();
      }
    }

    /// <summary>
    /// For each Memory entry, addressList is scanned linearly and the first entity with the same
    /// Address wins. The raw value is converted through uint to float; for example, a read of 65535
    /// gives 65535.0f.
    /// </summary>
    private unsafe void ReadMemoryComplete (IEnumerable<AddressEntity> addressList)
    {
      List<MonitorEntry>.Enumerator enumer = this.MonitorList.GetEnumerator();

      if (enumer.MoveNext())
      {
        do
        {
          MonitorEntry entry = enumer.Current;

          if (MonitorEntryType.Memory == entry.EntryType)
          {
            // A fresh enumerator is taken for every entry because each scan starts from the
            // beginning. It is disposed in the finally even if building the value throws.
            IEnumerator<AddressEntity> addresses = addressList.GetEnumerator();

            try
            {
              while (addresses.MoveNext())
              {
                AddressEntity addressEntity = addresses.Current;

                if (addressEntity.Address == entry.Address)
                {
                  // The NumericValue is built on this unmanaged CNumberIO-sized block.
                  // Marshal.AllocHGlobal throws OutOfMemoryException if it cannot allocate.
                  CNumberIO* pIO = (CNumberIO*)Marshal.AllocHGlobal(sizeof(CNumberIO));

                  *pIO = new CNumberIO((uint)addressEntity.Value);
                  pIO->_number = (float)(uint)addressEntity.Value;

                  NumericContext context = new NumericContext();

                    context.Configuration = ConfigType.Test;
                    context.DefaultBase   = entry.DisplayType;
                    context.DisplayBase   = entry.DisplayType;
                    context.EngUnits      = entry.EngUnits;
                    context.PropagateOutputDescriptions = false;
                    context.ShowEngineeringUnits = true;

                  NumericValue numValue = new NumericValue(pIO, entry.DataType, context);

                  entry.Value = numValue;

                  break;
                }
              }
            }
            finally
            {
              if (null != addresses)
              {
                addresses.Dispose();
              }
            }
          }
        } while (enumer.MoveNext());
      }

      if (_memoryCompletionExpected == true)
      {
        _memoryCompletionReceived = true;

        this.AllJobsCompleted();
      }
    }

    /// <summary>
    /// A match needs address, controller ID and register kind, so a holding register and a coil at
    /// the same address on the same controller stay separate. Unlike memory values, register values
    /// are cast straight to float.
    /// </summary>
    private unsafe void ReadRegisterComplete (IEnumerable<RegisterEntity> registerList)
    {
      List<MonitorEntry>.Enumerator enumer = this.MonitorList.GetEnumerator();

      if (enumer.MoveNext())
      {
        do
        {
          MonitorEntry entry = enumer.Current;

					switch (entry.EntryType)
					{
						case MonitorEntryType.HoldingRegister:
							IEnumerator<RegisterEntity> regValues = registerList.GetEnumerator();

							try
							{
								while (regValues.MoveNext())
								{
									RegisterEntity regEntity = regValues.Current;

									if (regEntity.Address == entry.Address &&
										regEntity.ControllerID == entry.ControllerID &&
										regEntity.RegisterType == Register.HoldingRegister)
									{
										// entry matched, update value
										CNumberIO* pIO = (CNumberIO*)Marshal.AllocHGlobal(sizeof(CNumberIO));

										*pIO = new CNumberIO(regEntity.Value);
										pIO->_number = (float)regEntity.Value;

										NumericContext context = new NumericContext();

										  context.Configuration = ConfigType.Test;
											context.DefaultBase = entry.DisplayType;
											context.DisplayBase = entry.DisplayType;
											context.EngUnits = entry.EngUnits;
											context.PropagateOutputDescriptions = false;
											context.ShowEngineeringUnits = true;

										NumericValue numValue = new NumericValue(pIO, entry.DataType, context);

										entry.Value = numValue;

										break;
									}
								}
							}
							finally
							{
								if (null != regValues)
								{
									regValues.Dispose();
								}
							}

							break;

						case MonitorEntryType.Coil:
							regValues = registerList.GetEnumerator();

							try
							{
								while (regValues.MoveNext())
								{
									RegisterEntity regEntity = regValues.Current;

									if (regEntity.Address == entry.Address &&
											regEntity.ControllerID == entry.ControllerID &&
											regEntity.RegisterType == Register.Coil)
									{
										// entry matched, update value
										CNumberIO* pIO = (CNumberIO*)Marshal.AllocHGlobal(sizeof(CNumberIO));

										*pIO = new CNumberIO(regEntity.Value);
										pIO->_number = (float)regEntity.Value;

										NumericContext context = new NumericContext();

                      context.Configuration = ConfigType.Test;
										context.DefaultBase = entry.DisplayType;
										context.DisplayBase = entry.DisplayType;
										context.EngUnits = entry.EngUnits;
										context.PropagateOutputDescriptions = false;
										context.ShowEngineeringUnits = true;

										NumericValue numValue = new NumericValue(pIO, entry.DataType, context);

										entry.Value = numValue;
										break;
									}
								}
							}
							finally
							{
								if (null != regValues)
								{
									regValues.Dispose();
								}
							}

							break;
					}
				} while (enumer.MoveNext());
      }

      if (_registerCompletionExpected == true)
      {
        _registerCompletionReceived = true;
        this.AllJobsCompleted();
      }
    }

    /// <summary>
    /// A kind blocks completion only if expected and not yet received. For example, if ports and
    /// registers were started, the ports arrival returns with registers pending, and the registers
    /// arrival completes the round. Memory, not being expected, never blocks it.
    /// </summary>
    private void AllJobsCompleted()
    {
      bool allCompleted = true;

      if (_portsCompletionExpected  &&  !_portsCompletionReceived)
      {
        allCompleted = false;
      }

      if (_memoryCompletionExpected  &&  !_memoryCompletionReceived)
      {
        allCompleted = false;
      }

      if (_registerCompletionExpected  &&  !_registerCompletionReceived)
      {
        allCompleted = false;
      }

      if (true == allCompleted)
      {
        _portsCompletionExpected    = false;
        _portsCompletionReceived    = false;

        _memoryCompletionExpected   = false;
        _memoryCompletionReceived   = false;

        _registerCompletionExpected = false;
        _registerCompletionReceived = false;

        // The saved state is restored rather than forcing Run, so a round forced from Pause leaves
        // the job in Pause and JobComplete can tell the cases apart.
        State = _oldState;

        UpdateExecutionTime();

        TaskCompleteHandler del = OnTaskComplete;

        if (null != del)
        {
          del();
        }
      }
    }
    #endregion // ReadTask Complete Handlers

    #region Private Methods

    /// <summary>
    /// _oldState is saved before the state becomes Active. If no task has work, the state is
    /// restored at once and OnTaskComplete is never raised, so an empty list produces no
    /// notifications.
    /// </summary>
    private void RunJob (bool force)
    {
      if (State == JobState.Run || true == force)
      {
        _oldState = State;
        State = JobState.Active;

        if (_resetFlag == true)
        {
          InitializeTasks();
          _resetFlag = false;
        }

        // Each expected flag is set before its Initiate call, so a completion arriving during
        // Initiate is counted.
        if (_portsJob.PortCount > 0)
        {
          _portsCompletionExpected = true;
          _portsJob.Initiate();
        }

        if (_memoryJob.AddressCount > 0)
        {
          _memoryCompletionExpected = true;
          _memoryJob.Initiate();
        }

        if (_registerTask.RegisterCount > 0)
        {
          _registerCompletionExpected = true;
          _registerTask.Initiate();
        }

        if (false == (_portsCompletionExpected
                    || _memoryCompletionExpected
                    || _registerCompletionExpected))
        {
          State = _oldState;
        }
      }
    }

    /// <summary>
    /// Set up the port, memory and register read tasks
    /// from the entries in the monitor list.
    /// </summary>
    private void InitializeTasks()
    {
      System.Threading.Monitor.Enter(this);

      try
      {
        // All three tasks are cleared before repopulating, so removed entries are no longer read.
        // Input and Output go to the ports task, Memory to the memory task, and HoldingRegister
        // and Coil to the register task; any other entry type is ignored.
        _memoryJob.ClearAddresses();
        _portsJob.RemoveAllPorts();
				_registerTask.ClearRegisterList();

        if (null != _list)
        {
				  List<MonitorEntry>.Enumerator enumer = _list.GetEnumerator();

          if (enumer.MoveNext())
          {
            MonitorEntry entry = null;

            do
            {
              entry = enumer.Current;

              switch (entry.EntryType)
              {
                case MonitorEntryType.Input:
                  _portsJob.AddPort (entry.BlockNumber, entry.PortNumber, PortType.Input);
                  break;

                case MonitorEntryType.Output:
                  _portsJob.AddPort(entry.BlockNumber, entry.PortNumber, PortType.Output);
                  break;

                case MonitorEntryType.Memory:
                  _memoryJob.AddMemoryAddress (entry.Address, entry.DataType);
                  break;

							  case MonitorEntryType.HoldingRegister:
								  _registerTask.AddRegister(entry.Address, entry.DataType, Register.HoldingRegister, entry.ControllerID, entry.RegisterCount, entry.SizeInBytes, entry.SwapRegisters);
								  break;

							  case MonitorEntryType.Coil:
								  _registerTask.AddRegister(entry.Address, entry.DataType, Register.Coil, entry.ControllerID, entry.RegisterCount, entry.SizeInBytes, entry.SwapRegisters);
								  break;
              }
            } while (enumer.MoveNext());
          }
        }
      }
      finally
      {
        System.Threading.Monitor.Exit(this);
      }
    }
    #endregion // Private Methods

    #region Instance Variables
    IDomain                       _domain;
    List<MonitorEntry>            _list;

    ReadMemoryTask                _memoryJob;
    ReadPortsTask                 _portsJob;
		ReadRegisterTask							_registerTask;

    /// <summary>
    /// The state from before the current round, restored when the round finishes.
    /// </summary>
    JobState                      _oldState;
    bool                          _appSettingsChanged;

    /// <summary>
    /// Expected/received pairs, one per read kind. All six are reset together when a round
    /// completes.
    /// </summary>
    bool                          _portsCompletionExpected;
    bool                          _portsCompletionReceived;

    bool                          _memoryCompletionExpected;
    bool                          _memoryCompletionReceived;

    bool                          _registerCompletionExpected;
    bool                          _registerCompletionReceived;

    bool                          _overrideAppInterval;

    DeviceState                   _currentState;

    bool                          _resetFlag;   // Triggers task initialization.
    #endregion                         
  }

    public partial class MonitorDocument
    {
      /// <summary>
      /// EventTime is fixed to the moment the document is created.
      /// </summary>
      internal MonitorDocument (IDomain domain, string monitorName)
      {
        _domain = domain;
        _monitorName = monitorName;
        _monitorName = "Monitor";

        _eventTime = DateTime.Now;

        _channelList = new Dictionary<string, MonitorChannel>();
      }

      internal void SetInterval (TimeSpan interval)
      {
        _tickInterval = interval;
      }

      /// <summary>
      /// Casts to List; any other IEnumerable throws InvalidCastException.
      /// </summary>
      internal void AddDataPoints (IEnumerable<MonitorEntry> monitorList)
      {
        AddDataPoints ((List<MonitorEntry>)monitorList);
      }

      /// <summary>
      /// The first call creates one channel per entry, seeded with its value. Later calls append to
      /// the channel with the same UniqueID or add a new one. For example, round 1 with A,B gives
      /// A[a1], B[b1], and round 2 gives A[a1,a2]. A UniqueID repeated within the first batch makes
      /// Dictionary.Add throw ArgumentException.
      /// </summary>
      internal void AddDataPoints (List<MonitorEntry> monitorList)
      {
        if (0 == _channelList.Count)
        {
          List<MonitorEntry>.Enumerator enumer = monitorList.GetEnumerator();

          if (enumer.MoveNext())
          {
            MonitorEntry entry = null;

            do
            {
              entry = enumer.Current;

              MonitorChannel channel = new MonitorChannel (_domain, entry);

              _channelList.Add (entry.UniqueID, channel);
            } while (enumer.MoveNext());
          }
        }
        else
        {
          MonitorEntry entry = null;

          List<MonitorEntry>.Enumerator enumer = monitorList.GetEnumerator();

          if (enumer.MoveNext())
          {
            do
            {
              entry = enumer.Current;

              if (_channelList.ContainsKey (entry.UniqueID))
              {
                // Just add the new data values.
                _channelList[entry.UniqueID].AddPoint (entry.Value);
              }
              else
              {
                MonitorChannel channel = new MonitorChannel (_domain, entry);

                _channelList.Add (entry.UniqueID, channel);
              }
            } while (enumer.MoveNext());
          }
        }

        // The event receives new channels built from this batch alone, each holding a single
        // value, not the accumulated channels.
        List<MonitorChannel> newChannels = new List<MonitorChannel>();
        MonitorChannel newChannel;

        List<MonitorEntry>.Enumerator samples = monitorList.GetEnumerator();

        if (samples.MoveNext())
        {
          MonitorEntry sample = null;

          do
          {
            sample = samples.Current;

            newChannel = new MonitorChannel (_domain, sample);

            newChannels.Add (newChannel);
          } while (samples.MoveNext());
        }

        if (this.OnDataPointsAdded != null)
          this.OnDataPointsAdded(newChannels);
      }

      public event DataPointsAddedHandler OnDataPointsAdded;

      #region C++/CLI Interface

      /// <summary>
      /// Returns the stored name, which the constructor sets to "Monitor".
      /// </summary>
      public virtual string EventBlock
      {
        get { return _monitorName; }
      }

      public virtual string ControllerID
      {
        get
        {
          Domain dom = (Domain)_domain;
          // Read from the domain on every call, so it follows the current device.
          int id = dom.ProductInfo.ControllerID;

          return id.ToString();
        }
      }

      public virtual float HorzPixPerPoint
      {
        get { return _horzPixPt; }
        set { _horzPixPt = value; }
      }

      public virtual DateTime EventTime
      {
        get { return _eventTime; }
      }

      public virtual TimeSpan TickInterval
      {
        get { return _tickInterval; }
      }

      /// <summary>
      /// Counts channels, not samples per channel. For example, three entries over ten rounds give
      /// 3.
      /// </summary>
      public virtual int SampleCount
      {
        get { return _channelList.Count; }
      }

      public virtual string DataProperties
      {
        get { return string.Empty; }
      }

      public virtual string Comments
      {
        get { return _comments; }
        set { _comments = value; }
      }
      #endregion // C++/CLI Interface

      #region Instance Variables
      private IDomain                               _domain;
      private Dictionary<string, MonitorChannel>    _channelList;

      private string                                _monitorName;
      private float                                 _horzPixPt;
      private DateTime                              _eventTime;
      private TimeSpan                              _tickInterval;
      private string                                _comments;
      #endregion // Instance Variables
    }

    public class MonitorChannel
    {
      /// <summary>
      /// Every channel starts with one sample, the entry's current value. A null Value throws
      /// NullReferenceException here.
      /// </summary>
      internal MonitorChannel (IDomain domain, MonitorEntry entry)
      {
        _name = entry.Name;
        _dataList = new List<float>();

        NumericValue value = entry.Value;
        _dataList.Add (value.FloatValue);
      }

      public string Name
      {
        get { return _name; }
      }

      public List<float> Data
      {
        get { return _dataList; }
      }

      /// <summary>
      /// Appends one sample to the end; the list is never trimmed.
      /// </summary>
      public void AddPoint (NumericValue dataPoint)
      {
        _dataList.Add (dataPoint.FloatValue);
      }

      #region Instance Variables

      private IDomain               _domain;
      private List<float>           _dataList;
      private string                _name;
      #endregion // Instance Variables
    }
}
