using System;
using System.Diagnostics;
using System.Runtime.InteropServices;

using Basler.BESTCOMSPro.ccTool.App;
using Basler.BESTCOMSPro.Utilities.Worker;

namespace Basler.BESTCOMSPro.ccTool
{
    /// <summary>
    /// Runs in the background under WorkerBase and observes the document subject, forwarding each
    /// change of loader action as a progress signal. The document pointer must be set before Update
    /// can match anything.
    /// </summary>
    public class TableOfTablesLoader : WorkerBase<IDomain, LoaderProgress, LoaderProgress>, IObserver
    {
        /// <summary>
        /// Native document pointer. While it is null, Update treats no subject as its own and
        /// returns false.
        /// </summary>
        private unsafe CFCAdminDoc* _doc;
        /// <summary>
        /// Held boxed as ValueType so that GetGuid can hand it out without boxing again.
        /// </summary>
        private ValueType _guid;
        private LoaderProgress _progress;

        /// <summary>
        /// Each instance gets a fresh Guid, so two loaders never share an identifier through
        /// GetGuid.
        /// </summary>
        public TableOfTablesLoader(IDomain app) : base(app)
        {
            // Populate the Guid to return.
            _guid = Guid.NewGuid();
        }

        /// <summary>
        /// Called only from Dispose(true). Each field is released only if it is non-null and
        /// implements IDisposable, so a missing or non-disposable value is skipped rather than
        /// thrown on.
        /// </summary>
        private void Dispose()
        {
            Trace.WriteLine("TableOfTablesLoader::~TableOfTablesLoader");

            IDisposable disp = null;
            if (_guid != null)
            {
                disp = (_guid as IDisposable);
                if (disp != null)
                {
                    disp.Dispose();
                }
            }

            if (_progress != null)
            {
                disp = _progress as IDisposable;
                if (disp != null)
                {
                    disp.Dispose();
                }
            }
        }

        /// <summary>
        /// Reads the configuration of the connected device into the domain's settings document,
        /// signalling each loader step.
        /// </summary>
        protected override unsafe LoaderProgress DoWork(IDomain domain)
        {
            _doc = domain.GetDocument();
            _progress = new LoaderProgress();
            bool loaded = Engine.NativeDoc.Of(_doc).LoadFromDevice(domain.Connection, action =>
            {
                // Each step gets its own progress, as the dialog reads it after the next has begun.
                _progress = new LoaderProgress();
                _progress.Action = action;
                UpdateProgress();
                return !InterruptionRequested;
            });
            _progress.State = InterruptionRequested ? LoaderState.Cancelled : (loaded ? LoaderState.Success : LoaderState.Error);
            return _progress;
        }

        #region IObserver Members

        /// <summary>
        /// This member is called when a subject attached to this
        /// IObserver has its attached variables change.
        /// </summary>
        /// <param name="pSubject">Subject that has changed.</param>
        /// <returns>Returns true if this object used the update; false otherwise.</returns>
        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Interoperability", "CA1401:PInvokesShouldNotBeVisible", Justification = "Must match signature for virtual base function")]
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool Update(CSubject* pSubject)
        {
            // Validate method arguments
            CFCAdminDoc* doc = _doc;
            // The subject sits 220 bytes into the native document. This offset has to match the
            // native layout, or no notification will ever match.
            CSubject* pDocSubject = (doc == null) ? null : (CSubject*)((byte*)doc + 220);


            // Notifications from any other subject are refused with false, so the observer is not
            // credited with an update it ignored.
            if (pSubject != pDocSubject)
            {
                return false;
            }

            // Update our stuff
            _progress.Action = (LoaderAction)(*(int*)((byte*)doc + 0x514));

            // Progress is pushed only after Action has been refreshed, so listeners never see the
            // previous step.
            UpdateProgress();

            return true;
        }


        /// <summary>
        /// This member returns a unique identifier for the object.
        /// </summary>
        /// <returns>Object unique identifier.</returns>
        public virtual ValueType GetGuid()
        {
            return _guid;
        }

        #endregion

        /// <summary>
        /// Update the progress and send it to the work coordinator
        /// </summary>
        private void UpdateProgress()
        {
            // The same progress instance is signalled on every update rather than a copy, so
            // listeners read its fields as they stand at the time they read them.
            WorkerProgressSignal(_progress);

            // Log it
            Utils.LogVerbose(string.Format("Loader Progress State = {0}", ((LoaderAction)_progress.Action).ToString()));
        }
        #region IDisposable Members

        /// <summary>
        /// Dispose of unmanaged resources. All resources disposed here
        /// must be native instances.
        /// </summary>
        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA1816:CallGCSuppressFinalizeCorrectly")]
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected override void Dispose(bool disposing)
        {
            // Managed cleanup runs only on the explicit dispose path. On the finalizer path only
            // the base class runs.
            if (disposing)
            {
                // The finally block ensures base disposal still happens if the field cleanup
                // throws.
                try
                {
                    Dispose();
                }
                finally
                {
                    // Call inherited Dispose
                    base.Dispose(true);
                }
            }
            else
            {
                // Call inherited Dispose
                base.Dispose(false);
            }
        }
        #endregion
    }
}
