/*
 * Builds a list of logger blocks from the domain's block list. Only special-function blocks whose
 * native type is an event recorder or a data logger are kept, and each gets a display colour from
 * its position among them. A ContextFlags object holds the current configuration; each constructor
 * sets it, to PROTECT if none is given, before Initialize runs. Reading the indexer pushes a
 * configuration to the context and to every listed block, then returns the same list. Disposal
 * only clears the list and does not dispose the blocks.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Drawing;


namespace Basler.BESTCOMSPro.ccTool.App
{
   public class DataLoggers : IDisposable
   {
      #region Data Members...

      private IDomain _domain;
      private List<ILoggerBlock> _list = null;

      /// <summary>
      /// Both constructors create this, and Context and BlockList create it lazily, so it exists
      /// before Initialize reads Context.Configuration.
      /// </summary>
      private ContextFlags _context;

      #endregion Data Members

      #region ContextFlags Data Member.

      internal ContextFlags Context
      {
         get
         {
            if ( _context == null )
               _context = new ContextFlags();

            return _context;
         }
      }

      #endregion ContextFlags Data Member.


      #region Contruction and Destruction

      internal DataLoggers( IDomain domain , Basler.BESTCOMSPro.Utilities.ConfigType config )
      {
         _domain = domain;
         _list = null;

         if ( _context == null )
            _context = new ContextFlags();

         // Must be set before Initialize, because every block built there takes
         // this.Context.Configuration.
         _context.Configuration = config;

         Initialize();
      }

      internal DataLoggers( IDomain domain )
      {
         _domain = domain;
         _list = null;

         if ( _context == null )
            _context = new ContextFlags();

         _context.Configuration = Basler.BESTCOMSPro.Utilities.ConfigType.PROTECT;

         Initialize();
      }

      #region IDisposable Support

      private void ReleaseList()
      {
         if ( this._list != null )
         {
            this._list.Clear();
            if ( this._list is IDisposable )
            {
               (this._list as IDisposable).Dispose();
            }
         }
      }

      protected virtual void Dispose( [MarshalAs( UnmanagedType.U1 )] bool b )
      {
         if ( b == true )
         {
            ReleaseList();
         }
      }

      public void Dispose()
      {
         Dispose( true );
         System.GC.SuppressFinalize( this );
      }


      #endregion IDisposable Support

      #endregion Constructors / Destructors

      #region Blocklist...

      /// <summary>
      /// The given configuration becomes the stored one for the collection and for each block, so
      /// later reads through BlockList see it. The internal list is returned, not a copy, so a
      /// caller's changes alter this object. Each item is cast to Block, so every listed
      /// ILoggerBlock must be a Block.
      /// </summary>
      public List<ILoggerBlock> this[Basler.BESTCOMSPro.Utilities.ConfigType config]
      {
         get
         {
            _context.Configuration = config;

            foreach ( Block block in _list )
            {
               block.Context.Configuration = config;
            }
            return _list;
         }
      }

      /// <summary>
      /// Re-applies the stored configuration to every block on each read.
      /// </summary>
      public List<ILoggerBlock> BlockList
      {
         get
         {
            if ( _context == null )
               _context = new ContextFlags();
            return this[_context.Configuration];
         }
      }

      #endregion Blocklist

      #region Initialization

      /// <summary>
      /// Starts from a new empty list, so only blocks found on this pass are listed.
      /// </summary>
      unsafe void Initialize()
      {
         _list = new List<ILoggerBlock>();

         /* Traverse the Block List of the Domain */
         int red = 0;
         int green = 0;
         int blue = 0;
         unsafe
         {
            EventType evType;
            int loggerCount = 0;
            // Casts the domain to Domain, so any other IDomain implementation throws
            // InvalidCastException here.
            foreach ( Block block in ( (Domain) _domain ).BlockList )
            {
               if ( block.IsSpecialFunction() == true )
               {
                  // Reads the type number from the native block behind the wrapper and treats it
                  // as an EventType.
                  evType = (EventType) ((CProgramBlock*) block.WrappedBlock)->m_iBlockType;
                  if ( evType == EventType.EventRecorder || evType == EventType.DataLogger )
                  {
                     // Only matching blocks advance loggerCount, so a block's colour depends on its
                     // position among the loggers. Each channel steps between 0 and 127, because
                     // 254 exceeds 130 and wraps to 0. For loggerCount 0 to 4 the (R,G,B) values are
                     // (127,0,0), (127,0,127), (127,127,127), (0,127,127) and (0,0,127).
                     if ( loggerCount % 3 == 0 )
                     {
                        red = red + 127;

                        if ( red > 130 )
                           red = 0;
                     }
                     else if ( ( loggerCount % 2 ) == 0 )
                     {
                        green = green + 127;
                        if ( green > 130 )
                           green = 0;
                     }
                     else
                     {
                        blue = blue + 127;
                        if ( blue > 130 )
                           blue = 0;
                     }

                     ++loggerCount;

                     switch ( evType )
                     {
                        case EventType.DataLogger:
                           // Packs the channels as 0x00BBGGRR, the Win32 COLORREF order, with red
                           // in the low byte; for (127,0,127) the value is 0x7F007F.
                           Color dlColor = ColorTranslator.FromWin32( ( ( byte ) blue << 8 | ( byte ) green ) << 8 | ( byte ) red );
                           this._list.Add( new DataLogBlock( _domain, block.BlockNumber, this.Context.Configuration, dlColor ) );
                           break;
                        case EventType.EventRecorder:
                           Color erColor = ColorTranslator.FromWin32( ( ( byte ) blue << 8 | ( byte ) green ) << 8 | ( byte ) red );
                           // Event recorders share the count and colour sequence with data
                           // loggers, so the two kinds never get colours from separate sequences.
                           this._list.Add( new EventRecordBlock( _domain, block.BlockNumber, this.Context.Configuration, erColor ) );
                           break;
                     }
                  }
               }
            }
         }
      }


      #endregion Initialization
   }
}
