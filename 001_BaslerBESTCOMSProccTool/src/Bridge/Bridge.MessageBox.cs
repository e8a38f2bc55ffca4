using System.Windows.Forms;
using Basler.BESTCOMSPro.ccTool.Events;

namespace Basler.BESTCOMSPro.ccTool.Bridge
{
    /// <summary>The rest of Bridge: the engine's message boxes, shown through the plug-in.</summary>
    public partial class Bridge
    {
        /// <summary>
        /// Shows message number stringID of the engine's string table. The table was the native
        /// engine's and is not in the repo, so the number is shown.
        /// </summary>
        public DlgResult ShowMessageBox(int stringID, uint nType, int helpContext)
        {
            MessageBoxEventArgs args = new MessageBoxEventArgs(string.Format("Message {0}", stringID), (MessageBoxButtons)(nType & 0xF));
            ShowMessageBoxHandler handler = OnShowMessageBox;
            if (handler == null) return DlgResult.IDOK;
            handler(args);
            return ConvertDialogResult(args.Result);
        }
    }
}
