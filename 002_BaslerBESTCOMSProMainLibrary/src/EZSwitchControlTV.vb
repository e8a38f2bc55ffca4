Imports Basler.BESTCOMSPro.Utilities

Public Class EZSwitchControlTV
   Inherits EZSwitchControl

   Public Sub New()

      ' This call is required by the Windows Form Designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.

   End Sub

   Private Const CONTEXT_TRIGGER As String = "Trigger"
   Private Const CONTEXT_VALUE As String = "Value"

   Private WithEvents _tmrAction As New Windows.Forms.Timer
   Private _performingAction As Boolean

   Public Overrides Sub DXInitControl(iapp As IApplication, cfg As ConfigType, dxChanged As EZDataExchangeSettings.DXControlDataChanged, dxLogBlock As DXBlock)
      MyBase.DXInitControl(iapp, cfg, dxChanged, dxLogBlock)
      ' Until this runs, the Windows Forms timer keeps its default 100 ms interval.
      _tmrAction.Interval = 250
   End Sub
   ''' <summary>
   ''' While a toggle is pending, device updates are ignored so the view does not snap back before
   ''' the trigger is sent.
   ''' </summary>
   Public Overrides Sub DXEventUpdateComplete()
      If _performingAction = False Then
         'If User is not actively trying to change the value,
         'Update the view to reflect device data.
         Dim currentValue As String = GetCurrentValue(CONTEXT_VALUE)
         DXSetValue(currentValue, String.Empty)
         Me.Refresh()
      Else
         'User is actively trying to change the DXValue.
         'Do nothing until complete
      End If
   End Sub

   ''' <summary>
   ''' The toggle is deferred by the timer interval, and _performingAction blocks
   ''' DXEventUpdateComplete until the tick handler clears it.
   ''' </summary>
   Protected Overrides Sub ToggleState()
      ' Stop tracking updates until the pulse has completed
      _performingAction = True
      'Start the 250 ms delay
      _tmrAction.Enabled = True
   End Sub

   Private Sub tmrAction_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _tmrAction.Tick
      'Stop the timer
      _tmrAction.Enabled = False
      'Perform toggle state
      ToggleStateProperty()
      Me.Refresh()
      'State has now changed
      'Toggle Digital pulse Trigger
      If InvertLogic = False Then
         If State = SwitchState.Open Then
            SetTrigger(False, CONTEXT_TRIGGER)
         Else
            SetTrigger(True, CONTEXT_TRIGGER)
         End If
      Else
         If State = SwitchState.Open Then
            SetTrigger(True, CONTEXT_TRIGGER)
         Else
            SetTrigger(False, CONTEXT_TRIGGER)
         End If
      End If

      'Pulse Completed. Restart tracking
      _performingAction = False
   End Sub
   Private Sub SetOnTrigger(bTrue As Boolean)
      SetTrigger(bTrue, CONTEXT_TRIGGER)
   End Sub
   Private Sub SetOffTrigger(bTrue As Boolean)
      SetTrigger(bTrue, CONTEXT_TRIGGER)
   End Sub
   Private Sub SetTrigger(bTrue As Boolean, context As String)
      Dim dbDef As DB_UIBinding = App.GetDatabase().DB.GetDBObjDefFromContext(Me.ParentForm.Name, Me.Name, context)
      ' If the form, control and context have no binding, nothing is sent.
      If (dbDef IsNot Nothing) Then
         dxBlock.Update(dbDef.Key, dbDef.SubKey, bTrue.ToString, 2, Me)
      End If
   End Sub
End Class
