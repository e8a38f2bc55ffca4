using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App {
    /// <summary>
    /// Represents a settings that can be used to interpret a Numeric Value based upon its
    /// context in a GOOSE Output or Logic Function.
    /// </summary>
    [System.Diagnostics.DebuggerDisplay("{Configuration}")]
    public class ContextFlags : System.IDisposable {
        private bool _showEngUnits;
        private bool _propagateOutputDescriptions;
        private bool _disableAssignmentChangeNotification;
        private ConfigType _config;
        private ConfigurationTypeLegacy _nativeConfig;
        /// <summary>
        /// Constructs an instance with the values of the specified context.
        /// </summary>
        /// <param name="context">The context whose values are copied.</param>
        internal ContextFlags(ContextFlags context) {
            _showEngUnits = context._showEngUnits;
            _propagateOutputDescriptions = context._propagateOutputDescriptions;
            _disableAssignmentChangeNotification = context._disableAssignmentChangeNotification;
            ConfigType config = context._config;
            _config = config;
            _nativeConfig = (ConfigurationTypeLegacy)config;
        }

        internal ContextFlags()
        {
            _showEngUnits = false;
            _propagateOutputDescriptions = false;
            _disableAssignmentChangeNotification = false;
            _config = ConfigType.NA;
            _nativeConfig = (ConfigurationTypeLegacy)(-1);
        }

        internal ConfigurationTypeLegacy NativeConfiguration
        {
            get { return _nativeConfig; }
        }

        /// <summary>
        /// Gets/Sets the state of the internal _disableAssignmentChangeNotification
        /// </summary>
        internal bool DisableAssignmentChangeNotification {
            get { return _disableAssignmentChangeNotification; }
            set { _disableAssignmentChangeNotification = value; }
        }

        public bool ShowEngineeringUnits
        {
            get { return _showEngUnits; }
            set { _showEngUnits = value; }
        }

        public bool PropagateOutputDescriptions
        {
            get { return _propagateOutputDescriptions; }
            set { _propagateOutputDescriptions = value; }
        }

        public ConfigType Configuration
        {
            get { return _config; }
            set
            {
                _config = value;
                _nativeConfig = (ConfigurationTypeLegacy)value;
            }
        }

        /// <summary>The flags hold nothing to release; the wrappers dispose them like their other parts.</summary>
        public void Dispose() {
        }
    }
}