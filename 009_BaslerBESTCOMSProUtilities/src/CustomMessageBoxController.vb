Option Explicit On
Option Strict On
Option Infer Off

Imports System.Windows.Forms


''' <summary>
''' Handles the calls to display custom message boxes.
''' </summary>
''' <remarks>
''' The reason that this class is needed is so that the custom message box calls 
''' can be abstracted from the calls to open the message box as a standard message
''' box when required.
''' </remarks>
Public NotInheritable Class CustomMessageBoxController

#Region "Constants"

    Public Const DEFAULT_CAPTION As String = "BESTCOMS™Pro Message"

#End Region

#Region "Constructor"

    Private Sub New()

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Shows a MessageBox or CustomMessageBox (depending on the args passed in).
    ''' </summary>
    Public Shared Function ShowMessage(ByVal owner As ContainerControl, ByVal message As String, Optional ByVal messageDetails As String = "", Optional ByVal caption As String = CustomMessageBoxController.DEFAULT_CAPTION, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.Information, Optional ByVal wrapMessageDetails As Boolean = False, Optional ByVal sizeToFitDetails As Boolean = True) As DialogResult
        ' This method is necessary so we can safely show the dialog off the UI thread (this method is sometimes called
        ' from a background thread).
        If owner IsNot Nothing AndAlso owner.InvokeRequired Then
            Return CType(owner.Invoke(New ShowMessageDelegate(AddressOf CustomMessageBoxController.ShowMessage), owner, message, messageDetails, caption, buttons, icon, wrapMessageDetails, sizeToFitDetails), DialogResult)
        Else
            If messageDetails = String.Empty Then
                If owner Is Nothing Then
                    Return MessageBox.Show(message, caption, buttons, icon)
                Else
                    Return MessageBox.Show(owner, message, caption, buttons, icon)
                End If
            Else
                ' Use the custom message box in order to display collapsable message details
                Using messageBox As New CustomMessageBox
                messageBox.Initialize(message, messageDetails, caption, buttons, icon, wrapMessageDetails, sizeToFitDetails)
                messageBox.BringToFront()
                If owner Is Nothing Then
                    Return messageBox.ShowDialog()
                Else
                    Return messageBox.ShowDialog(owner)
                End If
                End Using
            End If
        End If
    End Function

    Public Shared Function ShowMessage(ByVal message As String, Optional ByVal messageDetails As String = "", Optional ByVal caption As String = CustomMessageBoxController.DEFAULT_CAPTION, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.Information, Optional ByVal wrapMessageDetails As Boolean = False, Optional ByVal sizeToFitDetails As Boolean = True) As DialogResult

        Dim ctrl As ContainerControl = Nothing
        Return CustomMessageBoxController.ShowMessage(ctrl, message, messageDetails, caption, buttons, icon, wrapMessageDetails, sizeToFitDetails)

    End Function

    Public Shared Function ShowMessage(ByVal message As String, ByVal messageDetails As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult

        Return CustomMessageBoxController.ShowMessage(Nothing, message, messageDetails, CustomMessageBoxController.DEFAULT_CAPTION, buttons, icon)

    End Function

#End Region


End Class
