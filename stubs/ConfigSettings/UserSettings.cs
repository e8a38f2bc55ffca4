// Stand-in for the outside Basler.ConfigSettings library: a small working replacement written from
// the parts' calls. UserSettings.Get() gives the user's settings tree (the sections and settings the
// parts read and write); every change is written at once to an XML file under the user's
// application data, and the next run reads it back. Defaults are the ones the callers imply.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Xml.Linq;

namespace Basler.ConfigSettings
{
    /// <summary>Raised when the settings can't be read or written.</summary>
    public class UserSettingException : Exception
    {
        public UserSettingException(string message, Exception inner) : base(message, inner) { }
    }

    /// <summary>Settings of the transmit log (nothing of it is read by the parts).</summary>
    public class ConfigSettingsTxLog { }

    public class UserSettings
    {
        static readonly object sync = new object();
        static UserSettings current;
        readonly Dictionary<string, string> values = new Dictionary<string, string>();

        /// <summary>The file that holds the user's settings.</summary>
        public static string FilePath
        {
            get { return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "BESTCOMSPro", "UserSettings.xml"); }
        }

        /// <summary>The settings of this user, read from the file on first use.</summary>
        public static UserSettings Get()
        {
            lock (sync)
            {
                if (current == null) current = Load();
                return current;
            }
        }

        /// <summary>Drops the settings in memory, so the next Get() reads the file again.</summary>
        public static void Reload()
        {
            lock (sync) current = null;
        }

        static UserSettings Load()
        {
            var settings = new UserSettings();
            try
            {
                if (File.Exists(FilePath))
                    foreach (var e in XDocument.Load(FilePath).Root.Elements("Setting"))
                        settings.values[(string)e.Attribute("Name")] = e.Value;
            }
            catch (Exception ex) when (ex is IOException || ex is System.Xml.XmlException || ex is UnauthorizedAccessException)
            {
                // An unreadable file leaves every setting at its default.
            }
            return settings;
        }

        /// <summary>Writes all settings to the file.</summary>
        public void Save()
        {
            lock (sync)
            {
                try
                {
                    Directory.CreateDirectory(Path.GetDirectoryName(FilePath));
                    new XDocument(new XElement("UserSettings",
                        values.OrderBy(p => p.Key, StringComparer.Ordinal).Select(p => new XElement("Setting", new XAttribute("Name", p.Key), p.Value))))
                        .Save(FilePath);
                }
                catch (Exception ex) when (ex is IOException || ex is UnauthorizedAccessException)
                {
                    throw new UserSettingException("The user settings can't be saved to " + FilePath, ex);
                }
            }
        }

        internal T Read<T>(string key, T defaultValue)
        {
            string text;
            lock (sync) if (!values.TryGetValue(key, out text)) return defaultValue;
            try { return (T)Convert.ChangeType(text, typeof(T), CultureInfo.InvariantCulture); }
            catch (FormatException) { return defaultValue; }
            catch (OverflowException) { return defaultValue; }
        }

        internal bool Contains(string key) { lock (sync) return values.ContainsKey(key); }

        internal void Write(string key, object value)
        {
            lock (sync)
            {
                if (value == null) values.Remove(key);
                else values[key] = Convert.ToString(value, CultureInfo.InvariantCulture);
                Save();
            }
        }

        public CoreSection Core { get { return new CoreSection(this, "Core."); } }
        public GlobalPrintSettingsSection GlobalPrintSettings { get { return new GlobalPrintSettingsSection(this, "GlobalPrintSettings."); } }
        public AppConfigViewSection AppConfigView { get { return new AppConfigViewSection(this, "AppConfigView."); } }
        public GraphOptionsSection GraphOptions { get { return new GraphOptionsSection(this, "GraphOptions."); } }
        public RealTimeMonitorSection RealTimeMonitor { get { return new RealTimeMonitorSection(this, "RealTimeMonitor."); } }
        public ECM2LimitCurvesSection ECM2_LimitCurves { get { return new ECM2LimitCurvesSection(this, "ECM2_LimitCurves."); } }
        public ECM2CapabilityCurveSection ECM2_CapabilityCurve { get { return new ECM2CapabilityCurveSection(this, "ECM2_CapabilityCurve."); } }
        public DiagramViewSection DiagramView { get { return new DiagramViewSection(this, "DiagramView."); } }
        public SettingsReportSection SettingsReport { get { return new SettingsReportSection(this, "SettingsReport."); } }
        public WhiteNoiseSection WhiteNoise { get { return new WhiteNoiseSection(this, "WhiteNoise."); } }
        public BlockSettingViewSection BlockSettingView { get { return new BlockSettingViewSection(this, "BlockSettingView."); } }
        public ConfigFileCompareSection ConfigFileCompare { get { return new ConfigFileCompareSection(this, "ConfigFileCompare."); } }
        public CrossReferenceReportSection CrossReferenceReport { get { return new CrossReferenceReportSection(this, "CrossReferenceReport."); } }
        public SSEViewSection SSEView { get { return new SSEViewSection(this, "SSEView."); } }
        public DataRecorderSection DECS_2100 { get { return new DataRecorderSection(this, "DECS_2100."); } }
        public DataRecorderSection ECS_2100 { get { return new DataRecorderSection(this, "ECS_2100."); } }
    }

    /// <summary>A group of settings; each setting is stored under the section's prefix and its own name.</summary>
    public abstract class SettingsSection
    {
        protected readonly UserSettings Settings;
        protected readonly string Prefix;

        protected SettingsSection(UserSettings settings, string prefix) { Settings = settings; Prefix = prefix; }

        protected T Get<T>(T defaultValue, [CallerMemberName] string name = null) { return Settings.Read(Prefix + name, defaultValue); }
        protected void Set(object value, [CallerMemberName] string name = null) { Settings.Write(Prefix + name, value); }
    }

    /// <summary>A list of folders, most recent last; it keeps at most MaxCount of them.</summary>
    public class FolderList : SettingsSection
    {
        public const int MaxCount = 3;

        internal FolderList(UserSettings settings, string prefix) : base(settings, prefix) { }

        public IEnumerable<string> Items
        {
            get
            {
                var text = Settings.Read<string>(Prefix.TrimEnd('.'), null);
                return text == null ? new string[0] : text.Split('\n');
            }
        }

        public void Add(string folder)
        {
            var items = Items.Concat(new[] { folder }).ToList();
            Settings.Write(Prefix.TrimEnd('.'), string.Join("\n", items.Skip(Math.Max(0, items.Count - MaxCount))));
        }

        public void Clear() { Settings.Write(Prefix.TrimEnd('.'), null); }
    }

    /// <summary>Named on/off flags (e.g. the columns shown), kept like a dictionary.</summary>
    public class FlagMap : SettingsSection
    {
        internal FlagMap(UserSettings settings, string prefix) : base(settings, prefix) { }

        public bool ContainsKey(string key) { return Settings.Contains(Prefix + key); }

        public void Add(string key, bool value)
        {
            if (ContainsKey(key)) throw new ArgumentException("An item with the same key has already been added: " + key);
            Settings.Write(Prefix + key, value);
        }

        public bool this[string key]
        {
            get
            {
                if (!ContainsKey(key)) throw new KeyNotFoundException(key);
                return Settings.Read(Prefix + key, false);
            }
            set { Settings.Write(Prefix + key, value); }
        }
    }

    public class CoreSection : SettingsSection
    {
        internal CoreSection(UserSettings s, string p) : base(s, p) { }
        public FolderList ConfigFilePaths { get { return new FolderList(Settings, Prefix + "ConfigFilePaths."); } }
        public CommunicationsSection Communications { get { return new CommunicationsSection(Settings, Prefix + "Communications."); } }
        public bool LoadBlockDefinitionsFromConfigFile { get { return Get(false); } set { Set(value); } }
        public string EventFilePath { get { return Get(""); } set { Set(value); } }
        public string WorkspaceFilePath { get { return Get(""); } set { Set(value); } }
        public string MonitorFilePath { get { return Get(""); } set { Set(value); } }
        public string SRecordPath { get { return Get(""); } set { Set(value); } }
        public string LastConfigFilePath { get { return Get(""); } set { Set(value); } }
        /// <summary>The logic execution period, microseconds.</summary>
        public double TINTusec { get { return Get(1024.0); } set { Set(value); } }
        public bool VerboseLoggingEnabled { get { return Get(false); } set { Set(value); } }
        public bool RAMRefreshEnabled { get { return Get(true); } set { Set(value); } }
        /// <summary>Milliseconds.</summary>
        public int RAMRefreshInterval { get { return Get(5000); } set { Set(value); } }
        public int RAMRefreshInterval_Admin { get { return Get(1000); } set { Set(value); } }
        public bool MeterRefreshEnabled { get { return Get(true); } set { Set(value); } }
        public int MeterRefreshInterval { get { return Get(1000); } set { Set(value); } }
    }

    public class CommunicationsSection : SettingsSection
    {
        internal CommunicationsSection(UserSettings s, string p) : base(s, p) { }
        public int CommunicationRetries { get { return Get(3); } set { Set(value); } }
        public bool WriteVerification { get { return Get(true); } set { Set(value); } }
    }

    public class GlobalPrintSettingsSection : SettingsSection
    {
        internal GlobalPrintSettingsSection(UserSettings s, string p) : base(s, p) { }
        public string PrinterName { get { return Get(""); } set { Set(value); } }
        public string PaperSize { get { return Get(""); } set { Set(value); } }
        public string PaperSource { get { return Get(""); } set { Set(value); } }
        public int Orientation { get { return Get(0); } set { Set(value); } }
        public int ScaleMode { get { return Get(0); } set { Set(value); } }
        public int ScalePercent { get { return Get(100); } set { Set(value); } }
        public int LeftMargin { get { return Get(10); } set { Set(value); } }
        public int RightMargin { get { return Get(10); } set { Set(value); } }
        public int TopMargin { get { return Get(50); } set { Set(value); } }
        public int BottomMargin { get { return Get(25); } set { Set(value); } }
    }

    public class AppConfigViewSection : SettingsSection
    {
        internal AppConfigViewSection(UserSettings s, string p) : base(s, p) { }
        public FlagMap MainColumnsDisplayed { get { return new FlagMap(Settings, Prefix + "MainColumnsDisplayed."); } }
        public FlagMap PortColumnsDisplayed { get { return new FlagMap(Settings, Prefix + "PortColumnsDisplayed."); } }
        public string ReferenceColumn { get { return Get("LongFileAsgnName"); } set { Set(value); } }
        public bool ShowOutputUserDescr { get { return Get(false); } set { Set(value); } }
        public int SelectedRefreshRate { get { return Get(1000); } set { Set(value); } }
        public bool FullRamRefreshEnabled { get { return Get(false); } set { Set(value); } }
        public bool SelectedRamRefreshEnabled { get { return Get(false); } set { Set(value); } }
        public bool PrinterExpandAllRows { get { return Get(false); } set { Set(value); } }
        public bool ShowEngrUnits { get { return Get(false); } set { Set(value); } }
        public bool ShowFullNames { get { return Get(false); } set { Set(value); } }
        public bool ShowOutputs { get { return Get(true); } set { Set(value); } }
        public bool ShowSingleTabRow { get { return Get(false); } set { Set(value); } }
    }

    public class GraphOptionsSection : SettingsSection
    {
        internal GraphOptionsSection(UserSettings s, string p) : base(s, p) { }
        public ChannelsSection Channels { get { return new ChannelsSection(Settings, Prefix + "Channels."); } }
        public DataLinesSection DataLines { get { return new DataLinesSection(Settings, Prefix + "DataLines."); } }
        public GridSection Grid { get { return new GridSection(Settings, Prefix + "Grid."); } }
        public CursorsSection Cursors { get { return new CursorsSection(Settings, Prefix + "Cursors."); } }
        public XAxisSection XAxis { get { return new XAxisSection(Settings, Prefix + "XAxis."); } }
        public bool ShowStartDate { get { return Get(false); } set { Set(value); } }
        public bool ShowTriggerPosition { get { return Get(true); } set { Set(value); } }
    }

    public class ChannelsSection : SettingsSection
    {
        internal ChannelsSection(UserSettings s, string p) : base(s, p) { }
        public bool DisplayChannelNames { get { return Get(true); } set { Set(value); } }
        public bool HighlightSelectedChannel { get { return Get(true); } set { Set(value); } }
        public bool ScaleChannelsIndependently { get { return Get(false); } set { Set(value); } }
        public bool SetSliderToChannelColor { get { return Get(false); } set { Set(value); } }
        public bool ZoomAllChannels { get { return Get(false); } set { Set(value); } }
    }

    public class DataLinesSection : SettingsSection
    {
        internal DataLinesSection(UserSettings s, string p) : base(s, p) { }
        public int LineType { get { return Get(2); } set { Set(value); } }
        public bool DisplayPoints { get { return Get(false); } set { Set(value); } }
        public bool ShowPointValuesOnMouseOver { get { return Get(true); } set { Set(value); } }
    }

    public class GridSection : SettingsSection
    {
        internal GridSection(UserSettings s, string p) : base(s, p) { }
        /// <summary>A Win32 colour (red in the low byte); white by default.</summary>
        public int BackGroundColor { get { return Get(0xFFFFFF); } set { Set(value); } }
        /// <summary>-1 = automatic.</summary>
        public int Height { get { return Get(-1); } set { Set(value); } }
        public bool HideGridLines { get { return Get(false); } set { Set(value); } }
    }

    public class CursorsSection : SettingsSection
    {
        internal CursorsSection(UserSettings s, string p) : base(s, p) { }
        public bool SetSliderToCursorColor { get { return Get(false); } set { Set(value); } }
        public bool SnapToPoint { get { return Get(false); } set { Set(value); } }
    }

    public class XAxisSection : SettingsSection
    {
        internal XAxisSection(UserSettings s, string p) : base(s, p) { }
        public int Format { get { return Get(0); } set { Set(value); } }
        public bool ShowDates { get { return Get(false); } set { Set(value); } }
    }

    public class RealTimeMonitorSection : SettingsSection
    {
        internal RealTimeMonitorSection(UserSettings s, string p) : base(s, p) { }
        public int CaptureDurationMinutes { get { return Get(15); } set { Set(value); } }
        public int PollRate_msec { get { return Get(250); } set { Set(value); } }
        /// <summary>0 = light, 1 = dark.</summary>
        public int BackgroundColor { get { return Get(0); } set { Set(value); } }
        public int DisplayCount { get { return Get(6); } set { Set(value); } }
        public int GraphHeight { get { return Get(200); } set { Set(value); } }
        public int LayoutStyle { get { return Get(1); } set { Set(value); } }
        public int TimeDivIndex { get { return Get(4); } set { Set(value); } }
        /// <summary>"-1" = no manual bound.</summary>
        public string XMin { get { return Get("-1"); } set { Set(value); } }
        public string XMax { get { return Get("-1"); } set { Set(value); } }
        public bool HideXAxisScale { get { return Get(false); } set { Set(value); } }
        public bool ResetGraphOnStart { get { return Get(false); } set { Set(value); } }
        public bool ShowGridLines { get { return Get(true); } set { Set(value); } }
        public bool SyncScroll { get { return Get(true); } set { Set(value); } }
    }

    public class ECM2LimitCurvesSection : SettingsSection
    {
        internal ECM2LimitCurvesSection(UserSettings s, string p) : base(s, p) { }
        public bool ShowHXL_Group0 { get { return Get(true); } set { Set(value); } }
        public bool ShowHXL_Group1 { get { return Get(true); } set { Set(value); } }
        public bool ShowMEL_Group0 { get { return Get(true); } set { Set(value); } }
        public bool ShowMEL_Group1 { get { return Get(true); } set { Set(value); } }
        public bool ShowUEL_Group0 { get { return Get(true); } set { Set(value); } }
        public bool ShowUEL_Group1 { get { return Get(true); } set { Set(value); } }
        public bool ShowOELP00_Group0 { get { return Get(true); } set { Set(value); } }
        public bool ShowOELP00_Group1 { get { return Get(true); } set { Set(value); } }
        public bool ShowOELP01_Group0 { get { return Get(true); } set { Set(value); } }
        public bool ShowOELP01_Group1 { get { return Get(true); } set { Set(value); } }
        public bool ShowOEL_3STP00_Group0 { get { return Get(true); } set { Set(value); } }
        public bool ShowOEL_3STP00_Group1 { get { return Get(true); } set { Set(value); } }
        public bool ShowOEL_3STP01_Group0 { get { return Get(true); } set { Set(value); } }
        public bool ShowOEL_3STP01_Group1 { get { return Get(true); } set { Set(value); } }
    }

    public class ECM2CapabilityCurveSection : SettingsSection
    {
        internal ECM2CapabilityCurveSection(UserSettings s, string p) : base(s, p) { }
        public bool ShowOperatingPoint { get { return Get(true); } set { Set(value); } }
        public bool ShowMEL_Group0 { get { return Get(true); } set { Set(value); } }
        public bool ShowMEL_Group1 { get { return Get(true); } set { Set(value); } }
        public bool ShowUEL_Group0 { get { return Get(true); } set { Set(value); } }
        public bool ShowUEL_Group1 { get { return Get(true); } set { Set(value); } }
        public bool PlotWithRealPowerOnXAxis { get { return Get(true); } set { Set(value); } }
    }

    public class DiagramViewSection : SettingsSection
    {
        internal DiagramViewSection(UserSettings s, string p) : base(s, p) { }
        /// <summary>Percent; 0 keeps the page setup's own default.</summary>
        public double ScaleValue { get { return Get(0.0); } set { Set(value); } }
        public bool ScaleLastPage { get { return Get(false); } set { Set(value); } }
        public bool ShowPageBreaks { get { return Get(false); } set { Set(value); } }
        public bool HideParameters { get { return Get(false); } set { Set(value); } }
        public bool ShowEngineerUnits { get { return Get(false); } set { Set(value); } }
        public bool ShowInvisiblePorts { get { return Get(false); } set { Set(value); } }
        public bool ShowRamValues { get { return Get(false); } set { Set(value); } }
        public int UserDescriptionsDisplay { get { return Get(0); } set { Set(value); } }
    }

    public class SettingsReportSection : SettingsSection
    {
        internal SettingsReportSection(UserSettings s, string p) : base(s, p) { }
        public FlagMap SelectedBlockGroups { get { return new FlagMap(Settings, Prefix + "SelectedBlockGroups."); } }
        /// <summary>The saved reports, as XML.</summary>
        public string Reports { get { return Get(""); } set { Set(value); } }
        public bool ShowInputs { get { return Get(true); } set { Set(value); } }
        public bool ShowOutputUserDescriptions { get { return Get(false); } set { Set(value); } }
        public bool ShowParameters { get { return Get(true); } set { Set(value); } }
    }

    public class WhiteNoiseSection : SettingsSection
    {
        internal WhiteNoiseSection(UserSettings s, string p) : base(s, p) { }
        public int WindowSize { get { return Get(16384); } set { Set(value); } }
        public int StepSize { get { return Get(64); } set { Set(value); } }
        public int WindowType { get { return Get(0); } set { Set(value); } }
        public bool FrequencyRangeEnabled { get { return Get(true); } set { Set(value); } }
        public double FrequencyRangeMin { get { return Get(0.1); } set { Set(value); } }
        public double FrequencyRangeMax { get { return Get(10.0); } set { Set(value); } }
        public bool MedianFilterEnabled { get { return Get(true); } set { Set(value); } }
        public int MedianFilterWindowSize { get { return Get(5); } set { Set(value); } }
        public bool NormalizePhase { get { return Get(false); } set { Set(value); } }
    }

    public class BlockSettingViewSection : SettingsSection
    {
        internal BlockSettingViewSection(UserSettings s, string p) : base(s, p) { }
        public bool ShowExecutionStrategy { get { return Get(false); } set { Set(value); } }
        public bool ShowInputOutput { get { return Get(true); } set { Set(value); } }
        public bool ShowFullPortName { get { return Get(false); } set { Set(value); } }
    }

    public class ConfigFileCompareSection : SettingsSection
    {
        internal ConfigFileCompareSection(UserSettings s, string p) : base(s, p) { }
        public string LeftFileName { get { return Get(""); } set { Set(value); } }
        public string RightFileName { get { return Get(""); } set { Set(value); } }
        public bool ShowDifferencesOnly { get { return Get(false); } set { Set(value); } }
        public bool IgnoreAssignmentDifferences { get { return Get(false); } set { Set(value); } }
        public bool IgnoreExecutionStrategyDifferences { get { return Get(false); } set { Set(value); } }
        public bool IgnoreUserDescriptionDifferences { get { return Get(false); } set { Set(value); } }
    }

    public class CrossReferenceReportSection : SettingsSection
    {
        internal CrossReferenceReportSection(UserSettings s, string p) : base(s, p) { }
        public bool IncludeInputs { get { return Get(true); } set { Set(value); } }
        public bool IncludeOutputs { get { return Get(true); } set { Set(value); } }
        public bool IncludeUserDescriptions { get { return Get(true); } set { Set(value); } }
        public bool AllInputs { get { return Get(true); } set { Set(value); } }
        public bool AllOutputs { get { return Get(true); } set { Set(value); } }
        public bool InputsWithPointers { get { return Get(false); } set { Set(value); } }
        public bool OutputsWithPointers { get { return Get(false); } set { Set(value); } }
    }

    public class SSEViewSection : SettingsSection
    {
        internal SSEViewSection(UserSettings s, string p) : base(s, p) { }
        public bool NormalizePhaseAngles { get { return Get(false); } set { Set(value); } }
        public bool ShowPhaseCompensationPlots { get { return Get(true); } set { Set(value); } }
        /// <summary>The dock panel's visibility, as a number.</summary>
        public int PhaseCompensationDockState { get { return Get(0); } set { Set(value); } }
    }

    public class DataRecorderSection : SettingsSection
    {
        internal DataRecorderSection(UserSettings s, string p) : base(s, p) { }
        public bool DataRecorderSetupOverride { get { return Get(false); } set { Set(value); } }
    }
}

namespace Basler.ConfigSettings.PackageTools
{
    /// <summary>Package helpers of the settings library; ccTool names the namespace but calls none.</summary>
    public static class PackageInfo { }
}
