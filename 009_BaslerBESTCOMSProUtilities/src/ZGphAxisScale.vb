' Runs a modal dialog where the user picks automatic or manual scaling for a graph axis and enters
' minimum and maximum values. ShowDialog fills the option list and text boxes from the caller's
' values and stores the allowed range. Each text box filters keys and validates when it loses
' focus, marking errors through the error provider. OK copies the text and option into the result
' properties only after every child validates and maximum exceeds minimum, so callers should read
' MinResult, MaxResult and ScalingOptionResult only after an OK result.
Imports System.ComponentModel

''' <summary>
''' Form for getting min and max values for manual scaling of a ZGraph axis
''' </summary>
Friend Class ZGphAxisScale

#Region "Private Data"

    ''' <summary>
    ''' Allowed range for both text boxes; when the two are equal within 1e-10, as with the defaults
    ''' 0 and 0, the range check is skipped and any number is accepted.
    ''' </summary>
    Private _validMin As Double = 0
    Private _validMax As Double = 0
    Private _outOfRangeText As String = ml_string(197, "Value out of Range. Valid range is: ")
    Private _invalidNumberText As String = ml_string(198, "Invalid Number ")
    Private _MinResult As String
    Private _MaxResult As String
    Private _ScalingOptionResult As ScalingOption
#End Region

#Region "Constructor - Destructor"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

#End Region

#Region "Public Properties"

    Public Overloads Function ShowDialog(scalingOption As ScalingOption, min As String, max As String, validMin As Double, validMax As Double) As DialogResult

        _validMin = validMin
        _validMax = validMax
        uiScalingOptions.Items.Add(ml_string(84, "Automatic"))
        uiScalingOptions.Items.Add(ml_string(85, "Manual"))
        ' The enum's integer value is used as the list index, so the items must stay in the order
        ' Automatic (0), Manual (1) for the cast back in uiOK_Click to give the same option.
        uiScalingOptions.SelectedIndex = CType(scalingOption, Int32)

        uiMinVal.Text = min
        uiMaxVal.Text = max

        Return MyBase.ShowDialog()

    End Function

    Public ReadOnly Property MinResult As String
        Get
            Return _MinResult
        End Get
    End Property

    Public ReadOnly Property MaxResult As String
        Get
            Return _MaxResult
        End Get
    End Property

    Public ReadOnly Property ScalingOptionResult As ScalingOption
        Get
            Return _ScalingOptionResult
        End Get
    End Property

#End Region

#Region "Private Methods"

    Private Sub Init(scalingOption As ScalingOption, min As String, max As String, validMin As Double, validMax As Double)
        _validMin = validMin
        _validMax = validMax
        uiScalingOptions.Items.Add(ml_string(84, "Automatic"))
        uiScalingOptions.Items.Add(ml_string(85, "Manual"))
        uiScalingOptions.SelectedIndex = CType(scalingOption, Int32)

        uiMinVal.Text = min
        uiMaxVal.Text = max

    End Sub

    Private Sub uiOK_Click(sender As Object, e As EventArgs) Handles uiOK.Click
        ' ValidateChildren runs each text box's Validating handler and returns False if any
        ' cancelled; ValidateData then checks the pair. If either fails, nothing is copied and the
        ' form stays open with the error shown.
        If ValidateChildren Then
            If ValidateData() Then
                _MinResult = uiMinVal.Text
                _MaxResult = uiMaxVal.Text
                _ScalingOptionResult = CType(uiScalingOptions.SelectedIndex, ScalingOption)
                Me.Close()
                Me.DialogResult = DialogResult.OK
            End If
        End If
    End Sub

    Private Sub uiCancel_Click(sender As Object, e As EventArgs) Handles uiCancel.Click
        Me.Close()
    End Sub

    Private Sub uiScalingOptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiScalingOptions.SelectedIndexChanged
        ' Min and max entry is enabled only for the Manual item at index 1.
        uiMinVal.Enabled = uiScalingOptions.SelectedIndex = 1
        uiMaxVal.Enabled = uiScalingOptions.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Returns False when max is not greater than min, e.g. min 10 and max 10. If either text
    ''' cannot be converted by CDbl, the exception is swallowed and the function returns its default
    ''' False without a message.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Try
            If (CDbl(uiMaxVal.Text) <= CDbl(uiMinVal.Text)) Then
                MsgBox(ml_string(86, "The maximum value cannot be less than or equal to the minimum value "), MsgBoxStyle.Critical)
                Return False
            End If

            Return True

        Catch ex As Exception
        End Try
    End Function

    Private Sub ZGphAxisScale_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Re-runs validation so the error icons match the final text; the result is ignored, so
        ' closing is not blocked here.
        ValidateChildren()
    End Sub

    Private Sub uiMinVal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles uiMinVal.KeyPress
        Basler.BESTCOMSPro.Utilities.NumericTextBoxHandler.OnKeyPress_Decimal(e, True)
    End Sub

    Private Sub uiMaxVal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles uiMaxVal.KeyPress
        Basler.BESTCOMSPro.Utilities.NumericTextBoxHandler.OnKeyPress_Decimal(e, True)
    End Sub

    Private Sub uiMinVal_Validating(sender As Object, e As CancelEventArgs) Handles uiMinVal.Validating
        Try
            ' Setting e.Cancel keeps focus in the box and makes ValidateChildren report failure;
            ' out-of-range text shows the message with both bounds.
            If Not IsNumeric(CType(sender, Control).Text) Then
                e.Cancel = True
                ShowError(CType(sender, Control), _invalidNumberText)
                Return
            End If
            If Not IsEqual(_validMax, _validMin) Then
                If Not NumericTextBoxHandler.ValidateRange_Decimal(sender, _validMin, _validMax, True) Then
                    ShowError(CType(sender, Control), String.Format(_outOfRangeText & "{0} - {1}", _validMin, _validMax))
                    e.Cancel = True
                    Return
                End If
            End If
        Catch ex As Exception
            ShowError(CType(sender, Control), ex.Message)
            e.Cancel = True
            Return
        End Try
        ' Reached only when the text passed every check, so the empty message clears any earlier
        ' error icon.
        ShowError(CType(sender, Control), String.Empty)
    End Sub

    Private Sub uiMaxVal_Validating(sender As Object, e As CancelEventArgs) Handles uiMaxVal.Validating
        Try
            If Not IsNumeric(CType(sender, Control).Text) Then
                e.Cancel = True
                ShowError(CType(sender, Control), _invalidNumberText)
                Return
            End If
            If Not IsEqual(_validMax, _validMin) Then
                If Not NumericTextBoxHandler.ValidateRange_Decimal(sender, _validMin, _validMax, True) Then
                    ShowError(CType(sender, Control), String.Format(_outOfRangeText & "{0} - {1}", _validMin, _validMax))
                    e.Cancel = True
                    Return
                End If
            End If
        Catch ex As Exception
            ShowError(CType(sender, Control), ex.Message)
            e.Cancel = True
            Return
        End Try
        ShowError(CType(sender, Control), String.Empty)
    End Sub

    Private Sub ShowError(ByVal ctrl As Control, ByVal msg As String)
        With _errP
            ' Clearing first and then setting msg, with BlinkIfDifferentError, makes the icon
            ' blink when the message changes.
            .SetError(ctrl, String.Empty)
            .SetIconAlignment(ctrl, ErrorIconAlignment.MiddleRight)
            .SetIconPadding(ctrl, 2)

            .BlinkRate = 500
            .BlinkStyle = ErrorBlinkStyle.BlinkIfDifferentError
            .SetError(ctrl, msg)
        End With
    End Sub

    Private Function IsEqual(a As Double, b As Double) As Boolean
        Return Math.Abs(_validMax - _validMin) <= (10 ^ -10)
    End Function

#End Region

End Class
