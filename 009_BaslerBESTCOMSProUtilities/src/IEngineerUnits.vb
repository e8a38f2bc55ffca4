''' <summary>
''' Interface for converting 16-bit values read from a device to
''' engineer units for display 
''' Conversion will be a linear conversion for our needs
''' </summary>
''' <remarks></remarks>
Public Interface IEngineerUnits
    Property Name() As String
    Property Offset() As Integer
    ''' <summary>
    ''' ScaleFactor is a Single while Offset is a whole Integer, and a Byte keeps Precision
    ''' within 0 to 255.
    ''' </summary>
    Property ScaleFactor() As Single
    Property Precision() As Byte
    Sub Clear()
    Function IsValid() As Boolean
    Function ApplyScaleFactor(ByVal value As NumericValue) As Single
End Interface
