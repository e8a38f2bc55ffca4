using System;
using System.Collections.Generic;
using Basler.BESTCOMSPro.ccTool.Engine;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>The rest of UserDefinitionsList: ending a transaction begun by BeginTransaction.</summary>
    public partial class UserDefinitionsList
    {
        /// <summary>
        /// Keeps the edits and drops the copy taken at the start; the document's own list takes the
        /// edited definitions, a block's or port's selection their positions in the document's list.
        /// </summary>
        public virtual unsafe void CommitTransaction()
        {
            if (!_inTransaction) return;
            if (_block == null && _blockIO == null)
            {
                Module1.CopyUserDefs((CUserDefs*)((byte*)App.GetDocument() + 1160), pUserDefs);
                Block.CFCAdminDoc_SetModified(App.GetDocument(), 1);
            }
            else
            {
                List<short> selection = NativeHeap.Get<List<short>>(_block != null ? (byte*)_block + 340 : (byte*)_blockIO + 176);
                List<IntPtr> all = NativeHeap.Get<List<IntPtr>>((byte*)App.GetDocument() + 1160);
                selection.Clear();
                foreach (IntPtr entry in NativeHeap.Get<List<IntPtr>>(pUserDefs))
                    selection.Add((short)all.FindIndex(e => new string(((CUserDefsEntry*)e)->name) == new string(((CUserDefsEntry*)entry)->name)));
                Block.CFCAdminDoc_SetModified(App.GetDocument(), 1);
            }
            Module1.OperatorDelete(pClone);
            pClone = null;
            _inTransaction = false;
        }

        /// <summary>Puts back the definitions as they were at the start.</summary>
        public virtual unsafe void RollBackTransaction()
        {
            if (!_inTransaction) return;
            Module1.CopyUserDefs(pUserDefs, pClone);
            AbortTransaction();
        }

        /// <summary>Empties the list.</summary>
        public unsafe void RemoveAll()
        {
            NativeHeap.Get<List<IntPtr>>(pUserDefs).Clear();
        }

        /// <summary>Adds a definition with this name and description.</summary>
        public unsafe void AddEntry(string name, string description)
        {
            NativeHeap.Get<List<IntPtr>>(pUserDefs).Add((IntPtr)Module1.NewUserDefinition(name, description));
        }

        /// <summary>Drops the lists this wrapper made.</summary>
        private unsafe void CleanUp()
        {
            if (pClone != null) Module1.OperatorDelete(pClone);
            if (pUserDefs != null) Module1.OperatorDelete(pUserDefs);
            if (pAppDefs != null) Module1.OperatorDelete(pAppDefs);
            pClone = pUserDefs = pAppDefs = null;
        }

        public virtual unsafe void AbortTransaction()
        {
            if (!_inTransaction) return;
            Module1.OperatorDelete(pClone);
            pClone = null;
            _inTransaction = false;
        }
    }
}
