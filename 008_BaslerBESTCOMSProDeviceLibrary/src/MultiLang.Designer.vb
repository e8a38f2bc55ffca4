Imports System



<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
Friend Class MultiLang
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Basler.BESTCOMSPro.DeviceLibrary.MultiLang", GetType(MultiLang).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Actual device type mismatch.
    '</summary>
    Friend Shared ReadOnly Property _1() As String
        Get
            Return ResourceManager.GetString("_1", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Configuration has been saved previously.
    '</summary>
    Friend Shared ReadOnly Property _10() As String
        Get
            Return ResourceManager.GetString("_10", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Device has been validated with warning(s).
    '</summary>
    Friend Shared ReadOnly Property _100() As String
        Get
            Return ResourceManager.GetString("_100", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Device has been validated. No Report.
    '</summary>
    Friend Shared ReadOnly Property _101() As String
        Get
            Return ResourceManager.GetString("_101", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Device has not been validated.
    '</summary>
    Friend Shared ReadOnly Property _102() As String
        Get
            Return ResourceManager.GetString("_102", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to ValidationType &apos;{0}&apos; is not defined in ValidationType implementation of BESTCOMSPlusDevice.Constants.DeviceConstants.vb.
    '</summary>
    Friend Shared ReadOnly Property _103() As String
        Get
            Return ResourceManager.GetString("_103", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Device SetApplication failed to convert ApplicationDataTable to appropriate ApplicationXXX class through implementaiton of AbstractDevice.SetApplication(Data.DataTable).
    '</summary>
    Friend Shared ReadOnly Property _104() As String
        Get
            Return ResourceManager.GetString("_104", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Enable the &apos;{0}&apos; element.
    '</summary>
    Friend Shared ReadOnly Property _105() As String
        Get
            Return ResourceManager.GetString("_105", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to &apos;{0}&apos; element is disabled.
    '</summary>
    Friend Shared ReadOnly Property _106() As String
        Get
            Return ResourceManager.GetString("_106", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to {0} is not a valid Analog Channel.
    '</summary>
    Friend Shared ReadOnly Property _107() As String
        Get
            Return ResourceManager.GetString("_107", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to {0} is not a valid Snapshot Channel.
    '</summary>
    Friend Shared ReadOnly Property _108() As String
        Get
            Return ResourceManager.GetString("_108", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to connect through EthernetCommunication because RTAC Login validation routine is not yet implemented.  This message would be replaced once the appropriate login scheme is put in place later.
    '</summary>
    Friend Shared ReadOnly Property _109() As String
        Get
            Return ResourceManager.GetString("_109", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Actual device is offline.
    '</summary>
    Friend Shared ReadOnly Property _11() As String
        Get
            Return ResourceManager.GetString("_11", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Unable to create device &apos;{0}&apos;.
    '</summary>
    Friend Shared ReadOnly Property _110() As String
        Get
            Return ResourceManager.GetString("_110", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Unable to load CommunicationsController. Manually open project and fix references.
    '</summary>
    Friend Shared ReadOnly Property _111() As String
        Get
            Return ResourceManager.GetString("_111", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to {0} not currently Connected.
    '</summary>
    Friend Shared ReadOnly Property _112() As String
        Get
            Return ResourceManager.GetString("_112", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to GoHttpDeviceUrl failed using &apos;{0}&apos; with message {1} {2}.
    '</summary>
    Friend Shared ReadOnly Property _113() As String
        Get
            Return ResourceManager.GetString("_113", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Invalid device type &apos;{0}&apos; from StreamFactory.CreateKbStream.
    '</summary>
    Friend Shared ReadOnly Property _114() As String
        Get
            Return ResourceManager.GetString("_114", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Settings failed from JaguarValidation.ValidateMatchingSNs.
    '</summary>
    Friend Shared ReadOnly Property _115() As String
        Get
            Return ResourceManager.GetString("_115", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to JaguarUtilRollbackOnline failed with error code &apos;{0}&apos;.
    '</summary>
    Friend Shared ReadOnly Property _116() As String
        Get
            Return ResourceManager.GetString("_116", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to Rollback device settings when SetApplicationCommitOnline returned &apos;{0}&apos; error.
    '</summary>
    Friend Shared ReadOnly Property _117() As String
        Get
            Return ResourceManager.GetString("_117", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to ViewModel.Merge reported a missing original ChildValue &apos;{0}&apos;.
    '</summary>
    Friend Shared ReadOnly Property _118() As String
        Get
            Return ResourceManager.GetString("_118", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Unable to process state change event while device is being archived.
    '</summary>
    Friend Shared ReadOnly Property _119() As String
        Get
            Return ResourceManager.GetString("_119", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Unable to create device type &apos;{0}&apos; in AbstractDevice.Create.
    '</summary>
    Friend Shared ReadOnly Property _12() As String
        Get
            Return ResourceManager.GetString("_12", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to ValidationInfo is nothing.
    '</summary>
    Friend Shared ReadOnly Property _120() As String
        Get
            Return ResourceManager.GetString("_120", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to SELogic checking failed due to compiling error.
    '</summary>
    Friend Shared ReadOnly Property _121() As String
        Get
            Return ResourceManager.GetString("_121", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Result object is nothing.
    '</summary>
    Friend Shared ReadOnly Property _122() As String
        Get
            Return ResourceManager.GetString("_122", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to The device report generated error during validating or commiting.
    '</summary>
    Friend Shared ReadOnly Property _123() As String
        Get
            Return ResourceManager.GetString("_123", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to rollback Latched Targets from ValidateRTUSettings(R11).
    '</summary>
    Friend Shared ReadOnly Property _124() As String
        Get
            Return ResourceManager.GetString("_124", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to get setting related with &apos;{0}&apos; from Device Setting table.
    '</summary>
    Friend Shared ReadOnly Property _125() As String
        Get
            Return ResourceManager.GetString("_125", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Validating Analog Channel Failed.
    '</summary>
    Friend Shared ReadOnly Property _126() As String
        Get
            Return ResourceManager.GetString("_126", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Validating Status Channel Failed.
    '</summary>
    Friend Shared ReadOnly Property _127() As String
        Get
            Return ResourceManager.GetString("_127", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Validating High Impedance Failed.
    '</summary>
    Friend Shared ReadOnly Property _128() As String
        Get
            Return ResourceManager.GetString("_128", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Region settings from device and config file are not match.
    '</summary>
    Friend Shared ReadOnly Property _129() As String
        Get
            Return ResourceManager.GetString("_129", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Change Device Type has error.
    '</summary>
    Friend Shared ReadOnly Property _13() As String
        Get
            Return ResourceManager.GetString("_13", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Voltage Range does not match.
    '</summary>
    Friend Shared ReadOnly Property _130() As String
        Get
            Return ResourceManager.GetString("_130", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Error(s) occurred during the device connection phase.
    '</summary>
    Friend Shared ReadOnly Property _131() As String
        Get
            Return ResourceManager.GetString("_131", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to get the max element value of {0}, check the datatypedefinition of element Module.SETTINGS.R1.1&apos;{0}&apos;..
    '</summary>
    Friend Shared ReadOnly Property _132() As String
        Get
            Return ResourceManager.GetString("_132", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to validate acromyn in device and config file should be the same.
    '</summary>
    Friend Shared ReadOnly Property _133() As String
        Get
            Return ResourceManager.GetString("_133", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to rollback settings to Secondary.
    '</summary>
    Friend Shared ReadOnly Property _134() As String
        Get
            Return ResourceManager.GetString("_134", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to rollback plugin as validation failed.
    '</summary>
    Friend Shared ReadOnly Property _135() As String
        Get
            Return ResourceManager.GetString("_135", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to rollback after the plugin disabled.
    '</summary>
    Friend Shared ReadOnly Property _136() As String
        Get
            Return ResourceManager.GetString("_136", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to commit settings after plugin is enabled.
    '</summary>
    Friend Shared ReadOnly Property _137() As String
        Get
            Return ResourceManager.GetString("_137", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to update DisabledSetting.
    '</summary>
    Friend Shared ReadOnly Property _138() As String
        Get
            Return ResourceManager.GetString("_138", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to rollback plugin as validation failed.
    '</summary>
    Friend Shared ReadOnly Property _139() As String
        Get
            Return ResourceManager.GetString("_139", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Acromyn does not match.
    '</summary>
    Friend Shared ReadOnly Property _14() As String
        Get
            Return ResourceManager.GetString("_14", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to rollback plugin after the plugin disabled event.
    '</summary>
    Friend Shared ReadOnly Property _140() As String
        Get
            Return ResourceManager.GetString("_140", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to commit settings to the device.
    '</summary>
    Friend Shared ReadOnly Property _141() As String
        Get
            Return ResourceManager.GetString("_141", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Plugins is not same in file and Device..
    '</summary>
    Friend Shared ReadOnly Property _142() As String
        Get
            Return ResourceManager.GetString("_142", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Password has been modified in online mode.
    '</summary>
    Friend Shared ReadOnly Property _143() As String
        Get
            Return ResourceManager.GetString("_143", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Rollback Password failed.
    '</summary>
    Friend Shared ReadOnly Property _144() As String
        Get
            Return ResourceManager.GetString("_144", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Master heartbeat value is not same as slave heartbeat +1.
    '</summary>
    Friend Shared ReadOnly Property _145() As String
        Get
            Return ResourceManager.GetString("_145", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to The password protection level is inconsistent with device requirement, default level has been set on settings.
    '</summary>
    Friend Shared ReadOnly Property _146() As String
        Get
            Return ResourceManager.GetString("_146", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to The phase shift has been modified on the device from 60/120 to 0/180.
    '</summary>
    Friend Shared ReadOnly Property _147() As String
        Get
            Return ResourceManager.GetString("_147", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _148() As String
        Get
            Return ResourceManager.GetString("_148", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to The CT Ratio LCD has been modified on the device.
    '</summary>
    Friend Shared ReadOnly Property _149() As String
        Get
            Return ResourceManager.GetString("_149", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to transition from Secondary View to Primary View.
    '</summary>
    Friend Shared ReadOnly Property _15() As String
        Get
            Return ResourceManager.GetString("_15", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Active settings on device is different from config file..
    '</summary>
    Friend Shared ReadOnly Property _150() As String
        Get
            Return ResourceManager.GetString("_150", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Active settings on device is different from config file..
    '</summary>
    Friend Shared ReadOnly Property _151() As String
        Get
            Return ResourceManager.GetString("_151", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to commit logic editor in validating phase.
    '</summary>
    Friend Shared ReadOnly Property _152() As String
        Get
            Return ResourceManager.GetString("_152", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Master SELogic has been modified on the device.
    '</summary>
    Friend Shared ReadOnly Property _153() As String
        Get
            Return ResourceManager.GetString("_153", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Commit is failed to get DisabledPlugins information from config file.
    '</summary>
    Friend Shared ReadOnly Property _154() As String
        Get
            Return ResourceManager.GetString("_154", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _155() As String
        Get
            Return ResourceManager.GetString("_155", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _156() As String
        Get
            Return ResourceManager.GetString("_156", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _157() As String
        Get
            Return ResourceManager.GetString("_157", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _158() As String
        Get
            Return ResourceManager.GetString("_158", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _159() As String
        Get
            Return ResourceManager.GetString("_159", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to transition from Primary View to Secondary View.
    '</summary>
    Friend Shared ReadOnly Property _16() As String
        Get
            Return ResourceManager.GetString("_16", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _160() As String
        Get
            Return ResourceManager.GetString("_160", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _161() As String
        Get
            Return ResourceManager.GetString("_161", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _162() As String
        Get
            Return ResourceManager.GetString("_162", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _163() As String
        Get
            Return ResourceManager.GetString("_163", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _164() As String
        Get
            Return ResourceManager.GetString("_164", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _165() As String
        Get
            Return ResourceManager.GetString("_165", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _166() As String
        Get
            Return ResourceManager.GetString("_166", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _167() As String
        Get
            Return ResourceManager.GetString("_167", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _168() As String
        Get
            Return ResourceManager.GetString("_168", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _169() As String
        Get
            Return ResourceManager.GetString("_169", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to The Device Type (Model) mismatched.
    '</summary>
    Friend Shared ReadOnly Property _17() As String
        Get
            Return ResourceManager.GetString("_17", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _170() As String
        Get
            Return ResourceManager.GetString("_170", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _171() As String
        Get
            Return ResourceManager.GetString("_171", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _172() As String
        Get
            Return ResourceManager.GetString("_172", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _173() As String
        Get
            Return ResourceManager.GetString("_173", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _174() As String
        Get
            Return ResourceManager.GetString("_174", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _175() As String
        Get
            Return ResourceManager.GetString("_175", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _176() As String
        Get
            Return ResourceManager.GetString("_176", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _177() As String
        Get
            Return ResourceManager.GetString("_177", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _178() As String
        Get
            Return ResourceManager.GetString("_178", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Config file commit failed.
    '</summary>
    Friend Shared ReadOnly Property _18() As String
        Get
            Return ResourceManager.GetString("_18", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Device constants failed to get the DBVerify value {0} group infomation according to device generation {1}.
    '</summary>
    Friend Shared ReadOnly Property _19() As String
        Get
            Return ResourceManager.GetString("_19", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Type of Dongle is invalid. It can be only &quot;TypeNone&quot;, &quot;TypeUSB&quot; or &quot;TypeParallel&quot;.
    '</summary>
    Friend Shared ReadOnly Property _2() As String
        Get
            Return ResourceManager.GetString("_2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _20() As String
        Get
            Return ResourceManager.GetString("_20", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _21() As String
        Get
            Return ResourceManager.GetString("_21", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _22() As String
        Get
            Return ResourceManager.GetString("_22", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _23() As String
        Get
            Return ResourceManager.GetString("_23", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _24() As String
        Get
            Return ResourceManager.GetString("_24", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _25() As String
        Get
            Return ResourceManager.GetString("_25", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _26() As String
        Get
            Return ResourceManager.GetString("_26", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _27() As String
        Get
            Return ResourceManager.GetString("_27", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _28() As String
        Get
            Return ResourceManager.GetString("_28", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _29() As String
        Get
            Return ResourceManager.GetString("_29", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Login to device failed.
    '</summary>
    Friend Shared ReadOnly Property _3() As String
        Get
            Return ResourceManager.GetString("_3", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _30() As String
        Get
            Return ResourceManager.GetString("_30", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _31() As String
        Get
            Return ResourceManager.GetString("_31", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _32() As String
        Get
            Return ResourceManager.GetString("_32", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _33() As String
        Get
            Return ResourceManager.GetString("_33", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _34() As String
        Get
            Return ResourceManager.GetString("_34", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _35() As String
        Get
            Return ResourceManager.GetString("_35", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _36() As String
        Get
            Return ResourceManager.GetString("_36", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _37() As String
        Get
            Return ResourceManager.GetString("_37", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _38() As String
        Get
            Return ResourceManager.GetString("_38", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _39() As String
        Get
            Return ResourceManager.GetString("_39", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Configuration validation is not compatible..
    '</summary>
    Friend Shared ReadOnly Property _4() As String
        Get
            Return ResourceManager.GetString("_4", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _40() As String
        Get
            Return ResourceManager.GetString("_40", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _41() As String
        Get
            Return ResourceManager.GetString("_41", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _42() As String
        Get
            Return ResourceManager.GetString("_42", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _43() As String
        Get
            Return ResourceManager.GetString("_43", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _44() As String
        Get
            Return ResourceManager.GetString("_44", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _45() As String
        Get
            Return ResourceManager.GetString("_45", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _46() As String
        Get
            Return ResourceManager.GetString("_46", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _47() As String
        Get
            Return ResourceManager.GetString("_47", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _48() As String
        Get
            Return ResourceManager.GetString("_48", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _49() As String
        Get
            Return ResourceManager.GetString("_49", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Failed to connect.
    '</summary>
    Friend Shared ReadOnly Property _5() As String
        Get
            Return ResourceManager.GetString("_5", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _50() As String
        Get
            Return ResourceManager.GetString("_50", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _51() As String
        Get
            Return ResourceManager.GetString("_51", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _52() As String
        Get
            Return ResourceManager.GetString("_52", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _53() As String
        Get
            Return ResourceManager.GetString("_53", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _54() As String
        Get
            Return ResourceManager.GetString("_54", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _55() As String
        Get
            Return ResourceManager.GetString("_55", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _56() As String
        Get
            Return ResourceManager.GetString("_56", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _57() As String
        Get
            Return ResourceManager.GetString("_57", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _58() As String
        Get
            Return ResourceManager.GetString("_58", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _59() As String
        Get
            Return ResourceManager.GetString("_59", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Device is not connected.
    '</summary>
    Friend Shared ReadOnly Property _6() As String
        Get
            Return ResourceManager.GetString("_6", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _60() As String
        Get
            Return ResourceManager.GetString("_60", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _61() As String
        Get
            Return ResourceManager.GetString("_61", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _62() As String
        Get
            Return ResourceManager.GetString("_62", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _63() As String
        Get
            Return ResourceManager.GetString("_63", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _64() As String
        Get
            Return ResourceManager.GetString("_64", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _65() As String
        Get
            Return ResourceManager.GetString("_65", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _66() As String
        Get
            Return ResourceManager.GetString("_66", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _67() As String
        Get
            Return ResourceManager.GetString("_67", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _68() As String
        Get
            Return ResourceManager.GetString("_68", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _69() As String
        Get
            Return ResourceManager.GetString("_69", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Device modulation has not been set.
    '</summary>
    Friend Shared ReadOnly Property _7() As String
        Get
            Return ResourceManager.GetString("_7", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _70() As String
        Get
            Return ResourceManager.GetString("_70", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _71() As String
        Get
            Return ResourceManager.GetString("_71", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _72() As String
        Get
            Return ResourceManager.GetString("_72", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _73() As String
        Get
            Return ResourceManager.GetString("_73", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _74() As String
        Get
            Return ResourceManager.GetString("_74", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _75() As String
        Get
            Return ResourceManager.GetString("_75", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _76() As String
        Get
            Return ResourceManager.GetString("_76", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _77() As String
        Get
            Return ResourceManager.GetString("_77", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _78() As String
        Get
            Return ResourceManager.GetString("_78", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _79() As String
        Get
            Return ResourceManager.GetString("_79", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to Configuration file does not exist.
    '</summary>
    Friend Shared ReadOnly Property _8() As String
        Get
            Return ResourceManager.GetString("_8", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _80() As String
        Get
            Return ResourceManager.GetString("_80", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _81() As String
        Get
            Return ResourceManager.GetString("_81", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _82() As String
        Get
            Return ResourceManager.GetString("_82", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _83() As String
        Get
            Return ResourceManager.GetString("_83", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _84() As String
        Get
            Return ResourceManager.GetString("_84", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _85() As String
        Get
            Return ResourceManager.GetString("_85", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _86() As String
        Get
            Return ResourceManager.GetString("_86", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _87() As String
        Get
            Return ResourceManager.GetString("_87", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _88() As String
        Get
            Return ResourceManager.GetString("_88", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _89() As String
        Get
            Return ResourceManager.GetString("_89", resourceCulture)
        End Get
    End Property
    
    '<summary>
    '  Looks up a localized string similar to created.
    '</summary>
    Friend Shared ReadOnly Property _9() As String
        Get
            Return ResourceManager.GetString("_9", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _90() As String
        Get
            Return ResourceManager.GetString("_90", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _91() As String
        Get
            Return ResourceManager.GetString("_91", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _92() As String
        Get
            Return ResourceManager.GetString("_92", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _93() As String
        Get
            Return ResourceManager.GetString("_93", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _94() As String
        Get
            Return ResourceManager.GetString("_94", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _95() As String
        Get
            Return ResourceManager.GetString("_95", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _96() As String
        Get
            Return ResourceManager.GetString("_96", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _97() As String
        Get
            Return ResourceManager.GetString("_97", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _98() As String
        Get
            Return ResourceManager.GetString("_98", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property _99() As String
        Get
            Return ResourceManager.GetString("_99", resourceCulture)
        End Get
    End Property
End Class
