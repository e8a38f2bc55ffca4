using System;

namespace Basler.BESTCOMSPro.ccTool.Shell
{
    /// <summary>
    /// The rest of ccTool: the application object it wraps, the paths and keys the shell reads.
    /// </summary>
    public partial class ccTool
    {
        private string _lastAdminPath = string.Empty;
        private string _lastEventPath = string.Empty;

        internal unsafe ccToolApp* WrappedApp { get { return _app; } }

        public virtual void Close()
        {
            Dispose();
        }

        /// <summary>
        /// The controller type named in a settings file, or an empty string when the file can't be
        /// read.
        /// </summary>
        public virtual string GetControllerType(string configFileName)
        {
            return Engine.NativeDoc.ReadControllerType(configFileName);
        }

        public virtual string LastAdminPath
        {
            get { return _lastAdminPath; }
            set { _lastAdminPath = value; }
        }

        public virtual string LastEventPath
        {
            get { return _lastEventPath; }
            set { _lastEventPath = value; }
        }

        /// <summary>
        /// The activation key cipher's key and vector were kept by the native engine, which is not
        /// in the repo; none is made up here, so no activation key parses and the level stays at
        /// its floor.
        /// </summary>
        public virtual string Key { get { return string.Empty; } }

        public virtual string IV { get { return string.Empty; } }
    }
}
