using System;
using System.Drawing;
using System.Windows.Forms;

namespace Basler.BESTCOMSPro.ccTool.Engine
{
    /// <summary>
    /// Controller > Set State (the native engine's CStateDlg): the controller states its radios
    /// offer, in their order, numbered as the document's state holds them (download mode 7,
    /// program stopped 2 ... program running, compare 6), the document's state chosen at first.
    /// </summary>
    internal static class StateDialog
    {
        private static readonly string[] Names = { "Download Mode", "Program Stopped", "Program Stopped - Watch",
            "Program Running", "Program Running - Modify", "Program Running - Compare" };
        private static readonly int[] States = { 7, 2, 3, 4, 5, 6 };

        /// <summary>The state chosen, 1 (connecting) when no radio is, as in the native dialog; -1 when cancelled.</summary>
        internal static int Choose(int current)
        {
            using (Form form = new Form { Text = "Set State", ClientSize = new Size(260, 200), FormBorderStyle = FormBorderStyle.FixedDialog,
                MinimizeBox = false, MaximizeBox = false, ShowInTaskbar = false, StartPosition = FormStartPosition.CenterParent })
            {
                RadioButton[] choices = new RadioButton[States.Length];
                for (int i = 0; i < States.Length; i++)
                    choices[i] = new RadioButton { Text = Names[i], Checked = States[i] == current, Location = new Point(12, 10 + 24 * i), AutoSize = true };
                Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(92, 164) };
                Button cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(174, 164) };
                form.Controls.AddRange(choices);
                form.Controls.AddRange(new Control[] { ok, cancel });
                form.AcceptButton = ok;
                form.CancelButton = cancel;
                if (form.ShowDialog() != DialogResult.OK) return -1;
                int index = Array.FindIndex(choices, c => c.Checked);
                return index < 0 ? 1 : States[index];
            }
        }
    }
}
