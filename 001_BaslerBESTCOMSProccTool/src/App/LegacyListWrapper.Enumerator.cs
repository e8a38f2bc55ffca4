/*
 * Walks a LegacyListWrapper by position rather than by holding items: Reset puts the cursor at -1,
 * MoveNext advances it and returns the list's MoreEntries answer for the new index, and Current
 * asks the list for the entry on every read.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public abstract partial class LegacyListWrapper<K> : Basler.BESTCOMSPro.ccTool.App.ILegacyList<K>, System.IDisposable
    {
        private partial class Enumerator : System.Collections.Generic.IEnumerator<K>
        {
            public K Current
            {
                get   
                {
                    // The index goes by ref, so GetEntry can move the cursor while reading.
                    return _list.GetEntry(ref _index);
                }
            }
            object System.Collections.IEnumerator.Current
            {
                get
                {
                    return Current;
                }
            }
            public Enumerator(LegacyListWrapper<K> list, IDomain app)
            {
                _app = app;
                _list = list;
                Reset();
            }
            [return: System.Runtime.InteropServices.MarshalAs(
            System.Runtime.InteropServices.UnmanagedType.U1)]
            public virtual bool MoveNext()
            {
                // The index advances even when false comes back; from Reset, successive calls
                // check 0, then 1, then 2.
                int next = _index + 1;
                _index = next;
                return _list.MoreEntries(next);
            }
            public void Reset()
            {
                _index = -1;
            }
            /// <summary>
            /// The disposing hook is empty, so Dispose only suppresses finalization.
            /// </summary>
            protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(
            System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
            {
            }
            public void Dispose()
            {
                Dispose(true);
                System.GC.SuppressFinalize(this);
            }
        }
    }
}
