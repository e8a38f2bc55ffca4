''' <summary>
''' Validator that returns a Boolean and reports its message through the ByRef errmsg argument.
''' </summary>
Public Delegate Function EZSettingCustomValidator(ByVal sender As Object, ByRef errmsg As String) As Boolean
