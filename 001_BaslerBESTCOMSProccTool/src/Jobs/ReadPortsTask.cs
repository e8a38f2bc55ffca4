/*
 * Collects a set of block ports and, on Initiate, groups them by address into task arguments that
 * an asynchronous worker reads; when the worker finishes, OnTaskComplete is raised with no
 * arguments. The constructor gives one TaskArguments instance to both this object and the
 * ReadPortsAsync worker, so whatever Initiate writes into _arguments is what the worker consumes.
 * Both Dispose and the finalizer end in Cleanup, which unhooks the worker, stops it if busy and
 * disposes the ports and arguments.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    public sealed class ReadPortsTask : IDisposable
    {
        private App.IDomain _domain;
        private Utilities.AsyncManager<string, bool> _manager;
        private TaskArguments _arguments;
        private List<Port> _portsList;

        #region Construction and Destruction
        internal ReadPortsTask(App.IDomain domain)
        {
            _domain = domain;
            _manager = null;
            _arguments = null;
            _portsList = new List<Port>();

            // The same instance is stored in _arguments and passed to ReadPortsAsync; creating a
            // second TaskArguments here would leave the worker reading an empty list.
            TaskArguments taskArguments = new TaskArguments(_domain, new List<AddressEntry>());
            _arguments = taskArguments;
            _manager = new Utilities.AsyncManager<string, bool>("ReadPortsTask",
                                                                new ReadPortsAsync(taskArguments));

            _manager.WorkerDone += WorkerComplete;
        }

        ~ReadPortsTask()
        {
            Dispose(false);
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion Construction and Destruction

        #region Properties
        public int PortCount
        {
            get
            {
                return _portsList.Count;
            }
        }
        #endregion Properties

        #region Methods
        public void AddPort(int blockNumber, int portNumber, Utilities.PortType portType)
        {
            Port port = new Port(blockNumber, portNumber, portType, _domain);
            // Duplicates, as judged by Port equality, are not added, so adding the same block,
            // port and type twice keeps one entry.
            if (!_portsList.Contains(port))
            {
                _portsList.Add(port);
            }
        }

        public void AddPort(string blockName, int portNumber, Utilities.PortType portType)
        {
            // An unknown block name makes this call do nothing rather than throw.
            var block = (_domain as App.Domain).BlockList.GetBlock(blockName);
            if (block != null)
            {
                AddPort((int)block.BlockNumber, portNumber, portType);
            }
        }

        public void RemovePort(int blockNumber, int portNumber, Utilities.PortType portType)
        {
            // This Port is built without the domain and serves only as the key for Contains and
            // Remove.
            Port port = new Port(blockNumber, portNumber, portType);
            if (_portsList.Contains(port))
            {
                _portsList.Remove(port);
            }
        }

        public void RemovePort(string blockName, int portNumber, Utilities.PortType portType)
        {
            var block = (_domain as App.Domain).BlockList.GetBlock(blockName);
            if (block != null)
            {
                Port port = new Port((int)block.BlockNumber, portNumber, portType);
                if (_portsList.Contains(port))
                {
                    _portsList.Remove(port);
                }
            }
        }

        public void RemoveAllPorts()
        {
            Port port;
            // Entries are enumerated as IDisposable and cast back, so any entry that is not a Port
            // is skipped rather than disposed.
            foreach (IDisposable entry in _portsList)
            {
                port = entry as Port;
                if (port != null)
                {
                    port.Dispose();
                }
            }
            _portsList.Clear();
        }

        public void Initiate([MarshalAs(UnmanagedType.U1)] bool waitForComplete)
        {
            // While a read is still running, the call is ignored entirely; nothing is queued for
            // later.
            if (!this._manager.IsWorkerBusy)
            {
                // Reset drops the previous read's entries before the list is regrouped; ports
                // whose address is zero or negative are left out of the read.
                _arguments.Reset();
                int address;
                foreach (Port port in _portsList)
                {
                    address = (int)port.GetAddress();
                    if (address > 0)
                    {
                        _arguments.GetEntry(address).AddPort(
                            port.BlockNumber,
                            port.PortNumber,
                            port.PortType,
                            port.ByteCount);
                    }
                }
                // The flag passed to StartWorker is the inverse of waitForComplete, so true here
                // becomes StartWorker(false).
                if (waitForComplete)
                    _manager.StartWorker(false);
                else
                    _manager.StartWorker(true);
            }
        }

        public void Initiate()
        {
            Initiate(false);
		}
		#endregion Methods

		#region Events
		public event ReadPortTaskCompletedHandler OnTaskComplete;
		
		/// <summary>
		/// Callback method for the Async Manager worker complete event
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void WorkerComplete(object sender, Utilities.Events.WorkerDoneEventArgs<bool> e)
		{
			// Copying the delegate to a local keeps a handler removed on another thread between
			// the null check and the call from causing a null invocation.
			ReadPortTaskCompletedHandler taskComplete;
			taskComplete = OnTaskComplete;

			if (taskComplete != null)
				taskComplete();
		}
		#endregion Events

		#region Helper Methods
		private void Cleanup()
		{
			if (_manager != null)
			{
				// Unsubscribing comes first so no completion callback reaches this object once
				// teardown has begun.
				_manager.WorkerDone -= WorkerComplete;
				if (_manager.IsWorkerBusy)
				{
					_manager.KillWorker();
				}
				_manager.Dispose();
				_manager = null;
			}

			if (_portsList != null)
			{
				foreach (IDisposable port in _portsList)
				{
					if (port != null)
						port.Dispose();
				}
				_portsList.Clear();

				if (_portsList as IDisposable != null)
					(_portsList as IDisposable).Dispose();
				_portsList = null;
			}

			if (_arguments != null)
			{
				_arguments.Dispose();
				_arguments = null;
			}

			_domain = null;
		}

		[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
		protected void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			// The disposing flag is ignored, so finalization and explicit disposal run the same
			// cleanup; a second call is harmless because Cleanup checks each field for null and
			// clears it.
			Cleanup();
		}
		#endregion Helper Methods
	}
}
