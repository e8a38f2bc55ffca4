Imports Basler.BESTCOMSPro.Device

''' <summary>
''' Provides helper methods for <see cref="IBlock"/>.
''' </summary>
Public Module BlockExtensions

   ''' <summary>
   ''' Gets the formatted version string for a block.
   ''' </summary>
   ''' <param name="block">
   ''' An <see cref="IBlock"/> object.
   ''' </param>
   ''' <returns>
   ''' A <see cref="String"/> of the form "#.#", where # is a number.
   ''' </returns>
   <System.Runtime.CompilerServices.Extension>
   Public Function FormattedBlockVersion(block As IBlock) As String
      ' Throw here rather than let a null block fail later on the property read, so callers get
      ' the parameter name.
      If block Is Nothing Then
         Throw New ArgumentNullException(NameOf(block))
      End If
      ' Version 2 with revision 3 gives "2.3"; the revision is not padded, so revision 10 gives
      ' "2.10".
      Return String.Format("{0}.{1}", block.BlockVersion, block.BlockRevision)
   End Function

   ''' <summary>
   ''' Determines whether the block is a mainline block.
   ''' </summary>
   ''' <param name="block">
   ''' An <see cref="IBlock"/> object. Cannot be null (<c>Nothing</c> in Visual Basic).
   ''' </param>
   ''' <returns>
   ''' True if it is a mainline block; False, if not.
   ''' </returns>
   <System.Runtime.CompilerServices.Extension>
   Public Function IsMainline(block As IBlock) As Boolean
      If block Is Nothing Then
         Throw New ArgumentNullException(NameOf(block))
      End If
      ' BlockType is tested as a bit set, so a block with other type bits also set still counts
      ' as mainline.
      Return (block.BlockType And BlockType.Mainline) <> 0
   End Function

End Module
