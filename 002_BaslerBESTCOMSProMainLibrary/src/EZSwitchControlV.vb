' Keeps this switch's display in step with device data. After every completed data-exchange
' update, it reads the bound "Value" context, pushes it through DXSetValue and repaints.
Imports Basler.BESTCOMSPro.Utilities

Public Class EZSwitchControlV
   Inherits EZSwitchControl

   Private Const CONTEXT_VALUE As String = "Value"
   Public Sub New()
      InitializeComponent()
   End Sub
   Public Overrides Sub DXInitControl(iapp As IApplication, cfg As ConfigType, dxChanged As EZDataExchangeSettings.DXControlDataChanged, dxLogBlock As DXBlock)
      MyBase.DXInitControl(iapp, cfg, dxChanged, dxLogBlock)
   End Sub
   Public Overrides Sub DXEventUpdateComplete()
      'Update the view to reflect device data.
      Dim currentValue As String = GetCurrentValue(CONTEXT_VALUE)
      DXSetValue(currentValue, String.Empty)
      Me.Refresh()
   End Sub

End Class
