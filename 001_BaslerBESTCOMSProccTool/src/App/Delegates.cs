using System;
using System.Collections.Generic;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Handler raised when an assignment has to be confirmed
    /// </summary>
    /// <param name="sender">Object raising the event</param>
    /// <param name="args">Details of the assignment</param>
    public delegate void ConfirmAssignmentHandler(object sender, ConfirmAssignmentEventArgs args);

    /// <summary>
    /// Handler raised when data points have been added to monitor channels
    /// </summary>
    /// <param name="channelList">Channels that received the data points</param>
    public delegate void DataPointsAddedHandler(List<MonitorChannel> channelList);
}
