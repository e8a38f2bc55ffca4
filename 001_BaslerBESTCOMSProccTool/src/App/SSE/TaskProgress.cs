using System;
using System.Runtime.ExceptionServices;
using ccAccess.CAccess;

namespace Basler.BESTCOMSPro.ccTool.App.SSE
{
    /// <summary>
    /// TaskProgress class sends information back from the worker thread to the UI regarding
    /// which records were updated in the SSE header file.
    /// </summary>
    internal class TaskProgress : IDisposable
    {
        /// <summary>Does the file have all records contained within the header?</summary>
        private bool _allDataAvailable;
        /// <summary>Did we get any new data?</summary>
        private bool _dataRetrieved;
        /// <summary>The time of the last write to the _NET_SSE file.</summary>
        private unsafe CTimeMSec* _eventTime;

        /// <summary>
        /// The eventTime pointer must stay valid for as long as receivers read EventTime.
        /// </summary>
        public unsafe TaskProgress(bool allDataAvailable, bool dataRetrieved, CTimeMSec* eventTime)
        {
            _allDataAvailable = allDataAvailable;
            _dataRetrieved = dataRetrieved;
            _eventTime = eventTime;
        }

        /// <summary>Method determines if we have all data in the SSE header file.</summary>
        public bool AllDataRetrieved
        {
            get { return _allDataAvailable; }
        }
        /// <summary>Method that determines if we got new data from periodic reads of the SSE header file.</summary>
        public bool DataRetrieved
        {
            get { return _dataRetrieved; }
        }
        /// <summary>The event time of the last write to the SSE header NVRAM block.</summary>
        public unsafe CTimeMSec* EventTime
        {
            get
            {
                return _eventTime;
            }
        }
        #region IDisposable Members

        [HandleProcessCorruptedStateExceptions]
        protected virtual unsafe void Dispose(bool disposing)
        {
            // Clearing the pointer only; the memory it pointed to is not released here.
            if (disposing)
                try
                {
                    _eventTime = null;
                }
                finally
                {
                }
            else
                try
                {
                    _eventTime = null;
                }
                finally
                {
                }
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion
    }
}
