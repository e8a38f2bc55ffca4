/*
 * Wraps a real-time monitor program block and sorts its inputs by name into data channels, an
 * enable input, a signal-count input and a rate input. Each input is wrapped as an RTM port, and
 * the wrappers' assignment changes are re-raised as OnRtmAssignmentChanged. Start and Stop turn
 * monitoring on and off by writing the signal count and the enable input's logic value, while
 * Enabled and NumberSignals read these back for the worker. Polling is delegated to an RTMTask,
 * created only for Ethernet and USB connection methods; Attach, Detach and GetNextBuffer forward
 * to it and do nothing without one.
 */
using System;
using System.Collections.Generic;
using System.Runtime.ExceptionServices;

using Basler.BESTCOMSPro.Communications;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.App.RTM;
using Basler.ConfigSettings;

namespace Basler.BESTCOMSPro.ccTool.App {
	public sealed class RTMBlock : Block {
		#region Constants

		/// <summary>
		/// Data channels match RTM_DATA as a prefix and the rate input matches _RATE as a suffix;
		/// the other names must match exactly. All comparisons ignore case.
		/// </summary>
		static string RTM_HDR = "RTM_HDR";
		static string RTM_CHANNEL_NAME = "RTM_DATA";
		static string RTM_ENABLE = "RTM_ENABLE";
		static string RTM_NSIGNALS = "RTM_NSIGNALS";
		static string RTM_RATE = "_RATE";

		#endregion

		#region Private

		private int RtmHdrAddress;
		private Boolean isAssigned = false;
		/// <summary>
		/// Wrappers for each data-channel input, in input-list order; their count is _maxChannels.
		/// </summary>
		private List<RTMChannel> _channels = new List<RTMChannel>();
		private RTMPort _enableInput = null;
		private RTMPort _numberSignals = null;
		private RTMPort _rateInput = null;

		private DeviceState _currentState;

		/// <summary>
		/// Copies of the channels, made on the first Start and reset on every Start; only Cleanup
		/// releases them.
		/// </summary>
		private List<RTMChannel> _currentBuffer = null;
		/// <summary>
		/// Stays null for connection methods that get no polling task.
		/// </summary>
		private RTMTask _task = null;

		private int _maxChannels;

		#endregion

		#region Public

		/// <summary>
		/// Resets the copy buffers. If the enable input is assigned, it first writes the count of
		/// enabled channels to NumberSignals and then drives the enable input true.
		/// </summary>
		public void Start() {
			if (_currentBuffer == null) {
				_currentBuffer = new List<RTMChannel>();
				foreach (RTMChannel ch in _channels) {
					_currentBuffer.Add(new RTMChannel(ch));
				}
			}
			foreach (RTMChannel ch in _currentBuffer) {
				ch.Reset();
			}

			if (_enableInput != null && ((BlockInput)_enableInput).IsAssigned(ConfigType.Default)) {
				int enabledCount = 0;
				foreach (RTMChannel ch in _channels) {
					if (ch.Enabled) {
						enabledCount++;
					}
				}
				NumberSignals = enabledCount;

				_enableInput.AssignLogicTrue(ConfigType.Default);
			}
		}

		/// <summary>
		/// Drives the enable input false, only when it is assigned.
		/// </summary>
		public void Stop() {
			if (_enableInput != null && ((BlockInput)_enableInput).IsAssigned(ConfigType.Default)) {
				_enableInput.AssignLogicFalse(ConfigType.Default);
			}
		}

		public Boolean IsRunning {
			get { return Enabled; }
		}

		/// <summary>
		/// Zero when the block is unassigned or has no rate input; otherwise the rate input's
		/// current value, read as milliseconds.
		/// </summary>
		public ValueType Rate {
			get {
				ValueType val = TimeSpan.FromSeconds(0);
				if (get_IsAssigned(ConfigType.Default)) {
					if (_rateInput != null) {
						val = TimeSpan.FromMilliseconds(_rateInput.GetCurrentValue(ConfigType.Default).IntegerValue);
					}
				}
				return val;
			}
			set {
				// Written like NumberSignals: the rate input's assignment (milliseconds), only when
				// the block is assigned and the value differs (ECM2's real-time monitor sets it).
				if (get_IsAssigned(ConfigType.Default) && _rateInput != null) {
					try {
						Assignment asg = _rateInput.get_Assignment(ConfigType.Default);
						// The int cast drops fractional milliseconds, so 250.7 ms writes 250.
						int milliseconds = (int)((TimeSpan)value).TotalMilliseconds;
						if (asg != null && asg.Value.IntegerValue != milliseconds) {
							asg.Update(milliseconds.ToString(), _rateInput.DisplayBase);
							_rateInput.UpdateAssignment(asg, ConfigType.Default);
						}
					} catch (AssignmentException ae) {
						Utils.AddExceptionToEventsLog(ae, true);
					}
				}
			}
		}

		public List<RTMChannel> Channels {
			get { return _channels; }
		}

		public void Attach(object context) {
			_task?.Attach(context);
		}

		public void Detach(object context) {
			_task?.Detach(context);
		}

		public List<RTMChannel> GetNextBuffer() {
			if (_task != null) {
				return _task.GetNextBuffer();
			}
			return null;
		}

		#endregion

		#region Override Functions

		/// <summary>
		/// Looks the input up by number in the base block, then looks it up again by name so the
		/// RTM wrapper is returned when one exists.
		/// </summary>
		public sealed override IBlockIO FindInput(int inputNumber) {
			IBlockIO inp = base.FindInput(inputNumber);
			if (inp == null) {
				return null;
			}

			return FindInput(inp.Name);
		}

		/// <summary>
		/// A channel name matches the prefix ignoring case but must then equal a channel's name
		/// exactly. Names that match nothing fall back to the base block's lookup.
		/// </summary>
		public sealed override IBlockIO FindInput(string inputName) {
			IBlockIO inp = null;

			if (inputName.StartsWith(RTM_CHANNEL_NAME, StringComparison.InvariantCultureIgnoreCase)) {
				foreach (RTMChannel ch in _channels) {
					if (ch.Name == inputName) {
						inp = ch;
						break;
					}
				}
			} else if (inputName.Equals(RTM_ENABLE, StringComparison.InvariantCultureIgnoreCase)) {
				if (_enableInput != null) {
					inp = _enableInput;
				}
			} else if (inputName.Equals(RTM_NSIGNALS, StringComparison.InvariantCultureIgnoreCase)) {
				if (_numberSignals != null) {
					inp = _numberSignals;
				}
			} else if (inputName.EndsWith(RTM_RATE, StringComparison.InvariantCultureIgnoreCase)) {
				if (_rateInput != null) {
					inp = _rateInput;
				}
			}

			// Whichever input is found is given this block's configuration context before it is
			// returned.
			if (inp == null) {
				inp = base.FindInput(inputName);
				if (inp == null) {
					return null;
				}
			}

			((BlockIO)inp).Context.Configuration = this.Context.Configuration;

			return inp;
		}

		public sealed override IBlockIO GetInput(int inputNumber) {
			return FindInput(inputNumber);
		}

		public sealed override IBlockIO GetInput(string inputName) {
			return FindInput(inputName);
		}

		/// <summary>
		/// Analog and digital input ports go through GetInput so they resolve to the RTM wrappers;
		/// other port types use the base lookup.
		/// </summary>
		public sealed override IBlockIO GetPort(int portNumber, PortType portType) {
			switch (portType) {
				case PortType.AnalogInput:
				case PortType.DigitalInput: {
					return GetInput(portNumber);
				}
			}

			return base.GetPort(portNumber, portType);
		}

		public sealed override IBlockIO GetPort(string portName, PortType portType) {
			switch (portType) {
				case PortType.AnalogInput:
				case PortType.DigitalInput: {
					return GetInput(portName);
				}
			}

			return base.GetPort(portName, portType);
		}

		#endregion

		#region Internal

		internal unsafe RTMBlock(CProgramBlock* block, IDomain domain, ConfigType config) : base(block, domain, config) {
			Initialize();
		}

		/// <summary>
		/// Cleanup runs whether disposing or finalizing, and the base disposal runs even if Cleanup
		/// throws.
		/// </summary>
		[HandleProcessCorruptedStateExceptions]
		protected sealed override void Dispose(bool disposing) {
			try {
				if (disposing) {
					Cleanup();
				} else {
					Cleanup();
				}
			} finally {
				base.Dispose(disposing);
			}
		}

		/// <summary>
		/// When the block is assigned, the count is the device's current value; otherwise it is the
		/// configured assignment value. The result is clamped to 0.._maxChannels, so 20 with 16
		/// channels gives 16, and a missing count input gives 0.
		/// </summary>
		internal int NumberSignals {
			get {
				int count = 0;
				if (_numberSignals != null) {
					if (get_IsAssigned(ConfigType.Default)) {
						count = _numberSignals.GetCurrentValue(ConfigType.Default).IntegerValue;
					} else {
						count = _numberSignals.get_Assignment(ConfigType.Default).Value.IntegerValue;
					}
					if (count < 0) {
						count = 0;
					}
				}

				int max = _maxChannels;
				if (count > max) {
					count = max;
				}

				return count;
			}
			set {
				// Writes the count only when the block is assigned and the value differs;
				// assignment failures are logged, not thrown.
				if (get_IsAssigned(ConfigType.Default) && _numberSignals != null) {
					try {
						Assignment asg = _numberSignals.get_Assignment(ConfigType.Default);
						if (asg != null && asg.Value.IntegerValue != value) {
							asg.Update(value.ToString(), _numberSignals.DisplayBase);
							_numberSignals.UpdateAssignment(asg, ConfigType.Default);
						}
					} catch (AssignmentException ae) {
						Utils.AddExceptionToEventsLog(ae, true);
					}
				}
			}
		}

		internal void StopBackgroundTask() {
			_task?.StopTask(true);
		}

		/// <summary>
		/// True only when the block is assigned and the enable input's current value is nonzero.
		/// </summary>
		internal Boolean Enabled {
			get {
				Boolean enabled = false;
				if (get_IsAssigned(ConfigType.Default)) {
					if (_enableInput != null) {
						enabled = Convert.ToBoolean(_enableInput.GetCurrentValue(ConfigType.Default).IntegerValue);
					}
				}
				return enabled;
			}
		}

		#endregion

		#region Events

		/// <summary>
		/// Raised whenever any wrapped input's assignment changes; RtmWorker subscribes to it to
		/// reset its reads.
		/// </summary>
		internal event RTMAssignmentChangedHandler OnRtmAssignmentChanged;

		#endregion

		#region Private

		/// <summary>
		/// Unsubscribes and disposes every wrapper, the task and the copy buffers, and nulls each
		/// field, so Channels returns null afterwards.
		/// </summary>
		private void Cleanup() {
			if (_channels != null) {
				foreach (RTMChannel ch in _channels) {
					ch.OnAssignmentChanged -= new RTMAssignmentChangedHandler(RtPortAssignmentChanged);
					ch?.Dispose();
				}
				(_channels as IDisposable)?.Dispose();
				_channels = null;
			}

			if (_enableInput != null) {
				_enableInput.OnAssignmentChanged -= new RTMAssignmentChangedHandler(RtPortAssignmentChanged);
				_enableInput?.Dispose();
				_enableInput = null;
			}

			if (_numberSignals != null) {
				_numberSignals.OnAssignmentChanged -= new RTMAssignmentChangedHandler(RtPortAssignmentChanged);
				_numberSignals?.Dispose();
				_numberSignals = null;
			}

			if (_rateInput != null) {
				_rateInput.OnAssignmentChanged -= new RTMAssignmentChangedHandler(RtPortAssignmentChanged);
				_rateInput?.Dispose();
				_rateInput = null;
			}

			if (_task != null) {
				_task?.Dispose();
				_task = null;
			}

			if (_currentBuffer != null) {
				foreach (RTMChannel ch in _currentBuffer) {
					ch.Reset();
					ch?.Dispose();
				}
				(_currentBuffer as IDisposable)?.Dispose();
				_currentBuffer = null;
			}
		}

		/// <summary>
		/// Called from the constructor; it builds the wrappers and the task that FindInput,
		/// NumberSignals, Enabled, Start and the forwarding methods rely on.
		/// </summary>
		private void Initialize() {
			foreach (BlockInput inp in get_InputList(Context.Configuration, true)) {
				if (inp != null) {
					if (inp.Name.StartsWith(RTM_CHANNEL_NAME, StringComparison.InvariantCultureIgnoreCase)) {
						RTMChannel tempRTMPort = new RTMChannel(inp, _domain);
						_channels.Add(tempRTMPort);
						tempRTMPort.OnAssignmentChanged += new RTMAssignmentChangedHandler(RtPortAssignmentChanged);
						_maxChannels++;
					} else if (inp.Name.Equals(RTM_ENABLE, StringComparison.InvariantCultureIgnoreCase)) {
						_enableInput = new RTMPort(inp, _domain);
						_enableInput.OnAssignmentChanged += new RTMAssignmentChangedHandler(RtPortAssignmentChanged);
					} else if (inp.Name.Equals(RTM_NSIGNALS, StringComparison.InvariantCultureIgnoreCase)) {
						_numberSignals = new RTMPort(inp, _domain);
						_numberSignals.OnAssignmentChanged += new RTMAssignmentChangedHandler(RtPortAssignmentChanged);
					} else if (inp.Name.EndsWith(RTM_RATE, StringComparison.InvariantCultureIgnoreCase)) {
						_rateInput = new RTMPort(inp, _domain);
						_rateInput.OnAssignmentChanged += new RTMAssignmentChangedHandler(RtPortAssignmentChanged);
					}
				}
			}

			// isAssigned and _currentState are captured only here.
			isAssigned = get_IsAssigned(ConfigType.Default);
			_currentState = ((Domain)_domain).CurrentControllerState.State;

			// Determine the number of signals based on what's assigned.
			if (isAssigned) {
				// Uses the configured assignment value rather than the device's current value.
				if (_numberSignals != null) {
					int numSignals = _numberSignals.get_Assignment(ConfigType.Default).Value.IntegerValue;
					// Marks the first numSignals channels as enabled if they have an assignment. A
					// count larger than the number of channels stops at the end of the list.
					for (int i = 0; i < numSignals && i < _channels.Count; i++) {
						if (_channels[i] != null) {
							if (_channels[i].get_Assignment(ConfigType.Default) != null) {
								_channels[i].Enabled = true;
							}
						}
					}
				}
			}

			// Only Ethernet, EthernetAndRadio, EthernetViaUsb and Usb get a polling task; every
			// other connection method leaves _task null.
			switch (((Domain)_domain).Connection.ConnectionParms.ConnectionMethod) {
				case ConnectTypes.Ethernet: {
					_task = new RTMTask(_domain, this);
					break;
				}
				case ConnectTypes.EthernetAndRadio: {
					_task = new RTMTask(_domain, this);
					break;
				}
				case ConnectTypes.EthernetViaUsb: {
					_task = new RTMTask(_domain, this);
					break;
				}
				case ConnectTypes.Radio: {
					break;
				}
				case ConnectTypes.RadioViaSel2488: {
					break;
				}
				case ConnectTypes.Rs232: {
					break;
				}
				case ConnectTypes.Telnet: {
					break;
				}
				case ConnectTypes.Terminal: {
					break;
				}
				case ConnectTypes.Usb: {
					_task = new RTMTask(_domain, this);
					break;
				}
				case ConnectTypes.TerminalWithoutTimestamps: {
					break;
				}
				case ConnectTypes.DtaDirect: {
					break;
				}
				case ConnectTypes.DtaTelnet: {
					break;
				}
				case ConnectTypes.FileSystem: {
					break;
				}
				case ConnectTypes.InternalTerminal: {
					break;
				}
			}
		}

		/// <summary>
		/// Forwards each port's assignment change as the block-level event, and does nothing when
		/// there are no subscribers.
		/// </summary>
		private void RtPortAssignmentChanged() {
			OnRtmAssignmentChanged?.Invoke();
		}

		#endregion
	}
}
