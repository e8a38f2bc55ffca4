Imports WeifenLuo.WinFormsUI.Docking

''' <summary>
''' Implement the interface needed to create a custom docking win.
''' </summary>
Public Class FloatWindowFactory
  Implements DockPanelExtender.IFloatWindowFactory

#Region " Constructor "

  ''' <summary>
  ''' Part of the DockPanelExtender IFloatWindowFactory.
  ''' </summary>
  Public Sub New()
    MyBase.New
  End Sub

#End Region

#Region " Functions "

  ''' <summary>
  ''' Part of the DockPanelExtender IFloatWindowFactory.
  ''' </summary>
  Public Function CreateFloatWindow(dockPanel As DockPanel, pane As WeifenLuo.WinFormsUI.Docking.DockPane) As FloatWindow Implements DockPanelExtender.IFloatWindowFactory.CreateFloatWindow
    ' Both overloads return MyFloatWindow, so every floated pane gets taskbar display and
    ' minimize tracking.
    Return New MyFloatWindow(dockPanel, pane)
  End Function

  ''' <summary>
  ''' Part of the DockPanelExtender IFloatWindowFactory.
  ''' </summary>
  Public Function CreateFloatWindow(dockPanel As DockPanel, pane As WeifenLuo.WinFormsUI.Docking.DockPane, bounds As System.Drawing.Rectangle) As FloatWindow Implements DockPanelExtender.IFloatWindowFactory.CreateFloatWindow
    ' Bounds go through to the base so the window opens at the requested position and size.
    Return New MyFloatWindow(dockPanel, pane, bounds)
  End Function

#End Region

End Class
