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

        // The shell's status bar shows the state as this object's text.
        public override string ToString() => _state.ToString();

    }
}
