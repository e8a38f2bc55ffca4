using System;

namespace Basler.BESTCOMSPro.ccTool.App
{
   /// <summary>
   /// A wrapper class around all the CAPP methods used by the mainline class.  This is the top level superclass of the hierarchy.
   /// </summary>
   public class MainlineViewUtils : IMainlineViewUtils, IDisposable
   {
      IDomain _domain;
      BlockList _blockList;

      internal MainlineViewUtils(IDomain domain)
      {
         _domain = domain;
         _blockList = null;
      }

      ~MainlineViewUtils()
      {
         Dispose(false);
      }

      public virtual BlockList BlockList
      {
         get
         {
            if (_blockList == null)
            {
               _blockList = new BlockList(_domain);
            }

            return _blockList;
         }
      }

      /// <summary>
      /// Disposes the block list but keeps the reference, so BlockList returns the disposed object
      /// after Close.
      /// </summary>
      public virtual void Close()
      {
         if (_blockList != null)
         {
            _blockList.Dispose();
         }
      }

      /// <summary>Turns the block's mainline execution flag (bit 8 of its strategy) on or off.</summary>
      public virtual void ToggleExecutionStrategy(Basler.BESTCOMSPro.Utilities.ConfigType config, string blockName)
      {
         Block block = BlockList.GetBlock(blockName) as Block;
         if (block != null)
         {
            block.ToggleMainline(config);
         }
      }

      public virtual IBlock GetBlock(int blockNumber)
      {
         return BlockList.GetBlock(blockNumber);
      }

      public virtual IBlock GetBlock(string blockName)
      {
         return BlockList.GetBlock(blockName);
      }

      protected virtual void Dispose(bool disposing)
      {
         if (disposing)
         {
            Close();
         }
      }

      public void Dispose()
      {
         Dispose(true);
         GC.SuppressFinalize(this);
      }
   }
}
