-- The application database BestcomsPro.dat (SQLite, opened through the SQL Server CE stand-in),
-- built from this file at build time into <output>/Data/. Columns as the parts' SQL names them.

-- Settings: name/value pairs of the application (AppSettings) and of the installation (SystemSettings).
CREATE TABLE AppSettings (SettingName nvarchar(100) PRIMARY KEY, Value ntext);
CREATE TABLE SystemSettings (SettingName nvarchar(100) PRIMARY KEY, Value ntext);
-- The schema below is that of database version 2.3, so no upgrade step runs.
INSERT INTO SystemSettings (SettingName, Value) VALUES ('DatabaseVersion', '2.3');

-- Activation keys as entered (shell library: ActivationDialog, ShellUtils.InitializeSecurity).
CREATE TABLE ActivationKeys (ID INTEGER PRIMARY KEY AUTOINCREMENT, ActivationKey ntext);

-- Communication hosts and the devices behind them, dialing locations.
CREATE TABLE EthernetHosts (EthernetHostID int, IP_Address nvarchar(50), Protocol nvarchar(10), Description nvarchar(100),
  LastSelectedMobusAddress nvarchar(100), NumberModBusDevices int, PluginType nvarchar(50), CreateDate datetime, LastModified datetime);
CREATE TABLE EthernetHostDevices (EthernetHostID int, ModBus_Address int, Description nvarchar(100), AltPath int, CreateDate datetime, LastModified datetime);
CREATE TABLE RemoteHosts (RemoteHostID int, PhoneNumber nvarchar(50), AreaCode nvarchar(10), CountryCode nvarchar(10), Description nvarchar(100),
  LastSelectedMobusAddress nvarchar(100), NumberModBusDevices int, PluginType nvarchar(50), CreateDate datetime, LastModified datetime);
CREATE TABLE RemoteHostDevices (RemoteHostID int, ModBus_Address int, Description nvarchar(100), AltPath int, CreateDate datetime, LastModified datetime);
CREATE TABLE SerialHostDevices (ModBus_Address int, Description nvarchar(100), AltPath int, CreateDate datetime, LastModified datetime);
CREATE TABLE USBHostDevices (ModBus_Address int, Description nvarchar(100), AltPath int, CreateDate datetime, LastModified datetime);
CREATE TABLE CurrentLocations (CurrentLocationID int, Description nvarchar(100), AreaCode nvarchar(10), CountryCode nvarchar(10),
  HasCallWaiting int, CallWaitingNum nvarchar(20), DialAllAsLong int, LongOutsideLine nvarchar(20), LocalOutsideLine nvarchar(20),
  CreateDate datetime, LastModified datetime);

-- Monitor windows, their elements and engineering units.
CREATE TABLE MonitorViews (ViewID nvarchar(40) PRIMARY KEY, Name nvarchar(100), ControllerName nvarchar(100), ControllerAddress nvarchar(50),
  RefreshEnabled int NOT NULL DEFAULT 0, RefreshInterval int NOT NULL DEFAULT 10, EditLock int NOT NULL DEFAULT 0, RefreshIntervalMsec int NOT NULL DEFAULT 10000);
CREATE TABLE MonitorElements (ViewID nvarchar(40), ElementID nvarchar(40) PRIMARY KEY, EntryIndex int, Name nvarchar(100), ElementTypeID int,
  Address nvarchar(50), DataType int, DisplayType int, BlockNumber int, PortNumber int, EngUnitID nvarchar(40),
  ControllerID int NOT NULL DEFAULT 0, RegSize int NOT NULL DEFAULT 1, SizeInBytes int NOT NULL DEFAULT 2, SwapRegisters int NOT NULL DEFAULT 0);
CREATE TABLE EngineeringUnits (EngUnitID nvarchar(40) PRIMARY KEY, StringUnits nvarchar(50), Offset int, ScaleFactor real, Precision int);

-- Alarms and sequence of events, with their texts per language.
CREATE TABLE ControllerTypes (ControllerTypeID INTEGER PRIMARY KEY AUTOINCREMENT, ControllerID int, Name nvarchar(100));
CREATE TABLE AlarmStructures (AlarmStructureID INTEGER PRIMARY KEY AUTOINCREMENT, ControllerTypeID int, Name nvarchar(200), SecurityLevel int, MLStringID int);
CREATE TABLE AlarmDescriptions (StringID INTEGER PRIMARY KEY AUTOINCREMENT, AlarmStructureID int, BitNumber int, Description nvarchar(200),
  OverrideNumber int, DisableNotification nvarchar(10) DEFAULT 'False', MLStringID int);
CREATE TABLE AlarmLog (LogID INTEGER PRIMARY KEY AUTOINCREMENT, AlarmStructureID int, BitNumber int, OverrideNumber int, AlarmActive int,
  Time datetime, TimeFraction int, SortID int DEFAULT 0);
CREATE TABLE SOE (LogID INTEGER PRIMARY KEY AUTOINCREMENT, ControllerID int, BlockName nvarchar(100), PortName nvarchar(100), State int,
  Time datetime, TimeFraction int, Description nvarchar(200), SortID int DEFAULT 0);
CREATE TABLE AlarmSOE_SortIDs (SortID INTEGER PRIMARY KEY AUTOINCREMENT, AlarmID int, SoeID int);
CREATE TABLE MLStrings (MLStringID int NOT NULL, Language nvarchar(10) NOT NULL, Value nvarchar(200), PRIMARY KEY (MLStringID, Language));

-- Paper sizes offered by the page setup dialogs.
CREATE TABLE StdPaperSizes (PaperID int PRIMARY KEY, Style nvarchar(10), Name nvarchar(50),
  Width_in decimal(8,1), Height_in decimal(8,1), Width_mm decimal(8,1), Height_mm decimal(8,1));
INSERT INTO StdPaperSizes VALUES (1, 'ANSI', 'Letter', 8.5, 11.0, 215.9, 279.4);
INSERT INTO StdPaperSizes VALUES (2, 'ANSI', 'Legal', 8.5, 14.0, 215.9, 355.6);
INSERT INTO StdPaperSizes VALUES (3, 'ANSI', 'Tabloid', 11.0, 17.0, 279.4, 431.8);
INSERT INTO StdPaperSizes VALUES (4, 'ISO', 'A4', 8.3, 11.7, 210.0, 297.0);
INSERT INTO StdPaperSizes VALUES (5, 'ISO', 'A3', 11.7, 16.5, 297.0, 420.0);
