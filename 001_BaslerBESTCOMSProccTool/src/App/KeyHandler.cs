/*
 * Declares a key-event callback type with the Windows Forms KeyEventHandler signature.
 */
using System.Windows.Forms;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public delegate void KeyHandler(object sender, KeyEventArgs e);
}
