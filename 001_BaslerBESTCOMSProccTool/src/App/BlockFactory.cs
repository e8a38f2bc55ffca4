/*
 * Keeps the domain it was built for and a list of special blocks that it owns until it is
 * disposed. Disposing it disposes each listed block that implements IDisposable and then empties
 * the list. The single-argument CreateBlock passes a raw native block pointer on to the
 * two-argument overload.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace Basler.BESTCOMSPro.ccTool.App
{
   /// <summary>
   /// Factory that will create instances of the correct subclass of Block using the string in its type.
   /// </summary>
   public sealed partial class BlockFactory : System.IDisposable
   {
      #region Block types

      static String RTM_BLOCK = "RTM";
      static String AUTO_TUNE_BLOCK = "AUTOTUNE";
      static String SSE_BLOCK = "SSE";
      static String EVNT_BLOCK = "EVNT";
      static String DL_BLOCK = "DATA_LOGGER";

      #endregion Block types

      #region Data Members...

      private IDomain _domain;
      
      /// <summary>
      /// Owned by the factory: entries in it end their life when the factory is disposed.
      /// </summary>
      private List<IBlock> _specialBlocks = null;


      #endregion Data Members


      #region Construction and Destruction

      internal BlockFactory( IDomain domain )
      {
         _domain = domain;
         _specialBlocks = null;
         _specialBlocks = new List<IBlock>();

      }

      #region IDisposable Support

      /// <summary>
      /// Disposes the entries before Clear, because after Clear the blocks can no longer be reached
      /// from here.
      /// </summary>
      private void ReleaseSpecialBlocks()
      {
         if ( this._specialBlocks != null )
         {
            foreach ( var block in this._specialBlocks )
            {
               if ( block is IDisposable )
               {
                  (block as IDisposable).Dispose();
               }
            }
            this._specialBlocks.Clear();
            if ( this._specialBlocks is IDisposable )
            {
               (this._specialBlocks as IDisposable).Dispose();
            }
         }
      }

      /// <summary>
      /// Only the true path releases anything; with false, no managed objects are touched.
      /// </summary>
      protected void Dispose( [MarshalAs( UnmanagedType.U1 )] bool b )
      {
         if ( b == true )
         {
            ReleaseSpecialBlocks();
         }
      }

      public void Dispose()
      {
         Dispose( true );
         // A second Dispose call does no harm, because the list is then non-null but empty.
         System.GC.SuppressFinalize( this );
      }

      #endregion IDisposable Support

      #endregion Construction and Destruction


      #region Block Cretion


      /// <summary>
      /// Takes a raw pointer to a native program block, so callers need an unsafe context.
      /// </summary>
      internal unsafe IBlock CreateBlock( CProgramBlock* block )
      {
         // With no configuration given, the block is created with ConfigType.None.
         return CreateBlock( block, Basler.BESTCOMSPro.Utilities.ConfigType.None );
      }

      #endregion Block Creation
   }
}
