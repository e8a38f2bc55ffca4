Imports WeifenLuo.WinFormsUI.Docking
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Utilities
Imports System.Drawing
Imports Basler.TracerX

''' <summary>
''' Floating window for undocked panes. It shows in the taskbar and records its bounds when
''' minimized.
''' </summary>
Public Class MyFloatWindow
  Inherits FloatWindow

#Region " Variables "

  Private ReadOnly log As Logger = Logger.GetLogger("MyFloatWindow")
  ''' <summary>
  ''' Set when a minimize command arrives. This class never clears it, so the screen registry must
  ''' reset it.
  ''' </summary>
  Private _IsMinimized As Boolean = False
  ''' <summary>
  ''' Stays an empty rectangle until the first minimize.
  ''' </summary>
  Private _LastBounds As New Rectangle(0, 0, 0, 0)

#End Region

#Region " Constructor "

  ''' <summary>
  ''' Part of the DockPanelExtender IFloatWindowFactory.
  ''' </summary>
  Friend Sub New(dockPanel As DockPanel, pane As DockPane)
    MyBase.New(dockPanel, pane)
    'Fix other props.
    UpdateFormProperties()
  End Sub

  ''' <summary>
  ''' Part of the DockPanelExtender IFloatWindowFactory.
  ''' </summary>
  Friend Sub New(dockPanel As DockPanel, pane As DockPane, bounds As Rectangle)
    MyBase.New(dockPanel, pane, bounds)
    'Fix other props.
    UpdateFormProperties()
  End Sub

#End Region

#Region " Properties "

  ''' <summary>
  ''' Used by the screen registry to know that this window was 
  ''' minimized.
  ''' </summary>
  Public Property IsMinimized As Boolean
    Get
      Return _IsMinimized
    End Get
    Set(value As Boolean)

      _IsMinimized = value

    End Set
  End Property

  ''' <summary>
  ''' Used by the screen registry to know the bounds before minimize.
  ''' </summary>
  Public Property LastBounds As Rectangle
    Get
      Return _LastBounds
    End Get
    Set(value As Rectangle)

      _LastBounds = value

    End Set
  End Property

#End Region

#Region "Private Methods"

  ''' <summary>
  ''' Set some of the properties to give a new look.
  ''' </summary>
  Private Sub UpdateFormProperties()
    Using log.VerboseCall()
      Me.FormBorderStyle = FormBorderStyle.Sizable
      Me.Icon = ResourceUtilities.GetEmbeddedIcon("BaslerIcon_2013.ico")
      ' Lets a minimized float window be found and restored from the taskbar.
      Me.ShowInTaskbar = True
    End Using


  End Sub

  ''' <summary>
  ''' Intercept the window process to implement a minimize and restore.
  ''' </summary>
  Protected Overrides Sub WndProc(ByRef m As Message)
    Const SC_MINIMIZE As Int32 = &HF020
    Const WM_SYSCOMMAND As Int32 = &H112

    If m.Msg = WM_SYSCOMMAND AndAlso
       (m.WParam.ToInt32() And &HFFF0) = SC_MINIMIZE Then
      Using log.VerboseCall("WndProc: " & Me.Name)
        IsMinimized = True 'Min command called
        ' Captured before the base handles the message. Afterwards Bounds would reflect the
        ' minimized window.
        LastBounds = Me.Bounds 'Keep our current position for later.
        log.VerboseFormat("Saved Bounds: {0}", LastBounds)
        log.VerboseFormat("isMinimized: {0}", IsMinimized)
      End Using
    End If

    ' Always passed on, so the window still minimizes after the bounds are saved.
    MyBase.WndProc(m)
  End Sub

#End Region

End Class
