/*
 * ccTool wraps a native application object created in its constructor and passes message-box
 * events from its Bridge on to its own subscribers. AppSecurity reads and writes the security
 * level and controller ID directly in that native memory at fixed offsets, so every AppSecurity
 * instance views the same shared state.
 */
using System;
using System.Security.Principal;
using System.Globalization;

using Basler.BESTCOMSPro.ccTool.Bridge;
using Basler.BESTCOMSPro.ccTool.App;

namespace Basler.BESTCOMSPro.ccTool.Shell
{
    /// <summary>
    /// This class allows us to switch back and forth between users without
    /// opening and closing via some small overhead.
    /// </summary>
    public class AppSecurity : ISecurity
    {
        private IccTool _app;
        private unsafe CSecurity* pInner;

        internal unsafe AppSecurity(IccTool app)
        {
            _app = app;

            ccTool nstAppType = (ccTool)_app;
            // The cast requires the passed app to be a ccTool; any other IccTool throws
            // InvalidCastException. pInner is a fixed byte offset from WrappedApp.
            this.pInner = (CSecurity*)
                ((byte*)nstAppType.WrappedApp + 200L);
        }

        /// <summary>
        /// The level is one byte, 60 bytes past pInner; setting it writes straight into native
        /// memory.
        /// </summary>
        public virtual unsafe byte SecurityLevel { get { return *((byte*)pInner + 60L); } set { *((byte*)pInner + 60L) = value; } }

        /// <summary>
        /// Pointer arithmetic on int* scales by four, so 41 ints lands 164 bytes past pInner.
        /// </summary>
        public virtual unsafe int ControllerID { get { return *((int*)pInner + 41L); } }
    }

    /// <summary>
    /// This class controls the execution of the main thread and provides an interface to the user.
    /// In essence it is a passthrough class.
    /// </summary>
    public partial class ccTool : IccTool, IDisposable
    {
        private unsafe ccToolApp* _app;
        private string _initials;
        private string _curSRecord;
        private int _lcid;

        private Bridge.Bridge _bridge;
        private System.Globalization.CultureInfo _uiCulture;

        /* event declarations */
        public virtual event Events.ShowMessageBoxHandler OnShowMessageBox;

        public ccTool(CultureInfo uiCulture)
        {
            _uiCulture = uiCulture;

            _bridge = new Bridge.Bridge();
            unsafe { _app = Engine.NativeApp.Create(); }
            _bridge.OnShowMessageBox += new Events.ShowMessageBoxHandler(this.ShowMessageBox);
        }

        protected virtual void raise_OnShowMessageBox(Events.MessageBoxEventArgs args)
        {
            // Copying the delegate to a local first means a subscriber detaching between the null
            // check and the call cannot cause a null invocation.
            Events.ShowMessageBoxHandler handler = this.OnShowMessageBox;
            if (handler != null)
            {
                handler(args);
            }
        }

        private void ShowMessageBox(Events.MessageBoxEventArgs args)
        {
            raise_OnShowMessageBox(args);
        }

        public virtual void Initialize()
        {
            return;
        }

        public virtual unsafe Domain createDomain()
        {
            return new Domain(_app);
        }

        /// <summary>
        /// Each get builds a new wrapper, but all of them point at the same native fields.
        /// </summary>
        public virtual ISecurity AppSecurity { get { return new AppSecurity(this); } }

        public virtual string UserInitials { get { return _initials; } set { _initials = value; } }

        public virtual unsafe void SetSecurityLevel() { Module1.heg(_app); }

        public virtual unsafe void SetLocale(int lcid) { Module1.AppSetLocale(this.WrappedApp, (uint)lcid); }

        protected virtual void Dispose ( bool disposing )
		{
			if(disposing)
			{
				// release the bridge
				if (_bridge != null)
                {
                    // Removal works with a fresh delegate because delegates compare equal by
                    // target and method.
                    _bridge.OnShowMessageBox -= new Events.ShowMessageBoxHandler(this.ShowMessageBox);
                    if (_bridge != null)
                        _bridge.Dispose();
                }
			}
		}

        public void Dispose()
		{
			Dispose ( true );
			GC.SuppressFinalize ( this );
		}
    }
}
