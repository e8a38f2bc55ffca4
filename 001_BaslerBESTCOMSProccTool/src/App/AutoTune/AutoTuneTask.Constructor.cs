using System.Collections.Generic;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.Utilities.Events;
using Basler.BESTCOMSPro.ccTool.Events;

namespace Basler.BESTCOMSPro.ccTool.App.AutoTune
{
    /// <summary>The rest of AutoTuneTask: setting up its worker over the device's autotune header.</summary>
    public sealed partial class AutoTuneTask
    {
        internal AutoTuneTask(IDomain domain, IBlock block)
        {
            _domain = domain;
            _block = block;
            _lock = new object();
            _contextList = new List<object>();
            int start, end;
            Domain.FindTable(domain, AUTO_HDR, out start, out end);
            _arguments = new TaskArguments(domain, block, start, end, this);
            AutoTuneWorker worker = new AutoTuneWorker(_arguments);
            _worker = worker;
            _manager = new AsyncManager<TaskProgress, bool>("AutoTuneTask", worker);
            _manager.WorkerProgress += WorkerProgress;
            _manager.WorkerDone += WorkerComplete;
            _isAssigned = block.get_IsAssigned(ConfigType.RunningConfig);
            _currentState = ((Domain)domain).CurrentControllerState.State;
            ((Domain)_domain).OnStateChange += new StateChangeHandler(OnStateChanged);
            ((Domain)_domain).OnAssignmentChanged += new AssignmentChangedHandler(OnAssignmentChanged);
            // A block made while the device already runs sees no state change: its worker starts now (as RTMTask's).
            StartTask();
        }
    }
}
