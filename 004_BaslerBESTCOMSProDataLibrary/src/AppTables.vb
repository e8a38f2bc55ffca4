''' <summary>
''' Column names of the monitor tables of the application database (BestcomsPro.dat), under the
''' names the monitor screens use. A name indexes a DataRow or goes into SQL as it is.
''' </summary>
Public NotInheritable Class AppTables

    Private Sub New()
    End Sub

    ''' <summary>MonitorViews: one row per monitor view.</summary>
    Public NotInheritable Class MonitorViews
        Public Const unique_id As String = "ViewID"
        Public Const NAME As String = "Name"
        Public Const Header As String = "Name"
        Public Const device_name As String = "ControllerName"
        Public Const mod_add As String = "ControllerAddress"
        Public Const cause_effect As String = "RefreshEnabled"
        Public Const cause_effect_threshold As String = "RefreshInterval"
        Public Const trigger As String = "EditLock"
        Public Const trigger_length As String = "RefreshIntervalMsec"
    End Class

    ''' <summary>MonitorElements: the entries of a monitor view.</summary>
    Public NotInheritable Class MonitorElements
        Public Const ElementID As String = "ElementID"
        Public Const MonitorElementID As String = "ElementID"
        Public Const ViewID As String = "ViewID"
        Public Const EntryIndex As String = "EntryIndex"
        Public Const ElementOrder As String = "EntryIndex"
        Public Const ElementName As String = "Name"
        Public Const EntryType As String = "ElementTypeID"
        Public Const StartAddress As String = "Address"
        Public Const IODataType As String = "DataType"
        Public Const NumberBaseType As String = "DisplayType"
        Public Const BlockNumber As String = "BlockNumber"
        Public Const PortNumber As String = "PortNumber"
        Public Const EngUnitID As String = "EngUnitID"
        Public Const EngineeringUnitID As String = "EngUnitID"
        Public Const ControllerId As String = "ControllerID"
        Public Const RegSize As String = "RegSize"
        Public Const RegisterCount As String = "RegSize"
        Public Const NumberOfRegisters As String = "RegSize"
        Public Const SizeInBytes As String = "SizeInBytes"
        Public Const NumberOfBytes As String = "SizeInBytes"
        Public Const SwapRegisters As String = "SwapRegisters"
        Public Const ByteOrder As String = "SwapRegisters"
    End Class

    ''' <summary>EngineeringUnits: the units of monitor entries shown in engineering units.</summary>
    Public NotInheritable Class EngineeringUnits
        Public Const EngineeringUnitID As String = "EngUnitID"
        Public Const Units As String = "StringUnits"
        Public Const Offset As String = "Offset"
        Public Const Multiplier As String = "ScaleFactor"
        Public Const Precision As String = "Precision"
    End Class

    ''' <summary>The EngineeringUnits table under its other name.</summary>
    Public NotInheritable Class EngrUnits
        Public Const EngUnitID As String = "EngUnitID"
    End Class
End Class
