using System;
using System.Windows.Forms;
using Basler.TracerX;
using Basler.BESTCOMSPro.Communications;
using Basler.BESTCOMSPro.DataLibrary;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.Utilities.Dialogs;
using Basler.BESTCOMSPro.Utilities.ErrorNotify;
using Basler.BESTCOMSPro.Utilities.Tools;
using Basler.ConfigSettings;

namespace Basler.BESTCOMSPro.ccTool.Bridge
{
    /// <summary>
    /// Acting as adapter for IConnection interface of BESTCOMSPro devices
    /// Abstraction for the concept of a RBConnection.
    /// </summary>
    public class Connection
    {
        /// <summary>
        /// The wrapped device connection may be null when built with the parameterless constructor;
        /// only Connect and GetMaxDataSize check for that, the other members dereference it
        /// directly and throw NullReferenceException.
        /// </summary>
        Basler.BESTCOMSPro.Communications.IConnection _connection;
        /// <summary>
        /// Write-verification flag kept locally; it starts at 1 and is only changed through
        /// SetWriteVerification, never read from the device connection.
        /// </summary>
        int _verify;

        internal Connection(IConnection conn)
        {
            _connection = conn;
            _verify = 1;
        }
        
        /// <summary>
        /// Leaves the connection null until SetConnection supplies one, so callers must set it
        /// before using any property other than GetMaxDataSize.
        /// </summary>
        internal Connection()
        {
            _connection = null;
            _verify = 1;
        }

        /// <summary>
        /// Sets the internal connection member of the Connection Object to the input parameter
        /// </summary>
        /// <param name="conn">IConnection</param>
        internal void SetConnection(IConnection conn)
        {
            // Replaces the wrapped connection without disconnecting the previous one.
            _connection = conn;
        }


        /// <summary>
        /// Method to connect/reconnect a RBConnection object.
        /// </summary>
        internal bool Connect()
        {
            // Copied to a local so the null check and the call use the same reference even if
            // SetConnection runs in between.
            IConnection myconn = _connection;
            bool connected = false;

            if( myconn != null)
            {
                // Returns false rather than throwing when no connection has been set.
                connected = myconn.Connect();
            }
            return connected;
        }

        /// <summary>
        /// Method to return the maximum number of bytes the Relay Word Bit transfer mechanism is designed for
        /// </summary>
        /// <returns>Maximum transfer size of Relay Word Bit transfer mechanism</returns>
        public int GetMaxDataSize()
        {
            IConnection myconn = _connection;
            if( myconn != null)
            {
                return myconn.GetMaxDataSize;
            }
            else
            {
                // Fallback transfer size used while no connection is set, so callers can still
                // size buffers.
                return 240;
            }
        }
        
        /// <summary>
        /// Throws when no connection has been set, unlike GetMaxDataSize.
        /// </summary>
        public bool Valid => _connection.Valid;


        public void SetWriteVerification(int verify)
        {
            _verify = verify;
        }

        public int GetWriteVerification()
        {
            return _verify;
        }

        /// <summary>
        /// Property indicating the size of the Table of Tables for this device
        /// </summary>
        public int TableOfTableSize => (int)_connection.TableOfTableSize;

        /// <summary>
        /// Returns true if the connection to the device is through a communications bridge
        /// </summary>
        public bool IsBridgeConnect => _connection.IsBridgeConnect;

        /// <summary>
        /// Returns the address of the Bridge Table if the connection to the device is through a communications bridge
        /// </summary>
        public int BridgeTableAddress => (int)_connection.BridgeTableAddress;

        /// <summary>
        /// Returns the Bridge Number of the connection to the device is through a communications bridge
        /// </summary>
        public int BridgeNumber => _connection.ConnectionParms.BridgeNumber;

        /// <summary>
        /// Returns the controller communications address.
        /// </summary>
        public int ControllerAddress => _connection.ConnectionParms.ModBusAddress;
    }


    /// <summary>
    /// Wrapping application wide configuration setting that are related to engineering access.
    /// Note: All settings will get the current value from app setting because engineering access will reset others.
    /// </summary>
    public class ApplicationInfo
    {
        internal ApplicationInfo()
        {   
        }

        /// <summary>
        /// Gets the drawview settings for engineering access mode;
        /// </summary>
        /// <returns>The setting of the drawview in engineering access, default is none</returns>
        public ViewUserDscMode GetDrawviewUserDescriptionMode()
        {
            // Read the app setting for the current value
            string value;
            // Stored as text; the enum value is parsed from it below.
            string defaultValue = "0";
            value = AppDatabase.ReadSettingShared(AppSettingsEnum.ViewUserDscMode, defaultValue);
            // The settings store returns this literal when the key is absent; it maps to None
            // instead of being parsed.
            if (value == "Not Found")
            {
                return ViewUserDscMode.None;
            }
            // Any other non-numeric text makes Convert.ToInt32 throw FormatException.
            return (ViewUserDscMode)(Convert.ToInt32(value, System.Globalization.CultureInfo.InvariantCulture));
        }


        /// <summary>
        /// Get if alarm log is enabled or not
        /// </summary>
        /// <returns>Returns 1, if alarm logging is enabled; 0, if it's disabled</returns>
        public int AlarmLogEnabled()
        {
            // Returns 1 or 0 rather than bool so native callers get an integer flag.
            return GetBooleanValue(AppSettingsEnum.AlarmLogEnabled, bool.FalseString) ? 1 : 0;
        }
        

        /// <summary>
        /// Methods to manage/retrieve/set the currently configured PC Registration ID
        /// </summary>
        public int GetPCRegID()
        {
            const string defaultValue = "0";

            // Unlike the other readers, there is no "Not Found" check here, so that text would
            // throw FormatException.
            return Convert.ToInt32(AppDatabase.ReadSettingShared(AppSettingsEnum.PCRegistrationID, defaultValue), System.Globalization.CultureInfo.InvariantCulture);
        }

        public void SetPCRegID(int value)
        {
            // Invariant culture keeps the stored text parseable by GetPCRegID on any machine
            // locale.
            string val = Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture);

            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.PCRegistrationID, val);
        }

        /// <summary>
        /// Methods to manage/retrieve/set the currently configured setting that controls if
        /// user names are displayed in BESTlogic.
        /// </summary>
        public int GetDisplayUserDsc()
        {
            return GetBooleanValue(AppSettingsEnum.DisplayUserDsc, bool.TrueString) ? 1 : 0;
        }


        /// <summary>
        /// If true, transfer user description to output logic from input logic.
        /// </summary>
        public int GetPropagateUserDsc()
        {
            // Read from user settings rather than the shared app database, so SetAppSetting has no
            // effect on it.
            return UserSettings.Get().AppConfigView.ShowOutputUserDescr ? 1 : 0;
        }


        /// <summary>
        /// Methods for hiding/showing (respectively) the title bar in the BESTlogic drawviews
        /// </summary>
        public int ShowTitleBar()
        {
            // Hard-coded: the title bar is always reported as hidden, whatever is stored.
            return 0;
        }
        
        public int ShowTitleBarPrintOnly()
        {
            return 0;
        }

        /// <summary>
        /// Methods to manage/retrieve/set the currently configured Enforcement of Settings - Table Verification (On/Off)
        /// </summary>
        public int GetTablesVerification()
        {
            return GetBooleanValue(AppSettingsEnum.TablesVerification, bool.FalseString) ? 1 : 0;
        }
        
        public int GetWriteVerification()
        {
            // Comes from the user communications settings, separate from the per-connection flag
            // in Connection.
            return UserSettings.Get().Core.Communications.WriteVerification ? 1 : 0;
        }


        /// <summary>
        /// Defines the number of unselected adjacent points allowed for a given group before a time gap is indicated.
        /// </summary>      
        public int GetEventNumPtsForTimeGap()
        {
            string value;
            const string defaultValue = "1";

            value = AppDatabase.ReadSettingShared(AppSettingsEnum.EventNumPtsForTimeGap, defaultValue);
            if (value == "Not Found")
            {
                // Mirrors the default so a missing key and an unset key both give 1.
                return 1;
            }
            return (Convert.ToInt32(value, System.Globalization.CultureInfo.InvariantCulture));
        }
        
        public unsafe void SetEventNumPtsForTimeGap(int* numPts)
        {
            // Dereferences the pointer, so a null pointer faults here; only the value is stored,
            // the pointer is not kept.
            string value = ((*numPts)).ToString(System.Globalization.CultureInfo.InvariantCulture);

            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.EventNumPtsForTimeGap, value);
        }

        public int GetEventDisplayDataPts()
        {
            return GetBooleanValue(AppSettingsEnum.EventDisplayDataPts, bool.FalseString)? 1 : 0;     
        }

        public void SetEventDisplayDataPts(int display)
        {
            string value = display.ToString(System.Globalization.CultureInfo.InvariantCulture);
            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.EventDisplayDataPts, value);
        }

        public int GetEventDisplayLines()
        {
            // Read the app setting for the current value
            string value;
            string defaultValue = "2";
            value = AppDatabase.ReadSettingShared(AppSettingsEnum.EventDisplayLines, defaultValue);
            if (value == "Not Found")
            {
                // Same value as the default above, so a missing key and an unset key both give 2
                // lines.
                return 2;
            }
            return (Convert.ToInt32(value, System.Globalization.CultureInfo.InvariantCulture)); 
        }

        public void SetEventDisplayLines(int display)
        {
            string value = display.ToString(System.Globalization.CultureInfo.InvariantCulture);
            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.EventDisplayLines, value);
        }

        public int GetEventHighlightSelected() 
        {
            return GetBooleanValue(AppSettingsEnum.EventHighlightSelected, bool.TrueString) ? 1 : 0;     
        }

        public void SetEventHighlightSelected(int highlight)
        {
            string value = highlight.ToString(System.Globalization.CultureInfo.InvariantCulture);
            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.EventHighlightSelected, value);
        }

        public int GetEventSnapToPoint() 
        {
            return GetBooleanValue(AppSettingsEnum.EventSnapToPoint, bool.FalseString) ? 1 : 0;     
        }

        public void SetEventSnapToPoint(int snap)
        {
            string value = snap.ToString(System.Globalization.CultureInfo.InvariantCulture);
            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.EventSnapToPoint, value);
        }

        public int GetEventDisplayChnlNames() 
        {
            return GetBooleanValue(AppSettingsEnum.EventDisplayChnlNames, bool.FalseString) ? 1 : 0;     
        }

        public void SetEventDisplayChnlNames(int display)
        {
            string value = display.ToString(System.Globalization.CultureInfo.InvariantCulture);
            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.EventDisplayChnlNames, value);
        }

        public UInt32 GetEventDefaultVHeight() 
        {
            // Always returns 50; the value saved by SetEventDefaultVHeight is never read back
            // here.
            const UInt32 value = 50;     
            return value;
        }

        public void SetEventDefaultVHeight(UInt32 height)
        {
            string value = height.ToString(System.Globalization.CultureInfo.InvariantCulture);
            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.EventDefaultVHeight, value);
        }

        public int GetEventDefaultVScaleType() 
        {
            // Always 0; the saved scale type is not read back.
            return 0;    
        }

        public void SetEventDefaultVScaleType(int scaleType)
        {
            string value = scaleType.ToString(System.Globalization.CultureInfo.InvariantCulture);
            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.EventDefaultVScaleType, value);
        }

        public int GetEventSaveSettings() 
        {
            return GetBooleanValue(AppSettingsEnum.EventSaveSettings, bool.FalseString) ? 1 : 0;     
        }

        public void SetEventSaveSettings(int save)
        {
            string value = save.ToString(System.Globalization.CultureInfo.InvariantCulture);
            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.EventSaveSettings, value);
        }

        public int GetEventChannelListColors() 
        {
            return GetBooleanValue(AppSettingsEnum.EventChannelListColors, bool.FalseString) ? 1 : 0;     
        }

        public void SetEventChannelListColors(int chnlColors)
        {
            string value = chnlColors.ToString(System.Globalization.CultureInfo.InvariantCulture);
            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.EventChannelListColors, value);
        }

        public int GetEventHideGrid() 
        {
            return GetBooleanValue(AppSettingsEnum.EventHideGrid, bool.FalseString) ? 1 : 0;     
        }

        public void SetEventHideGrid(int hide)
        {
            string value = hide.ToString(System.Globalization.CultureInfo.InvariantCulture);
            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.EventHideGrid, value);
        }

        public float GetEventTintTime()
        {
            // TINTusec is converted to a float and divided by 1000, e.g. 2500 gives 2.5.
            return ((Convert.ToSingle(UserSettings.Get().Core.TINTusec)) / 1000);
        }

        public int GetEventShowDates() 
        {
            return GetBooleanValue(AppSettingsEnum.EventShowDates, bool.FalseString) ? 1 : 0;     
        }

        public void SetEventShowDates(int dates)
        {
            string value = dates.ToString(System.Globalization.CultureInfo.InvariantCulture);
            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.EventShowDates, value);
        }

        /// <summary>
        /// Gets the event background color
        /// </summary>
        /// <returns></returns>
        public UInt32 GetEventBackgroundColor()
        {
            // Read the app setting for the current value
            string value;
            UInt32 defValue = 0;
            // The default is 0 written as text, so an unset key parses to 0.
            string defaultValue = defValue.ToString(System.Globalization.CultureInfo.InvariantCulture);
            value = AppDatabase.ReadSettingShared(AppSettingsEnum.EventBackgroundColor, defaultValue);
            if (value == "Not Found")
            {
                return 0;
            }
            // Parsed as a 64-bit signed value then cast, so the full UInt32 range written by the
            // setter reads back; negative text wraps, e.g. "-1" gives 0xFFFFFFFF.
            return ((UInt32)(Convert.ToInt64(value, System.Globalization.CultureInfo.InvariantCulture)));
        }

        /// <summary>
        /// Sets the event background color
        /// </summary>
        /// <param name="color"></param>
        public void SetEventBackgroundColor(UInt32 color)
        {
            string value = color.ToString(System.Globalization.CultureInfo.InvariantCulture);
            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.EventBackgroundColor, value);
        }

        public int GetIncludeUserDscInDiffSearch()
        {
            return GetBooleanValue(AppSettingsEnum.IncludeUserDscInDiffSearch, bool.TrueString) ? 1 : 0;
        }
        
        public void SetIncludeUserDscInDiffSearch(int include)
        {
            string value = include.ToString(System.Globalization.CultureInfo.InvariantCulture);
            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.IncludeUserDscInDiffSearch, value);
        }

        //Convenience functions
        private string GetStringValue(AppSettingsEnum key, string defaultValue)
        {
            return AppDatabase.ReadSettingShared(key, defaultValue);
        }
        private string GetStringValue(string key, string defaultValue)
        {
            return AppDatabase.ReadSettingShared(key, defaultValue);
        }

        private bool GetBooleanValue(AppSettingsEnum key, string defaultValue)
        {
            string setting = AppDatabase.ReadSettingShared(key, defaultValue);

            // False for "0", any casing of "False", or the missing-key marker; every other value,
            // including "1", "true" or arbitrary text, counts as true.
            if (setting != "0" && setting.ToUpper(System.Globalization.CultureInfo.InvariantCulture) != bool.FalseString.ToUpper(System.Globalization.CultureInfo.InvariantCulture)
               && setting != "Not Found")
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        private int GetNumericValue(string key)
        {
            // Numeric overload of ReadSettingShared; the default is 0.
            return AppDatabase.ReadSettingShared(key, 0);
        }

        private bool SetAppSetting(AppSettingsEnum key, string value)
        {
            return AppDatabase.UpdateOrInsertAppSettingShared(key, value);
        }

        private bool SetAppSetting(string key, string value)
        {
            return AppDatabase.UpdateOrInsertAppSettingShared(key, value);
        }

    }
}
