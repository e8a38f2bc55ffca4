namespace Basler.BESTCOMSPro.ccTool.App.AlarmsTask
{
    /// <summary>
    /// Class to pass arguments to incite task events
    /// </summary>
    internal class TaskArguments
    {
        private IDomain _domain;
        private int _headerStartAddress;    // Device start of Active Alarms header
        private int _headerEndAddress;      // Device end of Active Alarms header
        private int _stateTableAddress;     // Device start address of state table

        /// <summary>
        /// The values are stored exactly as given. No check is made that the start address is
        /// before the end address.
        /// </summary>
        internal TaskArguments(IDomain domain, int headerStartAddress, int headerEndAddress, int stateTableAddress)
        {
            _domain = domain;
            _headerStartAddress = headerStartAddress;
            _headerEndAddress = headerEndAddress;
            _stateTableAddress = stateTableAddress;
        }

        internal IDomain GetDomain()
        {
            return _domain;
        }

        internal int HeaderStartAddress
        {
            get { return _headerStartAddress; }
        }

        internal int HeaderEndAddress
        {
            get { return _headerEndAddress; }
        }

        internal int StateTableAddress
        {
            get { return _stateTableAddress; }
        }
    }
}
