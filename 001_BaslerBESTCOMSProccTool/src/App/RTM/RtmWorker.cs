/*
 * Polls a ring buffer of real-time monitor samples in device memory on a background worker and
 * turns new samples into per-channel progress updates. DoWork reads the RTM header once for the
 * buffer's start, end and write pointer. On each poll it rereads only the write pointer and reads
 * the bytes written since the last read, in two parts when the write wrapped. ParseData splits
 * those bytes into per-channel values and merges them into the shared TaskProgress before progress
 * is signalled. Block assignment changes, and polls with no attached context, set a reset flag so
 * the next attached poll rebuilds the channel list and rereads the buffer from its start.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;

using Basler.TracerX;
using Basler.ConfigSettings;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.Utilities.Worker;
using Basler.BESTCOMSPro.Communications;

namespace Basler.BESTCOMSPro.ccTool.App.RTM {
	/// <summary>
	/// Worker whose state fields are written both by DoWork and by RtmAssignmentChanged, the block
	/// event handler subscribed in the constructor and removed in Dispose.
	/// </summary>
	internal class RtmWorker : WorkerBase<TaskArguments, TaskProgress, bool> {
		private TaskArguments _arguments = null;
		private TaskProgress _progress = null;
		/// <summary>
		/// Device address just past the last consumed sample; -1 means nothing has been read yet,
		/// so the next read starts at _bufferStart.
		/// </summary>
		private int _lastRead = -1;
		/// <summary>
		/// Ring buffer bounds and device write pointer, all device memory addresses loaded from the
		/// RTM header.
		/// </summary>
		private int _bufferStart = 0;
		private int _bufferEnd = 0;
		private int _bufferPtr = 0;
		private int _numSignals = 0;
		/// <summary>
		/// Bytes per sample: a 4-byte sequence number plus one field per channel, set by
		/// InitializeChannels.
		/// </summary>
		private int _sampleSize = 0;
		/// <summary>
		/// Poll interval in milliseconds; the constructor's GetAppSettings call replaces the 250
		/// default before DoWork uses it.
		/// </summary>
		private int _interval = 250;
		private bool _resetFlag = false;
		private bool _enabled = false;

		/// <summary>
		/// Byte offsets within the RTM header of the three 32-bit addresses: buffer start, buffer
		/// end and write pointer.
		/// </summary>
		private static int QSTART_OFFSET = 2;
		private static int QEND_OFFSET = 6;
		private static int QPTR_OFFSET = 10;

		/// <summary>
		/// MAX_POINTS caps one read at this many samples; BASE_SLEEP is the length in milliseconds
		/// of each wait slice between polls.
		/// </summary>
		private static int MAX_POINTS = 400;
		private static int BASE_SLEEP = 50;

		internal RtmWorker(TaskArguments arguments) : base(arguments) {
			_arguments = arguments;
			GetAppSettings();
			((RTMBlock)arguments.Block).OnRtmAssignmentChanged += new RTMAssignmentChangedHandler(RtmAssignmentChanged);
		}

		protected override void Dispose(bool disposing) {
			try {
				if (disposing) {
					if (_arguments != null && _arguments.Block != null) {
						((RTMBlock)_arguments.Block).OnRtmAssignmentChanged -= new RTMAssignmentChangedHandler(RtmAssignmentChanged);
					}
					_progress?.Dispose();
				}
			} finally {
				base.Dispose(disposing);
			}
		}

		protected override bool DoWork(TaskArguments arguments) {
			_arguments = arguments;
			_lastRead = -1;
			_enabled = ((RTMBlock)arguments.Block).Enabled;
			int numSignals = ((RTMBlock)_arguments.Block).NumberSignals;
			ParseRtmHeader();

			_progress = new TaskProgress();
			int lastNumber = 0;

			// Number of wait slices per poll; the integer division happens before Ceiling, so a
			// 250 ms interval gives 5 slices and 120 ms gives 2.
			int baseSleep = Convert.ToInt32(Math.Ceiling((double)(_interval / BASE_SLEEP)));
			int count = 0;
			// firstTime starts false, so the first pass polls immediately. After each poll the
			// loop waits baseSleep slices and rereads the setting in every slice, so a changed
			// poll rate applies within the same wait.
			bool firstTime = false;
			int lastInterval = _interval;
			while (!InterruptionRequested) {
				if (firstTime && count < baseSleep) {
					count++;
					GetAppSettings();
					int interval = _interval;
					if (interval != lastInterval) {
						baseSleep = Convert.ToInt32(Math.Ceiling((double)(interval / BASE_SLEEP)));
						lastInterval = _interval;
					}

					using (ManualResetEventSlim mre = new ManualResetEventSlim(false)) {
						mre.Wait(BASE_SLEEP);
					}

					continue;
				}

				// Polls only while some context is attached; otherwise it flags a reset so
				// reattaching rebuilds the channels and rereads from the buffer start.
				if (arguments.OwningTask.AttachedContexts()) {
					_enabled = ((RTMBlock)arguments.Block).Enabled;
					// A reset forgets the read position and sets lastNumber to -1, which forces
					// the channel list to be rebuilt below.
					if (_resetFlag) {
						_lastRead = -1;
						numSignals = ((RTMBlock)_arguments.Block).NumberSignals;
						lastNumber = -1;
						_resetFlag = false;
					}
					if (numSignals != lastNumber) {
						InitializeChannels(_progress);
						lastNumber = numSignals;
					}

					// Skips the device read while disabled or with no signals; _numSignals is the
					// count InitializeChannels actually used.
					if (_enabled && _numSignals > 0) {
						GetCurrentPtr();
						if (_bufferPtr != _lastRead && _enabled) {
							try {
								ConnectStatus status = ConnectStatus.Failed;
								DeviceReadData readData = null;

								// Determine the block that will be read.
								int currentPtr = _lastRead;
								// First read: takes everything from the buffer start to the write
								// pointer, but only if it is a whole number of samples. Otherwise
								// it reports success with no data, which moves _lastRead to the
								// write pointer.
								if (currentPtr == -1) {
									int start = _bufferStart;
									int len = _bufferPtr - start;
									if (len > 0 && (len % _sampleSize) == 0) {
										readData = _arguments.GetDomain().ReadMemory(start, len);
										status = readData.Status;
									} else {
										status = ConnectStatus.Success;
									}
								} else {
									int end = _bufferPtr;
									int bytesToRead = 0;

									// Counts the unread bytes; on wrap they are the tail from the
									// read position to _bufferEnd plus the head from _bufferStart.
									// Example: start 1000, end 2000, last read 1900, write pointer
									// 1100 gives 100 + 100 = 200.
									if (end > currentPtr) {
										bytesToRead = end - currentPtr;

									} else if (end < currentPtr) {
										bytesToRead = _bufferEnd - currentPtr;
										bytesToRead = end - _bufferStart + bytesToRead;
									}

									int bytesMax = _sampleSize * MAX_POINTS;
									// With more than MAX_POINTS samples pending, the read position
									// moves back to keep only the newest bytesMax bytes, wrapping
									// below _bufferStart. Example: start 1000, end 2000, write
									// pointer 1100, bytesMax 300: 800 is below start, so _lastRead
									// becomes 1100 - 1000 - 300 + 2000 = 1800, giving 200 tail
									// plus 100 head bytes.
									if (bytesToRead > bytesMax) {
										int bytesToReallyRead = bytesToRead;
										bytesToRead = bytesMax;
										int newStart = end - bytesMax;
										_lastRead = newStart;
										if (newStart < _bufferStart) {
											_lastRead = end - _bufferStart - bytesMax + _bufferEnd;
										}

										Utils.LogVerbose(string.Format("Read {0} bytes ({1} entries) from 0x{2:X}.  originally requested {3} bytes", bytesMax, MAX_POINTS, _lastRead, bytesToReallyRead));
									}

									// Recomputes from the possibly moved _lastRead so both
									// branches below read the capped span.
									end = _bufferPtr;
									currentPtr = _lastRead;
									if (end > currentPtr) {
										// read data from this pointer to the current write pointer.
										int bytesToEnd = end - currentPtr;
										// An unaligned span is logged and reported as success
										// without data, so the read position still advances past
										// it.
										if ((bytesToEnd % _sampleSize) == 0) {
											readData = _arguments.GetDomain().ReadMemory(currentPtr, bytesToEnd);
											status = readData.Status;
										} else {
											Utils.LogWarning(string.Format("{0} not multiple of sample size {1}", bytesToEnd, _sampleSize));
											status = ConnectStatus.Success;
										}
									} else if (end < currentPtr) {
										// Wrapped case: reads the tail up to _bufferEnd, then the
										// head from _bufferStart to the write pointer, and appends
										// the head to the tail so ParseData sees the bytes in
										// write order. Alignment is checked on the combined
										// length.
										int bytesToEnd = _bufferEnd - currentPtr;
										int totalBytes = bytesToEnd;
										totalBytes = end - _bufferStart + totalBytes;
										if ((totalBytes % _sampleSize) == 0) {
											int toRead = bytesToEnd;
											readData = _arguments.GetDomain().ReadMemory(currentPtr, toRead);
											status = readData.Status;

											if (status == ConnectStatus.Success) {
												try {
													int start = _bufferStart;
													toRead = _bufferPtr - start;
													DeviceReadData readDataMore = _arguments.GetDomain().ReadMemory(start, toRead);
													status = readDataMore.Status;
													if (status == ConnectStatus.Success) {
														readData.Append(readDataMore);
													}
												} finally {
												}
											}
										} else {
											Utils.LogWarning(string.Format("{0} not multiple of sample size {1}", totalBytes, _sampleSize));
											status = ConnectStatus.Success;
										}
									}
								}

								// Stops before committing the read position or signalling
								// progress.
								if (InterruptionRequested) {
									break;
								}

								// Only a successful read advances _lastRead, so a failed read is
								// retried from the same position on the next poll.
								if (status == ConnectStatus.Success) {
									_lastRead = _bufferPtr;

									if (readData != null) {
										if (readData.Count > 0) {
											ParseData(_progress, readData);
											WorkerProgressSignal(_progress);
										}
									}
								}
							} finally {
							}
						}
					}
				} else {
					_resetFlag = true;
				}

				firstTime = true;
				count = 0;
			}

			// The loop ends only on interruption, and the result is always false.
			return false;
		}

		/// <summary>
		/// Loads the buffer bounds and write pointer in one header read; if the read fails, the
		/// fields keep their previous values.
		/// </summary>
		private void ParseRtmHeader() {
			try {
				TaskArguments arguments = _arguments;

				int len = arguments.HeaderEndAddress - arguments.HeaderStartAddress;
				DeviceReadData readData = arguments.GetDomain().ReadMemory(arguments.HeaderStartAddress, len);
				if (readData.Status == ConnectStatus.Success) {
					_bufferStart = readData.ReadInt32(QSTART_OFFSET);
					_bufferEnd = readData.ReadInt32(QEND_OFFSET);
					_bufferPtr = readData.ReadInt32(QPTR_OFFSET);
				}
			} finally {
			}
		}

		/// <summary>
		/// Rereads only the 4-byte write pointer; on failure _bufferPtr is unchanged, so no data
		/// read happens while it still equals _lastRead.
		/// </summary>
		private void GetCurrentPtr() {
			try {
				TaskArguments arguments = _arguments;

				int len = sizeof(int);
				int offset = arguments.HeaderStartAddress + QPTR_OFFSET;
				DeviceReadData readData = arguments.GetDomain().ReadMemory(offset, len);
				if (readData.Status == ConnectStatus.Success) {
					_bufferPtr = readData.ReadInt32(0);
				}
			} finally {
			}
		}

		/// <summary>
		/// Rebuilds the progress channel list from block inputs 1 to NumberSignals, then derives
		/// the sample size from the channel types.
		/// </summary>
		private void InitializeChannels(TaskProgress progress) {
			progress.Reset();

			int numSignals = ((RTMBlock)_arguments.Block).NumberSignals;
			_numSignals = numSignals;
			for (int i = 1; i <= _numSignals; i++) {
				IBlockIO port = ((RTMBlock)_arguments.Block).GetInput(i);
				if (port != null) {
					progress.Channels.Add(new RTMChannel((BlockInput)port, _arguments.GetDomain()));
				}
			}

			// Example: Boolean, Floating and Unsigned channels give 4 + 2 + 4 + 2 = 12 bytes per
			// sample; types not listed add nothing.
			_sampleSize = 0;
			if (numSignals > 0) {
				_sampleSize = sizeof(int);
				for (int i = 0; i < numSignals; i++) {
					switch (progress.Channels[i][ConfigType.Default]) {
						case IODataType.Boolean:
						case IODataType.Status:
						case IODataType.Unsigned:
							_sampleSize += sizeof(short);
							break;
						case IODataType.Discrete:
						case IODataType.ActionStatus:
						case IODataType.AnalogStatus:
						case IODataType.Floating:
							_sampleSize += sizeof(int);
							break;
					}
				}
			}

			Utils.AddEventForTesting(string.Format("RTM - InitializeChannels - channels {0}, sampleSize {1}", _numSignals, _sampleSize));
		}

		/// <summary>
		/// Decodes whole samples, each a 32-bit sequence number followed by one value per channel
		/// in channel order; data that is not a multiple of the sample size is logged and dropped
		/// whole.
		/// </summary>
		private void ParseData(TaskProgress progress, DeviceReadData data) {
			int index = 0;
			int sequenceNumber = 0;
			List<RTMChannel> buffers = null;

			int axisSize = _sampleSize;
			if (data.Count > 0 && (data.Count % axisSize) != 0) {
				Utils.AddEventForTesting(string.Format("{0} not multiple of sample size {1}", data.Count, axisSize));
				return;
			}

			try {
				// Values collect in copies of the channels, then are appended to the progress
				// channel with the same IONumber; the copies are reset and disposed afterwards.
				buffers = new List<RTMChannel>();
				foreach (RTMChannel ch in progress.Channels) {
					buffers.Add(new RTMChannel(ch));
				}

				while (index < data.Count) {
					for (int i = 0; i < _numSignals; i++) {
						if (i == 0) {
							sequenceNumber = data.ReadInt32(index);
							index += sizeof(int);
						}

						if (buffers[i] != null) {
							// Every value is tagged with its sample's sequence number.
							buffers[i].SequenceNumbers.Add(sequenceNumber);
							switch (buffers[i][ConfigType.Default]) {
								// Boolean and Discrete values are stored as 1 or 0. Each case
								// checks that its value fits before reading but always advances
								// index by the field size, which keeps later fields aligned.
								case IODataType.Boolean: {
									if((index + 2) <= data.Count) {
										short val = data.ReadInt16(index);
										if (Convert.ToBoolean(val)) {
											buffers[i].Data.Add(1);
										} else {
											buffers[i].Data.Add(0);
										}
									}
									index += sizeof(short);
									break;
								}
								case IODataType.Discrete: {
									int nextIndex = index + sizeof(int);
									if ((nextIndex) <= data.Count) {
										if (Convert.ToBoolean(data.ReadInt32(index))) {
											buffers[i].Data.Add(1);
										} else {
											buffers[i].Data.Add(0);
										}
									}
									index = nextIndex;
									break;
								}
								case IODataType.Status:
								case IODataType.Unsigned: {
									if ((index + 2) <= data.Count) {
										short val = data.ReadInt16(index);
										buffers[i].Data.Add(val);
									}
									index += sizeof(short);
									break;
								}
								case IODataType.ActionStatus:
								case IODataType.AnalogStatus: {
									int nextIndex = index + sizeof(int);
									if ((nextIndex) <= data.Count) {
										int val = data.ReadInt32(index);
										buffers[i].Data.Add(val);
									}
									index = nextIndex;
									break;
								}
								case IODataType.Floating: {
									int nextIndex = index + sizeof(int);
									if ((nextIndex) <= data.Count) {
										float val = data.ReadSingle(index);
										buffers[i].Data.Add(val);
									}
									index = nextIndex;
									break;
								}
								default:
									break;
							}
						}
					}
				}

				foreach (RTMChannel buffer in buffers) {
					foreach (RTMChannel ch in progress.Channels) {
						if (ch.IONumber == buffer.IONumber) {
							ch.SequenceNumbers.AddRange(buffer.SequenceNumbers);
							ch.Data.AddRange(buffer.Data);
							break;
						}
					}

					buffer.Reset();
					buffer?.Dispose();
				}
			} finally {
				if (buffers != null) {
					(buffers as IDisposable)?.Dispose();
				}
			}
		}

		/// <summary>
		/// Reads the poll rate in milliseconds from user settings into _interval.
		/// </summary>
		private void GetAppSettings() {
			TimeSpan ts = TimeSpan.FromMilliseconds(UserSettings.Get().RealTimeMonitor.PollRate_msec);
			_interval = Convert.ToInt32(ts.TotalMilliseconds);
		}

		/// <summary>
		/// Block event handler: updates the enabled state and flags a reset that DoWork applies on
		/// its next attached poll.
		/// </summary>
		private void RtmAssignmentChanged() {
			bool enabled = ((RTMBlock)_arguments.Block).Enabled;
			_enabled = enabled;
			_resetFlag = true;

			Utils.AddEventForTesting(string.Format("RTM assignment has changed.  block enabled = {0}", enabled));
		}
	}
}
