using System;
using System.Globalization;
using System.Runtime.InteropServices;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// The rest of NumericValue: making one (its own CNumberIO, or one over a port's number) and
    /// setting it from text.
    /// </summary>
    public partial class NumericValue
    {
        public unsafe NumericValue()
        {
            pInner = (CNumberIO*)Marshal.AllocHGlobal(sizeof(CNumberIO));
            *pInner = new CNumberIO(0);
            _createdLocally = true;
            _dataType = IODataType.Long;
            _context = new NumericContext();
        }

        /// <summary>A copy holding its own number, so the original may be disposed.</summary>
        public unsafe NumericValue(NumericValue copy) : this()
        {
            if (copy == null) return;
            if (copy.pInner != null) *pInner = *copy.pInner;
            _dataType = copy._dataType;
            _context = copy._context == null ? new NumericContext() : new NumericContext(copy._context);
            _ratedValue = copy._ratedValue;
            _units = copy._units;
            _useRatedValue = copy._useRatedValue;
        }

        /// <summary>Wraps a number owned by the caller (a port's value, a read buffer).</summary>
        internal unsafe NumericValue(void* number, IODataType dataType, NumericContext context)
        {
            pInner = (CNumberIO*)number;
            _createdLocally = false;
            _dataType = dataType;
            _context = context ?? new NumericContext();
        }

        /// <summary>
        /// The number as text in the context's display base: hexadecimal, binary, or decimal (a
        /// float type as a float).
        /// </summary>
        public unsafe string StringValue
        {
            get
            {
                NumberBaseType display = _context == null ? NumberBaseType.Decimal : _context.DisplayBase;
                if (display == NumberBaseType.Hexadecimal) return "0x" + ((uint)IntegerValue).ToString(ByteCount == 2 ? "X4" : "X8", CultureInfo.InvariantCulture);
                if (display == NumberBaseType.Binary) return Convert.ToString(ByteCount == 2 ? IntegerValue & 0xFFFF : IntegerValue, 2);
                if (_dataType == IODataType.Float) return FloatValue.ToString(CultureInfo.InvariantCulture);
                return IntegerValue.ToString(CultureInfo.InvariantCulture);
            }
        }

        /// <summary>Sets the number from text in the given base (hexadecimal, binary or decimal).</summary>
        public unsafe void SetValue(string value, NumberBaseType displayType)
        {
            if (pInner == null) return;
            string text = (value ?? string.Empty).Trim();
            if (displayType == NumberBaseType.Hexadecimal)
            {
                *pInner = new CNumberIO(Convert.ToUInt32(text.StartsWith("0x", StringComparison.OrdinalIgnoreCase) ? text.Substring(2) : text, 16));
            }
            else if (displayType == NumberBaseType.Binary)
            {
                *pInner = new CNumberIO(Convert.ToUInt32(text, 2));
            }
            else if (_dataType == IODataType.Float)
            {
                *pInner = new CNumberIO(float.Parse(text, CultureInfo.InvariantCulture));
            }
            else
            {
                *pInner = new CNumberIO((int)double.Parse(text, CultureInfo.InvariantCulture));
            }
        }

        /// <summary>Frees the number if this value made it.</summary>
        private unsafe void hte()
        {
            if (_createdLocally && pInner != null)
            {
                Marshal.FreeHGlobal((IntPtr)pInner);
            }
            pInner = null;
        }

        private void htf()
        {
            hte();
        }
    }
}
