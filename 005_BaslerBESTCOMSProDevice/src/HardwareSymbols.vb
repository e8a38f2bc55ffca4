#Region "Imports"

Imports Basler.BESTCOMSPro
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization
Imports Basler.TracerX

#End Region 'Imports

''' <summary>
''' Holds hardware symbol names, descriptions and type codes in three parallel lists. Only the order
''' in which items are added keeps them in step, so the same index in each list describes one
''' symbol.
''' </summary>
Friend NotInheritable Class HardwareSymbols
    Implements IArchiveSerialization

#Region "Fields"

    Private Const CURRENT_SYMBOLS_ENTRY_VERSION As Short = 1
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.HardwareSymbols")
    Private _descriptions As List(Of String)
    Private _names As List(Of String)
    Private _types As List(Of UInteger)

#End Region 'Fields

#Region "Constructor"

    Public Sub New()
        _descriptions = New List(Of String)
        _names = New List(Of String)
        _types = New List(Of UInteger)
    End Sub

#End Region 'Constructor

#Region "Properties"

    Friend ReadOnly Property Descriptions() As IEnumerable(Of String)
        Get
            Return _descriptions
        End Get
    End Property

    Friend ReadOnly Property Names() As IEnumerable(Of String)
        Get
            Return _names
        End Get
    End Property

    Friend ReadOnly Property Types() As IEnumerable(Of UInteger)
        Get
            Return _types
        End Get
    End Property

#End Region 'Properties

#Region "Methods"

    ''' <summary>
    ''' Empties all three lists. Merge relies on this, and so does any caller reusing an instance
    ''' for reading, because reading appends.
    ''' </summary>
    Public Sub Clear()
        _names.Clear()
        _descriptions.Clear()
        _types.Clear()
    End Sub

    ''' <summary>
    ''' Returns a display label from MLString.ml_string for the seven listed symbol kinds, passing
    ''' the English text as the second argument. Any other value gives an empty string.
    ''' </summary>
    Public Shared Function GetName(symbol As DisplaySymbolType) As String
        Dim result As String = String.Empty
        Select Case symbol
            Case DisplaySymbolType.AnalogInput
                result = MLString.ml_string(48, "Analog Input")
            Case DisplaySymbolType.AnalogOutput
                result = MLString.ml_string(49, "Analog Output")
            Case DisplaySymbolType.ComInput
                result = MLString.ml_string(50, "COM Input")
            Case DisplaySymbolType.ComOutput
                result = MLString.ml_string(51, "COM Output")
            Case DisplaySymbolType.DigitalInput
                result = MLString.ml_string(52, "Digital Input")
            Case DisplaySymbolType.DigitalOutput
                result = MLString.ml_string(53, "Digital Output")
            Case DisplaySymbolType.HorzContactBlack
                result = MLString.ml_string(54, "Contact")
        End Select

        Return result
    End Function

    ''' <summary>
    ''' Replaces rather than combines: the current lists are cleared and then filled with the other
    ''' instance's items in the same order.
    ''' </summary>
    Friend Sub Merge(ByVal symbols As HardwareSymbols)
        Clear()
        Me._names.AddRange(symbols.Names)
        Me._descriptions.AddRange(symbols.Descriptions)
        Me._types.AddRange(symbols.Types)
    End Sub

    ''' <summary>
    ''' Archive layout: a Short version, then for each list a Short count followed by its items.
    ''' Names come first, then descriptions, then types. Reading must follow exactly this order.
    ''' </summary>
    Public Sub Serialize(ByVal ar As Archive) Implements IArchiveSerialization.Serialize
        If (ar.IsStoring) Then
            ar.Write(CURRENT_SYMBOLS_ENTRY_VERSION)
            ' CShort throws OverflowException if a list holds more than 32767 items.
            ar.Write(CShort(Me._names.Count))
            For Each item As String In Me._names
                ar.Write(item)
            Next
            ar.Write(CShort(Me._descriptions.Count))
            For Each item As String In Me._descriptions
                ar.Write(item)
            Next
            ar.Write(CShort(Me._types.Count))
            For Each item As UInteger In Me._types
                ar.Write(item)
            Next

        Else
            Dim version As Short
            ' The version is read to advance the stream, but it does not change how the rest is
            ' read.
            ar.Read(version)
            Dim len As Short
            ar.Read(len)
            ' A count of zero or less reads nothing for that list. Items are appended, so call
            ' Clear first when reloading an instance.
            For i As Integer = 1 To len
                Dim tempHWSymbolName = String.Empty
                ar.Read(tempHWSymbolName)
                Me._names.Add(tempHWSymbolName)
            Next
            ar.Read(len)
            For i As Integer = 1 To len
                Dim tempHWSymbolDesc = String.Empty
                ar.Read(tempHWSymbolDesc)
                Me._descriptions.Add(tempHWSymbolDesc)
            Next
            ar.Read(len)
            For i As Integer = 1 To len
                Dim tempHWSymbolType As UInteger
                ar.Read(tempHWSymbolType)
                Me._types.Add(tempHWSymbolType)
            Next

        End If
    End Sub

#End Region 'Methods

#Region "Nested Types"

    ''' <summary>
    ''' Plain holder for one symbol's name, description and type.
    ''' </summary>
    Public Class HardwareSymbol
        Public Property Name As String
        Public Property Description As String
        Public Property SymbolType As Integer
    End Class

#End Region

End Class
