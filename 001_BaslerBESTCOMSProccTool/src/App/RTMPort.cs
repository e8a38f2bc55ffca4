/*
 * Wraps a block input for real-time monitoring. It tells listeners when an update changes the
 * assignment in the running configuration, and it reads the live value of whatever the input is
 * assigned to. Every UpdateAssignment overload ends in the four-argument form, which sends the
 * notification.
 */
using System;
using System.Linq;

using Basler.BESTCOMSPro.Communications;
using Basler.BESTCOMSPro.DataLibrary;
using Basler.BESTCOMSPro.Utilities;

using Basler.BESTCOMSPro.ccTool.Config;
using Basler.BESTCOMSPro.ccTool.Events;
using Basler.BESTCOMSPro.ccTool.Commands;

namespace Basler.BESTCOMSPro.ccTool.App
{

    public class RTMPort : BlockInput
    {
        internal RTMPort(BlockInput port, IDomain domain)
            : base(port, domain)
        {

        }

        /// <summary>
        /// Builds a new port on the same parent block, IO number and domain as b.
        /// </summary>
        internal RTMPort(RTMPort b)
            : base(b.ParentBlock, b.IONumber, b.GetDomain())
        {

        }

        internal event RTMAssignmentChangedHandler OnAssignmentChanged;

        /// <summary>
        /// The handler is copied to a local first, so an unsubscribe between the null check and the
        /// call cannot leave it null.
        /// </summary>
        protected void RaiseAssignmentChanged()
        {
            RTMAssignmentChangedHandler handler = OnAssignmentChanged;
            if (handler != null)
            {
                handler();
            }
        }

        public override bool UpdateAssignment(Assignment assignment, ConfigType config, bool ignoreWarnings, bool ignoreDynamicAssgnmtWarning)
        {
            bool updated = base.UpdateAssignment(assignment, config, ignoreWarnings, ignoreDynamicAssgnmtWarning);

            // Listeners hear only about running-configuration updates that the base reports as a
            // real change.
            if (updated && config == ConfigType.RunningConfig && _assignmentChanged)
            {
                RTMAssignmentChangedHandler handler = OnAssignmentChanged;
                if (handler != null)
                {
                    handler();
                }
            }

            return updated;
        }

        public override bool UpdateAssignment(Assignment assignment, ConfigType config, bool ignoreWarnings)
        {
            // Passes false for both flags; the given ignoreWarnings is not forwarded.
            return UpdateAssignment(assignment, config, false, false);
        }

        public override bool UpdateAssignment(Assignment assignment, ConfigType config)
        {
            return UpdateAssignment(assignment, config, false, false);
        }

        public override bool UpdateAssignment(Assignment assignment)
        {
            return UpdateAssignment(assignment, Context.Configuration);
        }

        /// <summary>
        /// A non-port assignment returns the running-configuration value directly. A port
        /// assignment looks up the observed port and switches it to the running configuration. It
        /// then builds a NumericValue using that port's data type and display bases together with
        /// this port's engineering units. If the observed port is missing, the result is null.
        /// </summary>
        public override NumericValue RamValue
        {
            get
            {
                NumericContext context = null;
                Assignment rtAssignment = null;
                EngineeringUnits eu = null;
                NumericValue runningValue = null;
                bool showEUs = Context.ShowEngineeringUnits;

                try
                {
                    rtAssignment = get_Assignment(ConfigType.RunningConfig, showEUs);

                    if (rtAssignment.Type != AssignmentType.Port)
                    {
                        return get_Value(ConfigType.RunningConfig);
                    }

                    // get the port being observed and get the data from the running buffer
                    IBlockIO observed = _domain.BlockList.GetBlock(rtAssignment.BlockName).GetPort(rtAssignment.PortNumber, rtAssignment.PortType);

                    if (observed == null)
                    {
                        return null;
                    }

                    ((BlockIO)observed).Context.Configuration = ConfigType.RunningConfig;

                    eu = get_EngineerUnits(ConfigType.RunningConfig);
                    context = new NumericContext(Context)
                    {
                        Configuration = ConfigType.RunningConfig,
                        DefaultBase = observed.DefaultDisplayBase,
                        DisplayBase = observed.DisplayBase,
                        EngUnits = eu,
                        ShowEngineeringUnits = showEUs
                    };

                    unsafe
                    {
                        runningValue = new NumericValue(&(pInner->leg.val), observed.DataType, context);
                    }
                }
                finally
                {
                    // Runs on every path, early returns included, and releases the assignment,
                    // context and units created here.
                    if (rtAssignment != null)
                        rtAssignment.Dispose();
                    if (context != null)
                        context.Dispose();
                    if (eu != null)
                        eu.Dispose();
                }

                return runningValue;
            }
        }
    }
}
