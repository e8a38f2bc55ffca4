' Parses "DataType|Formatstring" text into a data type and a composite format, then formats raw
' values with them. Format first converts the value with the matching DXBlock helper, then
' FormatDataType applies String.Format with a cast for the parsed type. An instance whose text
' never sets them formats as decimal with "{0}".
Imports Basler.BESTCOMSPro.Utilities
''' <summary>
''' DataType|Formatstring
''' </summary>
Public Class DXPropertyDataTypeFmt
    Public Property DataType() As DXDataTypeEnum = DXDataTypeEnum.DB_Decimal
    Public Property Fmt() As String = "{0}"
    Public Property Initialized As Boolean = False

    Public Sub New(ByVal val As String)
        Parse(val)
    End Sub

    Public Sub Parse(val As String)
        Try
            Dim strs() As String = val.Split("|"c)
            If strs.Count >= 2 Then
                Fmt = strs(1)
                ' A format without braces, such as "0:F2", is wrapped to "{0:F2}" so that
                ' String.Format reads it as the placeholder for argument zero.
                If (Not Fmt.Contains("{")) Then
                    Fmt = "{" & Fmt & "}"
                End If
            End If
            If strs.Count >= 1 Then
                ' The type is assigned after the format, so if converting this text fails, the
                ' error is logged and the format already parsed is kept.
                DataType = strs(0)
            End If
        Catch ex As Exception
            EventUtils.AddError(String.Format(" DXPropertyDataTypeFmt Parse val:{0} err:{1}", val, ex.Message))
        End Try
        Initialized = True
    End Sub
    Public Function Format(val As String) As String
        ' A data type not listed here returns the value unchanged.
        Select Case (DataType)
            Case DXDataTypeEnum.DB_Integer
                val = FormatDataType(DXBlock.ValueToInt(val))
            Case DXDataTypeEnum.DB_Decimal
                val = FormatDataType(DXBlock.ValueToDecimal(val))
            Case DXDataTypeEnum.DB_String
                val = FormatDataType(val)
            Case DXDataTypeEnum.DB_Bool
                val = FormatDataType(DXBlock.ValueToBool(val))
        End Select
        Return val
    End Function
    Private Function FormatDataType(ByVal val As String) As String
        Try
            Select Case DataType
                Case DXDataTypeEnum.DB_Decimal
                    ' With a decimal type and the format "{0:F2}", the input "3.14159" becomes
                    ' "3.14".
                    Return String.Format(Fmt, CDbl(val))
                Case DXDataTypeEnum.DB_Integer
                    Return String.Format(Fmt, CInt(val))
                Case DXDataTypeEnum.DB_Bool
                    Return String.Format(Fmt, CBool(val))
                Case DXDataTypeEnum.DB_String
                    Return String.Format(Fmt, val)
                Case Else
                    Return val
            End Select

        Catch ex As Exception
            ' If a conversion or String.Format fails, the exception is logged and the input comes
            ' back unformatted.
            EventUtils.AddExceptionToEventLog(ex, False)
        End Try
        Return val
    End Function
End Class
