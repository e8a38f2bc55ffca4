using Basler.BESTCOMSPro.Communications;


namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Holds a DeviceState snapshot captured at construction; it does not track later changes.
    /// </summary>
    public class ControllerState
    {
        DeviceState _state;

        public ControllerState(DeviceState state)
        {
            _state = state;
        }

        public DeviceState State => _state;

    }
}
