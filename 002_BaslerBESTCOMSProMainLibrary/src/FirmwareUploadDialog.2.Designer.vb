<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FirmwareUploadDialog
    Inherits System.Windows.Forms.Form

End Class
