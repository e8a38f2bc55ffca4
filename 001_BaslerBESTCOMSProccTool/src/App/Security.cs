/*
 * Exposes the device's security record, found at a fixed offset inside the native document, for
 * the security level and for purchasing blocks. The controller ID is read through a separate
 * device path instead. The record pointer is worked out once in the constructor and used on every
 * access, so the document must stay valid for as long as this object is used.
 */
using System;

using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public partial class Security : IDisposable
    {
        #region Public functions and properties
        public byte SecurityLevel
        {
            get
            {
                unsafe
                {
                    return pInner->m_SecurityLevel;
                }
            }
        }

        public int ControllerID
        {
            get
            {
                return (int)Document.Device.ProductInfo.Security.ControllerID;
            }
        }

        public void PurchaseBlock(int blockNumber)
        {
            unsafe
            {
                    // The block number is cast to ushort; in the default unchecked context,
                    // numbers above 65535 wrap around.
                    pInner->licensing.PurchaseBlock((ushort)blockNumber);
            }
        }
        #endregion

        #region Internal access members
        internal Security(IDomain app)
        {
            unsafe
            {
                pInner = (CSecurity*)((byte*)app.GetDocument() + 0x124);
            }
            _app = app;
        }
        #endregion

        #region IDisposable Members
        protected virtual void Dispose(bool freeDisposableResources)
        {
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion

        #region Private Members
        private unsafe CSecurity* pInner;
        private IDomain _app;
        #endregion

    }
}
