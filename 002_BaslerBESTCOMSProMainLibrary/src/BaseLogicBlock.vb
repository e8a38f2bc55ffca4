' Wraps a DXBlock for one named logic block whose database key falls back to the block name, and
' reports the block valid only when it is assigned in the current configuration and its version
' passes.
Imports Basler.BESTCOMSPro.Utilities

Public Class BaseLogicBlock
    Inherits DXBlock

    Private _blockName As String
    Private _dbKey As String

    Public Sub New(app As IApplication, configuration As ConfigType, blockName As String, Optional dbKey As String = "")
        MyBase.New(app, configuration)

        _blockName = blockName
        ' A blank or whitespace-only key, including the default, makes the database key equal the
        ' block name.
        If String.IsNullOrWhiteSpace(dbKey) Then
            _dbKey = blockName
        Else
            _dbKey = dbKey
        End If
    End Sub

    Public ReadOnly Property BlockName As String
        Get
            Return _blockName
        End Get
    End Property

    Protected ReadOnly Property DbKey As String
        Get
            Return _dbKey
        End Get
    End Property

    ''' <summary>
    ''' AndAlso skips the version check and returns False when the block is unassigned.
    ''' </summary>
    Public Function IsBlockValid() As Boolean
        ' skip running block rules if the current configuration doesn't have the DXBlock assigned at all.
        Return DoesBlockExistInCurrentConfiguration() AndAlso IsBlockVersionValid()
    End Function

    Public Overloads Function IsBlockVersionValid() As Boolean
        Return IsBlockVersionValid(DbKey)
    End Function

    Protected Function DoesBlockExistInCurrentConfiguration() As Boolean
        Return IsAssigned(DbKey, ConfigurationType)
    End Function
End Class
