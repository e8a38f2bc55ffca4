Imports System.ComponentModel
Imports WeifenLuo.WinFormsUI.Docking

''' <summary>
''' DockPanel that asks before another document becomes active. BeforeActiveDocumentChange is
''' raised while ActiveDocument still returns the document being left; a handler that sets Cancel
''' makes that document active again.
''' </summary>
Public Class ValidatingDockPanel
    Inherits DockPanel

    ''' <summary>
    ''' The document that was active after the last accepted change. The next change is compared
    ''' against it, and it is the document that a cancel reactivates.
    ''' </summary>
    Private _lastDocument As IDockContent
    ''' <summary>
    ''' Set only while BeforeActiveDocumentChange handlers run, so that the shadowed ActiveDocument
    ''' still returns the document being left.
    ''' </summary>
    Private _leavingDocument As IDockContent
    ''' <summary>
    ''' True while a cancelled change is being undone. Any change notification during that time
    ''' passes straight through without raising the event again.
    ''' </summary>
    Private _reverting As Boolean

    Public Event BeforeActiveDocumentChange As CancelEventHandler

    Public Shadows ReadOnly Property ActiveDocument As IDockContent
        Get
            Return If(_leavingDocument, MyBase.ActiveDocument)
        End Get
    End Property

    Protected Overrides Sub OnActiveDocumentChanged(ByVal e As EventArgs)
        Dim previous As IDockContent = _lastDocument
        Dim leavingForm As Form = TryCast(previous, Form)
        ' The event is raised only for a real switch away from an open document. It is skipped
        ' when reverting, on the first activation, when the same document stays active, and when
        ' the old document is no longer a live Form in Contents (for example, after it was
        ' closed).
        If Not _reverting AndAlso previous IsNot Nothing AndAlso previous IsNot MyBase.ActiveDocument AndAlso
           leavingForm IsNot Nothing AndAlso Not leavingForm.IsDisposed AndAlso Contents.Contains(previous) Then
            Dim args As New CancelEventArgs()
            _leavingDocument = previous
            Try
                RaiseEvent BeforeActiveDocumentChange(Me, args)
            Finally
                _leavingDocument = Nothing
            End Try
            ' On cancel, the old document is reactivated and the Return skips both the base
            ' notification and the update of _lastDocument for this change.
            If args.Cancel Then
                _reverting = True
                Try
                    previous.DockHandler.Activate()
                Finally
                    _reverting = False
                End Try
                Return
            End If
        End If
        ' Recorded before the base call, so that handlers of ActiveDocumentChanged see the new
        ' document as the comparison point.
        _lastDocument = MyBase.ActiveDocument
        MyBase.OnActiveDocumentChanged(e)
    End Sub
End Class
