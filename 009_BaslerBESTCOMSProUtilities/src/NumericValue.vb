Imports Basler.BESTCOMSPro.DataLibrary

''' <summary>
''' Class to contain all the needed infrastructure to convert a number for display with
''' a formatting context.
''' </summary>
Public Class NumericValue

    ''' <summary>
    ''' Supplies the display settings that GetStringValue reads: DisplayBase picks the number base,
    ''' and EngineerUnits gives the scaling, precision and unit name.
    ''' </summary>
    Private ReadOnly _context As New NumericContext

    ''' <summary>
    ''' Which backing field holds meaning depends on DataType: Float values live in _floatValue, and
    ''' the 16- and 32-bit integer and logic types live in _intValue; the UInt32 constructor sets
    ''' the other field to zero.
    ''' </summary>
    Private _intValue As Integer
    Private _floatValue As Single

    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.Utilities.NumericValue")


    Public Sub New()
    End Sub

    ''' <summary>
    ''' With NoType set, decimal display picks the float field if it is nonzero and the integer
    ''' field otherwise, so a value built from an Integer prints that integer.
    ''' </summary>
    Public Sub New(value As Integer)
        _intValue = value
        DataType = IODataType.NoType
    End Sub


    Public Sub New(value As Single)
        _floatValue = value
        DataType = IODataType.NoType
    End Sub


    ''' <summary>
    ''' The UInt32 carries raw 32-bit data whose bits are reinterpreted rather than converted: for
    ''' Float, &amp;H3F800000 becomes 1.0; for any other type, &amp;HFFFFFFFF becomes the Int32 -1.
    ''' </summary>
    Public Sub New(value As UInt32, type As IODataType)
        DataType = type
        Select Case type
            Case IODataType.Float
                _intValue = 0
                _floatValue = BitConverter.ToSingle(BitConverter.GetBytes(value), 0)
            Case Else
                _intValue = BitConverter.ToInt32(BitConverter.GetBytes(value), 0)
                _floatValue = 0
        End Select
    End Sub


    ''' <summary>
    ''' Copies the raw fields and DataType, and builds a new NumericContext from the source's
    ''' context, so the copy does not share the source's context instance.
    ''' </summary>
    Public Sub New(copy As NumericValue)
        With copy
            _intValue = .IntegerValue
            _floatValue = .FloatValue
            DataType = .DataType
            _context = New NumericContext(.Context)
        End With
    End Sub

    Public ReadOnly Property Context As NumericContext
        Get
            Return _context
        End Get
    End Property

    Public Property DataType As IODataType

    Public ReadOnly Property IntegerValue As Integer
        Get
            Return _intValue
        End Get
    End Property

    Public ReadOnly Property FloatValue As Single
        Get
            Return _floatValue
        End Get
    End Property

    Public ReadOnly Property StringValue As String
        Get
            Return GetStringValue()
        End Get
    End Property

    Public ReadOnly Property StringValue(formatProvider As Globalization.CultureInfo) As String
        Get
            Return GetStringValue(formatProvider)
        End Get
    End Property

    ''' <summary>
    ''' Sets only the integer field and leaves DataType as it is, so the new value is displayed only
    ''' when DataType selects the integer field.
    ''' </summary>
    Public Sub SetValue(value As Integer)
        _intValue = value
    End Sub

    Public Sub SetValue(value As Single)
        _floatValue = value
    End Sub

    Private Function GetStringValue() As String
        Return GetStringValue(Nothing)
    End Function

    ''' <summary>
    ''' Converts the stored value to text in the base chosen by Context.DisplayBase. A type with no
    ''' branch under the chosen base, such as NoType under Hexadecimal, Binary or Boolean, returns
    ''' String.Empty.
    ''' </summary>
    Private Function GetStringValue(formatProvider As Globalization.CultureInfo) As String
        Dim valueString As String = String.Empty

        Select Case Context.DisplayBase

            Case NumberBaseType.Decimal, NumberBaseType.SignedDecimal
                ' Plain decimal shows an unsigned type unsigned; signed decimal keeps the sign.
                Dim unsigned As Boolean = Context.DisplayBase = NumberBaseType.Decimal AndAlso (DataType = IODataType.UInt_16 OrElse DataType = IODataType.UInt_32)
                Select Case DataType
                    Case IODataType.Logic_16, IODataType.Int_16, IODataType.UInt_16
                        ' For 16-bit types, only the low 16 bits are shown (the first two bytes
                        ' from GetBytes). For example, with UInt_16 and &HFFFF, Decimal masks to
                        ' 65535, while SignedDecimal reads it as the Int16 -1.
                        valueString = String.Format(New CustomNumericFormatter, "{0}",
                                                    If(unsigned, IntegerValue And &HFFFF, BitConverter.ToInt16(BitConverter.GetBytes(IntegerValue), 0)))
                    Case IODataType.Logic_32, IODataType.Int_32, IODataType.UInt_32
                        valueString = String.Format(New CustomNumericFormatter, "{0}",
                                                    If(unsigned, IntegerValue And &HFFFFFFFFL, IntegerValue))
                    Case IODataType.Float
                        Dim useInvariant As Boolean = False
                        If formatProvider IsNot Nothing AndAlso TypeOf (formatProvider) Is Globalization.CultureInfo Then
                            ' The invariant culture's LCID is 127, and formatProvider reaches the
                            ' formatter only in this Float case; the other branches ignore the
                            ' caller's culture.
                            useInvariant = DirectCast(formatProvider, Globalization.CultureInfo).LCID = 127
                        End If

                        valueString = String.Format(New CustomNumericFormatter With {.IsInvariant = useInvariant},
                                                    "{0}", FloatValue)
                    Case IODataType.NoType
                        ' A float of exactly zero falls through to the integer field, which is
                        ' also zero when the value was built from a Single, so the output is still
                        ' 0.
                        If FloatValue <> 0 Then
                            valueString = FloatValue.ToString("g", formatProvider)
                        Else
                            valueString = IntegerValue.ToString("g", formatProvider)
                        End If
                End Select

            Case NumberBaseType.Hexadecimal
                Select Case DataType
                    Case IODataType.Logic_16, IODataType.Int_16, IODataType.UInt_16
                        ' The 16-bit types are cut to Int16 before CustomNumericFormatter applies
                        ' the H format, so only their low 16 bits take part.
                        valueString = String.Format(New CustomNumericFormatter, "{0:H}",
                                                    BitConverter.ToInt16(BitConverter.GetBytes(IntegerValue), 0))
                    Case IODataType.Logic_32, IODataType.Int_32, IODataType.UInt_32
                        valueString = String.Format(New CustomNumericFormatter, "{0:H}",
                                                    IntegerValue)
                    Case IODataType.Float
                        valueString = String.Format(New CustomNumericFormatter, "{0:H}", FloatValue)
                End Select

            Case NumberBaseType.Binary
                Select Case DataType
                    Case IODataType.Logic_16, IODataType.Int_16, IODataType.UInt_16
                        ' The 16-bit types are cut to Int16 before CustomNumericFormatter applies
                        ' the B format, the same as in the hexadecimal case.
                        valueString = String.Format(New CustomNumericFormatter, "{0:B}",
                                                    BitConverter.ToInt16(BitConverter.GetBytes(IntegerValue), 0))
                    Case IODataType.Logic_32, IODataType.Int_32, IODataType.UInt_32
                        valueString = String.Format(New CustomNumericFormatter, "{0:B}",
                                                    IntegerValue)
                    Case IODataType.Float
                        valueString = String.Format(New CustomNumericFormatter, "{0:B}", FloatValue)
                End Select

            Case NumberBaseType.Boolean
                Select Case DataType
                    Case IODataType.Logic_16, IODataType.Int_16, IODataType.UInt_16
                        ' Only the low 16 bits are tested, so &H10000 stored as Int_16 displays
                        ' False.
                        valueString = (BitConverter.ToInt16(BitConverter.GetBytes(IntegerValue), 0) <> 0).ToString()
                    Case IODataType.Logic_32, IODataType.Int_32, IODataType.UInt_32
                        valueString = (IntegerValue <> 0).ToString()
                    Case IODataType.Float
                        valueString = (FloatValue <> 0).ToString
                End Select

            Case NumberBaseType.EngUnits
                ' ApplyScaleFactor is passed this instance, so the scaling works on its stored
                ' value and DataType.
                Dim scaledValue As Single = Context.EngineerUnits.ApplyScaleFactor(Me)
                ' Format the scaled value with the specified precision
                Dim format As String = "N" & Context.EngineerUnits.Precision
                ' The format is N followed by the precision; Precision 2 gives N2, which renders
                ' 1234.5 as 1,234.50 followed by the unit name in parentheses. This ToString uses
                ' the current culture, not formatProvider.
                valueString = String.Format("{0}({1})", scaledValue.ToString(format), Context.EngineerUnits.Name)
        End Select

        Return valueString
    End Function

End Class
