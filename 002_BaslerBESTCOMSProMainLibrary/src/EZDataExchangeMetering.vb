Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.CustomControls

''' <summary>
''' EZDataExchangeMetering is used to handle the exchange of data between the ChildForm(Metering) and the EZ Controls
''' </summary>
''' <remarks></remarks>
Public Class EZDataExchangeMetering
    Inherits EZDataExchangeBase

    ''' <summary>
    ''' A collection of binding definitions (in the db) which were extracted from the db
    ''' ... each should conform to the current view - that is in the db the binding u-element
    '''     should refer to a control on the current view
    ''' </summary>
    ''' <remarks></remarks>
    Protected _viewBindings As List(Of DB_UIBinding) = Nothing

#Region "Constructors"

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="view">view being presented; must be of type BaseView</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal view As BaseView, ByVal app As IApplication, ByVal cfgType As ConfigType, ByVal appFormula As FnDXAppFormulaDelegate)
        MyBase.New(view, app, cfgType, appFormula)
        ' Emulation mode forces simulated values for every binding. Otherwise ForceSimulation
        ' stays False and only bindings with SimulateData are simulated.
        If app.ProgramData.InEmulationMode Then
            ForceSimulation = True
        End If
    End Sub

#End Region ' "Constructors"

#Region "Fields"

    ''' <summary>
    ''' rudm is used only for unbounded values and rdm only for values with a SimRange.
    ''' </summary>
    Private rudm As Random = New Random()
    Private rdm As Random = New Random()

#End Region ' "Fields"

#Region "Properties"

    ''' <summary>
    ''' Should the control initialized with a simulated data
    ''' </summary>
    ''' <remarks></remarks>
    Protected Property ForceSimulation() As Boolean
        Get
            Return _ForceSimulation
        End Get
        Set(ByVal value As Boolean)
            _ForceSimulation = value
        End Set
    End Property
    Private _ForceSimulation As Boolean

#End Region ' "Properties"

#Region "Init Methods"

    ''' <summary>
    ''' The first step to exchange data between the Form and EZ Controls
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitControls()

        _viewBindings = DBData.DB.GetViewMeteringControlBindings(View)


        For Each bind As DB_UIBinding In _viewBindings

            Dim dbdef As DB_ObjDef = DBData.DB.GetDBObjDef(bind.Key, bind.SubKey)
            Dim ctrl As Control = GetControl(bind.UIElement)

            ' The metering ports job of a connected device refreshes the ports the open views read.
            Dim blockio As IBlockIO = If(dbdef Is Nothing OrElse Not App.IsConnected, Nothing, dbdef.BlockIO.GetBlockio(ConfigurationType))
            If blockio IsNot Nothing Then MeterPort(blockio)

            If ctrl Is Nothing Then
                ' A missing control is reported only when its binding's condition holds, so
                ' bindings switched off by a condition are skipped silently.
                If IsGUIBindingValid(bind) Then
                    EventUtils.AddError(String.Format("EZDataExchangeMetering.InitControls: Unable to find control: {0} on Form: {1}", bind.UIElement, DirectCast(View, Control).Name))
                End If

            ElseIf TypeOf ctrl Is IEZMeterControl AndAlso Not DirectCast(ctrl, IEZMeterControl).Initialized Then

                ' Controls already reporting Initialized are not initialized again, even when
                ' several bindings name the same control.
                DirectCast(ctrl, IEZMeterControl).Init(App, DBData.GetControlPropertyDictionary(DirectCast(View, Control).Name, ctrl.Name))

            End If
        Next


        ' InitComplete runs only after the first loop has called Init on every bound control.
        ' It is called once per binding, so a control with several bindings receives it more
        ' than once.
        For Each bind As DB_UIBinding In _viewBindings

            Dim dbdef As DB_ObjDef = DBData.DB.GetDBObjDef(bind.Key, bind.SubKey)
            Dim ctrl As Control = GetControl(bind.UIElement)
            If (Not ctrl Is Nothing) Then

                If TypeOf ctrl Is IEZMeterControl Then
                    Dim ezCtl As IEZMeterControl = CType(ctrl, IEZMeterControl)
                    ezCtl.InitComplete()
                End If
            End If

        Next

        ' This runs after both loops, so the error border reflects each control's state after
        ' Init and InitComplete.
        ExecuteFunctionForEachControl(AddressOf ShowErrorIfEZControlIsUnmapped)

    End Sub

#End Region ' "Init Methods"

#Region "Update Control Methods"

    ''' <summary>
    ''' Update all the controls on the form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateControls()

        ' Method calls to update controls
        UpdateControlData()

    End Sub

    ''' <summary>
    ''' This function goes through the page and updates the controls with the updated 
    ''' configuration data from the database
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub UpdateControlData()


        ' InitControls must run first. Until then _viewBindings is Nothing.
        For Each bind As DB_UIBinding In _viewBindings

            Dim dbdef As DB_ObjDef = DBData.DB.GetDBObjDef(bind.Key, bind.SubKey)
            Dim ctrl As Control = GetControl(bind.UIElement)

            ' Bindings whose control or object definition cannot be found are skipped without
            ' any message.
            If (Not ctrl Is Nothing AndAlso Not dbdef Is Nothing) Then
                UpdateControl(ctrl, dbdef, bind)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Update Metering Control
    ''' </summary>
    ''' <param name="ctrl"></param>
    ''' <param name="objdef"></param>
    ''' <param name="binding"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub UpdateControl(ctrl As Control, objdef As DB_ObjDef, binding As DB_UIBinding)

        Dim strData As String = 0.ToString()

        Dim blockio As IBlockIO = objdef.BlockIO.GetBlockio(ConfigurationType)

        Dim simulateData As Boolean = False
        Dim valueProperty As String = String.Empty
        Dim simdata As DXPropertyDataSimulateData = Nothing

        Dim bindPropValue As String = String.Empty

        If binding.GetPropertyValue(DxPropertyType.SimulateData, bindPropValue) Then
            simdata = New DXPropertyDataSimulateData(bindPropValue)
            simulateData = simdata.Simulate
        End If

        'simulated data 
        If simulateData Or ForceSimulation Then
            strData = GetSimulatedData(binding, ctrl, simdata)
            If TypeOf ctrl Is IEZMeterControl Then
                ' This method sets the flag but never clears it, so a control stays marked as
                ' simulated once simulated data has been shown in it.
                CType(ctrl, IEZMeterControl).SimulatedData = True
            End If
        Else
            'data from device
            If blockio IsNot Nothing Then
                ' Without a block io the control shows "0" unless it is being simulated.
                strData = GetBlockPortValue(blockio, binding)
            End If
        End If

        bindPropValue = String.Empty

        ' get either current or value property (if not defined value property, we still provided a default for it)
        If binding.GetPropertyValue(DxPropertyType.ValueProperty, bindPropValue) Then
            valueProperty = bindPropValue
        End If

        If TypeOf ctrl Is IEZMeterControl Then
            Dim ezCtl As IEZMeterControl = CType(ctrl, IEZMeterControl)
            ' This is a check for both a mismatch bindname and blockname so if the blockio wasnt found we need to show an error
            ezCtl.DXShowErrBorder(blockio Is Nothing)

            ezCtl.SetValue(strData, valueProperty)

        ElseIf TypeOf ctrl Is TextBox Then

            DirectCast(ctrl, TextBox).Text = strData

        ElseIf TypeOf ctrl Is Label Then

            DirectCast(ctrl, Label).Text = strData

        End If
    End Sub


    ''' <summary>
    ''' Gets the Simulated Data 
    ''' </summary>
    ''' <param name="binding"></param>
    ''' <param name="ctrl"></param>
    ''' <param name="prop_simdata"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function GetSimulatedData(binding As DB_UIBinding, ctrl As Control, prop_simdata As DXPropertyDataSimulateData) As String

        Try

            Dim data As String = 0.ToString()
            Dim basedata As String = 0.ToString()
            Dim currentValueProperty As String = String.Empty

            binding.GetPropertyValue(DxPropertyType.ValueProperty, currentValueProperty)

            Dim min, max As Double

            If TypeOf ctrl Is IEZMeterControl Then
                data = CType(ctrl, IEZMeterControl).CurrentValue(currentValueProperty)
                If String.IsNullOrEmpty(data.Trim()) Then
                    data = 0.ToString()
                End If

            End If

            If binding.GetPropertyValue(DxPropertyType.SimDefault, basedata) Then
                ' This is a text comparison. Only a current value of exactly "0", including
                ' the blank value set to "0" above, is replaced by the SimDefault. A value
                ' such as "0.0" keeps its own text.
                If data = 0.ToString() Then
                    data = basedata
                End If

            End If

            ' allow subclass to override how data is scaled (DataExchangeBase uses scale factor property by default)
            data = ScaleValue(binding, data)

            Dim threshold As Double
            Dim useThreshold As Boolean = False

            ' basedata is reused here. After this call it holds the SimRange text, not the
            ' SimDefault.
            If binding.GetPropertyValue(DxPropertyType.SimRange, basedata) Then
                Dim rangeProp As New DXPropertyNumericRange(basedata)
                min = rangeProp.Min
                max = rangeProp.Max
                threshold = rangeProp.Increment
                useThreshold = True

                ' A positive value below the range increment is raised to the increment. With
                ' increment 0.5, a value of 0.2 becomes 0.5. Zero and negative values are left
                ' as they are.
                If CDbl(data) > 0 And CDbl(data) < threshold Then
                    data = CStr(threshold)
                End If
            End If

            Dim percentChange As Double = 0.1
            If (prop_simdata IsNot Nothing) Then
                ' PercentChange is given in percent, so 10 becomes 0.1. Without a SimulateData
                ' property the change defaults to 10 percent of the range.
                percentChange = CDbl(prop_simdata.PercentChange) / 100.0
            End If

            ' if there are no min/max bounds, just return a random number (0 to 100)
            If (Not useThreshold) Then
                ' Without a SimRange the current value, default and scale are ignored, and the
                ' result is a whole number from 0 to 99.
                Return rudm.Next(0, 100).ToString()
            End If


            '
            ' if we're here, we have min/max bounds
            '
            ' simulate by randomly varying the current value
            Dim simHigh As Integer = 1000
            Dim simLow As Integer = -1000

            ' random number between simLow and simHigh
            Dim deltavalue As Integer = rdm.Next(simLow, simHigh)

            ' delta between min/max times an arbitrary percent change
            Dim deltabound As Double = (max - min) * percentChange

            ' compute a high and a low value
            Dim high_value As Double = CDbl(data) + deltabound
            Dim low_value As Double = CDbl(data) - deltabound

            ' clamp to min/max values
            If high_value > max Then
                ' A high value past max is pulled back to max minus half of deltabound. With
                ' data 95, max 100 and deltabound 10, high becomes 95 and low is 85, so
                ' results center on 90 instead of 95.
                high_value = max - (deltabound / 2.0)
            End If
            If low_value < min Then
                low_value = min + (deltabound / 2.0)
            End If

            ' The result is the midpoint of low_value and high_value, moved by deltavalue /
            ' 2000 of their spread, so it stays between low_value and high_value. With data
            ' 50, min 0, max 100 and a 10 percent change: deltabound is 10, high is 60, low is
            ' 40, and the result is 50 + deltavalue / 100, which falls between 40 and 59.99.
            Return CStr(((deltavalue * (high_value - low_value)) / (simHigh - simLow)) + (high_value - low_value) / 2.0 + low_value)

        Catch ex As Exception
            ' Any conversion failure only logs a warning and shows "0" instead.
            EventUtils.AddWarning(String.Format("EZDataExchangeMetering.GetSimulatedData: {0}", ex.Message))
        End Try

        Return 0.ToString()
    End Function

#End Region ' "Update Control Methods"

    ''' <summary>
    ''' This method should be called from to check if a EZ Control provided (which should be created before initialization) has been mapped and JSON Meta data received
    ''' </summary>
    ''' <param name="ctl">EZ control which is to be checked if it has been mapped to some parameter or not</param>
    ''' <remarks>When It is not mapped error border will be shown otherwise not</remarks>
    Protected Overrides Sub ShowErrorIfEZControlIsUnmapped(ByVal ctl As Control)
        ' Only meter controls are checked here, while the base version checks every
        ' IEZControl.
        If TypeOf ctl Is IEZMeterControl Then
            Dim ezCtl As IEZControl = CType(ctl, IEZControl)
            If Not ezCtl.DXInitialized Then
                ezCtl.DXShowErrBorder(True)
            End If
        End If
    End Sub

End Class
