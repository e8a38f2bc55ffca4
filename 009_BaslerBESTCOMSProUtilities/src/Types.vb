''' <summary>
''' Display names of the port enumerations.
''' </summary>
Public NotInheritable Class Types

    ''' <summary>
    ''' No instances are made; every member is shared and maps an enumeration value to the text
    ''' shown for it.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Each case hands ml_string a number and the English text for that value, and returns what
    ''' ml_string gives back.
    ''' </summary>
    Public Shared Function GetNumberBaseString(ByVal numberBase As NumberBaseType) As String
        Select Case numberBase
            Case NumberBaseType.SignedDecimal : Return ml_string(310, "Signed Decimal")
            Case NumberBaseType.Decimal : Return ml_string(311, "Decimal")
            Case NumberBaseType.Hexadecimal : Return ml_string(312, "Hexadecimal")
            Case NumberBaseType.Binary : Return ml_string(313, "Binary")
            Case NumberBaseType.Boolean : Return ml_string(314, "Boolean")
            Case NumberBaseType.EngUnits : Return ml_string(315, "Engineering Units")
            ' Any value outside the six named members, including an integer cast to the
            ' enumeration that it does not define, ends up here.
            Case Else : Return ml_string(316, "Undefined")
        End Select
    End Function

    Public Shared Function GetDescription(ByVal dataType As IODataType) As String
        Select Case dataType
            Case IODataType.Logic_16 : Return ml_string(320, "Logic (16 bit)")
            Case IODataType.Logic_32 : Return ml_string(321, "Logic (32 bit)")
            Case IODataType.Int_16 : Return ml_string(322, "Signed Integer (16 bit)")
            Case IODataType.UInt_16 : Return ml_string(323, "Unsigned Integer (16 bit)")
            Case IODataType.Int_32 : Return ml_string(324, "Signed Integer (32 bit)")
            Case IODataType.UInt_32 : Return ml_string(325, "Unsigned Integer (32 bit)")
            Case IODataType.Float : Return ml_string(326, "Floating Point (32 bit)")
            ' Any value outside the seven named types gets this text.
            Case Else : Return ml_string(327, "No Type")
        End Select
    End Function

    Public Shared Function GetFormattedPortType(ByVal type As PortType) As String
        Select Case type
            Case PortType.Input : Return ml_string(330, "Input")
            Case PortType.Output : Return ml_string(331, "Output")
            ' Every value other than Input and Output is shown as Parameter, not only a member
            ' with that meaning.
            Case Else : Return ml_string(332, "Parameter")
        End Select
    End Function

    ''' <summary>
    ''' True only for the four 32-bit members listed below; every other value, including an
    ''' undefined one, gives False.
    ''' </summary>
    Public Shared Function Is32BitDataType(ByVal dataType As IODataType) As Boolean
        Select Case dataType
            Case IODataType.Logic_32, IODataType.Int_32, IODataType.UInt_32, IODataType.Float
                Return True
            Case Else
                Return False
        End Select
    End Function

End Class
