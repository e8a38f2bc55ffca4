Imports System.Windows.Forms

''' <summary>
''' Contains generalized utilities related to Windows Forms controls.
''' </summary>
Public NotInheritable Class ControlUtils


#Region "Suppress Default Constructor"

    'Disable the creation of an instance via the default constructor.
    Private Sub New()
    End Sub

#End Region

#Region "Public methods"

    ''' <summary>
    ''' Gets the fully-qualified name of the specified control.
    ''' </summary>
    ''' <param name="ctrl">Control from which to determine name</param>
    ''' <returns>String containing the fully-qualified control name</returns>
    Public Shared Function GetControlName(ByVal ctrl As Control) As String

        Dim name As String = ctrl.Name
        If ctrl IsNot Nothing AndAlso ctrl.Parent IsNot Nothing Then
            name = String.Format("{0}.{1}", GetControlName(ctrl.Parent), ctrl.Name)
        End If
        Return name

    End Function

#End Region

End Class
