Imports Basler.BESTCOMSPro.DataLibrary

''' <summary>
''' The device database's label codes turned into display texts through this assembly's
''' multilingual resources. A code without a text gives an empty string, and the database
''' callers then keep the text the row holds.
''' </summary>
Public Class DatabaseStrings : Implements IDatabaseStrings

    Public Function GetMLString(ByVal stringID As Integer) As String Implements IDatabaseStrings.GetMLString
        Return ml_resource(stringID)
    End Function

    ''' <summary>
    ''' The code is unique within its combo group, so it alone picks the text.
    ''' </summary>
    Public Function GetComboProgramDataString(ByVal stringID As Integer, ByVal comboProgramData As String) As String Implements IDatabaseStrings.GetComboProgramDataString
        Return GetMLString(stringID)
    End Function

End Class
