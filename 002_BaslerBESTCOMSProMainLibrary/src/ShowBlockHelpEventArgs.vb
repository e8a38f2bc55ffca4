''' <summary>
''' Handlers set the inherited Cancel to ask the raiser not to show help. The block name is kept as
''' given, with no check for Nothing.
''' </summary>
Public Class ShowBlockHelpEventArgs
    Inherits System.ComponentModel.CancelEventArgs

#Region "Private members"

    Private _blockName As String

#End Region

#Region "Constructors"

    Public Sub New(ByVal blockName As String)
        _blockName = blockName
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Gets the name of the block to show help for
    ''' </summary>
    ''' <returns>block name</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BlockName() As String
        Get
            Return _blockName
        End Get
    End Property

#End Region

End Class
