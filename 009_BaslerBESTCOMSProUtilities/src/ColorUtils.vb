' Builds System.Drawing colors: an opaque random one, or a copy of an existing color with a new
' alpha value.
Imports System.Drawing

Public NotInheritable Class ColorUtils

    Private Sub New()

    End Sub

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a random RGB color.
    ''' </summary>
    ''' <returns>Random color.</returns>
    ''' <remarks></remarks>
    ''' ----------------------------------------------------------------------------
    Public Shared Function GetRandomRGBColor() As Color
        Dim rand As New Random(Now.Millisecond)
        ' Next excludes its upper bound, so each channel falls in 0 through 254, while alpha stays
        ' 255.
        Return Color.FromArgb(255, rand.Next(0, 255), rand.Next(0, 255), rand.Next(0, 255))
    End Function

    Public Shared Function SetColorTransparency(ByVal clr As Color, ByVal percent As Integer) As Color
        ' Percent 50 gives 127.5, which CInt rounds to 128. Percent 100 gives 255, and anything
        ' above 100 pushes alpha past 255.
        Dim trans As Integer = CInt(255 * (percent / 100))
        Return Color.FromArgb(trans, clr.R, clr.G, clr.B)
    End Function
End Class
