/*
 * Wraps a native comment record reached through an unmanaged pointer. It also holds the domain and
 * a ContextFlags whose Configuration is set from the config type passed at construction. Id is
 * read live from that native record on each access.
 */
using System.Diagnostics.CodeAnalysis;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Summary description for CommentBlock.
    /// </summary>
    public partial class CommentBlock
    {
        #region Private Data

        private static readonly Basler.TracerX.Logger log = Basler.TracerX.Logger.GetLogger("ccTool.App.CommentBlock");

        /// <summary>
        /// Not owned or freed here. The record it points to must stay valid for as long as Id may
        /// be read, since every read dereferences it.
        /// </summary>
        private unsafe CUserAreaCommentInfo* pInner;
        private IDomain _domain;
        private ContextFlags _context;

        #endregion

        #region Contructors/Destructor

        internal unsafe CommentBlock(CUserAreaCommentInfo* ptr, IDomain app, Basler.BESTCOMSPro.Utilities.ConfigType configType)
        {
            pInner = ptr;
            _domain = app;

            if (_context == null)
            {
                _context = new ContextFlags();
            }
            // Storing the configuration here means the Context property hands back flags already
            // tied to the config this comment belongs to.
            _context.Configuration = configType;
        }
        #endregion

        #region Properties

        public unsafe int Id
        {
            get
            {
                return pInner->wCommentId;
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

        #endregion
    }
}
