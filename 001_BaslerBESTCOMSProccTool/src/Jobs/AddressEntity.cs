/*
 * Describes one memory address to read: the address, its data type and a value slot. A byte count
 * is fixed at construction from the data type. Value is the only member that can be changed after
 * construction. Clone builds a new instance from the address, type and value, so the byte count is
 * computed again. Dispose does nothing.
 */
using System;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    public sealed class AddressEntity : IDisposable
    {
        private int _address;
        private int _value;
        private int _byteCount;
        private Basler.BESTCOMSPro.Utilities.IODataType _dataType;

        public AddressEntity(int address, Basler.BESTCOMSPro.Utilities.IODataType dataType, int value)
        {
            _address = address;
            _value = value;
            _dataType = dataType;

            // The three INT16 types take 2 bytes, and every other type takes 4, including String
            // and any type not listed. For example, INT16I gives 2 and String gives 4.
            switch (dataType)
            {
                case Basler.BESTCOMSPro.Utilities.IODataType.INT16X:
                case Basler.BESTCOMSPro.Utilities.IODataType.INT16I:
                case Basler.BESTCOMSPro.Utilities.IODataType.INT16O:
                    _byteCount = 2;
                    break;
                case Basler.BESTCOMSPro.Utilities.IODataType.String:
                default:
                    _byteCount = 4;
                    break;
            }
        }

        /// <summary>
        /// Uses the same size mapping as the three-argument constructor, with the value starting at
        /// 0.
        /// </summary>
        public AddressEntity(int address, Basler.BESTCOMSPro.Utilities.IODataType dataType)
        {
            _address = address;
            _value = 0;
            _dataType = dataType;

            switch (dataType)
            {
                case Basler.BESTCOMSPro.Utilities.IODataType.INT16X:
                case Basler.BESTCOMSPro.Utilities.IODataType.INT16I:
                case Basler.BESTCOMSPro.Utilities.IODataType.INT16O:
                    _byteCount = 2;
                    break;
                case Basler.BESTCOMSPro.Utilities.IODataType.String:
                default:
                    _byteCount = 4;
                    break;
            }
        }

        #region IDisposable Members

        protected void Dispose(bool disposing)
        {
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion

        #region Properties

        public int Address
        {
            get { return _address; }
        }

        public int Value
        {
            get { return _value; }
            set { _value = value; }
        }

        public int ByteCount
        {
            get { return _byteCount; }
        }

        #endregion

        #region Methods

        public AddressEntity Clone()
        {
            // Goes through the three-argument constructor, so the copy gets the same byte count
            // for the same data type.
            return new AddressEntity(_address, _dataType, _value);
        }

        #endregion
    }
}
