/*
 * Gives access to a device's program blocks and their execution settings through one cached
 * BlockList and one ContextFlags, whose Configuration chooses which configuration the list serves.
 * Each accessor creates the context on first use. The indexer then sets the requested
 * configuration and the BlockList property sets Any, and both hand out the same list, so the
 * configuration seen later is whatever the last access chose. Construction works out the tint
 * period and the maximum execution slice from the product or saved settings, and saves the slice
 * back through MaxSliceTime. Row indexes and editability are read from the native block and
 * document through pointers.
 */
using System;
using System.Linq;

using Basler.ConfigSettings;
using Basler.TracerX;
using Basler.BESTCOMSPro.DataLibrary;
using Basler.BESTCOMSPro.ccTool.App;
using Basler.BESTCOMSPro.Utilities;


namespace Basler.BESTCOMSPro.ccTool.App
{
    public partial class ExeViewUtils : IDisposable
    {
        #region Public functions and properties

        /// <summary>
        /// Goes through the BlockList property, so the lookup runs with the shared configuration
        /// reset to Any.
        /// </summary>
        public IBlock GetBlock(string blockName)
        {
            return BlockList.GetBlock(blockName);
        }

        /// <summary>
        /// Goes through the indexer, which switches the shared context to config before the lookup.
        /// </summary>
        internal IBlock GetBlock(ConfigType config, string blockName)
        {
            return this[config].GetBlock(blockName);
        }

        #endregion

        #region Internal accessible members
        /// <summary>
        /// Created on first read, so callers never get null, and it is the same object the cached
        /// block list is given.
        /// </summary>
        internal ContextFlags Context
        {
            get
            {
                if (_context == null)
                {
                    _context = new ContextFlags();
                }
                return _context;
            }
        }
        /// <summary>
        /// Does nothing when the block isn't found in the given configuration; otherwise it writes
        /// rowIndex into the native block for that configuration, looking the block up again
        /// through the indexer.
        /// </summary>
        internal unsafe void SetBlockRowIndex(ConfigType config, string blockName, int rowIndex)
        {
            if (this[config].GetBlock(blockName) != null)
            {
                CheckExecution.SetBlockRowIndex(((Block)this[config].GetBlock(blockName)).WrappedBlock,
                    (ConfigurationTypeLegacy)config, rowIndex);
            }
        }

        #endregion

        #region Constructors
        /// <summary>
        /// Sets the configuration before Initialize, so the context exists from the start.
        /// </summary>
        internal ExeViewUtils(IDomain app, ConfigType config)
        {
            _domain = app;
            // Initial value only: both branches of Initialize replace it by assigning
            // MaxSliceTime.
            _maxSliceTime = 580;
            if (_context == null)
            {
                _context = new ContextFlags();
            }
            _context.Configuration = config;
            Initialize();
        }

        /// <summary>
        /// Leaves the context unset; the first accessor that needs it creates one with its default
        /// configuration.
        /// </summary>
        internal ExeViewUtils(IDomain app)
        {
            _domain = app;
            _maxSliceTime = 580;
            Initialize();
        }

        /// <summary>
        /// Picks the tint period first and then the slice limit, because the non-legacy slice is
        /// computed from _tintRate.
        /// </summary>
        private void Initialize()
        {
            //Get the Tint rate from the product and if it is not valid use the default setting
            TimeSpan DEFAULT_TINT_RATE = TimeSpan.FromTicks(Convert.ToInt64(10240.0));
            _tintRate = DEFAULT_TINT_RATE;
            TimeSpan tintRate;
            // The product's period is used unless it rounds to zero whole milliseconds, that is
            // below about half a millisecond. In that case the TINTusec user setting is read as
            // microseconds: 1024 becomes 1024 / 1000 * 10000 = 10240 ticks, or 1.024 ms.
            if (Convert.ToInt32(((Domain)_domain).ProductInfo.TintRate.TotalMilliseconds) == 0)
            {
                //Get TINT from app.config 
                tintRate = TimeSpan.FromTicks(Convert.ToInt64(Convert.ToDouble(UserSettings.Get().Core.TINTusec) / 1000.0 * 10000.0));               
                _tintRate = tintRate;
            }
            else
            {
                tintRate = ((Domain)_domain).ProductInfo.TintRate;
                _tintRate = tintRate;
            }

            //Get the max exe slice from app.config or database according to whether the device is legacy or not
            if (((Domain)_domain).ProductInfo.IsLegacyDevice())
            {
                string sliceString;
                int oldMaxSliceTimeMs;

                // Default number of milliseconds
                sliceString = AppDatabase.ReadSettingShared(AppSettingsEnum.DevelopmentExeBlockMaxSlice,
                580.ToString());
                oldMaxSliceTimeMs = 580;
                // Legacy devices keep the limit directly in milliseconds. It is read as text from
                // the shared setting, with 580 passed as the default.
                int.TryParse(sliceString, out oldMaxSliceTimeMs);
                MaxSliceTime = oldMaxSliceTimeMs;
            }
            else
            {
                // Default exe block percentage
                string exePercentageString = AppDatabase.ReadSettingShared(AppSettingsEnum.DevelopmentExeBlockPercentage,
                       DEFAULT_EXE_PERCENT.ToString());
                int oldExePercent = DEFAULT_EXE_PERCENT;
                int.TryParse(exePercentageString, out oldExePercent);
                // Non-legacy devices keep a percentage of the tint period. With 1.024 ms and 85:
                // 1.024 * 1000 * 85 / 100 = 870.4, rounded to 870. Assigning the property also
                // saves the setting, so 870 is stored again as 85.
                MaxSliceTime = Convert.ToInt32(_tintRate.TotalMilliseconds * 1000.0 * oldExePercent / 100.0);
            }
        }

        #endregion
        #region IDisposable Members
        private static int DEFAULT_EXE_PERCENT = 85;
        private IDomain _domain;
        private BlockList _blockList;
        private ContextFlags _context;
        private int _maxSliceTime;
        private TimeSpan _tintRate;

        /// <summary>
        /// Only the cached block list is released; the domain and the context are not disposed
        /// here.
        /// </summary>
        protected virtual void Dispose(bool freeDisposableResources)
        {
            if (freeDisposableResources)
            {
                if (_blockList != null)
                    _blockList.Dispose();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion

        #region Indexer

        /// <summary>
        /// Overwrites the shared configuration with config and reuses one BlockList for every
        /// configuration. The list is created on first access and handed the context again on every
        /// access.
        /// </summary>
        public BlockList this[ConfigType config]
        {
            get
            {
                if (_context == null)
                {
                    _context = new ContextFlags();
                }
                _context.Configuration = config;
                if (_blockList == null)
                {
                    if (_context == null)
                    {
                        _context = new ContextFlags();
                    }
                    _blockList = new BlockList(_domain, _context);
                }
                if (_context == null)
                {
                    _context = new ContextFlags();
                }
                _blockList.SetContext(_context);

                return _blockList;
            }
        }
        #endregion

        #region Public Properties
        /// <summary>
        /// Property that points to the Current Configuration or Operational system block list
        /// </summary>
        public BlockList BlockList
        {
            get
            {
                if (_context == null)
                {
                    _context = new ContextFlags();
                }
                // Unlike the indexer, this always switches the shared context to Any, so reading
                // it undoes any configuration chosen earlier.
                _context.Configuration = ConfigType.Any;
                if (_blockList == null)
                {
                    if (_context == null)
                    {
                        _context = new ContextFlags();
                    }
                    _blockList = new BlockList(_domain, _context);
                }
                if (_context == null)
                {
                    _context = new ContextFlags();
                }
                _blockList.SetContext(_context);

                return _blockList;
            }
        }

        /// <summary>
        /// Reads and writes the same context the block list uses; the indexer and BlockList
        /// overwrite this value on each access.
        /// </summary>
        public ConfigType Configuration
        {
            get
            {
                if (_context == null)
                {
                    _context = new ContextFlags();
                }
                return _context.Configuration;
            }
            set
            {
                if (_context == null)
                {
                    _context = new ContextFlags();
                }
                _context.Configuration = value;
            }
        }

        public int MaxSliceTime
        {
            get
            {
                return _maxSliceTime;
            }
            // Stores the value in milliseconds for legacy devices and as a percentage of the tint
            // period otherwise. The percentage is rounded to the nearest whole number, so 870 with
            // a 1024 period stores 85.
            set
            {
                if (((Domain)_domain).ProductInfo.IsLegacyDevice()) 
                {
                    AppDatabase.UpdateOrInsertAppSettingShared(
                        AppSettingsEnum.DevelopmentExeBlockMaxSlice, value.ToString());
                }
                else
                {
                    //For more powerful classes of devices the execution block milliseconds
                    int slicePeriodMs = Convert.ToInt32(_tintRate.TotalMilliseconds * 1000);
                    // Divides by the period scaled by 1000, so the value is read in the same unit
                    // Initialize produces.
                    int sliceActual = Convert.ToInt32((value * 100.0) / slicePeriodMs);
                    AppDatabase.UpdateOrInsertAppSettingShared(
                        AppSettingsEnum.DevelopmentExeBlockPercentage, sliceActual.ToString());
                
                }
                // The cached value is updated only after the setting is saved, so an exception
                // while saving leaves the old value in place.
                _maxSliceTime = value;
            }
        }

        public bool IsEditable(ConfigType config)
        {
            // Active is always editable. Inactive is editable only while the device state is
            // Resolved and the native document's edit state has reached ECCS_start_new or beyond.
            // Any other configuration returns false.
            switch (config)
            {
                case ConfigType.Active:
                    {
                        return true;
                    }
                case ConfigType.Inactive:
                    {
                        unsafe
                        {
                            CFCAdminDoc* theDoc = _domain.GetDocument();
                            if ((((Domain)_domain).CurrentControllerState.State == DeviceState.Resolved) 
                                    && (theDoc->m_nEditCCState >= EditCCState.ECCS_start_new))
                            {
                                return true;
                            }
                            return false;
                        }
                        
                    }
            }
            return false;
        }
        #endregion

        public int GetBlockRowIndex(ConfigType config, string blockName)
        {
            int rowIndex;

            unsafe
            {
                // Looks the block up through the indexer, so the shared context switches to
                // config.
                CProgramBlock* block = ((Block)this[config].GetBlock(blockName)).WrappedBlock;
                
                rowIndex = CheckExecution.GetBlockRowIndex(block, (ConfigurationTypeLegacy)config);
                // if no rowindex set, use the default row index and store it
                if (rowIndex < 0)    
                {
                    rowIndex = 999;
                    CheckExecution.SetBlockRowIndex(block, (ConfigurationTypeLegacy)config, 999);
                }
            }

            return rowIndex;
        }

        public void SetExecutionSlot(ConfigType config, string blockName, int slotNumber)
        {
            // The slot is changed only when IsEditable allows the configuration; otherwise the
            // call does nothing.
            if (IsEditable(config))
            {
                BlockList.GetBlock(blockName).SetExecutionSlot(config, slotNumber);
            }
        }

        /// <summary>
        /// Sets the executions per cycle for a block
        /// </summary>
        public void SetExecutionsPerCycle(ConfigType config, string blockName, int slotNumber, int executionsPerCycle)
        {
            // No editability check is made here. The lookup goes through BlockList, which resets
            // the shared context to Any, so config reaches the block only as an argument.
            BlockList.GetBlock(blockName).SetExecutionsPerCycle(config,executionsPerCycle, slotNumber);
        }
    }
}
