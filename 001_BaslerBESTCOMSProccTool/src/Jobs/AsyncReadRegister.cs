namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.Linq;

    using Communications;
    using Utilities.Worker;

    /// <summary>
    /// Thread worker class to read register data.
    /// </summary>
    /// <seealso cref="Basler.BESTCOMSPro.Utilities.Worker.WorkerBase{TArg, TMsg, TResult}" />
    internal class AsyncReadRegister : WorkerBase<RegisterTaskArguments, string, Boolean>
    {
        #region Members

        /// <summary>
        /// Local storage for arguments.
        /// </summary>
        private RegisterTaskArguments _arguments;

        #endregion

        #region Private Members

        /// <summary>
        /// Update the progress of the background task.
        /// </summary>
        /// <param name="msg">Progress message.</param>
        private void UpdateProgress( string msg )
        {
            this.WorkerProgressSignal( msg );
        }

        #endregion

        /// <summary>
        /// Initializes a new instance of the <see cref="AsyncReadRegister" /> class.
        /// </summary>
        /// <param name="arguments">Arguments.</param>
        internal AsyncReadRegister( RegisterTaskArguments arguments )
            : base( arguments )
        {
            _arguments = arguments;
        }

        /// <summary>
        /// Performs the work of reading registers.
        /// </summary>
        /// <param name="arguments">Arguments.</param>
        /// <returns>True if the read was successful; otherwise, false.</returns>
        protected override Boolean DoWork( RegisterTaskArguments arguments )
        {
            Boolean isSuccess = true; // Assume success until proven otherwise.

            try
            {
                // Indexes 0, 1 and 2 map to the three controllers; the same index is passed as the
                // controller ID when groups are picked.
                for (int index = 0; index < 3; index++)
                {
                    // Determine the set of messages to send to each controller
                    ControllerSelection controllerID = ControllerSelection.Controller1;
                    if ( index == 1 )
                    {
                        controllerID = ControllerSelection.Controller2;
                    }
                    else if ( index == 2 )
                    {
                        controllerID = ControllerSelection.Controller3;
                    }

                    IEnumerable<RegisterGroup> registerGroup = null;
                    // An interruption is checked before each of the nine group reads, so a stop
                    // takes effect between reads but not inside one.
                    if ( InterruptionRequested )
                    {
                        break;
                    }
                    registerGroup = arguments.RegisterList.GetSortedRegisterGroups( Register.Coil, index );
                    // A reader is called only when there are groups for that type and controller;
                    // an empty set leaves the result unchanged.
                    if ( registerGroup.Count() > 0 && !ReadCoils( arguments, registerGroup, controllerID ) )
                    {
                        // One failed read sets the result to false, yet the remaining types and
                        // controllers are still read.
                        isSuccess = false;
                    }

                    if ( InterruptionRequested )
                    {
                        break;
                    }
                    registerGroup = arguments.RegisterList.GetSortedRegisterGroups( Register.HoldingRegister, index );
                    if ( registerGroup.Count() > 0 && !ReadHoldingRegisters( arguments, registerGroup, controllerID ) )
                    {
                        isSuccess = false;
                    }

                    if ( InterruptionRequested )
                    {
                        break;
                    }
                    registerGroup = arguments.RegisterList.GetSortedRegisterGroups( Register.InputRegister, index );
                    if ( registerGroup.Count() > 0 && !ReadInputRegisters( arguments, registerGroup, controllerID ) )
                    {
                        isSuccess = false;
                    }
                }

            }
            catch ( Exception ex )
            {
                // An exception ends all remaining reads; the result is set to false.
                Trace.WriteLine( ex.Message );
                isSuccess = false;
            }

            return isSuccess;
        }

        /// <summary>
        /// Reads the booleans.
        /// </summary>
        /// <param name="arguments">Arguments.</param>
        /// <param name="list">List.</param>
        /// <returns>True if success; otherwise, false.</returns>
        public Boolean ReadCoils( RegisterTaskArguments arguments, IEnumerable<RegisterGroup> list, ControllerSelection controllerID )
        {
            Boolean success = true; // Assume success until proved otherwise.

            foreach ( RegisterGroup group in list )
            {
                if ( InterruptionRequested )
                {
                    break;
                }
                // Fetch the coils
                var result = arguments.GetDomain().Connection.ReadCoils( (ushort)group.startRegister, (ushort)group.registerCount, controllerID );

                // A reply is used only if its length equals the requested count; a null or short
                // reply leaves those registers as they were.
                if ( result != null && result.Count() == group.registerCount )
                {
                    arguments.RegisterList.ParseBooleanData( group, result );
                }
                else
                {
                    success = false;
                }
            }

            // A mismatched reply is skipped and reported as a failure.
            return success;

        }

        /// <summary>
        /// Reads the registers.
        /// </summary>
        /// <param name="arguments">Arguments.</param>
        /// <param name="list">List.</param>
        /// <returns>True if success; otherwise, false.</returns>
        public Boolean ReadHoldingRegisters( RegisterTaskArguments arguments, IEnumerable<RegisterGroup> list, ControllerSelection controllerID )
        {
            Boolean success = true; // Assume success until proved otherwise.

            foreach ( RegisterGroup group in list )
            {
                if ( InterruptionRequested )
                {
                    break;
                }
                // Fetch the holding registers
                var result = arguments.GetDomain().Connection.ReadHoldingRegister( (ushort)group.startRegister, (ushort)group.registerCount, controllerID );
                // A reply whose length does not match the group count is skipped, so a partial
                // reply cannot fill values out of place.
                if ( result != null && result.Count() == group.registerCount )
                {
                    arguments.RegisterList.ParseIntegerData( group, result );
                }
                else
                {
                    success = false;
                }
            }

            return success;

        }

        /// <summary>
        /// Reads the input registers.
        /// </summary>
        /// <param name="arguments">Arguments.</param>
        /// <param name="list">List.</param>
        /// <returns>True if success; otherwise, false.</returns>
        public Boolean ReadInputRegisters( RegisterTaskArguments arguments, IEnumerable<RegisterGroup> list, ControllerSelection controllerID )
        {
            Boolean success = true; // Assume success until proved otherwise.

            foreach ( RegisterGroup group in list )
            {
                if ( InterruptionRequested )
                {
                    break;
                }
                // Fetch the input registers
                var result = arguments.GetDomain().Connection.ReadInputRegisters( (ushort)group.startRegister, (ushort)group.registerCount, controllerID );
                // A null or mismatched reply is skipped; earlier values of those registers stay in
                // place.
                if ( result != null && result.Count() == group.registerCount )
                {
                    arguments.RegisterList.ParseIntegerData( group, result );
                }
                else
                {
                    success = false;
                }
            }

            return success;
        }

        #region IDisposable

        /// <summary>
        /// Releases resources held by this worker.
        /// </summary>
        private void DisposeCore()
        {
        }

        /// <summary>
        /// Releases the unmanaged resources used by 
        /// the object and optionally releases 
        /// the managed resources.
        /// </summary>
        /// <param name="dispose">If true, managed resources are disposed; otherwise, false.</param>
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected override void Dispose( bool dispose )
        {
            if ( dispose )
            {
                // dispose-only, i.e. non-finalizable logic
                try
                {
                    DisposeCore();
                }
                finally
                {
                    // The base dispose runs in finally so base cleanup happens even if DisposeCore
                    // throws.
                    base.Dispose( true );
                }
            }
            else
            {
                // finalizer
                base.Dispose( false ); // always the *last* call in the method      
            }
        }

        #endregion
    }
}
