// Stand-in for the outside Basler.SparkleDotNET updater: a plain replacement written from the
// shell's calls. There is no update feed here, so a check always finds no update and says so.
using System;
using System.Windows.Forms;

namespace Basler.SparkleDotNET
{
    public class SUUpdater
    {
        static readonly SUUpdater shared = new SUUpdater();

        public static SUUpdater SharedUpdater() { return shared; }

        /// <summary>Called when an internal (pre-release) update is found.</summary>
        public Action IntUpdateFoundDelegate { get; set; }

        /// <summary>Whether the program looks for updates by itself.</summary>
        public bool AutomaticallyChecksForUpdates { get; set; }

        /// <summary>Looks for an update; with no feed none is found, and the user is told so.</summary>
        public void CheckForUpdates()
        {
            MessageBox.Show("No update is available.", "Check for Updates", MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        /// <summary>Lets the user choose whether updates are looked for automatically.</summary>
        public void UpdateUserSettings()
        {
            AutomaticallyChecksForUpdates = MessageBox.Show("Check for updates automatically?", "Update Settings",
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes;
        }
    }
}
