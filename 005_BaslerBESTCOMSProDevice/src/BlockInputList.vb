' Holds a block's inputs in order, with a dictionary rejecting duplicate port numbers, and returns
' them stamped with the list's own context. Serialize writes a count followed by each input's own
' record. On load it builds each input for BlockNumber, reads it, adds it, and then requires the
' port numbers to run 1, 2, 3 and so on in list order. BlockNumber has to be set before loading,
' because every new input is built with it.
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization
Imports Basler.TracerX

Friend NotInheritable Class BlockInputList
    Implements IArchiveSerialization, IBlockInputCollection

    Private ReadOnly _context As Context = New Context
    Private ReadOnly _device As IDevice
    Private ReadOnly _list As New List(Of BlockInput)
    ''' <summary>
    ''' Only the keys matter, and each value is True. Add uses it to reject a second port with the
    ''' same number.
    ''' </summary>
    Private ReadOnly _portNumberDict As Dictionary(Of Integer, Boolean) = New Dictionary(Of Integer, Boolean)
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.BlockInputList")

    Friend Sub New(device As IDevice)
        Me._device = device
    End Sub

    Private Sub New()

    End Sub

    Public Property BlockNumber As Integer

    Public ReadOnly Property Context() As IContext
        Get
            ' Shared by every port GetPort returns, because each lookup copies this context into
            ' the port's own context.
            Return _context
        End Get
    End Property

    Friend Sub Add(ByVal port As BlockInput)
        If _portNumberDict.ContainsKey(port.PortNumber) Then
            Throw New Exception(String.Format("Input {0} - {1} has already been added.", port.PortNumber, port.PortName))
        End If
        _list.Add(port)
        _portNumberDict.Add(port.PortNumber, True)
    End Sub

    Public Function Count() As Integer
        Return _list.Count
    End Function

    Public Function Exists(ByVal portName As String) As Boolean Implements IBlockInputCollection.Exists
        ' Matches the name exactly, including case, whereas GetPort(String) ignores case.
        Return (From entry As BlockInput In _list Where entry.PortName = portName Select entry).Any()
    End Function

    Public Function Exists(ByVal portNumber As Integer) As Boolean Implements IBlockInputCollection.Exists
        Return (From entry As BlockInput In _list Where entry.PortNumber = portNumber Select entry).Any()
    End Function

    Public Function GetPort(ByVal portName As String) As IBlockInput Implements IBlockInputCollection.GetPort
        For Each entry As IBlockInput In _list
            If String.Compare(portName, entry.PortName, True) = 0 Then
                entry.Context.SetContext(Context)
                Return entry
            End If
        Next
        Return Nothing
    End Function

    Public Function GetPort(ByVal portNumber As Integer) As IBlockInput Implements IBlockInputCollection.GetPort
        ' Treats the number as a 1-based list position rather than searching PortNumber, so 2
        ' returns the second item and out-of-range values return Nothing. After a load,
        ' ValidatePorts makes position and PortNumber agree.
        If portNumber > 0 AndAlso portNumber <= _list.Count() Then
            _list.Item(portNumber - 1).Context.SetContext(Context)
            Return _list.Item(portNumber - 1)
        End If
        Return Nothing
    End Function

    Public Sub Serialize(ar As Archive) Implements IArchiveSerialization.Serialize
        If ar.IsStoring() Then
            ar.WriteClassDefinition(String.Empty)
            ' The count is stored as Int16, followed by each input's record in list order.
            ar.Write(Convert.ToInt16(_list.Count))

            For inputCtr As Integer = 0 To _list.Count - 1
                _list.Item(inputCtr).Serialize(ar)
            Next
        Else
            ' Read
            Dim inputs As Short
            ar.Read(inputs)
            ' A count of zero or less adds nothing. Add throws on a duplicate port number before
            ' validation runs.
            For iInput As Integer = 1 To inputs
                Dim input As New BlockInput(_device, BlockNumber)
                input.Serialize(ar)
                Add(input)
            Next iInput

            ' Validate ports based on block type
            If Not ValidatePorts() Then
                Throw New Exception(String.Format("Outputs are not valid for Block {0}", BlockNumber))
            End If

        End If
    End Sub

    Public Function GetEnumerator() As IEnumerator(Of IBlockInput) Implements IEnumerable(Of IBlockInput).GetEnumerator
        Return _list.GetEnumerator()
    End Function

    Public Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return _list.GetEnumerator
    End Function

    Private Function ValidatePorts() As Boolean

        ' Checks that port numbers run 1 to n in list order; 1, 2, 4 fails at the third port, and
        ' an empty list passes.
        Dim rtnValue As Boolean = True
        Dim expectedPortNum As Integer = 1

        For Each port As BlockInput In _list
            If port.PortNumber <> expectedPortNum Then
                rtnValue = False
                Exit For
            End If
            expectedPortNum += 1
        Next

        Return rtnValue
    End Function


End Class
