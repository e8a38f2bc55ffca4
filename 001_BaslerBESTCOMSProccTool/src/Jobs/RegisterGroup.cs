namespace Basler.BESTCOMSPro.ccTool.Jobs
{
using System;

    /// <summary>
    /// Class wrapper for a register group
    /// </summary>
    internal sealed class RegisterGroup : IDisposable
    {
        /// <summary>
        /// First register holding the result for this group
        /// </summary>
        public int startRegister;

        /// <summary>
        /// Number of registers in the group
        /// </summary>
        public int registerCount;

        /// <summary>
        /// Type of register
        /// </summary>
        public Register registerType;

        /// <summary>
        /// Controller associated with the register
        /// </summary>
        public int controllerID;

        #region Constructors

        /// <summary>
        /// Construct a read register group object
        /// </summary>
        internal RegisterGroup()
        {
        }
        #endregion

        #region IDisposable
        /// <summary>
        /// Determines whether the user wants to dispose 
        /// unmanaged resources.
        /// </summary>
        /// <param name="dispose">If true, managed resources are disposed; otherwise, false.</param>
        protected void Dispose( bool dispose )
        {
            // Nothing to release.
        }

        public void Dispose()
        {
            // No state is released here; Dispose exists only so the group can be used in a using
            // block.
            Dispose( true );

            GC.SuppressFinalize( this );
        }
        #endregion
    }
}
