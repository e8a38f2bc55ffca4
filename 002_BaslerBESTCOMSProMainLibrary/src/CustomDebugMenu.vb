''' <summary>
'''   This class is used to hold Debug Menu Items unique to a particular application 
'''   version or controller.
''' </summary>
Public Class CustomDebugMenu
  ''' <summary>
  ''' Data for one application-specific debug menu entry. Test is the click handler for the entry.
  ''' </summary>
  Public Class AppSpecificDebugMenuItem
    Public Property Name As String
    Public Property Test As DevExpress.XtraBars.ItemClickEventHandler
    Public Property UseCheckedMenuItem As Boolean
    Public Property InitialCheckState As Boolean
    ''' <summary>
    ''' Defaults to 1 when not set.
    ''' </summary>
    Public Property RequiredSecurityLevel As Integer = 1

    '''<summary>
    ''' This defaults to true because it was added later and all invocations already on older (pre-2.41.0) versions will be enabled even when disconnected.  
    ''' Users didn't need to provide this function since no one asked.
    '''</summary>
    Public Property EnableWhenDisconnected As Boolean = True
    ''' <summary>
    ''' No default is assigned, so this is 0 unless the caller sets it.
    ''' </summary>
    Public Property Id As Integer
    '''<summary>
    ''' Some debug menu items are needed for development but are never released to field personnel because of possible misuse of features.  If this is true, this item will be enabled only if we were compiled in debug mode or if the dev mode is active in the product registry.
    '''</summary>
    Public Property RequiresDeveloperMode As Boolean = False

  End Class
End Class
