/*
 * Collects addresses to read, runs the read on a background worker and reports the results through
 * OnTaskComplete. A single MemoryTaskArguments object is filled by AddMemoryAddress and is also
 * given to the ReadMemoryAsync worker, so the worker reads the same address list the caller
 * builds. Initiate ignores any call made while a run is in progress. On completion the handler
 * copies the address list's values into a new list for subscribers.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.Utilities.Worker;
using Basler.BESTCOMSPro.Utilities.Events;

using Basler.BESTCOMSPro.ccTool.App;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    public sealed class ReadMemoryTask : IDisposable
    {
        private IDomain _domain;
        private AsyncManager<string, bool> _manager;
        private MemoryTaskArguments _arguments;

        public event ReadMemoryCompletedHandler OnTaskComplete;

        internal ReadMemoryTask(IDomain domain)
        {
            _domain = domain;

            MemoryTaskArguments arg = new MemoryTaskArguments(_domain);
            _arguments = arg;

            _manager = new AsyncManager<string, bool>("readMemoryTask", new ReadMemoryAsync(arg));

            // Subscribed once here and removed in Dispose, so a disposed task raises no further
            // completions.
            _manager.WorkerDone += WorkerComplete;
        }

        #region IDisposable Members

        protected void Dispose(bool disposing)
        {
            if (disposing)
            {
                // free other state (managed objects).
                if (_manager != null)
                {
                    // A busy worker is killed before the handler is detached and the manager
                    // disposed.
                    if (_manager.IsWorkerBusy)
                    {
                        _manager.KillWorker();
                    }

                    _manager.WorkerDone -= WorkerComplete;
                    _manager.Dispose();
                }
                if (_arguments != null)
                {
                    _arguments.Dispose();
                }
            }
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion

        public int AddressCount
        {
            get { return _arguments.AddressList.Count; }
        }

        public void AddMemoryAddress(int address, Basler.BESTCOMSPro.Utilities.IODataType dataType)
        {
            AddressEntity entry = new AddressEntity(address, dataType);
            _arguments.AddEntry(entry);
        }

        public void ClearAddresses()
        {
            _arguments.AddressList.Clear();
        }

        public void Initiate()
        {
            // A second Initiate while a run is still busy is dropped, not queued, so addresses
            // added in the meantime wait for the next call.
            if (_manager.IsWorkerBusy == false)
            {
                _manager.StartWorker(true);
            }
        }

        #region Event Handlers

        void WorkerComplete(object sender, BESTCOMSPro.Utilities.Events.WorkerDoneEventArgs<bool> e)
        {
            if (OnTaskComplete != null)
            {
                // ToList copies the values at completion, so a later ClearAddresses does not empty
                // what subscribers received. The AddressEntity objects themselves are still shared
                // with the argument list.
                IEnumerable<AddressEntity> values = _arguments.AddressList.Values.ToList();
                OnTaskComplete(values);
            }
        }

        #endregion
    }
}
