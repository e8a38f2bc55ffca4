' Holds the outputs of a single block in list order and rejects duplicate port numbers on Add.
' GetPort by name scans the list ignoring case, while GetPort by number indexes the list directly,
' on the rule that port N sits at position N-1. Loading from an archive checks that rule through
' ValidatePorts. Both GetPort overloads copy this list's context into the returned port before
' handing it out. Serialize writes or reads a count followed by each output in turn.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization
Imports Basler.TracerX

Imports Basler.BESTCOMSPro.Communications

''' <summary>
''' This class represents the list of all outputs for a physical block.
''' </summary>
Friend NotInheritable Class BlockOutputList
    Implements IArchiveSerialization, IBlockOutputCollection


    '---- Private Fields --------------------------------------------------

    Private ReadOnly _context As New Context
    Private ReadOnly _device As IDevice

    Private ReadOnly _list As New List(Of BlockOutput)
    ''' <summary>
    ''' Used only to detect duplicate port numbers in Add; the value stored is always True.
    ''' </summary>
    Private ReadOnly _portNumberDict As New Dictionary(Of Integer, Boolean)
    Private _BlockNumber As Integer
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.BlockOutputList")


    '---- Constructor -------------------------------------------------------------------------

    ''' <summary>
    ''' Creates the list in anticipation of inputs for block with the given number.
    ''' </summary>
    ''' <param name="device">The device that contains the block.</param>
    ''' <remarks>Outputs must then be added with the Add method.</remarks>
    Friend Sub New(device As IDevice)
        _device = device
    End Sub

    Private Sub New()
    End Sub


    '---- Public Methods ----------------------------------------------------------------------

    Public Property BlockNumber As Integer
        Get
            Return _BlockNumber
        End Get
        Set(value As Integer)
            _BlockNumber = value
        End Set
    End Property

    Public ReadOnly Property Context As IContext
        Get
            Return _context
        End Get
    End Property

    Friend Sub Add(port As BlockOutput)
        ' A repeated port number throws before anything is changed, so _list and _portNumberDict
        ' stay in step.
        If _portNumberDict.ContainsKey(port.PortNumber) Then
            Throw New Exception(
                String.Format("Output {0} - {1} has already been added.", port.PortNumber, port.PortName))
        End If
        _list.Add(port)
        _portNumberDict.Add(port.PortNumber, True)
    End Sub

    Public Function Count() As Integer
        Return _list.Count
    End Function

    Public Function Exists(portName As String) As Boolean Implements IBlockOutputCollection.Exists
        Return (From entry In _list
                Where entry.PortName = portName
                Select entry).Any
    End Function

    Public Function Exists(portNumber As Integer) As Boolean Implements IBlockOutputCollection.Exists
        Return (From entry In _list
                Where entry.PortNumber = portNumber
                Select entry).Any
    End Function


    Public Function GetPort(portName As String) As IBlockOutput Implements IBlockOutputCollection.GetPort
        For Each port As IBlockOutput In _list
            If String.Compare(portName, port.PortName, True) = 0 Then
                ' The port shares the list's context so that the caller sees the same
                ' configuration selection the list holds.
                port.Context.SetContext(Context)
                Return port
            End If
        Next
        Return Nothing
    End Function

    Public Function GetPort(portNumber As Integer) As IBlockOutput Implements IBlockOutputCollection.GetPort
        ' Port numbers are 1-based positions, so portNumber 3 returns _list(2); zero, negative or
        ' past-the-end numbers return Nothing.
        If portNumber > 0 AndAlso portNumber <= _list.Count Then
            _list(portNumber - 1).Context.SetContext(Context)
            Return _list(portNumber - 1)
        End If
        Return Nothing
    End Function

    '---- Serialize ---------------------------------------------------------------------------

    Public Sub Serialize(ar As Archive) Implements IArchiveSerialization.Serialize
        If ar.IsStoring Then
            ar.WriteClassDefinition(String.Empty)
            ' The count is stored as a 16-bit value; Convert.ToInt16 throws OverflowException
            ' above 32767 outputs.
            ar.Write(Convert.ToInt16(_list.Count))
            For iOutput As Integer = 0 To _list.Count - 1
                _list(iOutput).Serialize(ar)
            Next
        Else
            Dim outputs As Short
            ar.Read(outputs)
            ' A stored count of zero or less runs no iterations and leaves the list empty.
            For iOutput As Integer = 1 To outputs
                ' BlockNumber must be set before reading, because each new output takes the
                ' current value.
                Dim Output As New BlockOutput(_device, BlockNumber)
                Output.Serialize(ar)
                Add(Output)
            Next
            ' Outputs already added stay in the list even when validation fails and the exception
            ' is thrown.
            If Not ValidatePorts() Then
                Throw New Exception(String.Format("Outputs are not valid for Block {0}", BlockNumber))
            End If
        End If
    End Sub

    Public Function GetEnumerator() As IEnumerator(Of IBlockOutput) _
        Implements IEnumerable(Of IBlockOutput).GetEnumerator
        Return DirectCast(_list.GetEnumerator, IEnumerator(Of IBlockOutput))
    End Function

    Public Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return DirectCast(_list.GetEnumerator, IEnumerator)
    End Function

    Private Function ValidatePorts() As Boolean
        Dim bReturn As Boolean = True
        Dim iIndex As Integer = 1

        ' Ports must be numbered 1, 2, 3… in list order; for 1, 2, 4 the third port fails because
        ' iIndex is 3. An empty list passes.
        For Each port As BlockOutput In _list
            If port.PortNumber <> iIndex Then
                bReturn = False
                Exit For
            End If

            iIndex += 1
        Next

        Return bReturn
    End Function
End Class
