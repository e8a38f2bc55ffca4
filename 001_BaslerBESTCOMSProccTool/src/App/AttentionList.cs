/*
 * Takes a snapshot of attention wrappers when it is constructed. It walks the domain's block list
 * and keeps each block whose native attention pointer is non-null. Lookups by block name, block
 * number or position search that snapshot linearly and return null when nothing matches. The list
 * is never refreshed, so a new instance is needed to see blocks added or changed later. Dispose
 * clears the list and then calls the base Dispose in a finally block.
 */
using System;
using System.Collections.Generic;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public class AttentionList : LegacyListWrapper<AttentionInfo>
    {
		unsafe private CFCAdminDoc* _doc;
		private List<AttentionInfo> _list;

        /// <summary>
        /// The attentions of the blocks that keep one (event recorders, data loggers): a block's
        /// attention information hangs from its CProgramBlock.
        /// </summary>
        unsafe internal AttentionList(IDomain domain) : base(domain)
        {
            _doc = domain.GetDocument();
            _list = new List<AttentionInfo>();
            // The domain and each block are cast to the concrete Domain and Block types. Any other
            // IDomain or IBlock implementation throws InvalidCastException here.
            foreach (IBlock block in ((Domain)domain).BlockList)
            {
                CAttnInfo* info = ((Block)block).WrappedBlock->pAttnBlk;
                // Blocks without attention info are skipped, so a list position does not match a
                // block's position. For example, if only blocks 0 and 3 have attentions, they
                // become entries 0 and 1.
                if (info != null)
                {
                    _list.Add(new AttentionInfo(domain, info));
                }
            }
        }
		
        #region IDisposable members

        /// <summary>
        /// Foundation Dispose.
        /// </summary>
        /// <param name="disposing">true if disposing; false if finalizing.</param>
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
        unsafe protected override void Dispose(bool disposing)
        {
            // The two branches differ only in the flag passed to the base. The finally block makes
            // the base dispose run even if clearing throws. Clearing the list does not dispose the
            // AttentionInfo objects in it.
            if (disposing)
            {
                // Dispose managed and native resources
                try
                {
                    // Free other state (managed objects).
                    _doc = null;
                    if (_list != null)
                    {
                        _list.Clear();
                        _list = null;
                    }
                }
                finally
                {
                    base.Dispose(true);
                }
            }
            else
            {
                // Let the base class know that only unmanaged resources remain.
                try
                {
                    // Free native resources.
                    _doc = null;
                    if (_list != null)
                    {
                        _list.Clear();
                        _list = null;
                    }
                }
                finally
                {
                    base.Dispose(false);
                }
            }
        }

        #endregion IDisposable members

        #region Public methods

        public override bool MoreEntries(int index)
        {
            // For a list of 3 entries, indexes 0 to 2 return true and index 3 ends the
            // enumeration. This must not be called after Dispose, which sets _list to null.
            return (index < _list.Count);
        }

        public AttentionInfo  GetEntry(string blockName)
        {
            // The first match wins. == on strings is an ordinal, case-sensitive comparison.
            foreach (AttentionInfo info in _list)
            {
                if (info.BlockName == blockName)
                {
                    return info;
                }
            }
            return null;
        }

        public AttentionInfo GetEntry(int blockNumber)
        {
            foreach (AttentionInfo info in _list)
            {
                if (info.BlockNumber == blockNumber)
                {
                    return info;
                }
            }
            return null;
        }

        public override AttentionInfo GetEntry(ref int index)
        {
            // An index at or past the end returns null instead of throwing. A negative index still
            // reaches the List indexer, which throws ArgumentOutOfRangeException. The index is
            // taken by ref but is not changed here.
            if (index < _list.Count)
            {
                return _list[index];
            }
            return null;
        }

        #endregion
    }
}
