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

        // The shell's status bar shows the state as this object's text, by its own name: the
        // states' aliases share its value, and Enum.ToString may print any of them.
        public override string ToString() => System.Linq.Enumerable.ElementAtOrDefault(new[] { "NotConnected", "Unknown", "Unresolved", "Resolved",
            "Initialized", "ExecutingBlocks", "ExecutingApplication", "Boot" }, (int)_state) ?? _state.ToString();

    }
}
