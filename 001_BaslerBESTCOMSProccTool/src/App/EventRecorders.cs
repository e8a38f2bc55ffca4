using System;
using System.Collections.Generic;
using System.Drawing;

using Basler.BESTCOMSPro.Utilities;


namespace Basler.BESTCOMSPro.ccTool.App
{
	/// <summary>
	/// This class is a collection of all the event recorders (EventRecorderEvent) that exist in
	/// the composite function.
	/// </summary>
	public class EventRecorders : IDisposable
	{
		#region Fields
		private IDomain _domain;
		private List<EventRecorderBlock> _list;
		ContextFlags _context;
		#endregion


		#region Constructors
		// This constructor is designed to access an event recorder for a specific configuration.
		internal EventRecorders ( IDomain domain, ConfigType config )
		{
			_domain = domain;
			_list = null;

			// _context is always null at this point in a constructor, so a new ContextFlags is
			// always created.
			if (_context == null)
				_context = new ContextFlags();

			_context.Configuration = config;
			Initialize ();
		}

		// This constructor is designed to access an event recorder in relation to the current app
		// mode (setpoint/advanced/control). This uses the same configuration for both tables, so
		// if you switch between ETR1/ ETP1, then the values are switched.
		internal EventRecorders ( IDomain domain )
		{
			_domain = domain;
			_list = null;

			if (_context == null)
				_context = new ContextFlags();

			// Configure the first config block to use the current configuration type.
			_context.Configuration = ConfigType.Current;

			Initialize ();
		}
		#endregion


		#region Properties
		internal ContextFlags Context
		{
			get
			{
				if (_context == null)
					_context = new ContextFlags();

				return _context;
			}
		}


		/// <summary>
		/// Reading this indexer has a side effect: it switches both this collection and every block
		/// to the given configuration before returning the shared list.
		/// </summary>
		public List<EventRecorderBlock> this [ConfigType config]
		{
			get
			{
				_context.Configuration = config;
				foreach (EventRecorderBlock block in _list)
					block.Context.Configuration = config;

				return _list;
			}
		}


		public List<EventRecorderBlock> BlockList
		{
			get
			{
				ContextFlags ctx;

				if (_context == null)
					_context = new ContextFlags();

				ctx = _context;
				// Re-applies the collection's current configuration to every block, undoing any
				// per-block configuration change.
				return this[ctx.Configuration];
			}
		}
		#endregion


		#region Helper methods
		private unsafe void Initialize ()
		{
			this._list = new List<EventRecorderBlock>();

			Int32 total = 0;

			Int32 red = 0;
			Int32 green = 0;
			Int32 blue = 0;

			foreach (Block block in ((Domain)_domain).BlockList)
			{
				if (block.IsSpecialFunction())
				{
					if (((CFCBlock*)block.WrappedBlock)->blockId == (UInt16)EBlockType.EVENT_RECORDER)
					{
						Color color;

						// Equivalent to total % 3 == 0. Each colour channel steps 0, 127, 0, ...
						// because 254 exceeds 130 and wraps to zero.
						if (total - (total / 3) * 3 == 0)
						{
							red += 127;
							if (red > 130)
								red = 0;
						}
						else if (total % 2 == 0)
						{
							// Only reached when total is not a multiple of 3, so green changes on
							// totals 2, 4, 8, ... and blue on 1, 5, 7, ...
							green += 127;
							if (green > 130)
								green = 0;
						}
						else
						{
							blue += 127;
							if (blue > 130)
								blue = 0;
						}

						++total;

						// Win32 colour layout is 0x00BBGGRR. Example: red 127, green 0, blue 0
						// gives 0x7F, a dark red.
						color = ColorTranslator.FromWin32((blue << 16) | (green << 8) | red);

						_list.Add(new EventRecorderBlock(_domain, (Int32)block.BlockNumber, this.Context.Configuration, color));
					}
				}
			}
		}
		#endregion


		#region IDisposable Members
		protected virtual void Dispose ( Boolean disposing )
		{
			if (disposing)
			{
				if (this._list != null)
				{
					_list.Clear();
					IDisposable d = this._list as IDisposable;
				    if( d != null )
				        d.Dispose();

				}
			}
		}

		public void Dispose ()
		{
			Dispose( true );
			GC.SuppressFinalize( this );
		}
		#endregion
	}


	/// <summary>
	/// This a joint effort with another class and it should not be inherited or tampered with.
	/// </summary>
	public sealed class EventRecorderBlock : Block
	{
		#region Fields
		IDomain _domain;
		Int32 _channelCount;
		Int32 _sampleCount;
		Int32 _preTriggerCount;
		TimeSpan _sampleRate;

		Int32 _maxChannelCount;
		Single _fallLevel;
		Single _riseLevel;
		Boolean _enabled;
		Color _color;
		List<EventRecorderInput> _inputList;
		#endregion


		#region Constructors
		internal EventRecorderBlock ( IDomain domain, Int32 blockNumber, ConfigType config, Color color )
			: base( blockNumber, domain, config )
		{
			_domain = domain;
			_color = color;

			Boolean bObjectInitialized = false;

			try
			{
				Initialize ();
				bObjectInitialized = true;
			}
			finally
			{
				if (!bObjectInitialized)
					base.Dispose (true);
			}
		}

		internal EventRecorderBlock ( IDomain domain, Block block, ConfigType config, Color color )
			: base( block, domain, config )
		{
			_domain = domain;
			_color = color;
			Boolean bObjectInitialized = false;
			
			try
			{
				Initialize ();
				bObjectInitialized = true;
			}
			finally
			{
				if (!bObjectInitialized)
					base.Dispose (true);
			}
		}
		#endregion


		#region Properties/Methods
		public Int32 MaxChannelCount
		{
			get { return _maxChannelCount; }
		}

		public Int32 ChannelCount
		{
			get
			{
				if (IsAssigned)
				{
					NumericValue value = null;
					BlockInput input = FindInput( "NSIGNALS", true );
					if( input != null )
					    value = input.get_Value( this.Context.Configuration );

					// Throws a NullReferenceException if the NSIGNALS input is not found, because
					// value stays null.
					return value.IntegerValue;
				}
				else
					return _channelCount;
			}

			set
			{
				_channelCount = value;
				UpdateParameter("NSIGNALS", value.ToString());
			}
		}


		public Int32 SampleCount
		{
			get
			{
				if( IsAssigned )
				{
					NumericValue value = null;
					BlockInput input = FindInput( "NSAMPLES", true );
					if( input != null )
					    value = input.get_Value( this.Context.Configuration );

					return value.IntegerValue;
				}
				else
					return _sampleCount;
			}

			set
			{
				_sampleCount = value;

				// Keeps the invariant PreTriggerCount <= SampleCount by clamping the pre-trigger
				// count down first.
				if (_sampleCount < this.PreTriggerCount)
				{
					_preTriggerCount = _sampleCount;
					UpdateParameter("PRE_TRIG", _preTriggerCount.ToString());
				}

				UpdateParameter("NSAMPLES", _sampleCount.ToString());
			}
		}


		public Int32 PreTriggerCount
		{
			get
			{
				if( IsAssigned )
				{
					NumericValue value = null;
					BlockInput input = FindInput( "PRE_TRIG", true );
					if( input != null )
					    value = input.get_Value( this.Context.Configuration );

					return value.IntegerValue;
				}
				else
					return _preTriggerCount;
			}

			set
			{
				_preTriggerCount = value;
				UpdateParameter("PRE_TRIG", value.ToString());
			}
		}


		public TimeSpan SampleRate
		{
			get
			{
				TimeSpan rate;
				if( IsAssigned )
				{
					NumericValue value = null;
					BlockInput input = FindInput( "RATE", true );
					if( input != null )
					    value = input.get_Value( this.Context.Configuration );

					rate = TimeSpan.FromMilliseconds( value.IntegerValue );
				}
				else
					rate = _sampleRate;

				return rate;
			}

			set
			{
				_sampleRate = value;

				// TotalMilliseconds covers the whole span, so a rate of 1.5 s is written as 1500.
				int rateMsec = (int)_sampleRate.TotalMilliseconds;

				UpdateParameter("RATE", rateMsec.ToString());
			}
		}


		public Double TickIntervalMsec
		{
			get
			{
				Double tintMsec = ((Domain)_domain).ProductInfo.TintRate.TotalMilliseconds;
				TimeSpan time = this.SampleRate;
				// Example: a 2 ms sample rate with a TintRate of 0.5 ms gives 2 * 0.5 = 1.0.
				return time.TotalMilliseconds * tintMsec;
			}
		}


		public UInt32 TotalSamples
		{
			get
			{
				// Also caches the current sample count in _sampleCount as a side effect.
				_sampleCount = SampleCount;

				Int32 recordSize = this.RecordSize;
				// Example: 100 samples of a 6-byte record gives 600. A negative product wraps on
				// the cast to UInt32.
				return (UInt32)(_sampleCount * recordSize);
			}
		}


		public Single FallLevel
		{
			get
			{
				if (IsAssigned)
				{
					NumericValue value = null;
					BlockInput input = FindInput( "FALL_LEVEL", true );
					if( input != null )
					    value = input.get_Value( this.Context.Configuration );

					return value.FloatValue;
				}
				else
					return _fallLevel;
			}

			set
			{
				_fallLevel = value;
				UpdateParameter("FALL_LEVEL", value.ToString());
			}
		}


		public Single RiseLevel
		{
			get
			{
				if (IsAssigned)
				{
					NumericValue value = null;
					BlockInput input = FindInput( "RISE_LEVEL", true );
					if( input != null )
					    value = input.get_Value( this.Context.Configuration );

					return value.FloatValue;
				}
				else
					return _riseLevel;
			}

			set
			{
				_riseLevel = value;
				UpdateParameter("RISE_LEVEL", value.ToString());
			}
		}


		public Boolean Enabled
		{
			get
			{
				Byte enabled;

				if (IsAssigned)
				{
					NumericValue value = null;
					BlockInput input = FindInput( "ENABLE", true );
					if( input != null )
					    value = input.GetCurrentValue( this.Context.Configuration );

					// Any non-zero integer reads as enabled; the result is also cached in
					// _enabled.
					enabled = Convert.ToByte (Convert.ToBoolean (value.IntegerValue));
					_enabled = Convert.ToBoolean( enabled );
					return Convert.ToBoolean( enabled );
				}
				else
					return _enabled;
			}

			set
			{
				_enabled = value;

				if (IsAssigned)
				{
					IBlockIO enableInput = FindInput( "ENABLE", true );
					if (enableInput != null)
					{
						if( value )
							enableInput.AssignLogicTrue();
						else
							enableInput.AssignLogicFalse();
					}
				}
			}
		}


		public Color Color
		{
			get	{ return _color; }
		}


		public Int32 RecordSize
		{
			get
			{
				Int32 totalBytes = 0;

				if (IsAssigned)
				{
					EventRecorderChannel channel;
					// ChannelCount is re-read from the block on every loop iteration.
					for (Int32 channelNumber = 1; channelNumber <= this.ChannelCount; ++channelNumber)
					{
						channel = new EventRecorderChannel (_domain, this, channelNumber);
						if (channel != null)
						{
							// If these data types do NOT apply, then handle as a float.
							switch ( channel.DataType )
							{
								case DataType.BOOLEAN:
								case DataType.INTEGER:
								case DataType.FLOAT:
									// Boolean, integer and float channels take 2 bytes each; any
									// other data type takes 4.
									totalBytes += 2;
									break;
								default:
									totalBytes += 4;
									break;
							}
						}
					}
				}

				return totalBytes;
			}
		}
		#endregion


		public EventRecorderChannel GetChannel ( Int32 channelNumber )
		{
			EventRecorderChannel inputChannel = new EventRecorderChannel (_domain, this, channelNumber);

			return inputChannel;
		}


		public unsafe void AssignBlock ( Boolean assigned )
		{
			// Assignment changes are only applied to the Current configuration; calls in any other
			// configuration do nothing.
			if (this.Context.Configuration == ConfigType.Current)
			{
				// State must be saved before IsAssigned is cleared, while the inputs still hold
				// their assignments.
				if (!assigned)
					this.SaveState (this.Context.Configuration);

				this.IsAssigned = assigned;

				if (assigned)
				{
					this.RestoreState (this.Context.Configuration);
					AssignAllPorts ();

					#region Set strategy to P1+P2
					if (this.ExecutionStrategy.Value == ExecutionStrategy.Execute)
					{
						UInt16 execStrategy = 0;
						// Spreads the executions evenly across a 16-bit mask, one bit per slot: 1
						// -> 0x0001, 2 -> 0x0101, 4 -> 0x1111, 8 -> 0x5555, 16 -> 0xffff. Any
						// other count gives 0.
						switch ((Int32)MaxExecutionsPerCycle)
						{
							case 1:
								execStrategy = 0x0001;
								break;
							case 2:
								execStrategy = 0x0101;
								break;
							case 4:
								execStrategy = 0x1111;
								break;
							case 8:
								execStrategy = 0x5555;
								break;
							case 16:
								execStrategy = 0xffff;
								break;

							default:
								execStrategy = 0;
								break;
						}
						
						Module1.ProgramBlockSetExecutionStrategy(WrappedBlock, (ConfigurationTypeLegacy)this.Context.Configuration, execStrategy);
					}
					#endregion Set strategy to P1+P2

					((Domain)_domain).BlockList.UpdateStrategyTableIndexes (this.Context.Configuration);
				}
			}
		}


		#region Helpers
		/// <summary>
		/// Initializes the object.
		/// </summary>
		private void Initialize ()
		{
			// Initialize the private members.
			this._maxChannelCount	= 0;
			this._channelCount		= 1;
			this._sampleCount		= 100;
			this._preTriggerCount	= 0;
			this._sampleRate		= TimeSpan.FromMilliseconds( (Double)( 1 ) );	// By default, the rate is set to 1ms.
			this._fallLevel			= 0f;
			this._riseLevel			= 0f;
			this._enabled			= false;

			// Compute the max channel count.
			foreach (BlockInput input in this.InputList)
			{
				// The inputs that have the "DATA" designated are the only ones that indicate
				// the number of channels we have.
				if (input != null && input.Name.IndexOf ("DATA", StringComparison.InvariantCultureIgnoreCase) > 0)
					this._maxChannelCount++;
			}
		}

		/// <summary>
		/// Assigns default values to all the ports that are unassigned.
		/// </summary>
		private void AssignAllPorts ()
		{
			// Change notifications are suppressed while ports are defaulted, then one notification
			// is sent at the end.
			this.Context.DisableAssignmentChangeNotification = true;

			foreach (IBlockIO input in base.get_InputList( true ))
			{
				// If the port does not have an assignment, do nothing with it.
				Assignment assign = input.Assignment;
				if (assign != null)
				{
					if (assign.Type == AssignmentType.Unassigned)
					{
						// Checked before the suffix tests, so a name containing DATA gets a zero
						// value even if it also ends with a listed suffix.
						if (input.Name.IndexOf ("DATA", StringComparison.InvariantCultureIgnoreCase) > 0)
							input.AssignZeroValue();

						else if (input.Name.EndsWith ("TRIG_FLT"))
							input.AssignZeroValue();

						else if (input.Name.EndsWith ("TRIG_LOG"))
							input.AssignLogicFalse();

						else if (input.Name.EndsWith ("ENABLE"))
							this.Enabled = false;

						else if (input.Name.EndsWith ("T_CFG"))
							input.AssignZeroValue();

						else if (input.Name.EndsWith ("PRE_TRIG"))
							this.PreTriggerCount = 0;

						else if (input.Name.EndsWith ("RATE"))
							this.SampleRate = TimeSpan.FromMilliseconds (1);

						else if (input.Name.EndsWith ("NSIGNALS"))
							this.ChannelCount = 1;

						else if (input.Name.EndsWith ("NSAMPLES"))
							this.SampleCount = 100;

						else if (input.Name.EndsWith ("RISE_LEVEL"))
							this.RiseLevel = 0f;

						else if (input.Name.EndsWith ("FALL_LEVEL"))
							this.FallLevel = 0f;
					}
				}
			}

			this.Context.DisableAssignmentChangeNotification = false;

			((Domain)_domain).NotifyAssignmentChanged();
		}

		/// <summary>
		/// Sets the document modified flag so that the user is prompted to save the file when exiting.
		/// </summary>
		private unsafe void SetModifiedFlag ()
		{
			if (this.Context.Configuration == ConfigType.Current)
				Module1.AdminDocSetModifiedFlag (_domain.GetDocument (), 1);
		}

		/// <summary>
		/// Updates the assignment of a parameter input in the current configuration.
		/// </summary>
		/// <param name="parmName">The name of the parameter input.</param>
		/// <param name="value">The new value.</param>
		private unsafe void UpdateParameter ( String parmName, String value )
		{
			if (IsAssigned)
			{
				IBlockIO inputParameter = FindInput( parmName, true );
				if(inputParameter != null)
				{
					Assignment assignment = inputParameter.get_Assignment( this.Context.Configuration );    
					assignment.Update(value, inputParameter.DisplayBase);
					inputParameter.UpdateAssignment(assignment, this.Context.Configuration);

					if (this.Context.Configuration == ConfigType.Current)
						Module1.AdminDocSetModifiedFlag (_domain.GetDocument (), 1);
				}
			}
		}


		/// <summary>
		/// This will get the parameter value.
		/// </summary>
		/// <param name="parmName">The name of the parameter input.</param>
		private NumericValue GetParameterValue ( String parmName )
		{
			NumericValue value = null;
			BlockInput input = FindInput( parmName, true );
			if( input != null )
			    value = input.get_Value( this.Context.Configuration );
		    
            return value;
		}


		/// <summary>
		/// Saves the assignments of the block inputs.
		/// </summary>
		/// <param name="config">The configuration to save the assignments for.</param>
		private void SaveState ( ConfigType config )
		{
			// Save the current state data.
			if (this._inputList == null)
			{
				this._inputList = new List<EventRecorderInput>();

				// Inputs are built once, numbered from 1 to InputCount; later saves reuse the same
				// objects.
				for (Int32 state = 1; state <= this.InputCount; state++)
					this._inputList.Add (new EventRecorderInput (this._domain, this, state));
			}

			foreach (EventRecorderInput input in this._inputList)
				input.SaveState (config);
		}


		/// <summary>
		/// Restores the saved assignments of the block inputs.
		/// </summary>
		private void RestoreState ( ConfigType config )
		{
			if (this._inputList != null)
			{
				foreach (EventRecorderInput input in this._inputList)
					input.RestoreState (config);

				((Domain)this._domain).NotifyAssignmentChanged();
			}
		}

	    #endregion
	    
	    [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
	    protected override void Dispose ( Boolean disposing )
	    {
	    	if (disposing)
	    	{
	    		// Get rid of managed resources.
	    		try
	    		{
	    			if( _inputList != null )
	    			{
	    				_inputList.Clear();
	    				IDisposable d = this._inputList as IDisposable;
	    				if( d != null )
	    				    d.Dispose();
	    			}
	    		}
	    		finally
	    		{
	    			// Dispose of the base class
	    			base.Dispose( true );
	    			// Get rid of unmanaged resources.
	    		}
	    	}
	    	else
	    		base.Dispose( false );
	    }
	}


	internal class EventRecorderInput : BlockInput
	{
		#region Fields
		Dictionary<ConfigType, Assignment> _assignmentList;
		#endregion


		#region Constructors
		internal EventRecorderInput ( IDomain domain, EventRecorderBlock block, String partialPortName )
			: base( block, partialPortName, domain )
		{
			Boolean bObjectInitialized = false;

			try
			{
				_assignmentList = new Dictionary<ConfigType,Assignment>();

				// Set up the assignments for the ports.
				ConfigType config = block.Context.Configuration;
				_assignmentList.Add( config, base.get_Assignment( config ) );
				
				bObjectInitialized = true;
			}
			finally
			{
				if (!bObjectInitialized)
					base.Dispose (true);
			}		
		}
		
		internal EventRecorderInput ( IDomain domain, EventRecorderBlock block, Int32 portNumber )
			: base( block, portNumber, domain )
		{
			Boolean bObjectInitialized = false;

			try
			{
				_assignmentList = new Dictionary<ConfigType,Assignment>();

				// Set up the assignments for the ports.
				ConfigType config = block.Context.Configuration;
				_assignmentList.Add( config, base.get_Assignment( config ) );

				bObjectInitialized = true;
			}
			finally
			{
				if (!bObjectInitialized)
					base.Dispose (true);
			}		
		}
		#endregion


		#region Overrides/Methods
		internal void SaveState ( ConfigType config )
		{
			// Update the assignment list.
			_assignmentList[config] = base.get_Assignment( config );
		}

		internal void RestoreState ( ConfigType config )
		{
			try
			{
				this.Context.DisableAssignmentChangeNotification = true;
				Assignment assign = _assignmentList[config];
				// Do not allow input override if unassigned to ensure unassigned value
				base.UpdateAssignment( assign, config, true );
			}
			catch (KeyNotFoundException knfe )
			{
				// A configuration with no saved assignment is recorded for testing and skipped.
				Utils.AddEventForTesting( String.Format( "No Assignment exists - {0}", knfe.Source ) );
			}
			finally
			{
				// Notifications are enabled again on every path, also when UpdateAssignment throws.
				this.Context.DisableAssignmentChangeNotification = false;
			}
		}
		#endregion
	}


	/// <summary>
	/// Inherits the BlockInput class to be able to designate a specific port as a channel.
	/// </summary>
	/// 
	/// Please note that this class does not need to implement IDisposable or anything
	/// internal because it's parent has already taken care of it.  If you were to
	/// implement a dispose method, you would only be double disposing over the
	/// same information.  For this task, you can access the data/trig channels via
	/// the port list in EventRecorderBlock.
	public class EventRecorderChannel : BlockInput
	{
		#region Constructors
		internal EventRecorderChannel( IDomain domain, EventRecorderBlock block, Int32 channelNumber )
			: base( block, channelNumber, domain )
		{
		}	
		#endregion Constructors
	}
}
