' Wraps an application's block list and its configuration database so callers can read and write
' block port values by a string key and a subkey, within the configuration type chosen at
' construction. Reads resolve the key to a block I/O port through the database, then format its
' value as text according to the port's data type. Writes go through an Update overload that picks
' an integer, decimal or boolean path from the port type, and every path first runs an overridable
' veto hook behind a reentrancy flag. Shared helpers turn text, including 0x-prefixed hexadecimal,
' into numbers or booleans.
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Overall Tracking modifications: 
'''     v2.2.1.113 BY2015-222 : Copy assignments to device
'''     v2.2.1.138 BY2015-97:  Change settings for one device using a pre-defined "one-device macro file" in bulk edit
''' </summary>
''' <remarks></remarks>
Public Class DXBlock
    Implements IDisposable
    ''' <summary>
    ''' Set by the constructor and cleared by Dispose; every block lookup goes through it or through
    ''' the database it supplies.
    ''' </summary>
    Private _app As IApplication
    Private _dbdata As DB_Data
    Private _dbBlockutils As DBBlockUtils
    ''' <summary>
    ''' Defaults to Settings until the constructor assigns it; every read, write and logged event
    ''' uses this value unless a config is passed in explicitly.
    ''' </summary>
    Private _ConfigurationType As ConfigType = ConfigType.Settings
    'Protect Updates from recursive events.
    Private _UpdateValueF As Boolean
    ''' <summary>
    ''' Set only while the UpdateAssignment hook runs; a nested assignment update that arrives
    ''' meanwhile is refused instead of re-entering the hook.
    ''' </summary>
    Private _UpdateAssignmentF As Boolean


#Region "CONSTRUCTOR"
    ''' <summary>
    ''' The configuration is set through the property, and the database is taken once from the
    ''' application, so later changes to the application's database are not seen here.
    ''' </summary>
    Public Sub New(app As IApplication, config As ConfigType)
        ConfigurationType = config
        _app = app
        _dbdata = _app.GetDatabase
        _dbBlockutils = New DBBlockUtils(app)
    End Sub
#End Region


#Region "PROPERTIES"
    Protected ReadOnly Property App As IApplication
        Get
            Return _app
        End Get
    End Property

    Public Property ConfigurationType As ConfigType
        Get
            Return _ConfigurationType
        End Get
        Set(value As ConfigType)
            _ConfigurationType = value
        End Set
    End Property

    Protected ReadOnly Property DbData As DB_Data
        Get
            Return _dbdata
        End Get
    End Property
#End Region

#Region "GET CONFIGURABLE VALUES"
    ''' <summary>
    ''' returns the index of the block in the block list, -1 otherwise
    ''' </summary>
    ''' <param name="key"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetBlockNumber(key As String) As Integer
        Return _dbdata.DB.GetBlockNumber(key)
    End Function

    ''' <summary>
    ''' Tests whether the block is assigned in the current configuration
    ''' </summary>
    ''' <param name="key">- dbtable.blocktype</param>
    ''' <returns>True - block is assigned, False - not assigned </returns>
    ''' <remarks></remarks>
    Public Function IsAssigned(key As String) As Boolean
        ' Uses whatever ConfigurationType holds at call time, so changing the property changes the
        ' answer for the same key.
        Return IsAssigned(key, _ConfigurationType)
    End Function
    ''' <summary>
    ''' Tests whether the block is assigned in the specified configuration
    ''' </summary>
    ''' <param name="key">- dbtable.blocktype</param>
    ''' <param name="config">- {settings, running, archive}</param>
    ''' <returns>True - block is assigned, False - not assigned </returns>
    ''' <remarks></remarks>
    Public Function IsAssigned(key As String, config As ConfigType) As Boolean
        Dim rv As Boolean = False
        Dim bnum As Integer

        ' A negative block number means the key is unknown; the result then stays False without
        ' touching the block list.
        bnum = _dbdata.DB.GetBlockNumber(key)
        If bnum >= 0 Then
            Dim blk As IBlock = _app.BlockList.GetBlock(bnum)
            If blk IsNot Nothing Then
                ' The block is fetched from the application's default block list, but assignment
                ' is tested for the given config.
                rv = blk.get_IsAssigned(config)
            End If
        End If
        Return rv
    End Function

    ''' <summary>
    ''' Tests the current version against the database version
    ''' </summary>
    ''' <param name="key">dbtable.blockname</param>
    ''' <returns>True - version match, False - otherwise</returns>
    ''' <remarks></remarks>
    Protected Function IsBlockVersionValid(key As String) As Boolean
        Dim rv As Boolean = False
        Dim bnum As Integer

        ' An unknown key returns False straight away, before any version list is read.
        bnum = _dbdata.DB.GetBlockNumber(key)
        If bnum >= 0 Then
            Dim blk As IBlock = _app.BlockList.GetBlock(bnum)
            Dim ver As Integer
            If blk IsNot Nothing Then
                ' If the block is missing, ver keeps its default of 0, so the result then depends
                ' only on whether 0 is among the database versions.
                ver = blk.Version
            End If
            ' Stops at the first database version equal to the block's version; for example, a
            ' block version of 3 against database versions {2, 3} yields True.
            For Each bv As Integer In _dbdata.DB.GetBlockVersions(bnum)
                If ver.Equals(bv) Then
                    rv = True
                    Exit For
                End If
            Next
        End If
        Return rv
    End Function

    Public Function GetDBType(ByVal blkio As ccTool.App.IBlockIO) As DXDataTypeEnum
        Dim retType As DXDataTypeEnum

        ' Maps the port's raw I/O type to the database type that the Update dispatcher switches
        ' on; floats and analog inputs become decimal, digital outputs become boolean, and most
        ' other types become integer.
        Select Case blkio.DataType
            Case IODataType.ui32bit
                retType = DXDataTypeEnum.DB_Integer
            Case IODataType.f32bit
                retType = DXDataTypeEnum.DB_Decimal
            Case IODataType.DigitalOutput
                retType = DXDataTypeEnum.DB_Bool
            Case IODataType.AnalogInput
                retType = DXDataTypeEnum.DB_Decimal
            Case IODataType.BinaryInput
                retType = DXDataTypeEnum.DB_Integer
            Case IODataType.BinaryOutput
                retType = DXDataTypeEnum.DB_Integer
            Case IODataType.DigitalInput
                ''do nothing
            Case Else
                'DB_Logic
                retType = DXDataTypeEnum.DB_Integer
        End Select
        Return retType
    End Function

    ''' <summary>
    ''' Both GetValue overloads read in the current ConfigurationType; deviceqry asks the device's
    ''' current value rather than the stored configured value.
    ''' </summary>
    Public Function GetValue(key As String, subkey As Integer, Optional ByVal deviceqry As Boolean = False) As String
        Return GetBlockIOValue(GetBlockIO(key, subkey, _ConfigurationType), _ConfigurationType, deviceqry)
    End Function

    Public Function GetValue(key As String, subkey As String, Optional ByVal deviceqry As Boolean = False) As String
        Return GetBlockIOValue(GetBlockIO(key, subkey, _ConfigurationType), _ConfigurationType, deviceqry)
    End Function

    Public Function GetValueBool(key As String, subkey As Integer, Optional ByVal deviceqry As Boolean = False) As String
        Dim rv As String = String.Empty
        Dim tempvar As Integer

        Dim strval As String = GetBlockIOValue(GetBlockIO(key, subkey, _ConfigurationType), _ConfigurationType, deviceqry)

        ' A whole-number string becomes "True" when positive and "False" otherwise, so "3" gives
        ' "True" and "0" gives "False"; text such as "1.5" is passed back unchanged.
        If Integer.TryParse(strval, tempvar) Then
            rv = (tempvar > 0).ToString
        Else
            rv = strval
        End If
        Return rv
    End Function

    ''' <summary>
    ''' Shared, so it needs only a port and a config. It returns "0" when the port is Nothing or any
    ''' read throws, because the exception is swallowed and val keeps its initial text.
    ''' </summary>
    Public Shared Function GetBlockIOValue(ByVal blkio As ccTool.App.IBlockIO, ByVal CfgType As ConfigType, Optional ByVal deviceqry As Boolean = False) As String
        Dim val As String = 0.ToString
        Try
            If deviceqry Then
                If blkio IsNot Nothing Then
                    If (blkio.DataType = IODataType.f32bit) Then
                        val = blkio.GetCurrentValue(CfgType).FloatValue.ToString
                    ElseIf blkio.DataType = IODataType.DigitalInput Or blkio.DataType = IODataType.DigitalOutput Then
                        ' The integer text goes through VB's string-to-Boolean conversion, so "0"
                        ' yields "False" and any nonzero number yields "True".
                        val = CType(blkio.GetCurrentValue(CfgType).IntegerValue.ToString, Boolean).ToString
                    Else
                        val = blkio.GetCurrentValue(CfgType).IntegerValue.ToString
                    End If
                End If
            Else
                If blkio IsNot Nothing Then
                    If (blkio.DataType = IODataType.f32bit) Then
                        val = blkio.get_Value(CfgType).FloatValue.ToString
                    ElseIf blkio.DataType = IODataType.DigitalInput Or blkio.DataType = IODataType.DigitalOutput Then
                        val = CType(blkio.get_Value(CfgType).IntegerValue.ToString, Boolean).ToString
                    Else
                        val = blkio.get_Value(CfgType).IntegerValue.ToString
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        Return val
    End Function
    ''' <summary>
    ''' Returns Nothing when the key or subkey does not resolve to a port in the given
    ''' configuration.
    ''' </summary>
    Public Function GetPortAssignment(key As String, subkey As Integer, configType As ConfigType) As Assignment
        Dim blkio As IBlockIO = GetBlockIO(key, subkey, configType)
        If blkio IsNot Nothing Then
            Return blkio.Assignment
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Any string containing an x counts as hex. Only the "0x" prefix is removed before parsing, so
    ''' "0x1F" sets rval to 31, while a string such as "x12" raises a format exception to the
    ''' caller.
    ''' </summary>
    Public Shared Function IsHex(ByVal val As String, ByRef rval As Integer) As Boolean
        Dim rv As Boolean
        If val.ToLower.Contains("x") Then
            rval = Integer.Parse(val.ToLower.Replace("0x", String.Empty), System.Globalization.NumberStyles.HexNumber)
            rv = True
        Else
            rv = False
        End If
        Return rv
    End Function

    ''' <summary>
    ''' The base version returns the value unchanged; subclasses can override it to change the text
    ''' shown for a key and subkey.
    ''' </summary>
    Public Overridable Function OverrideGetValue(ByVal key As String, ByVal subkey As Integer, ByVal val As String) As String
        Return val
    End Function

    ''' <summary>
    ''' Forwards the subkey as text to the string overload, which already logs lookup failures and
    ''' returns Nothing.
    ''' </summary>
    Protected Function GetBlockIO(key As String, subkey As Integer, configType As ConfigType) As IBlockIO
        Try
            Return GetBlockIO(key, subkey.ToString, configType)
        Catch ex As Exception
            EventUtils.AddError(String.Format("Unable to find block: key: {0} subkey: {1}", key, subkey))
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
        Return Nothing
    End Function
    Protected Function GetBlockIO(key As String, subkey As String, configType As ConfigType) As IBlockIO
        Try
            ' Failures are logged as errors and turned into Nothing, so callers must test the
            ' result instead of catching exceptions.
            Return _dbdata.DB.GetBlockIO(key, subkey, configType)
        Catch ex As Exception
            EventUtils.AddError(String.Format("Unable to find block: key: {0} subkey: {1}", key, subkey))
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
        Return Nothing
    End Function

#End Region

#Region "UPDATE"
    Public Overridable Sub Update(key As String, ByVal subkey As Integer, ByVal val As String, ByVal dbtype As Integer, Optional ByVal sender As Object = Nothing)
        ' Writes happen only in the Settings and Running configurations; any other configuration
        ' makes this a silent no-op.
        If ConfigurationType = ConfigType.Settings Or ConfigurationType = ConfigType.Running Then
            Select Case dbtype
                Case DXDataTypeEnum.DB_Integer
                    UpdateInt(key, subkey, val, sender)
                Case DXDataTypeEnum.DB_Decimal
                    UpdateDecimal(key, subkey, val, sender)
                Case DXDataTypeEnum.DB_Bool
                    UpdateBoolean(key, subkey, val, sender)
                Case DXDataTypeEnum.DB_Logic
                    ' Logic blocks cannot be set from a string through this path; the request is
                    ' only logged as an error.
                    EventUtils.AddError("DXBlock.Update: Logic Block update of type string is not supported")
            End Select
        End If
    End Sub

    Public Overridable Sub Update(key As String, ByVal subkey As Integer, ByVal val As String, Optional ByVal sender As Object = Nothing)
        ' Resolves the port once to learn its type, then dispatches; each typed Update method
        ' resolves the same port again.
        Dim blkio As IBlockIO = GetBlockIO(key, subkey, ConfigurationType)
        If blkio IsNot Nothing Then
            Dim dbtype As DXDataTypeEnum = GetDBType(blkio)
            Update(key, subkey, val, dbtype, sender)
        End If
    End Sub

    Protected Sub UpdateInt(Key As String, ByVal subkey As Integer, ByVal val As String, Optional ByVal sender As Object = Nothing)
        Dim blkio As IBlockIO = GetBlockIO(Key, subkey, ConfigurationType)
        If blkio IsNot Nothing Then
            ' The veto hook may rewrite val through its ByRef parameter, so the assignment is
            ' built from the possibly changed value.
            If UpdateValueF(Key, subkey, val, sender) Then
                ' The value is read as base 10 here; UpdateHex is the path that reads it as
                ' hexadecimal.
                Dim asgnmnt As New Assignment(val, blkio.DataType, Basler.BESTCOMSPro.Utilities.NumberBaseType.decimal)
                blkio.UpdateAssignment(asgnmnt, ConfigurationType)
                EventUtils.AddEventToEventLog(String.Format("Updated Block... key: {0}  port: {1} val: {02}, config: {3}", Key, blkio.Name, val, ConfigurationType))

            End If
        End If
    End Sub
    ''' <summary>
    ''' This method toggels true/false. Expects Logic blocks to be pre-populated 
    ''' </summary>
    ''' <param name="key"></param>
    ''' <param name="subkey"></param>
    ''' <param name="val"></param>
    ''' <param name="sender"></param>
    ''' <remarks></remarks>
    Protected Sub UpdateBoolean(key As String, ByVal subkey As Integer, ByVal val As String, Optional ByVal sender As Object = Nothing)
        Dim blkio As IBlockIO = GetBlockIO(key, subkey, ConfigurationType)
        If blkio IsNot Nothing Then
            If UpdateValueF(key, subkey, val, sender) Then
                ' VB converts "True", "False" or numeric text, so "1" assigns logic true and "0"
                ' logic false; text that cannot be converted throws, and this method does not
                ' catch it.
                If CType(val, Boolean) Then
                    blkio.AssignLogicTrue()
                Else
                    blkio.AssignLogicFalse()
                End If
                EventUtils.AddEventToEventLog(String.Format("Updated Block... key: {0}  port: {1} val: {02}, config: {3}", key, blkio.Name, val, ConfigurationType))
            End If

        End If
    End Sub

    Protected Sub UpdateDecimal(key As String, ByVal subkey As Integer, ByVal val As String, Optional ByVal sender As Object = Nothing)
        Dim blkio As IBlockIO = GetBlockIO(key, subkey, ConfigurationType)
        If blkio IsNot Nothing Then
            If UpdateValueF(key, subkey, val, sender) Then
                Dim asgnmnt As New Assignment(val, blkio.DataType, Basler.BESTCOMSPro.Utilities.NumberBaseType.decimal)
                blkio.UpdateAssignment(asgnmnt, ConfigurationType)
                EventUtils.AddEventToEventLog(String.Format("Updated Block... key: {0}  port: {1} val: {02}, config: {3}", key, blkio.Name, val, ConfigurationType))
            End If

        End If
    End Sub
    ''' <summary>
    ''' Same flow as UpdateDecimal but the Assignment reads the text as hex; the Update dispatcher
    ''' never routes here, so only subclasses reach it.
    ''' </summary>
    Protected Sub UpdateHex(key As String, ByVal subkey As Integer, ByVal val As String, Optional ByVal sender As Object = Nothing)
        Dim blkio As IBlockIO = GetBlockIO(key, subkey, ConfigurationType)
        If blkio IsNot Nothing Then
            If UpdateValueF(key, subkey, val, sender) Then
                Dim asgnmnt As New Assignment(val, blkio.DataType, Basler.BESTCOMSPro.Utilities.NumberBaseType.Hex)
                blkio.UpdateAssignment(asgnmnt, ConfigurationType)
                EventUtils.AddEventToEventLog(String.Format("Updated Block... key: {0}  port: {1} val: {02}, config: {3}", key, blkio.Name, val, ConfigurationType))
            End If

        End If

    End Sub

    ''' <summary>
    ''' Unlike the value paths, this writes a ready-made Assignment, gated by the assignment hook
    ''' instead of the value hook.
    ''' </summary>
    Public Overridable Sub Update(key As String, ByVal subkey As Integer, ByVal asgnmnt As Assignment, Optional ByVal sender As Object = Nothing)
        Dim blkio As IBlockIO = GetBlockIO(key, subkey, ConfigurationType)
        If blkio IsNot Nothing AndAlso UpdateAssignmentF(blkio, asgnmnt, sender) Then
            blkio.UpdateAssignment(asgnmnt, ConfigurationType)
            ' Block-type assignments are logged by the block number they point at; other types
            ' also log their string value and the configuration.
            If asgnmnt.Type = AssignmentType.Block Then
                EventUtils.AddEventToEventLog(String.Format("Updated Block Key: {0}  asgmnt: {1} ", key, asgnmnt.BlockNumber))
            Else
                EventUtils.AddEventToEventLog(String.Format("Updated Block... key: {0}  asgmnt: {1}  val: {2}, config: {3} ", key, asgnmnt.BlockNumber, asgnmnt.StringValue, ConfigurationType))
            End If
        End If
    End Sub

    ''' <summary>
    ''' UpdateAssignment -BY2015-97, according to BY2015-24, replace the Labels.text with Datagridview.view value
    '''update the assignment of the blockio 
    ''' </summary>
    ''' <param name="asgnTarget">blocknumber, portnumber, porttype etc. </param>
    ''' <param name="asgnNew">updated assignment, including: Name, Name. blockNumber, portnumber, porttyep etc. </param>
    ''' <param name="sender">view value update. for "Name" updating from IO_view; </param>
    ''' <remarks></remarks>
    Public Overridable Sub UpdateAssignment(asgnTarget As Assignment, asgnNew As Assignment, Optional ByVal sender As Object = Nothing)
        ' The target Assignment serves only as an address: its block number, port number and port
        ' type locate the port in the block list of the current configuration.
        Dim blk As IBlock = _app.BlockList(ConfigurationType).GetBlock(asgnTarget.BlockNumber)
        If blk IsNot Nothing Then
            Dim blkio As IBlockIO = blk.GetPort(asgnTarget.PortNumber, asgnTarget.PortType)
            If blkio IsNot Nothing Then
                If UpdateAssignmentF(blkio, asgnNew, sender) Then
                    blkio.UpdateAssignment(asgnNew, ConfigurationType)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The caller supplies the number base, so the same text can be stored as decimal or hex.
    ''' </summary>
    Public Overridable Sub UpdateValue(asgnTarget As Assignment, val As String, baseType As Basler.BESTCOMSPro.Utilities.NumberBaseType, Optional ByVal sender As Object = Nothing)
        Dim blk As IBlock = _app.BlockList(ConfigurationType).GetBlock(asgnTarget.BlockNumber)
        Dim blkio As IBlockIO = Nothing
        If blk IsNot Nothing Then
            blkio = blk.GetPort(asgnTarget.PortNumber, asgnTarget.PortType)
        End If
        If blkio IsNot Nothing Then
            ' No key or subkey is known on this path, so the hook receives an empty key and -1 as
            ' the subkey.
            If UpdateValueF(String.Empty, -1, val, sender) Then
                Dim asgnmnt As New Assignment(val, blkio.DataType, baseType)
                blkio.UpdateAssignment(asgnmnt, ConfigurationType)
            End If
        End If

    End Sub
    Private Function UpdateValueF(ByVal key As String, ByVal subkey As Integer, ByRef val As String, Optional ByVal sender As Object = Nothing) As Boolean
        ' Inside an outer hook call, nested value updates are allowed without calling the hook
        ' again; UpdateAssignmentF refuses nested calls instead.
        If (_UpdateValueF) Then
            Return True
        End If
        _UpdateValueF = True
        Dim retval As Boolean = UpdateValue(key, subkey, val, sender)
        _UpdateValueF = False
        Return retval
    End Function
    ''' <summary>
    ''' The guard flag is set for the length of the hook call, so a recursive assignment update made
    ''' from within the hook returns False and is not applied.
    ''' </summary>
    Private Function UpdateAssignmentF(blkio As IBlockIO, asgnmnt As Assignment, Optional ByVal sender As Object = Nothing) As Boolean
        If (_UpdateAssignmentF) Then
            Return False
        End If
        _UpdateAssignmentF = True
        Dim retval As Boolean = UpdateAssignment(blkio, asgnmnt, sender)
        _UpdateAssignmentF = False
        Return retval
    End Function
    ''' <summary>
    ''' The base hook accepts every value; overrides can return False to block the write or change
    ''' val before it is stored.
    ''' </summary>
    Protected Overridable Function UpdateValue(ByVal key As String, ByVal subkey As Integer, ByRef val As String, Optional ByVal sender As Object = Nothing) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The base hook accepts every assignment; overrides return False to stop UpdateAssignment from
    ''' changing the port.
    ''' </summary>
    Protected Overridable Function UpdateAssignment(blkio As IBlockIO, asgnmnt As Assignment, Optional ByVal sender As Object = Nothing) As Boolean
        Return True
    End Function

#Region "HELPER METHODS"
    ''' <summary>
    ''' Hex text is parsed as described in IsHex; other text is parsed as Decimal and converted with
    ''' VB rounding, so "12.6" becomes 13 and "2.5" becomes 2. Empty, unparsable or bad hex text
    ''' returns 0, and bad hex also logs an error.
    ''' </summary>
    Public Shared Function ValueToInt(ByVal val As String) As Integer
        Try
            Dim intVal As Integer = 0
            If IsHex(val, intVal) Then
                Return intVal
            ElseIf Not val = String.Empty Then
                Dim dblval As Decimal
                If Decimal.TryParse(val, dblval) Then
                    Return CType(dblval, Integer)
                End If
            End If
        Catch ex As Exception
            EventUtils.AddError("DXBlock.ValueToInt failed: " + val)
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Returns a Double: hex text gives its integer value, otherwise the text is parsed with
    ''' Double.TryParse, and empty or unparsable input gives 0.0.
    ''' </summary>
    Public Shared Function ValueToDecimal(ByVal val As String) As Double
        Try
            Dim intVal As Integer = 0
            If IsHex(val, intVal) Then
                Return intVal
            ElseIf Not val = String.Empty Then
                Dim dblval As Double
                If Double.TryParse(val, dblval) Then
                    Return dblval
                End If
            End If
        Catch ex As Exception
            EventUtils.AddError("DXBlock.ValueToDecimal failed: " + val)
        End Try
        Return 0.0
    End Function
    ''' <summary>
    ''' Accepts "True" or "False", hex text (positive means True) or integer text, where "5" gives
    ''' True and "0" gives False. Text that is none of these makes CInt throw, which is logged and
    ''' yields False.
    ''' </summary>
    Public Shared Function ValueToBool(ByVal val As String) As Boolean
        Try
            Dim boolval As Boolean
            Dim intVal As Integer = 0
            If IsHex(val, intVal) Then
                Return intVal > 0
            ElseIf Not val = String.Empty Then
                If Boolean.TryParse(val, boolval) Then
                    Return boolval
                Else
                    Return (CInt(val) > 0)
                End If
            End If
        Catch ex As Exception
            EventUtils.AddError("DXBlock.ValueToBool failed: " + val)
        End Try
        Return False
    End Function
#End Region


#End Region

#Region "IDISPOSABLE"
    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only the first call with disposing True drops the references; afterwards the instance
        ' can no longer reach the application or the database.
        If Not Me.disposedValue Then
            If disposing Then
                _app = Nothing
                _dbdata = Nothing
                _dbBlockutils = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Follows the standard dispose pattern: managed cleanup runs through the overridable
        ' Dispose, and finalization is then suppressed.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region


End Class
