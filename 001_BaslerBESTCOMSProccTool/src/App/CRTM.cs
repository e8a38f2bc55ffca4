/*
 * Declares a parameterless, void callback type signalling that an RTM assignment changed.
 */
using Basler.BESTCOMSPro.ccTool.Events;
using System.Windows.Forms;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public delegate void RTMAssignmentChangedHandler();
}
