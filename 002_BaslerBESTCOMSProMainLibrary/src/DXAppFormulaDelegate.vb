''' <summary>
''' Delegate that takes a formula name and its string parameters and returns a string.
''' </summary>
Public Delegate Function FnDXAppFormulaDelegate(ByVal name As String, ByVal params As List(Of String)) As String
