-- DECS-2100 device database (SQLite): built into out/Data/DECS-2100.dat by the project file.
-- Navigation trees: a row per node; folders have no controller.
CREATE TABLE SettingsTreeSetup (TreeAddress TEXT PRIMARY KEY, TreeNodeNameID INTEGER, TreeNodeName TEXT, ControllerName TEXT, TemplateName TEXT, ViewName TEXT, ViewNameSuffix TEXT, ValidScreen INTEGER, ScreenReady INTEGER, ApplicationField TEXT, SecurityLevel INTEGER, Parameters TEXT, PrintScreen INTEGER, PrintOrder INTEGER, VsnChkRule TEXT);
CREATE TABLE MeteringTreeSetup (TreeAddress TEXT PRIMARY KEY, TreeNodeNameID INTEGER, TreeNodeName TEXT, ControllerName TEXT, TemplateName TEXT, ViewName TEXT, ViewNameSuffix TEXT, ValidScreen INTEGER, ScreenReady INTEGER, ApplicationField TEXT, SecurityLevel INTEGER, Parameters TEXT, PrintScreen INTEGER, PrintOrder INTEGER, VsnChkRule TEXT);
-- Screen building and binding (MainLibrary DB_Data).
CREATE TABLE ObjDefs (Key TEXT, SubKey INTEGER, BlockName TEXT, BlockNumber INTEGER, BlockVersion INTEGER, PortNameRef TEXT, PortNum INTEGER, IOType INTEGER);
CREATE TABLE ObjDefsCompatibility (ObjDefKey TEXT, ObjDefSubKey INTEGER, BlockNumber INTEGER, BlockVersion INTEGER, BlockRevision INTEGER);
CREATE TABLE ListMappings (Key TEXT, Value INTEGER, SortOrder INTEGER, DescriptionID INTEGER, Description TEXT);
CREATE TABLE UIScreenDef (ScreenID INTEGER PRIMARY KEY, ControllerName TEXT, ViewName TEXT);
CREATE TABLE UIScreenDefControls (ID INTEGER PRIMARY KEY, ScreenID INTEGER, UIView TEXT, UIElement TEXT, ControlType TEXT, ControlOrder INTEGER, ContainerID INTEGER);
CREATE TABLE UIScreenDefContainers (ID INTEGER PRIMARY KEY, ScreenID INTEGER, ContainerTypeID INTEGER, ContainerOrder INTEGER, AreaName TEXT, ParentAreaName TEXT);
CREATE TABLE UIScreenDefContainerProperties (ContainerID INTEGER, PropertyType INTEGER, StringID INTEGER, ValueString TEXT, Value REAL);
CREATE TABLE UIScreenDefControlProperties (ControlID INTEGER, PropertyType INTEGER, StringID INTEGER, ValueString TEXT, Value REAL);
CREATE TABLE UiBindings (BindingID INTEGER PRIMARY KEY, Key TEXT, SubKey INTEGER, UIView TEXT, UIElement TEXT);
CREATE TABLE UIBindingProperties (UID INTEGER PRIMARY KEY, BindingID INTEGER, PropertyTYpe INTEGER, StringID INTEGER, ValueString TEXT, Value REAL);
CREATE TABLE UIAssignmentList (AssignmentID INTEGER PRIMARY KEY, Category TEXT, Name TEXT, NameIntlID INTEGER, BlockName TEXT, BlockNum INTEGER, BlockVersion INTEGER, DescRef TEXT, PortNum INTEGER, IOType INTEGER);
CREATE TABLE UIAssignmentListProperties (PropertyID INTEGER PRIMARY KEY, AssignmentID INTEGER, PropertyType INTEGER, StringID INTEGER, ValueString TEXT, Value REAL);
CREATE TABLE UIBindingFormulas (FormulaID INTEGER PRIMARY KEY, FormulaName TEXT, Definition TEXT);
CREATE TABLE MonitorViews (ID INTEGER PRIMARY KEY, Name TEXT, Locked INTEGER);
-- ECM2 screens: Modbus map (ModbusMapController) and test injection signals (SwitchTestBlock).
CREATE TABLE ModbusMapping (BlockNumber INTEGER, BlockVersion INTEGER, PortNumber INTEGER, PortType INTEGER, ModbusType INTEGER);
CREATE TABLE TestInjectionSignals (BlockName TEXT, BlockNumber INTEGER, BlockVersion INTEGER, PortName TEXT, PortNumber INTEGER, PortType INTEGER);

-- SettingsTreeSetup: TreeAddress, TreeNodeNameID (-1: the name as written), TreeNodeName, ControllerName, TemplateName, ViewName, ViewNameSuffix, ValidScreen, ScreenReady, ApplicationField, SecurityLevel, Parameters, PrintScreen, PrintOrder, VsnChkRule
INSERT INTO SettingsTreeSetup VALUES ('1', -1, 'Clock', 'ClockController', NULL, 'ClockView', '', 1, 1, '', 0, '', 1, 1, '');
INSERT INTO SettingsTreeSetup VALUES ('2', -1, 'Limiters', '', NULL, '', '', 0, 0, '', 0, '', 0, 2, '');
INSERT INTO SettingsTreeSetup VALUES ('2.1', -1, 'HXL', 'HXLConfigurationController', NULL, 'HXLConfigurationView', '', 1, 1, '', 0, '', 1, 3, '');
INSERT INTO SettingsTreeSetup VALUES ('2.2', -1, 'MEL', 'MELConfigureController', NULL, 'MELConfigureView', '', 1, 1, '', 0, '', 1, 4, '');
INSERT INTO SettingsTreeSetup VALUES ('2.3', -1, 'MFEL', 'MFELConfigureController', NULL, 'MFELConfigureView', '', 1, 1, '', 0, '', 1, 5, '');
INSERT INTO SettingsTreeSetup VALUES ('2.4', -1, 'OEL', 'OELConfigurationController', NULL, 'OELConfigurationView', '0', 1, 1, '', 0, '', 1, 6, '');
INSERT INTO SettingsTreeSetup VALUES ('2.5', -1, 'OEL 3 Step', 'OEL3StepConfigurationController', NULL, 'OEL3StepConfigurationView', '0', 1, 1, '', 0, '', 1, 7, '');
INSERT INTO SettingsTreeSetup VALUES ('2.6', -1, 'UEL', 'UELConfigureController', NULL, 'UELConfigureView', '', 1, 1, '', 0, '', 1, 8, '');
INSERT INTO SettingsTreeSetup VALUES ('2.7', -1, 'VARL', 'VARLConfigurationController', NULL, 'VARLConfigurationView', '', 1, 1, '', 0, '', 1, 9, '');
INSERT INTO SettingsTreeSetup VALUES ('2.8', -1, 'OVL', 'OVL_Controller', NULL, 'OVL_View', '', 1, 1, '', 0, '', 1, 10, '');
INSERT INTO SettingsTreeSetup VALUES ('2.9', -1, 'UVL', 'UVL_Controller', NULL, 'UVL_View', '', 1, 1, '', 0, '', 1, 11, '');
INSERT INTO SettingsTreeSetup VALUES ('3', -1, 'Limiter Curves', '', NULL, '', '', 0, 0, '', 0, '', 0, 12, '');
INSERT INTO SettingsTreeSetup VALUES ('3.1', -1, 'HXL Curve', 'HXLCurveController', NULL, 'HXLCurveView', '', 1, 1, '', 0, '', 1, 13, '');
INSERT INTO SettingsTreeSetup VALUES ('3.2', -1, 'MEL Curve', 'MELCurveController', NULL, 'BaseCapabilityCurveView', '', 1, 1, '', 0, '', 1, 14, '');
INSERT INTO SettingsTreeSetup VALUES ('3.3', -1, 'UEL Curve', 'UELCurveController', NULL, 'BaseCapabilityCurveView', '', 1, 1, '', 0, '', 1, 15, '');
INSERT INTO SettingsTreeSetup VALUES ('3.4', -1, 'OEL Curve', 'OELCurveController', NULL, 'OELCurveView', '0', 1, 1, '', 0, '', 1, 16, '');
INSERT INTO SettingsTreeSetup VALUES ('3.5', -1, 'OEL 3 Step Curve', 'OEL3StepCurveController', NULL, 'OEL3StepCurveView', '0', 1, 1, '', 0, '', 1, 17, '');
INSERT INTO SettingsTreeSetup VALUES ('3.6', -1, 'Capability Curve', 'GenCapabilityCurveController', NULL, 'GenCapabilityCurveView', '', 1, 1, '', 0, '', 1, 18, '');
INSERT INTO SettingsTreeSetup VALUES ('4', -1, 'PSS', 'PSSController', NULL, 'PSSView', '', 1, 1, '', 0, '', 1, 19, '');
INSERT INTO SettingsTreeSetup VALUES ('5', -1, 'Communications', '', NULL, '', '', 0, 0, '', 0, '', 0, 20, '');
INSERT INTO SettingsTreeSetup VALUES ('5.1', -1, 'Ethernet', 'EthernetSettingsController', NULL, 'EthernetSettingsView', '', 1, 1, '', 0, '', 1, 21, '');
INSERT INTO SettingsTreeSetup VALUES ('5.2', -1, 'Modbus Map', 'ModbusMapController', NULL, 'ModbusMapView', '', 1, 1, '', 0, '', 1, 22, '');
INSERT INTO SettingsTreeSetup VALUES ('5.3', -1, 'COM Port', 'ComPortSettingsController', NULL, 'ComPortSettingsView', '', 1, 1, '', 0, '', 1, 23, '');
INSERT INTO SettingsTreeSetup VALUES ('6', -1, 'Logon / Password', 'LogonPasswordController', NULL, 'LogonPasswordView', '', 1, 1, '', 0, '', 1, 24, '');
INSERT INTO SettingsTreeSetup VALUES ('7', -1, 'Data Recorder', 'DataRecorderSetupController', NULL, 'DataRecorderSetupView', '', 1, 1, '', 0, '', 1, 25, '');
INSERT INTO SettingsTreeSetup VALUES ('8', -1, 'Product Information', 'ProductInfoController', NULL, 'ProductInfoView', '', 1, 1, '', 0, '', 1, 26, '');
-- MeteringTreeSetup: TreeAddress, TreeNodeNameID (-1: the name as written), TreeNodeName, ControllerName, TemplateName, ViewName, ViewNameSuffix, ValidScreen, ScreenReady, ApplicationField, SecurityLevel, Parameters, PrintScreen, PrintOrder, VsnChkRule
INSERT INTO MeteringTreeSetup VALUES ('1', -1, 'Real Time Monitor', 'RTViewController', NULL, 'RTView', '', 1, 1, '', 0, '', 1, 1, '');
INSERT INTO MeteringTreeSetup VALUES ('2', -1, 'Frequency Response', 'FreqRespController', NULL, 'FreqRespView', '', 1, 1, '', 0, '', 1, 2, '');
INSERT INTO MeteringTreeSetup VALUES ('3', -1, 'Time Response', 'TimeRespController', NULL, 'TimeRespView', '', 1, 1, '', 0, '', 1, 3, '');
INSERT INTO MeteringTreeSetup VALUES ('4', -1, 'White Noise Response', 'WhiteNoiseResponseController', NULL, 'WhiteNoiseResponseView', '', 1, 1, '', 0, '', 1, 4, '');
INSERT INTO MeteringTreeSetup VALUES ('5', -1, 'Test Injection', 'TestInjectionController', NULL, 'TestInjectionScreen', '', 1, 1, '', 0, '', 1, 5, '');
INSERT INTO MeteringTreeSetup VALUES ('6', -1, 'Sync Panel', 'SyncPanelController', NULL, 'SyncPanelView', '', 1, 1, '', 0, '', 1, 6, '');
INSERT INTO MeteringTreeSetup VALUES ('7', -1, 'Bridge Status', 'BridgeStatusController', NULL, 'BridgeStatusView', '', 1, 1, '', 0, '', 1, 7, '');
INSERT INTO MeteringTreeSetup VALUES ('8', -1, 'Simulation', 'SimulationViewController', NULL, 'SimulationViewII', '', 1, 1, '', 0, '', 1, 8, '');
INSERT INTO MeteringTreeSetup VALUES ('9', -1, 'Control Panel', 'ControlPanelController', NULL, 'ControlPanelView', '', 1, 1, '', 0, '', 1, 9, '');
INSERT INTO MeteringTreeSetup VALUES ('10', -1, 'AutoTune', 'AutoTuneController', NULL, 'AutoTuneView', '', 1, 1, '', 0, '', 1, 10, '');
