Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Shows one bit of a numeric setting. The bit position comes from property 13, and saving writes
''' back the whole number that was last loaded, with that one bit set or cleared.
''' </summary>
Public Class EZCheckBoxBitMasked
    Inherits EZSettingsControl

    ''' <summary>
    ''' Stays 0 until a Bits property arrives, so an unconfigured control tracks bit 0.
    ''' </summary>
    Private bitpos As Integer

    ' A bit man to do some mundane manipulating
    Private bitMan As New BitManipulation()

    ' If true, we ignore any "checkedChange" events
    Private _ignoreCheckedChanged As Boolean = False

    Public Event EvtCheckChanged(sender As Object)

    Private _caption As String = "Caption"
    ''' <summary>
    ''' The text to display on the checkbox
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Description("Caption")> _
    <System.ComponentModel.Category("EZProperties")> _
    <System.ComponentModel.Localizable(True)> _
    <System.ComponentModel.DefaultValue("Caption")> _
    Public Property Caption() As String
        Get
            Return _caption
        End Get
        Set(ByVal value As String)
            _caption = value
            Me.uiBitCheck.Text = value
        End Set
    End Property

    Private _checked As String = "Checked"
    ''' <summary>
    ''' the checked status of the checkbox.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.Localizable(False), _
    System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Checked() As Boolean
        Get
            Return Me.uiBitCheck.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.uiBitCheck.Checked = value
        End Set
    End Property

#Region " DXDataExchange Methods "

    ''' <summary>
    ''' Set the val into the checkbox state
    ''' </summary>
    ''' <param name="val"></param>
    ''' <param name="context"></param>
    ''' <remarks></remarks>
    Public Overrides Sub DXSetValue(val As String, Optional context As String = "")

        Try
            _ignoreCheckedChanged = True
            ' Default behavior
            If String.IsNullOrEmpty(val) Then
                Return
            End If

            ' A non-numeric value, or one outside the Integer range, throws here. The exception is
            ' logged and the checkbox keeps its previous state.
            Me.bitMan.Target = CInt(val)
            ' Setting Checked from code raises CheckedChanged but not Click, so loading a value
            ' never triggers SaveValue.
            Me.uiBitCheck.Checked = bitMan.ExamineBit(bitpos)

        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
        _ignoreCheckedChanged = False

    End Sub

    ''' <summary>
    ''' Control is set to readonly.
    ''' </summary>
    ''' <param name="ro"></param>
    ''' <remarks></remarks>
    Public Overrides Sub DXReadOnly(ro As Boolean)
        MyBase.DXReadOnly(ro)

        ' Disable the checkbox control
        Me.uiBitCheck.Enabled = Not ro

    End Sub

    ''' <summary>
    ''' Allows customer appearance/behavior properties (if necessary)
    ''' This is also where other property enhancements could come from
    ''' </summary>
    ''' <param name="propid"></param>
    ''' <param name="val"></param>
    ''' <remarks>Allows customer appearance/behavior properties (if necessary)
    ''' This is also where other property enhancements could come from</remarks>
    Public Overrides Sub DXApplyProperty(propid As Integer, val As Object)
        MyBase.DXApplyProperty(propid, val)
        Select Case propid
            Case 5
                ' Text decoration
                Me.uiBitCheck.Text = Prop_TextDecoration.Caption

            Case 13
                ' Bits
                Dim propbits As DXPropertyBits = CType(val, DXPropertyBits)
                ' Only the first entry of Bits is used, and any further positions are ignored.
                Me.bitpos = propbits.Bits(0)
        End Select

    End Sub


    Public Overrides Sub DXEventInitComplete()
        MyBase.DXEventInitComplete()

        ' Init is complete, so apply the caption decoration.
        If Prop_TextDecoration IsNot Nothing Then
            ' Until the decoration is initialized, the text set through Caption stays on the
            ' checkbox.
            If Prop_TextDecoration.Initialized Then
                Me.uiBitCheck.Text = Prop_TextDecoration.Caption
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns False when CanSave is False or custom validation fails. The other bits come from the
    ''' number bitMan last received in DXSetValue.
    ''' </summary>
    Public Function SaveValue() As Boolean
        Dim save As Boolean

        ' Save the setting into the plugin.
        If CanSave() Then

            'if there is a custom validation proc, call it
            Dim invalidreason As String = String.Empty
            If Not ValidateDataCustom(Me, invalidreason) Then
                ShowError(uiBitCheck, invalidreason)
                Return False
            Else
                ' Clears an error left by an earlier failed validation.
                ShowError(uiBitCheck, String.Empty)
            End If

            Dim val As String = String.Empty
            If uiBitCheck.Checked Then
                val = bitMan.SetBit(Me.bitpos).ToString()
            Else
                val = bitMan.ClearBit(Me.bitpos).ToString()
            End If

            ' The handler receives the full number as text, not just the single bit.
            Fnvalchanged.Invoke(val, Me)

            ' The settings have been saved
            EvtDataSaved()
            save = True


        End If


        Return save
    End Function

#End Region


#Region " Event Handlers "

    Private Sub uiCheck_KeyDown(sender As Object, e As KeyEventArgs) Handles uiBitCheck.KeyDown
        MyBase.ProcessKeyDown(sender, e)
    End Sub

    Private Sub uiBitCheck_Click(sender As Object, e As EventArgs) Handles uiBitCheck.Click
        ' Saving is driven by Click rather than CheckedChanged, so only user toggles are saved. A
        ' CheckBox has already flipped its state when Click is raised, so SaveValue reads the new
        ' state.
        SaveValue()

    End Sub

    Private Sub uiBitCheck_CheckedChanged(sender As Object, e As EventArgs) Handles uiBitCheck.CheckedChanged

        ' This is raised for programmatic changes as well, including values loaded by DXSetValue.
        RaiseEvent EvtCheckChanged(Me)
    End Sub
#End Region

End Class
