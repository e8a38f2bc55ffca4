-- DECS-2100 device database (SQLite): built into out/Data/DECS-2100.dat by the project file.
-- Navigation trees: a row per node; folders have no controller.
CREATE TABLE SettingsTreeSetup (TreeAddress nvarchar(20), TreeNodeNameID int, TreeNodeName nvarchar(100), ControllerName nvarchar(100), TemplateName nvarchar(100), ViewName nvarchar(100), ViewNameSuffix nvarchar(20), ValidScreen bit, ScreenReady bit, ApplicationField nvarchar(50), SecurityLevel int, Parameters nvarchar(100), PrintScreen bit, PrintOrder int, VsnChkRule nvarchar(50));
CREATE TABLE MeteringTreeSetup (TreeAddress nvarchar(20), TreeNodeNameID int, TreeNodeName nvarchar(100), ControllerName nvarchar(100), TemplateName nvarchar(100), ViewName nvarchar(100), ViewNameSuffix nvarchar(20), ValidScreen bit, ScreenReady bit, ApplicationField nvarchar(50), SecurityLevel int, Parameters nvarchar(100), PrintScreen bit, PrintOrder int, VsnChkRule nvarchar(50));
-- Screen building and binding (MainLibrary DB_Data).
CREATE TABLE ObjDefs (Key nvarchar(50), SubKey nvarchar(50), BlockName nvarchar(50), BlockNumber int, BlockVersion nvarchar(10), PortNameRef nvarchar(50), PortNum int, IOType int);
CREATE TABLE ObjDefsCompatibility (ObjDefKey nvarchar(50), ObjDefSubKey nvarchar(50), Key nvarchar(50), SubKey nvarchar(50), BlockNumber int, BlockVersion int, BlockRevision int);
CREATE TABLE ListMappings (Key nvarchar(50), Value nvarchar(50), SortOrder int, DescriptionID int, Description nvarchar(100));
CREATE TABLE UIScreenDef (ScreenID int, ControllerName nvarchar(100), ViewName nvarchar(100));
CREATE TABLE UIScreenDefControls (ID int, ScreenID int, UIView nvarchar(100), UIElement nvarchar(100), ControlType nvarchar(100), ControlOrder int, ContainerID int);
CREATE TABLE UIScreenDefContainers (ID int, ScreenID int, ContainerTypeID int, ContainerOrder int, AreaName nvarchar(100), ParentAreaName nvarchar(100));
CREATE TABLE UIScreenDefContainerProperties (ContainerID int, PropertyType int, StringID int, ValueString nvarchar(100), Value nvarchar(100));
CREATE TABLE UIScreenDefControlProperties (ControlID int, PropertyType int, StringID int, ValueString nvarchar(100), Value nvarchar(100));
CREATE TABLE UiBindings (BindingID int, Key nvarchar(50), SubKey nvarchar(50), UIView nvarchar(100), UIElement nvarchar(100));
CREATE TABLE UIBindingProperties (UID int, BindingID int, PropertyTYpe int, StringID int, ValueString nvarchar(100), Value nvarchar(100));
CREATE TABLE UIAssignmentList (AssignmentID int, Category nvarchar(50), Name nvarchar(50), NameIntlID int, BlockName nvarchar(50), BlockNum int, BlockVersion int, DescRef nvarchar(50), PortNum int, IOType int);
CREATE TABLE UIAssignmentListProperties (PropertyID int, AssignmentID int, PropertyType int, StringID int, ValueString nvarchar(100), Value nvarchar(100));
CREATE TABLE UIBindingFormulas (FormulaID int, FormulaName nvarchar(50), Definition nvarchar(200));
-- ECM2 screens: Modbus map (ModbusMapController) and test injection signals (SwitchTestBlock).
CREATE TABLE ModbusMapping (BlockNumber int, BlockVersion int, PortNumber int, PortType int, ModbusType int);
CREATE TABLE TestInjectionSignals (BlockName nvarchar(50), BlockNumber int, BlockVersion int, PortName nvarchar(50), PortNumber int, PortType int);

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
-- The logic diagram of the file's configuration under the view names DatabaseStrings gives codes 38, 39 and 42.
INSERT INTO SettingsTreeSetup VALUES ('9', 38, 'System Views', '', NULL, '', '', 0, 0, '', 0, '', 0, 27, '');
INSERT INTO SettingsTreeSetup VALUES ('9.1', 39, 'Diagram View', '', NULL, '', '', 0, 0, '', 0, '', 0, 28, '');
INSERT INTO SettingsTreeSetup VALUES ('9.1.1', 42, 'Dgm File', 'DiagramViewController', NULL, 'DiagramView', 'File', 1, 1, '', 0, '', 0, 29, '');
-- MeteringTreeSetup: TreeAddress, TreeNodeNameID (-1: the name as written), TreeNodeName, ControllerName, TemplateName, ViewName, ViewNameSuffix, ValidScreen, ScreenReady, ApplicationField, SecurityLevel, Parameters, PrintScreen, PrintOrder, VsnChkRule
INSERT INTO MeteringTreeSetup VALUES ('1', -1, 'Real Time Monitor', 'RTViewController', NULL, 'RTView', '', 1, 1, '', 0, '', 1, 1, '');
INSERT INTO MeteringTreeSetup VALUES ('2', -1, 'Analysis', '', NULL, '', '', 0, 0, '', 0, '', 0, 2, '');
INSERT INTO MeteringTreeSetup VALUES ('2.1', -1, 'Frequency Response', 'FreqRespController', NULL, 'FreqRespView', '', 1, 1, '', 0, '', 1, 3, '');
INSERT INTO MeteringTreeSetup VALUES ('2.2', -1, 'Time Response', 'TimeRespController', NULL, 'TimeRespView', '', 1, 1, '', 0, '', 1, 4, '');
INSERT INTO MeteringTreeSetup VALUES ('2.3', -1, 'White Noise Response', 'WhiteNoiseResponseController', NULL, 'WhiteNoiseResponseView', '', 1, 1, '', 0, '', 1, 5, '');
INSERT INTO MeteringTreeSetup VALUES ('2.4', -1, 'Test Injection', 'TestInjectionController', NULL, 'TestInjectionScreen', '', 1, 1, '', 0, '', 1, 6, '');
INSERT INTO MeteringTreeSetup VALUES ('2.5', -1, 'AutoTune', 'AutoTuneController', NULL, 'AutoTuneView', '', 1, 1, '', 0, '', 1, 7, '');
INSERT INTO MeteringTreeSetup VALUES ('3', -1, 'Sync Panel', 'SyncPanelController', NULL, 'SyncPanelView', '', 1, 1, '', 0, '', 1, 8, '');
INSERT INTO MeteringTreeSetup VALUES ('4', -1, 'Bridge Status', 'BridgeStatusController', NULL, 'BridgeStatusView', '', 1, 1, '', 0, '', 1, 9, '');
INSERT INTO MeteringTreeSetup VALUES ('5', -1, 'Simulation', 'SimulationViewController', NULL, 'SimulationViewII', '', 1, 1, '', 0, '', 1, 10, '');
INSERT INTO MeteringTreeSetup VALUES ('6', -1, 'Control Panel', 'ControlPanelController', NULL, 'ControlPanelView', '', 1, 1, '', 0, '', 1, 11, '');

-- Blocks of the device the screens bind to (Key, SubKey -> block and port), as the stand-in device has them:
-- the AVR block (number 2, version 1, revision 0) and its SETPOINT input (1), shown on the control panel.
INSERT INTO ObjDefs VALUES ('AVR', '1', 'AVR', 2, '1', 'SETPOINT', 1, 0);
INSERT INTO ObjDefsCompatibility VALUES ('AVR', '1', 'AVR', '1', 2, 1, 0);
INSERT INTO UiBindings VALUES (1, 'AVR', '1', 'ControlPanelView', 'uiAvrSetpoint');
-- Two settings of settings groups 1 and 2 on each limiter screen (UVL, OVL, MEL, MFEL, UEL, VARL), bound to the
-- stand-in's limiter blocks UVL_P, OVL_P, MEL_P, MFEL_P, UEL_P and VARL_P (numbers 3 to 8, version 1, revision 0),
-- their inputs numbered from 1 in this order.
INSERT INTO ObjDefs VALUES ('UVL', '1', 'UVL_P', 3, '1', 'UVL_PICKUP1', 1, 0);
INSERT INTO ObjDefsCompatibility VALUES ('UVL', '1', 'UVL', '1', 3, 1, 0);
INSERT INTO UiBindings VALUES (2, 'UVL', '1', 'UVL_View', 'uiLimiterPickupSG0');
INSERT INTO ObjDefs VALUES ('UVL', '2', 'UVL_P', 3, '1', 'UVL_DELAY1', 2, 0);
INSERT INTO ObjDefsCompatibility VALUES ('UVL', '2', 'UVL', '2', 3, 1, 0);
INSERT INTO UiBindings VALUES (3, 'UVL', '2', 'UVL_View', 'uiLimiterDelaySG0');
INSERT INTO ObjDefs VALUES ('UVL', '3', 'UVL_P', 3, '1', 'UVL_PICKUP2', 3, 0);
INSERT INTO ObjDefsCompatibility VALUES ('UVL', '3', 'UVL', '3', 3, 1, 0);
INSERT INTO UiBindings VALUES (4, 'UVL', '3', 'UVL_View', 'uiLimiterPickupSG1');
INSERT INTO ObjDefs VALUES ('UVL', '4', 'UVL_P', 3, '1', 'UVL_DELAY2', 4, 0);
INSERT INTO ObjDefsCompatibility VALUES ('UVL', '4', 'UVL', '4', 3, 1, 0);
INSERT INTO UiBindings VALUES (5, 'UVL', '4', 'UVL_View', 'uiLimiterDelaySG1');
INSERT INTO ObjDefs VALUES ('OVL', '1', 'OVL_P', 4, '1', 'OVL_PICKUP1', 1, 0);
INSERT INTO ObjDefsCompatibility VALUES ('OVL', '1', 'OVL', '1', 4, 1, 0);
INSERT INTO UiBindings VALUES (6, 'OVL', '1', 'OVL_View', 'uiLimiterPickupSG0');
INSERT INTO ObjDefs VALUES ('OVL', '2', 'OVL_P', 4, '1', 'OVL_DELAY1', 2, 0);
INSERT INTO ObjDefsCompatibility VALUES ('OVL', '2', 'OVL', '2', 4, 1, 0);
INSERT INTO UiBindings VALUES (7, 'OVL', '2', 'OVL_View', 'uiLimiterDelaySG0');
INSERT INTO ObjDefs VALUES ('OVL', '3', 'OVL_P', 4, '1', 'OVL_PICKUP2', 3, 0);
INSERT INTO ObjDefsCompatibility VALUES ('OVL', '3', 'OVL', '3', 4, 1, 0);
INSERT INTO UiBindings VALUES (8, 'OVL', '3', 'OVL_View', 'uiLimiterPickupSG1');
INSERT INTO ObjDefs VALUES ('OVL', '4', 'OVL_P', 4, '1', 'OVL_DELAY2', 4, 0);
INSERT INTO ObjDefsCompatibility VALUES ('OVL', '4', 'OVL', '4', 4, 1, 0);
INSERT INTO UiBindings VALUES (9, 'OVL', '4', 'OVL_View', 'uiLimiterDelaySG1');
INSERT INTO ObjDefs VALUES ('MEL', '1', 'MEL_P', 5, '1', 'MEL_DELAY1', 1, 0);
INSERT INTO ObjDefsCompatibility VALUES ('MEL', '1', 'MEL', '1', 5, 1, 0);
INSERT INTO UiBindings VALUES (10, 'MEL', '1', 'MELConfigureView', 'uiLimiterDelaySG0');
INSERT INTO ObjDefs VALUES ('MEL', '2', 'MEL_P', 5, '1', 'MEL_PROTPU1', 2, 0);
INSERT INTO ObjDefsCompatibility VALUES ('MEL', '2', 'MEL', '2', 5, 1, 0);
INSERT INTO UiBindings VALUES (11, 'MEL', '2', 'MELConfigureView', 'uiProtectionPickupSG0');
INSERT INTO ObjDefs VALUES ('MEL', '3', 'MEL_P', 5, '1', 'MEL_DELAY2', 3, 0);
INSERT INTO ObjDefsCompatibility VALUES ('MEL', '3', 'MEL', '3', 5, 1, 0);
INSERT INTO UiBindings VALUES (12, 'MEL', '3', 'MELConfigureView', 'uiLimiterDelaySG1');
INSERT INTO ObjDefs VALUES ('MEL', '4', 'MEL_P', 5, '1', 'MEL_PROTPU2', 4, 0);
INSERT INTO ObjDefsCompatibility VALUES ('MEL', '4', 'MEL', '4', 5, 1, 0);
INSERT INTO UiBindings VALUES (13, 'MEL', '4', 'MELConfigureView', 'uiProtectionPickupSG1');
INSERT INTO ObjDefs VALUES ('MFEL', '1', 'MFEL_P', 6, '1', 'MFEL_PICKUP1', 1, 0);
INSERT INTO ObjDefsCompatibility VALUES ('MFEL', '1', 'MFEL', '1', 6, 1, 0);
INSERT INTO UiBindings VALUES (14, 'MFEL', '1', 'MFELConfigureView', 'uiLimiterPickupSG0');
INSERT INTO ObjDefs VALUES ('MFEL', '2', 'MFEL_P', 6, '1', 'MFEL_DELAY1', 2, 0);
INSERT INTO ObjDefsCompatibility VALUES ('MFEL', '2', 'MFEL', '2', 6, 1, 0);
INSERT INTO UiBindings VALUES (15, 'MFEL', '2', 'MFELConfigureView', 'uiLimiterDelaySG0');
INSERT INTO ObjDefs VALUES ('MFEL', '3', 'MFEL_P', 6, '1', 'MFEL_PICKUP2', 3, 0);
INSERT INTO ObjDefsCompatibility VALUES ('MFEL', '3', 'MFEL', '3', 6, 1, 0);
INSERT INTO UiBindings VALUES (16, 'MFEL', '3', 'MFELConfigureView', 'uiLimiterPickupSG1');
INSERT INTO ObjDefs VALUES ('MFEL', '4', 'MFEL_P', 6, '1', 'MFEL_DELAY2', 4, 0);
INSERT INTO ObjDefsCompatibility VALUES ('MFEL', '4', 'MFEL', '4', 6, 1, 0);
INSERT INTO UiBindings VALUES (17, 'MFEL', '4', 'MFELConfigureView', 'uiLimiterDelaySG1');
INSERT INTO ObjDefs VALUES ('UEL', '1', 'UEL_P', 7, '1', 'UEL_DELAY1', 1, 0);
INSERT INTO ObjDefsCompatibility VALUES ('UEL', '1', 'UEL', '1', 7, 1, 0);
INSERT INTO UiBindings VALUES (18, 'UEL', '1', 'UELConfigureView', 'uiLimiterDelaySG0');
INSERT INTO ObjDefs VALUES ('UEL', '2', 'UEL_P', 7, '1', 'UEL_PROTPU1', 2, 0);
INSERT INTO ObjDefsCompatibility VALUES ('UEL', '2', 'UEL', '2', 7, 1, 0);
INSERT INTO UiBindings VALUES (19, 'UEL', '2', 'UELConfigureView', 'uiProtectionPickupSG0');
INSERT INTO ObjDefs VALUES ('UEL', '3', 'UEL_P', 7, '1', 'UEL_DELAY2', 3, 0);
INSERT INTO ObjDefsCompatibility VALUES ('UEL', '3', 'UEL', '3', 7, 1, 0);
INSERT INTO UiBindings VALUES (20, 'UEL', '3', 'UELConfigureView', 'uiLimiterDelaySG1');
INSERT INTO ObjDefs VALUES ('UEL', '4', 'UEL_P', 7, '1', 'UEL_PROTPU2', 4, 0);
INSERT INTO ObjDefsCompatibility VALUES ('UEL', '4', 'UEL', '4', 7, 1, 0);
INSERT INTO UiBindings VALUES (21, 'UEL', '4', 'UELConfigureView', 'uiProtectionPickupSG1');
INSERT INTO ObjDefs VALUES ('VARL', '1', 'VARL_P', 8, '1', 'VARL_PICKUP1', 1, 0);
INSERT INTO ObjDefsCompatibility VALUES ('VARL', '1', 'VARL', '1', 8, 1, 0);
INSERT INTO UiBindings VALUES (22, 'VARL', '1', 'VARLConfigurationView', 'uiLimiterPickupSG0');
INSERT INTO ObjDefs VALUES ('VARL', '2', 'VARL_P', 8, '1', 'VARL_DELAY1', 2, 0);
INSERT INTO ObjDefsCompatibility VALUES ('VARL', '2', 'VARL', '2', 8, 1, 0);
INSERT INTO UiBindings VALUES (23, 'VARL', '2', 'VARLConfigurationView', 'uiLimiterDelaySG0');
INSERT INTO ObjDefs VALUES ('VARL', '3', 'VARL_P', 8, '1', 'VARL_PICKUP2', 3, 0);
INSERT INTO ObjDefsCompatibility VALUES ('VARL', '3', 'VARL', '3', 8, 1, 0);
INSERT INTO UiBindings VALUES (24, 'VARL', '3', 'VARLConfigurationView', 'uiLimiterPickupSG1');
INSERT INTO ObjDefs VALUES ('VARL', '4', 'VARL_P', 8, '1', 'VARL_DELAY2', 4, 0);
INSERT INTO ObjDefsCompatibility VALUES ('VARL', '4', 'VARL', '4', 8, 1, 0);
INSERT INTO UiBindings VALUES (25, 'VARL', '4', 'VARLConfigurationView', 'uiLimiterDelaySG1');
