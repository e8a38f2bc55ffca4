using System;
using System.Collections.Generic;
using Basler.BESTCOMSPro.Utilities;
using Basler.TracerX;


namespace Basler.BESTCOMSPro.ccTool.App
{
    //======================================================================
    //  Data Logger Port Class
    //======================================================================
    internal sealed class LoggerInput : BlockInput
    {
        private static Logger log = Logger.GetLogger("ccTool.App.LoggerInput");

        #region constructors
        //==============================================================================================
        // Constructor for block provided with name and index
        //==============================================================================================
        private Dictionary<ConfigType, Assignment> _assignmentList = new Dictionary<ConfigType, Assignment>();

        /// <summary>
        /// Wraps an existing native block input; the assignment dictionary starts empty here, so
        /// SaveState must run before RestoreState for such an input.
        /// </summary>
        unsafe internal LoggerInput(CProgramBlockInput* ptr, IDomain app, IBlock block, ContextFlags context)
            : base((CProgramBlockInput*)ptr, app, block, context) { }

        /// <summary>
        /// Constructor to be used when creating new inputs while editing an SSE, DLOG, or ERECORD
        /// </summary>
        /// <param name="domain"></param>
        /// <param name="block"></param>
        /// <param name="partialPortName"></param>
        internal LoggerInput(IDomain domain, BaseLoggerBlock block, string partialPortName)
            : base(block, partialPortName, domain)
        {
            // If building the initial assignment fails, the partly built input is disposed before
            // the exception is rethrown, so no native resources are left behind.
            try
            {
                _assignmentList = new Dictionary<ConfigType, Assignment>();
                ConfigType Config = block.Context.Configuration;
                // Seeds the dictionary with the assignment for the block's current configuration,
                // so a later RestoreState for that configuration finds an entry.
                _assignmentList.Add(Config, get_Assignment(Config));
            }
            catch
            {
                Dispose(true);
                throw;
            }
        }

        /// <summary>
        /// Constructor to be used when creating new inputs while editing an SSE, DLOG, or ERECORD
        /// </summary>
        /// <param name="domain"></param>
        /// <param name="block"></param>
        /// <param name="portNumber"></param>
        internal LoggerInput(IDomain domain, BaseLoggerBlock block, int portNumber)
            : base(block, portNumber, domain)
        {
            try
            {
                _assignmentList = new Dictionary<ConfigType, Assignment>();
                ConfigType Config = block.Context.Configuration;
                _assignmentList.Add(Config, get_Assignment(Config));
            }
            catch
            {
                Dispose(true);
                throw;
            }
        }
        #endregion constructors

        //========================================================================
        // Save the current LoggerInput assignment state to dictionary
        //========================================================================
        internal void SaveState(ConfigType config)
        {
            // The indexer adds or replaces, so saving the same configuration twice keeps only the
            // latest assignment.
            _assignmentList[config] = get_Assignment(config);
        }

        /// <summary>
        /// Restores the state of input that was saved when loggers are being configured
        /// </summary>
        /// <remarks>
        /// NOTE: This routine simply updates the "block" (for this input)'s C structure
        /// It does not (attempt to) "copy" this input (ButtonInput has code specifically to do this)
        /// </remarks>
        internal void RestoreState(ConfigType config)
        {
            try
            {
                // Change notifications stay off while the saved assignment is written back, so
                // listeners see no intermediate state during a restore.
                this.Context.DisableAssignmentChangeNotification = true;
                // An unsaved configuration throws KeyNotFoundException here; the finally block
                // re-enables notifications on that path.
                Assignment assignment = _assignmentList[config];
                UpdateAssignment(assignment, config, true);
            }
            catch (KeyNotFoundException e)
            {
                // A missing saved assignment is recorded as a test event and otherwise ignored,
                // leaving the block unchanged.
                Utils.AddEventForTesting(String.Format("No Assignment exists - {0}", e.Source));
            }
            finally
            {
                // Notifications are enabled again on every path, also when UpdateAssignment throws.
                this.Context.DisableAssignmentChangeNotification = false;
            }
        }

        /// <summary>
        /// Override base class Ram Value property. During firmware CFILE loads the RAM value may not
        /// be the "raw" number desired by the user. So in this case convert the value to Base0-1-2-10
        /// Put 0 there is no Cfile loaded.
        /// This property will be used AFTER any unit conversions has occured.
        /// </summary>
        public override unsafe NumericValue RamValue
        {
            get
            {
                Assignment assignment = null;
                NumericContext numberContext = null;
                EngineeringUnits engUnits = null;

                // Only ports the parent logger flags for conversion, and only those not typed as a
                // plain port, take the special path; all others return the plain RAM value.
                if (((BaseLoggerBlock)ParentBlock).SpecialConversionRequired(this) && this.Type != PortType.Port)
                {
                    NumericValue numValue = null;
                    try
                    {
                        bool showEngUnits = Context.ShowEngineeringUnits;
                        assignment = get_Assignment(ConfigType.RAM, showEngUnits);
                        // Only a port assignment supplies the source data type and display bases;
                        // any other kind of assignment falls back to the plain RAM value.
                        if (assignment.Type == AssignmentType.Port)
                        {
                            IBlockIO portIO = Domain.BlockList.GetBlock(assignment.BlockName).GetPort(assignment.PortNumber, assignment.PortType);
                            if (portIO != null)
                            {
                                // The source port is switched to the RAM configuration so its
                                // display base and data type are read for RAM.
                                ((BlockIO)portIO).Context.Configuration = ConfigType.RAM;
                                engUnits = get_EngineerUnits(ConfigType.RAM);
                                numberContext = new NumericContext(Context);
                                numberContext.Configuration = ConfigType.RAM;
                                numberContext.DefaultBase = portIO.DefaultDisplayBase;
                                numberContext.DisplayBase = portIO.DisplayBase;
                                numberContext.EngUnits = engUnits;
                                numberContext.ShowEngineeringUnits = showEngUnits;
                                // The raw value buffer of this input is reinterpreted using the
                                // source port's data type and bases, so the result shows in the
                                // source's units.
                                numValue = new NumericValue(&((&pInner->chUIntValue)[0]), portIO.DataType, numberContext);
                            }
                        }
                        else
                            return get_Value(ConfigType.RAM);
                    }
                    finally
                    {
                        // The assignment, context and units are disposed on every path, including
                        // the early return; the returned value must not depend on them after this
                        // point.
                        if (assignment != null)
                            assignment.Dispose();

                        if (numberContext != null)
                            numberContext.Dispose();

                        if (engUnits != null)
                            engUnits.Dispose();
                    }
                    // Null when the assigned block has no matching port.
                    return numValue;
                }
                else
                    return get_Value(ConfigType.RAM);
            }
        }
    }
}
