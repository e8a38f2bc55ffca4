Partial Class FirmwareUploadDialog
    Inherits System.Windows.Forms.Form

End Class
