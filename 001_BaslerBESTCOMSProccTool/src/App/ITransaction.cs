/*
 * Contract for grouping edits into a transaction that is begun, then committed, rolled back or
 * aborted; InTransaction reports whether one is open.
 */
using System.Runtime.InteropServices;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public interface ITransaction
    {
        void BeginTransaction();
        void RollBackTransaction();
        void CommitTransaction();
        void AbortTransaction();

        bool InTransaction { [return: MarshalAs(UnmanagedType.U1)] get; }
    }
}
