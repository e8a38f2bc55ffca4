namespace Basler.BESTCOMSPro.ccTool.Jobs
{
using System;
using System.Collections.Generic;
using System.Linq;


using Basler.BESTCOMSPro.Utilities;
using Utilities;


    /// <summary>
    /// Class wrapper for registers
    /// </summary>
    public sealed class RegisterEntity : IDisposable
    {
        #region Members

        /// <summary>
        /// Register number
        /// </summary>
        private int _address;

        /// <summary>
        /// Controller that contains the register
        /// </summary>
        private int _controllerID;

        /// <summary>
        /// Data type for the register
        /// </summary>
        private IODataType _dataType;

        /// <summary>
        /// Type of (modbus) register
        /// </summary>
        private Register _registerType;

        /// <summary>
        /// Number of registers in the group.
        /// </summary>
        private int _registerCount;

        /// <summary>
        /// Size of the data value being represented. 
        /// Nominally, this would be 16 bits.
        /// </summary>
        private int _sizeInBytes;

        /// <summary>
        /// Swap middle registers of for 32-bit group of data.
        /// </summary>
        private bool _swapRegisters;

        /// <summary>
        /// Where to store bool values in memory
        /// </summary>
        private List<bool> _boolValues;

        /// <summary>
        /// Where to store integer values in memory
        /// </summary>
        private List<ushort> _intValues;
        #endregion


        /// <summary>
        /// Initializes a new instance of the <see cref="RegisterEntity" /> class.
        /// </summary>
        /// <param name="address">The address.</param>
        /// <param name="dataType">The data type.</param>
        /// <param name="registerType">Type of the register.</param>
        /// <param name="controllerID">The controller identifier.</param>
        /// <param name="registerCount">The register count.</param>
        /// <param name="sizeInBytes">The size in bytes.</param>
        /// <param name="swapRegisters">if set to <c>true</c> [swap registers].</param>
        public RegisterEntity( int address, IODataType dataType, Register registerType, int controllerID, int registerCount, int sizeInBytes, bool swapRegisters )
        {
            _address = address;
            _controllerID = controllerID;
            _dataType = dataType;
            _registerType = registerType;
            _registerCount = registerCount;
            _sizeInBytes = sizeInBytes;
            _swapRegisters = swapRegisters;
            _boolValues = null;
            _intValues = null;
        }

        #region Properties

        /// <summary>
        /// Gets the address.
        /// </summary>
        /// <value>The address.</value>
        public int Address
        {
            get
            {
                return _address;
            }
        }

        /// <summary>
        /// Gets the value.
        /// </summary>
        /// <value>The value.</value>
        public UInt32 Value
        {
            get
            {
                UInt32 value = 0;
                uint high;
                uint low;

                switch( _registerType )
                {
                case Register.Coil:
                {
                    if( _boolValues != null && _boolValues.Count > 0 )
                    {
                        // A coil reads as 1 or 0 from its first stored bool; with no values stored
                        // the result stays 0.
                        value = _boolValues.FirstOrDefault() ? (uint)0x01 : (uint)0;
                    }
                }
                break;

                // note: register and input register go together
                case Register.HoldingRegister:
                case Register.InputRegister:
                {
                    if ( _intValues != null )
                    {
                        // A count of 1 returns the single 16-bit word; any other count combines
                        // the first two words and ignores the rest.
                        if ( _registerCount == 1 )
                        {
                            // With an empty list FirstOrDefault gives 0, so a register that was
                            // cleared but not refilled reads as 0.
                            value = _intValues.FirstOrDefault();
                        }
                        else
                        {
                            high = (uint)_intValues.FirstOrDefault();
                            // When only one word is stored, Skip(1) gives the default 0 for the
                            // low word.
                            low = (uint)_intValues.Skip( 1 ).FirstOrDefault();
                            if ( _swapRegisters )
                            {
                                // With swap set, the second word becomes the high half. Example:
                                // words 0x1234, 0x5678 give 0x56781234.
                                value = ( low << 16 ) + high;
                            }
                            else
                            {
                                // Without swap the first word is the high half. Example: words
                                // 0x1234, 0x5678 give 0x12345678.
                                value = ( high << 16 ) + low;
                            }
                        }
                    }
                }
                break;
                }

                return value;
            }
        }

        public Register RegisterType
        {
            get
            {
                return _registerType;
            }
        }

        public int ControllerID
        {
            get
            {
                return _controllerID;
            }
        }

        /// <summary>
        /// Gets or sets the number of registers held by this entity.
        /// </summary>
        /// <value>The register count.</value>
        public int RegisterCount
        {
            get
            {
                return _registerCount;
            }
            set
            {
                // RegisterCount also sets how many values the parse methods take from the read
                // data and how far they step past this entry.
                _registerCount = value;
            }
        }

        public int SizeInBytes
        {
            get
            {
                return _sizeInBytes;
            }
            set
            {
                _sizeInBytes = value;
            }
        }

        public bool SwapRegisters
        {
            get
            {
                return _swapRegisters;
            }
            set
            {
                _swapRegisters = value;
            }
        }

        #endregion

        /// <summary>
        /// Adds the boolean value.
        /// </summary>
        /// <param name="value">if set to <c>true</c> [value].</param>
        public void AddBooleanValue( bool value )
        {
            if ( _boolValues == null )
            {
                _boolValues = new List<bool>();
            }
            // Values add up across reads until ClearValue runs; the parse methods clear before
            // each fill.
            _boolValues.Add( value );
        }

        /// <summary>
        /// Adds the integer value.
        /// </summary>
        /// <param name="value">The value.</param>
        public void AddIntegerValue( UInt16 value )
        {
            if ( _intValues == null )
            {
                _intValues = new List<ushort>();
            }
            _intValues.Add( value );
        }

        /// <summary>
        /// Clear any associated value with this entity.
        /// </summary>
        public void ClearValue()
        {
            if ( _boolValues != null )
            {
                _boolValues.Clear();
            }
            if ( _intValues != null )
            {
                _intValues.Clear();
            }
        }

        #region IDisposable

        /// <summary>
        /// Clears and releases the stored values.
        /// </summary>
        private void DisposeCore()
        {
            if ( _boolValues != null )
            {
                _boolValues.Clear();
                // The lists are set to null so a later Value call reads 0 and not stale data.
                _boolValues = null;
            }
            if ( _intValues != null )
            {
                _intValues.Clear();
                _intValues = null;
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
            Dispose( true );
            
            GC.SuppressFinalize( this );
        }

        #endregion
    }
}
