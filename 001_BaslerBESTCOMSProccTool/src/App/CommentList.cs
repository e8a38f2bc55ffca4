/*
 * Lists the comment areas of the document held by the domain as CommentBlock objects, read by
 * index from a native comment info table. The constructor fetches the table for the given
 * configuration and caches its full comment count, which MoreEntries compares indexes against.
 * GetEntry turns an index into a native comment pointer and wraps it with the stored
 * configuration. Dispose releases the context and drops the native pointers before the base class
 * disposes.
 */
using System;

namespace Basler.BESTCOMSPro.ccTool.App
{
   public class CommentList : LegacyListWrapper<CommentBlock>
   {
      unsafe CUserAreaCommentInfoTable* pInner;
      unsafe CFCAdminDoc* _doc;
      ContextFlags _context;
      int _count;
      Utilities.ConfigType _config;

      internal unsafe CommentList(IDomain app, Utilities.ConfigType config)
         : base(app)
      {
         _doc = app.GetDocument();
         _context = null;
         _config = config;

         try
         {
            if (_context == null)
            {
               _context = new ContextFlags();
            }

            _context.Configuration = config;
            if (_context == null)
            {
               _context = new ContextFlags();
            }

            pInner = ImportWrappers.UserArea.GetNativeAreaCommentInfoTable(_doc, _context.NativeConfiguration);
            // The count is read only here, so comments added or removed later do not change what
            // MoreEntries reports.
            _count = pInner->nAreaCommentCountFull;
         }
         catch
         {
            // The base is disposed before rethrowing because the caller never receives a
            // half-built list it could dispose itself.
            base.Dispose(true);
            throw;
         }
      }

      internal ContextFlags Context
      {
         get
         {
            if (_context == null)
            {
               _context = new ContextFlags();
            }

            return _context;
         }
      }

      public override bool MoreEntries(int index)
      {
         return index < _count;
      }

      public override unsafe CommentBlock GetEntry(ref int index)
      {
         if (pInner != null)
         {
            if (_context == null)
            {
               _context = new ContextFlags();
            }

            _context.Configuration = _config;
            CUserAreaCommentInfo* comment = ImportWrappers.DrawView.ConvertCommentIndexToPointer(pInner, index);
            if (comment != null)
            {
               if (_context == null)
               {
                  _context = new ContextFlags();
               }


               return new CommentBlock(comment, App, _context.Configuration);
            }
         }

         // Null when the table was never obtained, was cleared by Cleanup, or the index converts
         // to no comment pointer.
         return null;
      }

      unsafe void Cleanup()
      {
         if (_context != null)
         {
            if (_context is IDisposable asDisposable)
            {
               asDisposable.Dispose();
            }
            _context = null;
         }

         _doc = null;
         pInner = null;
      }

      protected override void Dispose(bool disposing)
      {
         if (disposing)
         {
            try
            {
               Cleanup();

            }
            finally
            {
               // The base runs in finally so it is disposed even when Cleanup throws.
               base.Dispose(true);
            }
            return;
         }

         try
         {
            Cleanup();

         }
         finally
         {
            base.Dispose(false);
         }
      }
   }
}
