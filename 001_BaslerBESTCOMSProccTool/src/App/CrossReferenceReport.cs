/*
 * Holds the options for a cross-reference report, and the report object that keeps one instance of
 * them. The options start at their zero defaults: both include flags and the user-description flag
 * are false, the selections are AllInputs and AllOutputs, and Configuration is ConfigType's zero
 * value. The report creates its options once, at construction, and every caller works on that same
 * instance.
 */
namespace Basler.BESTCOMSPro.ccTool.App
{
    public class CrossReferenceReportArguments
    {
        /// <summary>
        /// All has the same value, 0, as AllInputs, so the two compare equal and either name may
        /// come back from ToString.
        /// </summary>
        public enum InputSelectionType
        {
            AllInputs = 0,
            InputsWithPointers = 1,
            // ScreenLibrary (014) name.
            All = AllInputs
        }
        /// <summary>
        /// Each alias shares its value with another member: All equals AllOutputs (0), and
        /// OutputsWithPointers equals OutputsWithOver3Pointers (1). Setting either name of a pair
        /// stores the same value.
        /// </summary>
        public enum OutputSelectionType
        {
            AllOutputs = 0,
            OutputsWithOver3Pointers = 1,
            // ScreenLibrary (014) names.
            All = AllOutputs,
            OutputsWithPointers = OutputsWithOver3Pointers
        }

        private Basler.BESTCOMSPro.Utilities.ConfigType _config;
        private bool _includeInputs;
        private bool _includeOutputs;
        private bool _includeUserDescriptions;
        private InputSelectionType _inputSelection;
        private OutputSelectionType _outputSelection;

        /// <summary>
        /// Being internal, this constructor means outside code gets an instance only through
        /// CrossReferenceReport.Arguments.
        /// </summary>
        internal CrossReferenceReportArguments()
        {
        }

        public Basler.BESTCOMSPro.Utilities.ConfigType Configuration
        {
            get { return _config; }
            set { _config = value; }
        }
        public bool IncludeInputs
        {
            get { return _includeInputs; }
            set { _includeInputs = value; }
        }
        public bool IncludeOutputs
        {
            get { return _includeOutputs; }
            set { _includeOutputs = value; }
        }
        public bool IncludeUserDescriptions
        {
            get { return _includeUserDescriptions; }
            set { _includeUserDescriptions = value; }
        }
        public InputSelectionType InputSelection
        {
            get { return _inputSelection; }
            set { _inputSelection = value; }
        }
        public OutputSelectionType OutputSelection
        {
            get { return _outputSelection; }
            set { _outputSelection = value; }
        }
    }

    /// <summary>
    /// Contains methods for creating a Cross Reference Report.
    /// </summary>
    public partial class CrossReferenceReport
    {
        private IDomain _domain;
        private CrossReferenceReportArguments _arguments = new CrossReferenceReportArguments();

        internal CrossReferenceReport(IDomain domain)
        {
            _domain = domain;
        }

        /// <summary>
        /// Get the arguments object that is used during report generation.
        /// </summary>
        public CrossReferenceReportArguments Arguments
        {
            // Each read returns the same object, so settings made on it are carried over
            // to report generation.
            get { return _arguments; }
        }
    }
}
