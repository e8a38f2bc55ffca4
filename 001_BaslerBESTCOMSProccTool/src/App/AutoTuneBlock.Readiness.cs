using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.App.AutoTune;
namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>The rest of AutoTuneBlock: whether tuning can start.</summary>
    public sealed partial class AutoTuneBlock
    {
        /// <summary>
        /// Tuning starts only with the block assigned, its mode input present, a tuning task for
        /// the connection and the device executing; otherwise statusMessage says what is missing.
        /// </summary>
        private bool IsReady(AutoTuneMode mode, ref string statusMessage)
        {
            DeviceState state = ((Domain)_app).CurrentControllerState.State;
            if (!this.get_IsAssigned(ConfigType.RunningConfig) || _modeInput == null)
            {
                statusMessage = "The AutoTune block is not assigned.";
                return false;
            }
            if (_task == null)
            {
                statusMessage = "AutoTune is not available over this connection.";
                return false;
            }
            if (state != DeviceState.ExecutingApplication && state != DeviceState.ExecutingBlocks)
            {
                statusMessage = "The device is not executing its logic.";
                return false;
            }
            statusMessage = string.Empty;
            return true;
        }
    }
}
