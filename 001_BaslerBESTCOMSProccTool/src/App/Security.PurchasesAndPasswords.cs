using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.Engine;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// The rest of Security: the purchased-block flags kept in the security part, and the
    /// exciter name and passwords of the device model.
    /// </summary>
    public partial class Security
    {
        private unsafe NativeDoc Document { get { return NativeDoc.Of(_app.GetDocument()); } }

        internal unsafe bool IsBlockPurchased(int blockNumber)
        {
            byte* flags = pInner->licensing.purchased;
            return blockNumber >= 0 && blockNumber < 256 && (flags[blockNumber >> 3] & (1 << (blockNumber & 7))) != 0;
        }

        public string ExciterName
        {
            get { return Document.ExciterName; }
            set { Document.ExciterName = value; }
        }

        public string GetPassword(SecurityLevel securityLevel)
        {
            return Document.GetPassword(securityLevel);
        }

        public bool SetPassword(SecurityLevel securityLevel, string password)
        {
            return Document.SetPassword(securityLevel, password);
        }
    }
}
