using System;
using System.Collections.Generic;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    /// <summary>
    /// Class wrapper for a reading address group
    /// </summary>
    internal sealed class AddressGroup : IDisposable
    {
        /// <summary>
        /// Initial address in group
        /// </summary>
        public int startAddress;

        /// <summary>
        /// Number of registers to read
        /// </summary>
        public int readCount;

        /// <summary>
        /// List of addresses in the group
        /// </summary>
        public List<int> addressList;

        #region Constructors

        /// <summary>
        /// General Constructor
        /// </summary>
        internal AddressGroup()
        {
            addressList = null;
            // The list is created here so Add calls in the grouping loop never meet a null list.
            addressList = new List<int>();
        }
        #endregion

        #region IDisposable

        /// <summary>
        /// Clears the address list.
        /// </summary>
        private void DisposeCore()
        {
            if ( addressList != null )
            {
                addressList.Clear();
            }
        }

        /// <summary>
        /// Determines whether the user wants to dispose 
        /// unmanaged resources.
        /// </summary>
        /// <param name="dispose">If true, managed resources are disposed; otherwise, false.</param>
        protected void Dispose( bool dispose )
        {
            if ( dispose )
            {
                // dispose-only, i.e. non-finalizable logic
                DisposeCore();
            }
        }

        public void Dispose()
        {
            // Clearing the address list empties the group; the numeric fields are left as they
            // were.
            Dispose( true );

            GC.SuppressFinalize( this );
        }
        #endregion
    }
}
