using System;
using System.Globalization;
using System.Runtime.InteropServices;

using Basler.BESTCOMSPro.ccTool.Events;
using Basler.BESTCOMSPro.ccTool.Jobs;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Summary description for ACTViewUtils
    /// </summary>
    public partial class ACTViewUtils : Utilities.IObserver, IDisposable
    {
        #region Private Data

        private IDomain _domain = null;
        private bool _showEngUnits;
        private BlockList _blockList = null;
        private ContextFlags _context = null;
        private ReadSelectedPortsJob _task;
        private string _id;
        private bool _disposing = false;

        #endregion

        #region Constructor / Destructor

        /// <summary>
        /// Wraps one domain's logic diagram. Unless the domain is in config-file-only mode, it
        /// builds a refresh job, submits it to the domain's scheduler and attaches itself under a
        /// fresh ID. That way Notify can tell its own completions apart from those of other
        /// observers.
        /// </summary>
        internal ACTViewUtils(IDomain domain)
        {
            _domain = domain;

            // In config-file-only mode no job is created and _id stays null. Notify then never
            // matches and OnRefreshComplete never fires.
            if (!((Domain)_domain).ConfigFileOnly)
	        {
                _id = Guid.NewGuid().ToString();

                // _task is always null at this point in a new instance, so this check always
                // creates the job.
                if (_task == null)
                {
                    _task = new ReadSelectedPortsJob(_domain);
                }
                ((Domain)_domain).JobScheduler.SubmitJob(_task);

                // _task was set just above, so this second null check never creates a job here.
                // The attach goes to the same job that was submitted.
                if (_task == null)
                {
                    _task = new ReadSelectedPortsJob(_domain);
                }
                _task.Attach(this, _id);
	        }
        }

        #endregion

        #region Properties

        /// <summary>
        /// Created lazily, so callers always get a non-null ContextFlags until Close sets it back
        /// to null.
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
        /// Set a port's user description.
        /// </summary>
        /// <param name="config"></param>
        /// <param name="blockName"></param>
        /// <param name="portNumber"></param>
        /// <param name="portType"></param>
        /// <param name="value"></param>
        public virtual void SetUserDescription(ConfigType config, string blockName, int portNumber, PortType portType, string value)
        {
            // GetBlock and GetPort results are not null-checked. An unknown block name or port
            // fails here with a null reference rather than a clear error.
            GetBlock(blockName).GetPort(portNumber, portType).set_UserDescription(config, value);
        }

        /// <summary>
        /// Set a block's user description.
        /// </summary>
        /// <param name="config"></param>
        /// <param name="blockName"></param>
        /// <param name="value"></param>
        public virtual void SetUserDescription(ConfigType config, string blockName, string value)
        {
            GetBlock(blockName).set_UserDescription(config, value);
        }

        /// <summary>
        /// The block argument is not used. Only the port's description for the given configuration
        /// is changed.
        /// </summary>
        internal void SetUserDescription(ConfigType config, IBlock block, IBlockIO port, string value)
        {
            port.set_UserDescription(config, value);
        }

        internal void SetUserDescription(ConfigType config, IBlock block, string value)
        {
            block.set_UserDescription(config, value);
        }

        /// <summary>
        ///  Get the Task
        /// </summary>
        internal ReadSelectedPortsJob Task
        {
            get
            {
                if (_task == null)
                {
                    _task = new ReadSelectedPortsJob(_domain);
                }
                return _task;
            }
        }

        /// <summary>
        /// Get or set the ShowEngineeringUnits property in ACTViewUtils.
        /// </summary>
        public virtual bool ShowEngineeringUnits
        {
            get
            {
                if (_context == null)
                {
                    _context = new ContextFlags();
                }
                return _context.ShowEngineeringUnits;
            }
            set
            {
                if (_context == null)
                {
                    _context = new ContextFlags();
                }
                _context.ShowEngineeringUnits = value;
            }
        }

        /// <summary>
        /// Set or get the PropagateOutputDescriptions property
        /// </summary>
        public virtual bool PropagateOutputDescriptions
        {
            get
            {
                if (_context == null)
                {
                    _context = new ContextFlags();
                }

                return _context.PropagateOutputDescriptions;
            }
            set
            {
                if (_context == null)
                {
                    _context = new ContextFlags();
                }

                _context.PropagateOutputDescriptions = value;
            }
        }

        /// <summary>
        /// Gets the Blocklist
        /// </summary>
        public virtual BlockList BlockList
        {
            // The list is built once. On every access the current context is pushed back in, so a
            // context recreated after Close still reaches a cached list.
            get
            {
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

        #region Public Methods

        /// <summary>
        /// The connection is closed. ACTView Utils is not valid after calling close.
        /// </summary>
        public virtual void Close()
        {
            // Calling Close twice does nothing more, because each field is checked and then
            // nulled.
            ReadSelectedPortsJob job = _task;
            if (job != null)
            {
                job.Detach(this, _id);
                _task.Enabled = false;
                IDisposable disposable = _task;
                if (disposable != null)
                {
                    disposable.Dispose();
                }
                _task = null;
            }

            BlockList list = _blockList;
            if (list != null)
            {
                ((IDisposable)list).Dispose();
                _blockList = null;
            }


            ContextFlags context = _context;
            if (context != null)
            {
                IDisposable disposable = context as IDisposable;
                if (disposable != null)
                {
                    disposable.Dispose();
                }
                _context = null;
            }

            string.IsNullOrEmpty(_id);

            _domain = null;
        }

        /// <summary>
        /// Gets a Block by number.
        /// </summary>
        /// <param name="blockNumber">The block's block number</param>
        /// <returns>The block</returns>
        public virtual IBlock GetBlock(int blockNumber)
        {
            return BlockList.GetBlock(blockNumber);
        }

        /// <summary>
        /// Gets a Block by name.
        /// </summary>
        /// <param name="blockName">The name of the block</param>
        /// <returns>The block</returns>
        public virtual IBlock GetBlock(string blockName)
        {
            return BlockList.GetBlock(blockName);
        }

        /// <summary>
        /// Gets any BlockIO by number.
        /// </summary>
        /// <param name="blockNumber"></param>
        /// <param name="portNumber"></param>
        /// <param name="portType"></param>
        /// <returns></returns>
        public virtual IBlockIO GetPort(int blockNumber, int portNumber, PortType portType)
        {
            switch (portType)
            {
                case PortType.Input:

                    return GetInput(blockNumber, portNumber);

                case PortType.Output:

                    return GetOutput(blockNumber, portNumber);

                case PortType.Parameter:

                    return GetParameter(blockNumber, portNumber);

            }
            return null;
        }

        /// <summary>
        /// Gets any BlockIO by name.
        /// </summary>
        /// <param name="blockNumber"></param>
        /// <param name="portName"></param>
        /// <param name="portType"></param>
        /// <returns></returns>
        public virtual IBlockIO GetPort(int blockNumber, string portName, PortType portType)
        {
            switch (portType)
            {
                case PortType.Input:

                    return GetInput(blockNumber, portName);

                case PortType.Output:

                    return GetOutput(blockNumber, portName);

                case PortType.Parameter:

                    return GetParameter(blockNumber, portName);

            }
            return null;
        }

        /// <summary>
        /// Gets any BlockIO by number.
        /// </summary>
        /// <param name="blockName"></param>
        /// <param name="portNumber"></param>
        /// <param name="portType"></param>
        /// <returns></returns>
        public virtual IBlockIO GetPort(string blockName, int portNumber, PortType portType)
        {
            switch (portType)
            {
                case PortType.Input:

                    return GetInput(blockName, portNumber);

                case PortType.Output:

                    return GetOutput(blockName, portNumber);

                case PortType.Parameter:

                    return GetParameter(blockName, portNumber);

            }
            return null;
        }

        /// <summary>
        /// Gets any Blockio by name.
        /// </summary>
        /// <param name="blockName"></param>
        /// <param name="portName"></param>
        /// <param name="portType"></param>
        /// <returns></returns>
        public virtual IBlockIO GetPort(string blockName, string portName, PortType portType)
        {
            switch (portType)
            {
                case PortType.Input:

                    return GetInput(blockName, portName);

                case PortType.Output:

                    return GetOutput(blockName, portName);

                case PortType.Parameter:

                    return GetParameter(blockName, portName);

            }
            return null;
        }

        /// <summary>
        /// Gets an input by number.
        /// </summary>
        /// <param name="blockNumber"></param>
        /// <param name="inputNumber"></param>
        /// <returns></returns>
        public virtual IBlockIO GetInput(int blockNumber, int inputNumber)
        {
            return GetBlock(blockNumber).GetInput(inputNumber);
        }

        /// <summary>
        /// Gets an input by name.
        /// </summary>
        /// <param name="blockNumber"></param>
        /// <param name="inputName"></param>
        /// <returns></returns>
        public virtual IBlockIO GetInput(int blockNumber, string inputName)
        {
            return GetBlock(blockNumber).GetInput(inputName);
        }

        /// <summary>
        /// Gets an input by number.
        /// </summary>
        /// <param name="blockName"></param>
        /// <param name="inputNumber"></param>
        /// <returns></returns>
        public virtual IBlockIO GetInput(string blockName, int inputNumber)
        {
            return GetBlock(blockName).GetInput(inputNumber);
        }

        /// <summary>
        /// Gets an input by name.
        /// </summary>
        /// <param name="blockName"></param>
        /// <param name="inputName"></param>
        /// <returns></returns>
        public virtual IBlockIO GetInput(string blockName, string inputName)
        {
            return GetBlock(blockName).GetInput(inputName);
        }

        /// <summary>
        /// Gets a parameter by number.
        /// </summary>
        /// <param name="blockNumber"></param>
        /// <param name="paramNumber"></param>
        /// <returns></returns>
        public virtual IBlockIO GetParameter(int blockNumber, int paramNumber)
        {
            return GetBlock(blockNumber).GetParameter(paramNumber);
        }

        /// <summary>
        /// Gets a parameter by name.
        /// </summary>
        /// <param name="blockNumber"></param>
        /// <param name="paramName"></param>
        /// <returns></returns>
        public virtual IBlockIO GetParameter(int blockNumber, string paramName)
        {
            return GetBlock(blockNumber).GetParameter(paramName);
        }

        /// <summary>
        /// Gets a Parameter by number.
        /// </summary>
        /// <param name="blockName"></param>
        /// <param name="paramNumber"></param>
        /// <returns></returns>
        public virtual IBlockIO GetParameter(string blockName, int paramNumber)
        {
            return GetBlock(blockName).GetParameter(paramNumber);
        }

        /// <summary>
        /// Gets a Parameter by name.
        /// </summary>
        /// <param name="blockName"></param>
        /// <param name="paramName"></param>
        /// <returns></returns>
        public virtual IBlockIO GetParameter(string blockName, string paramName)
        {
            return GetBlock(blockName).GetParameter(paramName);
        }

        /// <summary>
        /// Gets an Output by number.
        /// </summary>
        /// <param name="blockNumber"></param>
        /// <param name="outputNumber"></param>
        /// <returns></returns>
        public virtual IBlockIO GetOutput(int blockNumber, int outputNumber)
        {
            return GetBlock(blockNumber).GetOutput(outputNumber);
        }

        /// <summary>
        /// Gets an Output by name.
        /// </summary>
        /// <param name="blockNumber"></param>
        /// <param name="outputName"></param>
        /// <returns></returns>
        public virtual IBlockIO GetOutput(int blockNumber, string outputName)
        {
            return GetBlock(blockNumber).GetOutput(outputName);
        }

        /// <summary>
        /// Gets an Output by number.
        /// </summary>
        /// <param name="blockName"></param>
        /// <param name="outputNumber"></param>
        /// <returns></returns>
        public virtual IBlockIO GetOutput(string blockName, int outputNumber)
        {
            return GetBlock(blockName).GetOutput(outputNumber);
        }

        /// <summary>
        /// Gets an Output by name.
        /// </summary>
        /// <param name="blockName"></param>
        /// <param name="outputName"></param>
        /// <returns></returns>
        public virtual IBlockIO GetOutput(string blockName, string outputName)
        {
            return GetBlock(blockName).GetOutput(outputName);
        }

        /// <summary>
        /// Copy the input assignment
        /// </summary>
        /// <param name="blockName"></param>
        /// <param name="portNumber"></param>
        /// <param name="source"></param>
        /// <param name="destination"></param>
        [return: MarshalAs(UnmanagedType.Bool)]
        public virtual bool CopyInputAssignment(string blockName, int portNumber, ConfigType source, ConfigType destination)
        {
            return CopyAssignment(blockName, portNumber, source, destination);
        }

        /// <summary>
        /// Copy the parameter assignment
        /// </summary>
        /// <param name="blockName"></param>
        /// <param name="portNumber"></param>
        /// <param name="source"></param>
        /// <param name="destination"></param>
        [return: MarshalAs(UnmanagedType.Bool)]
        public virtual bool CopyParameterAssignment(string blockName, int portNumber, ConfigType source, ConfigType destination)
        {
            return CopyAssignment(blockName, portNumber, source, destination);
        }

        /// <summary>
        /// Turn the ram refresh ON or OFF for an input or parameter.
        /// </summary>
        /// <param name="blockName">Block Name</param>
        /// <param name="portNumber">Port Number</param>
        /// <param name="portType">Input or Parameter</param>
        /// <param name="state">True = turn on, False = turn off</param>
        public virtual void SetRamRefreshState(string blockName, int portNumber, PortType portType, [MarshalAs(UnmanagedType.Bool)] bool state)
        {
            GetPort(blockName, portNumber, portType).RamValueRefreshState = state;
            if (state)
            {
                if (_task == null)
                {
                    _task = new ReadSelectedPortsJob(_domain);
                }
                _task.AddPort(blockName, portNumber, portType);
            }
            else
            {
                if (_task == null)
                {
                    _task = new ReadSelectedPortsJob(_domain);
                }
                _task.RemovePort(blockName, portNumber, portType);
            }
        }

        /// <summary>
        /// Used to turn the ram refresh ON or OFF for an input or parameter.
        /// </summary>
        public virtual void SetRamRefreshState(string blockName, int portNumber, string portType, [MarshalAs(UnmanagedType.Bool)] bool state)
        {
            PortType portTypeEnum = new PortType();

            if (portType.ToUpper(CultureInfo.InvariantCulture) == PortType.Input.ToString().ToUpper(CultureInfo.InvariantCulture))
            {
                portTypeEnum = PortType.Input;
            }
            else if (portType.ToUpper(CultureInfo.InvariantCulture) == PortType.Output.ToString().ToUpper(CultureInfo.InvariantCulture))
            {
                portTypeEnum = PortType.Output;
            }
            else if (portType.ToUpper(CultureInfo.InvariantCulture) == PortType.Parameter.ToString().ToUpper(CultureInfo.InvariantCulture))
            {
                portTypeEnum = PortType.Parameter;
            }

            SetRamRefreshState(blockName, portNumber, portTypeEnum, state);
        }

        /// <summary>
        /// Enables or disables the refreshing for all registered points.
        /// </summary>
        public void SetRamRefreshEnabled([MarshalAs(UnmanagedType.Bool)] bool enable)
        {
            if (_task == null)
            {
                _task = new ReadSelectedPortsJob(_domain);
            }
            _task.Enabled = enable;
        }

        /// <summary>
        /// Raised when the task has completed a run.
        /// </summary>
        public virtual event TaskCompletedHandler OnRefreshComplete;

        /// <summary>
        /// Raises OnRefreshComplete event.
        /// </summary>
        protected virtual void raise_OnRefreshComplete(string taskID)
        {
            TaskCompletedHandler handler = OnRefreshComplete;
            if (handler != null)
            {
                handler(taskID);
            }
        }

        /// <summary>
        /// Forces all ram values for the specified ports to be refreshed immediately.
        /// Not applicable in config file mode.
        /// </summary>
        public void RefreshSelectedPorts()
        {
            if (((Domain)_domain).ConfigFileOnly == false)
            {
                if (_task == null)
                {
                    _task = new ReadSelectedPortsJob(_domain);
                }
                _task.RunOnce();
            }
        }

        /// <summary>
        /// Forces all ram values refreshed for all ports immediately. 
        /// Does not wait for the SelectedPortsRefresh task to run.
        /// </summary>
        public void RefreshAllPorts()
        {
            if (((Domain)_domain).ConfigFileOnly == false)
            {
                ((Domain)_domain).RamRefreshTask.RunOnceAndWait();
            }
        }

        #endregion

        #region Properties

        public virtual string ID
        {
            get
            {
                return _id;
            }
        }

        #endregion

        #region Interface

        /// <summary>
        /// Notifications are filtered by this instance's ID and suppressed once disposal has
        /// started. A null context would throw here.
        /// </summary>
        public virtual void Notify(object context)
        {
            if (_disposing == false && context.ToString() == _id)
            {
                raise_OnRefreshComplete(context.ToString());
            }
        }

        #endregion

        #region Private Methods

        /// <summary>
        /// Copies the source configuration's assignment into the destination. A null source
        /// assignment counts as success and copies nothing.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Bool)]
        private bool CopyAssignment(string blockName, int portNumber, ConfigType source, ConfigType destination)
        {
            IBlock block = GetBlock(blockName);
            BlockInput input = (BlockInput)GetInput(blockName, portNumber);
            Assignment assignment = input.get_Assignment(source);
            bool updated = true;

            unsafe
            {
                if (assignment != null)
                {
                    // Before Config2 takes the assignment, the loaded document's active version is
                    // checked. Port assignments need version 3 or higher, other types need version
                    // 2 or higher. A lower version shows native message 892 and returns false
                    // without changing anything.
                    if (destination == ConfigType.Config2)
                    {
                        if (assignment.Type == AssignmentType.Port)
                        {
                            CFCAdminDoc* pDoc = _domain.GetDocument();
                            if (pDoc->activeVersion < 3u)
                            {
                                NativeMethods.AfxMessageBox(892u, 48u, unchecked((uint)(-1)));
                                return false;
                            }
                        }
                        else
                        {
                            CFCAdminDoc* pDoc = _domain.GetDocument();
                            if (pDoc->activeVersion < 2u)
                            {
                                NativeMethods.AfxMessageBox(892u, 48u, unchecked((uint)(-1)));
                                return false;
                            }
                        }
                    }

                    updated = input.UpdateAssignment(assignment, destination);
                }
            }
            return updated;
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Both branches behave the same. _disposing is set before Close so that a late Notify
        /// raises no event.
        /// </summary>
        protected virtual void Dispose([MarshalAs(UnmanagedType.Bool)] bool disposing)
        {
            if (disposing)
            {
                _disposing = true;
                Close();
            }
            else
            {
                _disposing = true;
                Close();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
