''' <summary>
''' Event arguments for use when a COM port is selected.  This is a compatible with the COM port selection from the
''' Control Explorer.
''' </summary>
Public Class CustomPortSelectedEventArguments
  Inherits CustomEventArguments

#Region " Variables "

  ''' <summary>
  ''' All four values are fixed at construction and exposed only through read-only properties.
  ''' </summary>
  Private _blockNumber As Integer
  ''' <summary>
  ''' Zero-based index, not the actual version number. The first version is 0.
  ''' </summary>
  Private _blockVersion As Integer
  Private _portNumber As Integer
  ''' <summary>
  ''' Identifies whether the selected port is serial or ethernet.
  ''' </summary>
  Private _portType As Utilities.PortType

#End Region

#Region " Constructors "

  ''' <summary>
  ''' Initialize the block number, version and port number and port type.
  ''' </summary>
  ''' <param name="blockNumber">Block of the comm port being selected.</param>
  ''' <param name="blockVersion">Version of the comm port selected.</param>
  ''' <param name="portNUmber">Port number of the comm port being selected.</param>
  ''' <param name="portType">Value identifying if the port being selected is a serial or ethernet port.</param>
  Public Sub New(blockNumber As Integer, blockVersion As Integer, portNUmber As Integer, portType As Utilities.PortType)
    ' No range checks are made. Any integer is stored as given.
    _blockNumber = blockNumber
    _blockVersion = blockVersion
    _portNumber = portNUmber
    _portType = portType
  End Sub

#End Region

#Region " Properties "

  ''' <summary>
  ''' Block Number of the port being selected.
  ''' </summary>
  Public ReadOnly Property BlockNumber() As Integer
    Get
      Return _blockNumber
    End Get
  End Property

  ''' <summary>
  ''' Block Version of the port being selected.  This is 0 based (not actual version).
  ''' </summary>
  Public ReadOnly Property BlockVersion() As Integer
    Get
      Return _blockVersion
    End Get
  End Property

  ''' <summary>
  ''' Port number of the port being selected
  ''' </summary>
  Public ReadOnly Property PortNumber() As Integer
    Get
      Return _portNumber
    End Get
  End Property

  ''' <summary>
  ''' Type of port being selected, either serial or ethernet
  ''' </summary>
  Public ReadOnly Property PortType() As Utilities.PortType
    Get
      Return _portType
    End Get
  End Property

#End Region

End Class
