/*
 * Declares a mouse-event callback type with the Windows Forms MouseEventHandler signature.
 */
using System.Windows.Forms;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public delegate void MouseHandler(object sender, MouseEventArgs e);
}
