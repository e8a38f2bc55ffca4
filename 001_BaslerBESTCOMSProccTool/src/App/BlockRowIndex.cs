using System;

namespace Basler.BESTCOMSPro.ccTool.App
{
   /// <summary>
   /// Pairs a block name with the row it is meant to take in its area.
   /// </summary>
   public class BlockRowIndex
   {
      Int32 _rowIndex; // What row in the area shall the block be
      String _blockName; // name of the block

      public BlockRowIndex(String blockName, Int32 rowIndex)
      {
         _rowIndex = rowIndex;
         _blockName = blockName;
      }

      public String BlockName
      {
         get { return _blockName; }
      }

      public Int32 RowIndex
      {
         get { return _rowIndex; }
      }

   }
}
