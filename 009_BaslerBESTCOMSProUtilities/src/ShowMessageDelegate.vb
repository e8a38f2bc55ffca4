''' <summary>
''' Signature of a callback that shows a message to the user for an owner control, with details,
''' caption, buttons and icon, plus flags for wrapping the details and sizing to fit them, and
''' returns the button the user chose as a DialogResult.
''' </summary>
Public Delegate Function ShowMessageDelegate(ByVal owner As ContainerControl, _
                                             ByVal message As String, _
                                             ByVal messageDetails As String, _
                                             ByVal caption As String, _
                                             ByVal buttons As MessageBoxButtons, _
                                             ByVal icon As MessageBoxIcon, _
                                             ByVal wrapMessageDetails As Boolean, _
                                             ByVal sizeToFitDetails As Boolean) As DialogResult
