/*
 * Immutable progress snapshot holding the total bytes to read and the bytes read so far; a
 * 5000-byte record read in 2400-byte chunks reports (5000, 2400), then (5000, 4800), then (5000,
 * 5000).
 */
using System;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    internal class ReadEventProgress
    {
        private Int32 _bytesToRead;
        private Int32 _bytesRead;

        internal ReadEventProgress( Int32 bytesToRead, Int32 bytesRead )
        {
            _bytesToRead = bytesToRead;
            _bytesRead = bytesRead;
        }

        internal Int32 BytesRead
        {
            get
            {
                return _bytesRead;
            }
        }

        internal Int32 BytesToRead
        {
            get
            {
                return _bytesToRead;
            }
        }
    }
}
