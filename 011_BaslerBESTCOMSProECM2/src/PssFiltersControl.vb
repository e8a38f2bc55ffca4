#Region " Imports "

#End Region

Partial Class PssFiltersControl

End Class
