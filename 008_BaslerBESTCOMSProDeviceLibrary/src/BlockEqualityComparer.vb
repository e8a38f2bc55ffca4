Imports Basler.BESTCOMSPro.Device

''' <summary>
''' Two blocks are the same block when their numbers and names match; the type and the rest are
''' compared by the difference report itself.
''' </summary>
Friend Class BlockEqualityComparer
    Implements IEqualityComparer(Of IBlock)

    Public Overloads Function Equals(x As IBlock, y As IBlock) As Boolean Implements IEqualityComparer(Of IBlock).Equals
        If x Is Nothing OrElse y Is Nothing Then
            Return x Is y
        End If
        Return x.BlockNumber = y.BlockNumber AndAlso x.BlockName = y.BlockName
    End Function

    Public Overloads Function GetHashCode(obj As IBlock) As Integer Implements IEqualityComparer(Of IBlock).GetHashCode
        Return If(obj Is Nothing, 0, obj.BlockNumber.GetHashCode() Xor If(obj.BlockName, String.Empty).GetHashCode())
    End Function

End Class
