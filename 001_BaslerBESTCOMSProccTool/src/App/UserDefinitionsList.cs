using System;
using System.Collections.Generic;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App {
    /// <summary>
    /// Wraps the UserDefinition (a.k.a User Defined Data) entries used by the 
    /// BESTCOMSPro Logic Engine.
    /// </summary>
    public partial class UserDefinition : IDisposable {
        #region Ctors, Dtors ===============================================================

        /// <summary>
        /// Creates a new instance with the specified pointer to the unmanaged entry.
        /// </summary>
        /// <param name="ptr">The unmanaged object</param>
        internal unsafe UserDefinition(CUserDefsEntry* ptr, IDomain app) {
            pInner = ptr;
            _app = app;
        }

        #endregion

        #region Fields =====================================================================

        private unsafe CUserDefsEntry* pInner;
        private IDomain _app;
        private bool _isSelected;

        #endregion

        #region Properties =================================================================

        /// <summary>
        /// Gets/Sets a value indicationg whether this User Defintion is selected
        /// for use in a given Logic Scheme.
        /// </summary>
        public unsafe string Name {
            get { return new string(pInner->name); }
            set { SetName(value); }
        }

        public unsafe string Description {
            get { return new string(pInner->description); }
            set { SetDescription(value); }
        }

        public unsafe bool IsSelected {
            get { return System.Convert.ToBoolean(pInner->nSelectedFlag); }
            set { pInner->nSelectedFlag = (value ? 1 : 0); }
        }

        #endregion
        
        private void OnDisposing()
        {
        }

        private void OnFinalizing()
        {
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                this.OnDisposing();
                return;
            }
            this.OnFinalizing();

        }

        public void Dispose() {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Represents a collection of UserDefinitions (UDs). Provides support for transactions
    /// on UDs.
    /// </summary>
    public partial class UserDefinitionsList : LegacyListWrapper<UserDefinition>, ITransaction {
        #region Fields =====================================================================

        private unsafe CUserDefs* pUserDefs;
        private unsafe CUserDefs* pClone;
        private unsafe CUserDefs* pAppDefs;
        private unsafe CProgramBlock* _block;
        private unsafe CProgramBlockIO* _blockIO;
        private bool _inTransaction;

        #endregion

        #region Ctors, Dtors ===============================================================

        /// <summary>
        /// Constructs a new UserDefinitionsList.
        /// </summary>
        /// <param name="app">The domain variable used to get the defined user definitions.</param>
        /// <param name="blockIO">The I/O object used by the block</param>
        /// <param name="userDefs"></param>
        /// <remarks>
        /// <para>
        /// Note: This is really only to be used for Program Logic Block objects.
        /// </para>
        /// </remarks>
        internal unsafe UserDefinitionsList(IDomain app, CProgramBlockIO* blockIO, CWordArray* userDefs) : base(app)
        {
            this._block = null;
            this._blockIO = blockIO;
            this._inTransaction = false;
            bool initialized = false;
            try
            {
                CUserDefs* userDefsMemory = (CUserDefs*)Module1.@new(48u);
                CUserDefs* createdUserDefs = null;
                bool userDefsCreated = false;
                try
                {
                    if (userDefsMemory != null)
                    {
                        CFCAdminDoc* document = app.GetDocument();
                        createdUserDefs = Module1.CopyUserDefs(userDefsMemory, (CUserDefs*)((byte*)document + 1160), userDefs);
                    }
                    userDefsCreated = true;
                }
                finally
                {
                    if (!userDefsCreated)
                    {
                        Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>)(&Module1.OperatorDelete), userDefsMemory);
                    }
                }
                pUserDefs = createdUserDefs;

                CUserDefs* appDefsMemory = (CUserDefs*)Module1.@new(48u);
                CUserDefs* createdAppDefs = null;
                bool appDefsCreated = false;
                try
                {
                    if (appDefsMemory != null)
                    {
                        CFCAdminDoc* document = app.GetDocument();
                        createdAppDefs = Module1.CopyUserDefs(appDefsMemory, (CUserDefs*)((byte*)document + 1160));
                    }
                    appDefsCreated = true;
                }
                finally
                {
                    if (!appDefsCreated)
                    {
                        Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>)(&Module1.OperatorDelete), appDefsMemory);
                    }
                }
                pAppDefs = createdAppDefs;
                initialized = true;
            }
            finally
            {
                if (!initialized)
                {
                    base.Dispose(true);
                }
            }
        }

        /// <summary>
        /// Constructs a new UserDefinitionsList.
        /// </summary>
        /// <param name="app">The domain variable used to get the defined user definitions.</param>
        /// <param name="block">The block of this instance.</param>
        /// <param name="userDefs">The user defs of this instance.</param>
        /// <remarks>
        /// <para>
        /// Note: This is really only to be used for Program Logic ProgramBlock objects.
        /// </para>
        /// </remarks>
        internal unsafe UserDefinitionsList(IDomain app, CProgramBlock* block, CWordArray* userDefs) : base(app)
        {
            this._block = block;
            this._blockIO = null;
            this._inTransaction = false;
            bool initialized = false;
            try
            {
                CUserDefs* userDefsMemory = (CUserDefs*)Module1.@new(48u);
                CUserDefs* createdUserDefs = null;
                bool userDefsCreated = false;
                try
                {
                    if (userDefsMemory != null)
                    {
                        CFCAdminDoc* document = app.GetDocument();
                        createdUserDefs = Module1.CopyUserDefs(userDefsMemory, (CUserDefs*)((byte*)document + 1160), userDefs);
                    }
                    userDefsCreated = true;
                }
                finally
                {
                    if (!userDefsCreated)
                    {
                        Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>)(&Module1.OperatorDelete), userDefsMemory);
                    }
                }
                pUserDefs = createdUserDefs;

                CUserDefs* appDefsMemory = (CUserDefs*)Module1.@new(48u);
                CUserDefs* createdAppDefs = null;
                bool appDefsCreated = false;
                try
                {
                    if (appDefsMemory != null)
                    {
                        CFCAdminDoc* document = app.GetDocument();
                        createdAppDefs = Module1.CopyUserDefs(appDefsMemory, (CUserDefs*)((byte*)document + 1160));
                    }
                    appDefsCreated = true;
                }
                finally
                {
                    if (!appDefsCreated)
                    {
                        Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>)(&Module1.OperatorDelete), appDefsMemory);
                    }
                }
                pAppDefs = createdAppDefs;
                initialized = true;
            }
            finally
            {
                if (!initialized)
                {
                    base.Dispose(true);
                }
            }
        }

        /// <summary>
        /// Constructs a new UserDefinitionsList.
        /// </summary>
        /// <param name="app">The domain variable used to get the defined user definitions.</param>
        /// <remarks>
        /// <para>
        /// Note: This is really only to be used for Program Logic ProgramBlock objects.
        /// </para>
        /// </remarks>
        internal unsafe UserDefinitionsList(IDomain app) : base(app)
        {
            _inTransaction = false;
            bool initialized = false;
            try
            {
                CUserDefs* userDefsMemory = (CUserDefs*)Module1.@new(48u);
                CUserDefs* createdUserDefs = null;
                bool userDefsCreated = false;
                try
                {
                    if (userDefsMemory != null)
                    {
                        CFCAdminDoc* document = app.GetDocument();
                        createdUserDefs = Module1.CopyUserDefs(userDefsMemory, (CUserDefs*)((byte*)document + 1160));
                    }
                    userDefsCreated = true;
                }
                finally
                {
                    if (!userDefsCreated)
                    {
                        Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>)(&Module1.OperatorDelete), userDefsMemory);
                    }
                }
                pUserDefs = createdUserDefs;

                CUserDefs* appDefsMemory = (CUserDefs*)Module1.@new(48u);
                CUserDefs* createdAppDefs = null;
                bool appDefsCreated = false;
                try
                {
                    if (appDefsMemory != null)
                    {
                        CFCAdminDoc* document = app.GetDocument();
                        createdAppDefs = Module1.CopyUserDefs(appDefsMemory, (CUserDefs*)((byte*)document + 1160));
                    }
                    appDefsCreated = true;
                }
                finally
                {
                    if (!appDefsCreated)
                    {
                        Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>)(&Module1.OperatorDelete), appDefsMemory);
                    }
                }
                pAppDefs = createdAppDefs;
                initialized = true;
            }
            finally
            {
                if (!initialized)
                {
                    base.Dispose(true);
                }
            }
        }
        #endregion

        #region Methods ====================================================================

        /// <summary>
        /// Returns whether the specified index is less 
        /// than the size of this list.
        /// </summary>
        /// <param name="index">The index to inspect.</param>
        /// <returns>True if there are more elements in the list, false otherwise.</returns>
        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe override bool MoreEntries(int index) {
            return index < Module1.UserDefsCount(pUserDefs);
        }

        /// <summary>
        /// Gets the UserDefinition (User Defined Data) object at the specified index.
        /// </summary>
        /// <param name="index">The index of the entry to retrieve.</param>
        public override unsafe UserDefinition GetEntry(ref int index) {
            CUserDefsEntry* ptr = Module1.UserDefsGetAt(pUserDefs, index);
            if (ptr != null)
            {
                return new UserDefinition(ptr, this.App);
            }
            return null;
        }

        #endregion
        
        #region Properties =================================================================

        /// <summary>
        /// Gets the number of UserDefinition objects in this collection.
        /// </summary>
        public unsafe int Count {
            get { return Module1.UserDefsCount(pUserDefs); }
        }

        /// <summary>
        /// Returns true if there is a UserDefintion already defined with the specified name.
        /// </summary>
        /// <param name="name">The name of the user definition.</param>
        /// <returns>True if the UserDefinition already defined, false otherwise.</returns>
        [return: MarshalAs(UnmanagedType.U1)]
        public bool Contains(string name) {
            bool retVal = false;
            using (IEnumerator<UserDefinition> enumerator = ((IEnumerable<UserDefinition>)this).GetEnumerator())
            {
                while (enumerator.MoveNext()) {
                    if (enumerator.Current.Name == name) {
                        retVal = true;
                        break;
                    }
                }
            }
            return retVal;
        }

        /// <summary>
        /// Gets/Sets the Value of this list. When setting, expects a comma separated collection
        /// of User Defintion values.
        /// </summary>
        public string Value {
            get { return this.ToString(); }
            set {
                this.BeginTransaction();
                this.RemoveAll();
                string[] array = value.Split(new char[] { ',' });
                for (int i = 0; i < array.Length; i++) {
                    string str = array[i];
                    using (IEnumerator<UserDefinition> enumerator = ((IEnumerable<UserDefinition>)((Domain)base.App).UserDefinitions).GetEnumerator())
                    {
                        while (enumerator.MoveNext()) {
                            UserDefinition current = enumerator.Current;
                            if (current.Name == str.Trim()) {
                                this.AddEntry(current.Name, current.Description);
                                break;
                            }
                        }
                    }

                }
                this.CommitTransaction();
            }
        }

        #endregion

        #region ProgrammingLogicLegacy Transaction Support =================================

        /// <summary>
        /// Gets a value indication whether there is an open transaction on this element.
        /// </summary>
        public virtual bool InTransaction {
            get { return _inTransaction; }
        }

        /// <summary>
        /// Begin a new transaction on this element, if there isn't already
        /// one in progress.
        /// </summary>
        public virtual unsafe void BeginTransaction() {
            if (!_inTransaction) {
                _inTransaction = true;
                CUserDefs* cloneMemory = (CUserDefs*)Module1.@new(48u);
                CUserDefs* clone = null;
                bool cloneCreated = false;
                try
                {
                    if (cloneMemory != null)
                    {
                        clone = Module1.CopyUserDefs(cloneMemory, pUserDefs);
                    }
                    cloneCreated = true;
                }
                finally
                {
                    if (!cloneCreated)
                    {
                        Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>)(&Module1.OperatorDelete), cloneMemory);
                    }
                }
                pClone = clone;
                // The edits go to copies of the entries, so the clone (and the document) keep them as they were until a commit.
                List<IntPtr> entries = Engine.NativeHeap.Get<List<IntPtr>>(pUserDefs);
                for (int i = 0; i < entries.Count; i++)
                {
                    CUserDefsEntry* copy = (CUserDefsEntry*)Module1.@new((uint)sizeof(CUserDefsEntry));
                    *copy = *(CUserDefsEntry*)entries[i];
                    entries[i] = (IntPtr)copy;
                }
            }
        }

        #endregion

        private void OnDisposing() {
            CleanUp();
        }

        private void OnFinalizing()
        {
            CleanUp();
        }

        [HandleProcessCorruptedStateExceptions]
        protected override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                try
                {
                    OnDisposing();
                }
                finally
                {
                    base.Dispose(true);
                }
                return;
            }
            try
            {
                OnFinalizing();
            }
            finally
            {
                base.Dispose(false);
            }

        }
    }
}
