Imports System.Windows.Forms
Imports System.Reflection
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.CustomControls

''' <summary>
'''  EZDataExchangeBase Class is used to handle the exchange of data between the ChildForm and the Controls
''' </summary>
''' <remarks></remarks>
Public MustInherit Class EZDataExchangeBase
    Implements IDisposable


#Region "Fields"

    ''' <summary>
    ''' Function pointer - used to execute the formula dictionary for a custom property
    ''' </summary>
    ''' <remarks></remarks>
    Private _fnAppFormula As FnDXAppFormulaDelegate

    ''' <summary>
    ''' View that will be beginning transferred
    ''' </summary>
    ''' <remarks></remarks>
    Private _view As BaseView

    ''' <summary>
    ''' Application
    ''' </summary>
    ''' <remarks></remarks>
    Private _app As IApplication

    ''' <summary>
    ''' Current Database
    ''' </summary>
    ''' <remarks></remarks>
    Private _dBData As DB_Data

    ''' <summary>
    ''' ConfigType - So that we know if it is either FACTORY/USER
    ''' </summary>
    ''' <remarks></remarks>
    Private _ConfigurationType As ConfigType

#End Region ' "Fields"

#Region "Properties"

    ''' <summary>
    ''' Function pointer - used to execute the formula dictionary for a custom property
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected ReadOnly Property FnAppFormula() As FnDXAppFormulaDelegate
        Get
            Return _fnAppFormula
        End Get
    End Property

    ''' <summary>
    ''' View that will be beginning transferred
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected ReadOnly Property View() As BaseView
        Get
            Return _view
        End Get
    End Property

    ''' <summary>
    ''' Application 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected ReadOnly Property App() As IApplication
        Get
            Return _app
        End Get
    End Property

    ''' <summary>The ports added to the metering ports job, removed again when the exchange is disposed.</summary>
    Private ReadOnly _meteredPorts As New List(Of IBlockIO)

    ''' <summary>The metering ports job of the connected device refreshes the port until the exchange is disposed.</summary>
    Protected Sub MeterPort(ByVal blockio As IBlockIO)
        _app.RealTimeTask.AddPort(CInt(blockio.ParentBlock.BlockNumber), blockio.IONumber, blockio.Type)
        _meteredPorts.Add(blockio)
    End Sub

    ''' <summary>
    ''' ConfigType - So that we know if it is either FACTORY/USER
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ConfigurationType() As ConfigType
        Get
            Return _ConfigurationType
        End Get
        Set(ByVal value As ConfigType)
            _ConfigurationType = value
        End Set
    End Property

    ''' <summary>
    ''' Current Database
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DBData() As DB_Data
        Get
            Return _dBData
        End Get
    End Property

#End Region ' "Properties"

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="view">view being presented; must be of type Form</param>
    ''' <remarks></remarks>
    Protected Sub New(ByVal view As BaseView, ByVal iapp As IApplication, ByVal configType As ConfigType, ByVal appFormula As FnDXAppFormulaDelegate)

        Me._view = view
        Me._app = iapp
        ' The database is fetched once here and is not refreshed afterwards. iapp must not be
        ' Nothing.
        Me._dBData = _app.GetDatabase()
        Me._fnAppFormula = appFormula
        Me.ConfigurationType = configType

    End Sub

    ''' <summary>
    ''' Returns the control by name on the passed form
    ''' </summary>
    ''' <param name="frm">form where the control resides</param>
    ''' <param name="name">name of control to find</param>
    ''' <returns>The control; otherwise nothing</returns>
    ''' <remarks></remarks>
    Public Shared Function GetControl(ByVal frm As Form, ByVal name As String) As Control

        Try

            ' A dotted name is resolved one segment at a time. Each segment is searched
            ' recursively beneath the previous match, and the first match is taken. For "a.b",
            ' "a" is found anywhere on the form and "b" anywhere inside "a".
            If Not name.Contains(".") Then

                Dim c() As Control = frm.Controls.Find(name, True)
                If c.Count > 0 Then
                    Return c(0)
                Else
                    Return Nothing
                End If
            Else
                ' find the control that is nested within another object
                Dim split As String() = name.Split("."c)

                Dim c() As Control
                Dim ctrl As Control = frm
                Dim found As Boolean = False

                For i As Integer = 0 To split.Length - 1

                    c = ctrl.Controls.Find(split(i), True)
                    If c.Length = 0 Then
                        Return Nothing
                    Else
                        ctrl = c(0)
                        If i = split.Length - 1 Then
                            found = True
                        End If
                    End If
                Next

                If (found) Then
                    Return ctrl

                End If
                Return Nothing
            End If

        Catch
        End Try

        ' Any exception during the search, for example a name of Nothing, also ends up
        ' returning Nothing.
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the control by name on the active form
    ''' </summary>
    ''' <param name="name">name of control to find</param>
    ''' <returns>The control; otherwise nothing</returns>
    ''' <remarks></remarks>
    Public Function GetControl(ByVal name As String) As Control
        Return GetControl(View, name)
    End Function

    ''' <summary>
    ''' Delegate that defines the signature of the function which is called inside ExecuteFunctionForEachControl
    ''' </summary>
    ''' <param name="ctrl">A control in the current view</param>
    ''' <remarks></remarks>
    Protected Delegate Sub ExecuteControlFunctionDelegate(ByVal ctrl As Control)

    ''' <summary>
    ''' Execute a function for every control (and group of grouped controls) on this page
    ''' </summary>
    ''' <param name="fn"></param>
    ''' <remarks></remarks>
    Protected Sub ExecuteFunctionForEachControl(ByVal fn As ExecuteControlFunctionDelegate)
        Try

            'goes through each control that has a datasource
            Dim lstControls As List(Of Control) = GetAllViewControls()
            ' The control list is built before any call. The first exception is logged and the
            ' remaining controls are not visited.
            For Each ctl As Control In lstControls
                fn(ctl)
            Next

        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' This method should be called from to check if a EZ Control provided (which should be created before initialization) has been mapped and JSON Meta data received
    ''' </summary>
    ''' <param name="ctl">EZ control which is to be checked if it has been mapped to some parameter or not</param>
    ''' <remarks>When It is not mapped error border will be shown otherwise not</remarks>
    Protected Overridable Sub ShowErrorIfEZControlIsUnmapped(ByVal ctl As Control)
        If TypeOf ctl Is IEZControl Then
            Dim ezCtl As IEZControl = CType(ctl, IEZControl)
            If Not ezCtl.DXInitialized Then
                ezCtl.DXShowErrBorder(True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Get the value of the BlockIO by Section/Index.  Extract out the value using the port offset and size 
    ''' If this is a Combo Box then we need to format from Numeric Value to Value Text
    ''' </summary>
    ''' <param name="blkio">BlockIO reference</param>
    ''' <param name="binding">DB_UIBinding reference</param>
    ''' <returns>If successful returns the formatted value of the Port to be placed in the Control; otherwise String.Empty</returns>
    ''' <remarks>Apply formatting based on the property datatype of the binding.  </remarks>
    Protected Function GetBlockIOValue(ByVal blkio As IBlockIO, ByVal binding As DB_UIBinding, Optional ByVal applyFormat As Boolean = True) As String
        Try
            Dim strValue As String = DXBlock.GetBlockIOValue(blkio, ConfigurationType, False)

            Dim prop As DB_UIBindingProperty = binding.GetProperty(DxPropertyType.DataSourceValType)
            If Not prop Is Nothing Then
                ' A DataSourceValType of 2 turns the port text into "True" or "False". This
                ' happens before scaling and formatting.
                If prop.Value = 2.ToString() Then
                    strValue = CBool(strValue).ToString()
                End If
            End If

            ' Scaling runs whether or not formatting is requested, so callers asking for an
            ' unformatted value still get the scaled one.
            strValue = ScaleValue(binding, strValue)
            If Not prop Is Nothing Then
                ' Formatting is applied only when requested and when the binding defines a
                ' DataSourceValType.
                If applyFormat Then

                    Dim datatypefmt As New DXPropertyDataTypeFmt(prop.Value)
                    ' apply format defined by the datatype (only datatypes which exist and aren't NO_TYPE are formatted)
                    strValue = datatypefmt.Format(strValue)
                    Return strValue
                End If
            End If

            Return strValue
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

        ' Any failure in reading, converting or formatting yields String.Empty.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns the string value of the block io port
    ''' </summary>
    ''' <param name="blkio">block io</param>
    ''' <param name="binding">binding info</param>
    ''' <returns></returns>
    ''' <remarks>allows descendents to optionally return a different value for the block io port; 
    ''' default implementation uses the block io value by default, but also tries to execute a formula if defined</remarks>
    Protected Overridable Function GetBlockPortValue(ByVal blkio As IBlockIO, ByVal binding As DB_UIBinding) As String
        ' try to execute the formula (if the control screen object has a formula defined)
        Dim strRet As String = TryExecuteFormula(blkio, binding, DXExchangeDirection.ToScreen)

        ' An empty result covers three cases: no formula is defined, the formula failed, or
        ' the formula returned blank. In each case the formatted port value is shown instead.
        If String.IsNullOrWhiteSpace(strRet) Then
            ' get block io value (and apply format for specified datatype)
            strRet = GetBlockIOValue(blkio, binding, True)
        End If

        Return strRet
    End Function

    ''' <summary>
    ''' If  a formula is defined for a property, then execute it & return
    ''' otherwise return the original value of the passed value
    ''' </summary>
    ''' <param name="val"></param>
    ''' <param name="binding"></param>
    ''' <param name="binddir"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function TryExecuteFormula(ByVal val As String, ByVal binding As DB_UIBinding, ByVal binddir As DXExchangeDirection) As String

        Try
            ' get the definition (if one exists) for the specified property type on the given binding
            Dim fmladef As DB_UIBindingProperty = binding.GetProperty(DxPropertyType.Formula)
            ' if we have a formula definition, then try to execute it
            If Not fmladef Is Nothing Then

                ' create an instance of the dx property for later use
                ' ... this is the definition of the current state of the property for a particular uielement/control
                '     we are interested in determining the definition of it's formula
                Dim dxfmld As New DXPropertyFormula(fmladef.Value)

                ' determine the general formula (otherwise considered the app formula dictionary) for the current uielement's property
                '     which is associated in DBData.dbAdapterFormulaDictionary
                ' ... this is done via the IApplication interface
                Dim ezfmld As New EZDXFormula(_app, dxfmld, _fnAppFormula, ConfigurationType)

                ' A formula failure is logged and gives String.Empty. Only an undefined
                ' formula returns val unchanged.
                Return ezfmld.ExecuteFormula(val, binddir)
            End If
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)

            Return String.Empty
        End Try

        Return val
    End Function

    ''' <summary>
    ''' If a formula is defined for a property, then execute it & return
    ''' </summary>
    ''' <param name="blkio">the passed blockio for the current property; from the database we know the blockio key/subkey</param>
    ''' <param name="binding">binding specifies the uielement's formula determination</param>
    ''' <param name="binddir">to determine if we're going to the screen or the device</param>
    ''' <returns>returns a formulated value based on the block io and the direction defined for the formula.</returns>
    ''' <remarks></remarks>
    Protected Function TryExecuteFormula(ByVal blkio As IBlockIO, ByVal binding As DB_UIBinding, ByVal binddir As DXExchangeDirection) As String
        Dim val As String = String.Empty

        Try
            ' get the definition (if one exists) for the specified property type on the given binding
            Dim fmladef As DB_UIBindingProperty = binding.GetProperty(DxPropertyType.Formula)
            ' if we have a formula definition, then try to execute it
            If Not fmladef Is Nothing Then
                ' get block io value (and *don't* apply format for specified datatype - we want the raw value before formula is applied)
                val = GetBlockIOValue(blkio, binding, False)

                ' create an instance of the dx property for later use
                ' ... this is the definition of the current state of the property for a particular uielement/control
                '     we are interested in determining the definition of it's formula
                Dim dxfmld As New DXPropertyFormula(fmladef.Value)

                ' determine the general formula (otherwise considered the app formula dictionary) for the current uielement's property
                '     which is associated in DBData.dbAdapterFormulaDictionary
                ' ... this is done via the IApplication interface
                Dim ezfmld As New EZDXFormula(_app, dxfmld, _fnAppFormula, ConfigurationType)

                Return ezfmld.ExecuteFormula(val, binddir)
            End If
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)

            Return String.Empty
        End Try

        ' When no formula is defined this is still String.Empty, because the port is read only
        ' when a formula exists.
        Return val
    End Function

    ''' <summary>
    ''' Returns a scaled value using the scale value found in the binding (if defined) and applying it to val
    ''' </summary>
    ''' <param name="binding">defines the scale value as a binding property</param>
    ''' <param name="val">value to be scaled</param>
    ''' <returns>returns scaled value if scale value exists and may be multiplied by val otherwise returns val</returns>
    ''' <remarks></remarks>
    Protected Function ScaleValue(ByVal binding As DB_UIBinding, ByVal val As String) As String
        Dim sTemp As String = 1.ToString()
        ' The scale text defaults to "1". With val "12" and a scale of "0.1" the result is
        ' "1.2". If either text fails to convert, the failure is logged and val is returned
        ' unscaled.
        If binding.GetPropertyValue(DxPropertyType.Scale, sTemp) Then
            Try
                val = CStr(CDbl(val) * CDbl(sTemp))
            Catch ex As Exception
                EventUtils.AddExceptionToEventLog(ex, True)
            End Try
        End If

        Return val
    End Function

    ''' <summary>
    ''' Returns whether a GUI binding (public or screen) is valid based on the condition property - true if yes false if
    ''' </summary>
    ''' <param name="binding">the binding to evaluate</param>
    ''' <returns>returns true if binding is valid and should be evaluated otherwise false - when false the binding
    ''' should be ignored</returns>
    ''' <remarks></remarks>
    Protected Function IsGUIBindingValid(ByVal binding As DB_UIBinding) As Boolean

        Try

            Dim sTemp As String = Boolean.TrueString

            ' if the condition property is not defined, return true
            If Not binding.GetPropertyValue(DxPropertyType.Condition, sTemp) Then
                Return True
            End If

            ' convert the string value of condition to its boolean representation
            Return CBool(sTemp)
        Catch
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Get a dictionary of properites and their corresponding propertyinfo for the View class
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function GetViewProperties() As Dictionary(Of String, PropertyInfo)

        ' setup the dictionary to ignore the case in key values
        Dim dict As New Dictionary(Of String, PropertyInfo)(StringComparer.InvariantCultureIgnoreCase)

        ' get a list of all propertyinfo for the current view
        Dim props As PropertyInfo() = View.GetType.GetProperties()

        ' loop through each property and add it to the dictionary if it has a write capability
        For Each prop As PropertyInfo In props
            If prop.CanWrite Then
                ' Keys compare without regard to case, so two writable properties whose names
                ' differ only in case would make Add throw.
                dict.Add(prop.Name, prop)
            End If
        Next

        Return dict
    End Function

    ''' <summary>
    ''' Get a list containing all controls on the current view, including nested controls
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function GetAllViewControls() As List(Of Control)
        Dim myList As List(Of Control) = New List(Of Control)
        GetAllControls(_view, myList)

        Return myList

    End Function

    ''' <summary>
    ''' Function to add the control to the list and recurse to add any children
    ''' </summary>
    ''' <param name="ctrls"></param>
    ''' <param name="lst"></param>
    ''' <remarks></remarks>
    Private Sub GetAllControls(ByVal ctrls As Control, ByVal lst As List(Of Control))

        ' Controls are listed depth first, with each parent placed before its children.
        For Each ctl As Control In ctrls.Controls

            lst.Add(ctl)

            If ctl.Controls.Count > 0 Then
                GetAllControls(ctl, lst)
            End If

        Next

    End Sub

#Region "IDisposable Support"

    ''' <summary>
    ''' To detect redundant calls
    ''' </summary>
    ''' <remarks></remarks>
    Private disposedValue As Boolean = False

    ''' <summary>
    '''  IDisposable
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then

                If _app IsNot Nothing Then
                    For Each blockio As IBlockIO In _meteredPorts
                        _app.RealTimeTask.RemovePort(CInt(blockio.ParentBlock.BlockNumber), blockio.IONumber, blockio.Type)
                    Next
                End If
                _meteredPorts.Clear()

                ' This only drops references. Nothing referenced here is disposed, and any
                ' call after the first does nothing.
                _fnAppFormula = Nothing
                _view = Nothing
                _app = Nothing
                _dBData = Nothing

            End If

        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' This code added by Visual Basic to correctly implement the disposable pattern.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region ' "IDisposable"

    ''' <summary>
    ''' Holds the view and control name of one screen element, together with the block numbers,
    ''' versions and revisions tied to its key and subkey.
    ''' </summary>
    Public Class ScreenObject

        Private _App As IApplication
        Private _ViewName As String
        Private _ControlName As String
        Private _blockInfo As New List(Of BlockItemInfo)

        Public Property App() As IApplication
            Get
                Return _App
            End Get
            Set(ByVal value As IApplication)
                _App = value
            End Set
        End Property

        Public Property ViewName() As String
            Get
                Return _ViewName
            End Get
            Set(ByVal value As String)
                _ViewName = value
            End Set
        End Property
        Public Property ControlName() As String
            Get
                Return _ControlName
            End Get
            Set(ByVal value As String)
                _ControlName = value
            End Set
        End Property
        ''' <summary>
        ''' This exposes the list itself, not a copy, so later AddBlockInfo calls show up
        ''' through an enumerable that was obtained earlier.
        ''' </summary>
        Public ReadOnly Property BlockInfo() As IEnumerable(Of BlockItemInfo)
            Get
                Return _blockInfo
            End Get
        End Property

        ''' <summary>
        ''' Returns a unique id for this object
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ObjectID() As String
            ' The id joins the view name and control name with a colon, so "V1" and "C1" give
            ' "V1:C1". It matches GenerateObjectID for the same pair.
            Return String.Format("{0}:{1}", ViewName, ControlName)
        End Function

        ''' <summary>
        ''' Returns a unique id given the view name and control name
        ''' </summary>
        ''' <param name="viewName"></param>
        ''' <param name="controlName"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GenerateObjectID(ByVal viewName As String, ByVal controlName As String) As String
            Return String.Format("{0}:{1}", viewName, controlName)
        End Function

        Public Sub AddBlockInfo(ByVal key As String, ByVal subKey As String)

            ' App must be set first. Every matching compatibility row is appended, so calling
            ' this again with the same key and subkey adds duplicate entries.
            _blockInfo.AddRange(App.GetDatabase().DB.ObjDefCompatibility.Where(Function(odef) odef.Key = key And odef.SubKey = subKey).Select(Function(odef) New BlockItemInfo() With _
                                                                                                                                           {.BlockNumber = odef.BlockNumber, _
                                                                                                                                            .Version = odef.BlockVersion, _
                                                                                                                                            .Revision = odef.BlockRevision}))

        End Sub

        Public Class BlockItemInfo

            Private _BlockNumber As Integer
            Private _Version As Integer
            Private _Revision As Integer

            Public Property BlockNumber() As Integer
                Get
                    Return _BlockNumber
                End Get
                Set(ByVal value As Integer)
                    _BlockNumber = value
                End Set
            End Property
            Public Property Version() As Integer
                Get
                    Return _Version
                End Get
                Set(ByVal value As Integer)
                    _Version = value
                End Set
            End Property
            Public Property Revision() As Integer
                Get
                    Return _Revision
                End Get
                Set(ByVal value As Integer)
                    _Revision = value
                End Set
            End Property
        End Class

    End Class


End Class
