/*
 * An abstract base that lets native lists be walked with foreach: a subclass says whether an index
 * is in range and builds the entry at that index, and GetEnumerator hands this list and its domain
 * to the nested Enumerator.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace Basler.BESTCOMSPro.ccTool.App {
    /// <summary>
    /// This represents a generic wrapper that provides IEnumerable and IEnumerator interfaces
    /// for the Legacy List objects. This is a base class to be inherited by native List wrappers.
    /// </summary>
    /// <typeparam name="K"></typeparam>
    public abstract partial class LegacyListWrapper<K> : ILegacyList<K>, IDisposable
    {
        #region Fields =====================================================================

        private IDomain _app;

        #endregion

        #region Methods (Abstract) =========================================================

        /// <summary>
        /// Subclasses answer index &lt; their count, so with a count of 3 only indexes 0 to 2 are
        /// in range.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public abstract bool MoreEntries(int currentIndex);
        public abstract K GetEntry(ref int currentIndex);

        #endregion

        #region Properties =================================================================

        protected IDomain App { get { return _app; } }

        #endregion

        /// <summary>
        /// The domain is kept for subclasses through App; UserDefinitionsList passes it into each
        /// entry it builds.
        /// </summary>
        protected LegacyListWrapper(IDomain app) {
            _app = app;
        }

        #region IEnumerable Members ========================================================

        public IEnumerator<K> GetEnumerator() {
            return new LegacyListWrapper<K>.Enumerator(this, _app);
        }

        /// <summary>
        /// Routes through the generic enumerator, so both kinds of enumeration return the same
        /// entries.
        /// </summary>
        public virtual IEnumerator GetEnumerator_NonGeneric() {
            return this.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator() {
            return this.GetEnumerator_NonGeneric();
        }

        #endregion
        /// <summary>
        /// Both branches clear the domain, so App and any enumerator made afterwards get null.
        /// </summary>
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                _app = null;
                return;
            }
            _app = null;
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}
