''' <summary>
''' Derives from BaseSimView, adding no fields or behavior of its own.
''' </summary>
Friend Class HydroTurbineSettings : Inherits BaseSimView

	''' <summary>
	''' Runs on each resize but has an empty body, so resizing does nothing extra here.
	''' </summary>
	Private Sub HydroTurbineSettings_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

	End Sub
End Class
