Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Runs one firmware upload using the arguments passed to the constructor.
''' </summary>
Public Class FirmwareManager
    Implements IDisposable

#Region "Member Variables"

    Private ReadOnly _fmArgs As IFirmwareManagerEventArgs
#End Region

#Region "Constructors"

    Public Sub New(e As IFirmwareManagerEventArgs)

        ' The arguments object is kept, so a package added to it later is the one SendFirmware
        ' uses.
        _fmArgs = e

    End Sub
#End Region

#Region "Methods"

    ''' <summary>
    ''' Sends the firmware to the device.
    ''' 
    ''' </summary>
    ''' <param name="owner">the window that displays the Firmware Upload Dialog</param>
    ''' <returns>indicates whether or not the firmware was loaded on the device</returns>
    ''' <remarks></remarks>
    Public Overridable Function SendFirmware(owner As Form) As Boolean
        Dim isFirmwareLoaded As Boolean = False

        ' Reset so a status from an earlier call does not carry into this one.
        Status = IStatusView.StatusMessages.None

        ' If the package file check fails, Status is FileError and no dialog is shown.
        If Not FileUtils.CheckFileName(_fmArgs.PackageFile.NameAndPath, Nothing) Then
            Status = IStatusView.StatusMessages.FileError
            Return False
        End If

        Using dlgFirmwareUpload As New FirmwareUploadDialog()
            ' This is modal, so the call blocks until the dialog closes.
            dlgFirmwareUpload.ShowDialog(owner, _fmArgs)
            Me.Status = dlgFirmwareUpload.Status

            ' Only Success counts as loaded. Any other status, including None, returns False.
            isFirmwareLoaded = (Status = IStatusView.StatusMessages.Success)
        End Using

        Return isFirmwareLoaded
    End Function

#End Region

#Region "Status"


    Public Property Status As IStatusView.StatusMessages = IStatusView.StatusMessages.None

#End Region

#Region "Implement IDisposable"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region

End Class
