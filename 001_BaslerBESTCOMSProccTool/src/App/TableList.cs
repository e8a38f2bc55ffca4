/*
 * Reads the document's native address list. TableList walks its entries by index and wraps each
 * one it finds in a TableEntry, which reads the start and end addresses straight from the native
 * entry at fixed offsets. Both addresses are read afresh on every access, so they follow changes
 * in native memory.
 */
using System;

using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public partial class TableEntry : IDisposable
    {
        private unsafe CAddressListEntry* pInner;
        #region Public functions and properties

        public int StartAddress
        {
            get
            {
                unsafe
                {
                    // Each read fetches the value from the native entry and also stores it in
                    // _startAddress; EndAddress does the same with _endAddress.
                    int address = *(int*)((byte*)pInner + 0x8);
                    _startAddress = address;
                    return address;
                }
            }
        }

        public int EndAddress
        {
            get
            {
                unsafe
                {
                    int address = *(int*)((byte*)pInner + 0xc);
                    _endAddress = address;
                    return address;
                }
            }
        }

        public int ByteCount
        {
            get
            {
                // End minus start with no +1: an entry from 0x100 to 0x180 gives 128. Each of the
                // two property reads goes back to the native entry.
                return (EndAddress - StartAddress);
            }
        }

        #endregion

        #region Constructors
        internal unsafe TableEntry(CAddressListEntry* ptr)
        {
            pInner = ptr;
        }

        #endregion
        #region Private Members
        private int _startAddress;
        private int _endAddress;
        #endregion
        #region IDisposable Members
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion
    }

    public class TableList : LegacyListWrapper<TableEntry>
    {
        #region Constructors
        public unsafe TableList(IDomain app) : base(app)
        {
            bool success = false;
            try
            {
                theDoc = app.GetDocument();
                success = true;
            }
            finally
            {
                // If fetching the document throws, the wrapper is disposed before the exception
                // leaves the constructor.
                if (!success)
                {
                    Dispose(true);
                }
            }
        }

        #endregion

        #region ListWrapper overrides
        public override unsafe bool MoreEntries(int index)
        {
            // True while index is below the native entry count, so valid indexes run from 0 to
            // count - 1.
            return index < (theDoc->m_AddressList.m_belEntries);
        }

        //Note the indexer passed in here must store the *logical sector* number, 
        //and not simply the internal index for the sector *list*
        public override unsafe TableEntry GetEntry(ref int index)
        {
            // Returns null instead of a wrapper when the list has no entry for the index. Each
            // entry it finds gets a new TableEntry over the same native pointer.
            CAddressListEntry* sector = theDoc->m_AddressList.FindIndex(index);
            if (sector != null)
            {
                return new TableEntry(sector);
            }
            return null;
        }

        #endregion

        #region Private Members
        private unsafe CFCAdminDoc* theDoc;
        #endregion
    }
}
