Imports System.Threading
Imports System.Globalization

''' <summary>
''' Save/access selected language
''' </summary>
'''<exclude />
Public NotInheritable Class SelectedLanguage
    ''' <summary>
    ''' Captured once, when the shared fields are initialized, from the UI culture of the current
    ''' thread. Setting the property later changes no thread's culture.
    ''' </summary>
    Private Shared _selectedCulture As CultureInfo = Thread.CurrentThread.CurrentUICulture

    Private Sub New()
    End Sub

    Public Shared Property SelectedCulture() As CultureInfo
        Get
            Return _selectedCulture
        End Get
        Set(value As CultureInfo)
            _selectedCulture = value
        End Set
    End Property
End Class
