/*
 * Carries the domain and the list of RAM address entries that ReadAllPortsJob hands to its
 * ReadPortsAsync worker. The job builds it with an empty list and fills it through GetEntry, so
 * each RAM address gets one AddressEntry. Disposing it disposes every entry and drops the domain.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using Basler.BESTCOMSPro.ccTool.App;
using Basler.TracerX;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    internal sealed class TaskArguments
        : IDisposable
    {
        internal TaskArguments(IDomain domain, List<AddressEntry> addressList)
        {
            _domain = domain;
            // The caller's list is kept by reference, so entries the caller adds or removes later
            // show up here.
            _addressList = addressList;
        }
       
        /// <summary>
        /// Releases the address entries held by this instance.
        /// </summary>
        void DisposeNative()
        {
            Cleanup();
        }

        void ClearNative()
        {
            Cleanup();
        }

        internal List<AddressEntry> AddressList
        {
            get
            {
                // Creates a new empty list if Cleanup has set the field to null.
                if (_addressList == null)
                    _addressList = new List<AddressEntry>();

                return _addressList;
            }
        }

        internal IDomain GetDomain()
        {
            return _domain;
        }
        
        internal AddressEntry GetEntry(int ramAddress)
        {
            // Searches the list in order by address. Asking for 0x100 twice returns the same
            // entry; the first call creates it with no ports and a byte count of -1.
            foreach (AddressEntry p in _addressList)
            {
                if (p.Address == ramAddress)
                    return p;
            }

            // If not there then add it and return it.
            AddressEntry retVal = new AddressEntry(ramAddress);
            _addressList.Add(retVal);

            return retVal;
        }

        internal void Reset()
        {
            if (_addressList != null)
            {
                // Reset disposes and removes the entries but keeps the list and the domain, so the
                // object can be filled again.
                foreach (IDisposable address in _addressList)
                {
                    if (address != null)
                        address.Dispose();
                }
                _addressList.Clear();
            }
        }

        private void Cleanup()
        {
            if (_addressList != null)
            {
                foreach (IDisposable value in _addressList)
                {
                    if (value != null)
                        value.Dispose();
                }
                _addressList.Clear();

                // List<AddressEntry> does not implement IDisposable, so this cast gives null.
                IDisposable disposableObject = _addressList as IDisposable;
                if (disposableObject != null)
                {
                    disposableObject.Dispose();
                }

                _addressList = null;
            }
            // After Cleanup, GetDomain returns null.
            _domain = null;
        }
        #region private variables
        private IDomain _domain;
        private List<AddressEntry> _addressList;
        #endregion

        /// <summary>
        /// Called when the object is being disposed of or garbage collected.
        /// </summary>
        /// <param name="disposing">True to release just mgd code.  False to release mgd and native code.</param>
        [HandleProcessCorruptedStateExceptions]
        protected void Dispose([MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]bool disposing)
        {
            if (disposing)
            {
                // Both branches run the same Cleanup.
                DisposeNative();
            }
            else
            {
                ClearNative();
            }
        }

        #region IDisposable Members

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
