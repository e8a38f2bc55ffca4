/*
 * Backs an event record with a native CEventDoc that GetDocument allocates on first use and then
 * shares with every accessor, the cached ChannelList and the checksum code. OnTaskProgress
 * forwards read progress to OnDataProgress with the current block name. ReadEventTaskCompleted
 * fills the record held by the ReadEventTask into the native document, by data logger or Bode
 * rules. CalculateCheckSum sums channel names, assignments, limits and sample bytes with the event
 * time's fields and ChecksumOther. Disposing, whether explicit or from the finalizer, runs Close
 * and then Destroy.
 */
using System;
using Basler.TracerX;
using Basler.BESTCOMSPro.ccTool.Jobs;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public partial class EventsDocument : IEventsDocument
    {
        /// <summary>
        /// Only stores the domain and event type; the native document is not allocated until
        /// GetDocument is first called.
        /// </summary>
        internal unsafe EventsDocument( IDomain domain, EventType eventType )
        {
            _list = null;
            _block = null;
            _domain = domain;
            _eventType = eventType;
            log = Logger.GetLogger( "ccTool.App.EventsDocument" );
        }

        /// <summary>
        /// This function cleansup all allocated resources to the class.
        /// </summary>
        /// <param name="explicitDispose">true in case of explicit disposse</param>
        protected virtual void Dispose( bool explicitDispose )
        {
            // Both branches run Close and then Destroy, so the explicitDispose flag changes
            // nothing here.
            if( explicitDispose )
            {
                // This is an explicit dispose, so dispose of all managed resources.
                Close();
                Destroy();
            }
            else
            {
                // object is being deleted by finalizer
                Close();
                Destroy();
            }
        }

        #region Handlers

        public virtual event DataRetrievalComplete OnDataComplete;
        public virtual event DataRetrievalProgress OnDataProgress;

        protected virtual void raise_OnDataComplete( object sender, string blockName )
        {
            // Copying the delegate to a local first means a handler removed on another thread
            // between the null check and the call cannot leave a null to invoke.
            DataRetrievalComplete handler = OnDataComplete;
            if ( handler != null )
            {
                handler( sender, blockName );
            }
        }

        protected virtual void raise_OnDataProgress( object sender, string blockName, Int32 bytesRead, Int32 bytesToRead )
        {
            DataRetrievalProgress handler = OnDataProgress;
            if ( handler != null )
            {
                handler( sender, blockName, bytesRead, bytesToRead );
            }
        }
        #endregion

        #region Accessors

        public unsafe ChannelList DataChannels
        {
            get
            {
                // The list is built once over the cached native document and reused;
                // GetChannelCount, GetChannelData and CalculateCheckSum create the same cached
                // instance when it is still null.
                if( _list == null )
                {
                    _list = new ChannelList( _domain, GetDocument() );
                }

                return _list;
            }
        }


        public virtual EventType EventType
        {
            get
            {
                return _eventType;
            }
        }

        public virtual unsafe float HorzPixPerPoint
        {
            get
            {
                // Reads and writes the native field directly, so even the setter allocates the
                // document first if needed.
                return GetDocument()->m_fHorizontalScaleFactor;
            }
            set
            {
                GetDocument()->m_fHorizontalScaleFactor = value;
            }
        }

        public virtual unsafe int PreTriggerSamples
        {
            get
            {
                return (int)GetDocument()->GetPreTriggerPointCount();
            }
        }


        /// <summary>
        /// return the sample rate
        /// </summary>
        public virtual unsafe TimeSpan SampleRate
        {
            get
            {
                TimeSpan rate = TimeSpan.FromSeconds( 0.0 );
                // m_iActiveScale is a plain count whose unit depends on the event type: a value of
                // 5 gives 5 seconds for a data logger and 5 milliseconds for an event recorder or
                // SSE block event, while any other type returns zero.
                Int32 count = GetDocument()->m_iActiveScale;

                if( _eventType == EventType.DataLogger )
                {
                    rate = TimeSpan.FromSeconds( count );
                }
                else if( _eventType == EventType.EventRecorder )
                {
                    rate = TimeSpan.FromMilliseconds( count );
                }
                else if( _eventType == EventType.SSEBlockEvent )
                {
                    rate = TimeSpan.FromMilliseconds( count );
                }
                
                return rate;
            }
        }

        public virtual unsafe int SampleCount
        {
            get
            {
                return (int)GetDocument()->GetNumberOfSamples();
            }
       }

        #endregion

        public virtual void ResetEvent()
        {
        }

        #region Internal Functions
        internal unsafe CEventDoc* GetDocument()
        {
            // The native document is allocated once per instance and cached in _doc, so every
            // later call returns the same pointer.
            if( _doc == null )
            {
                // The event type is cast straight to EventDataType, so the two enums must share
                // numeric values; the current module's instance handle is passed for the
                // allocation.
                CDocument* pDoc = Domain.Interop.AllocEventDoc( Domain.Interop.AfxGetModuleState()->m_hCurrentInstanceHandle, (EventDataType)_eventType );
                _doc = (CEventDoc*)pDoc;
                _doc->m_ddbEventType = (EventDataType)_eventType;
                // The digital point time is the product's TintRate in milliseconds as a float; the
                // cast to Domain throws InvalidCastException if _domain is some other IDomain
                // implementation.
                _doc->m_fDigitalPointTime = Convert.ToSingle( ( (Domain)_domain ).ProductInfo.TintRate.TotalMilliseconds );
            }

            return _doc;
        }
        #endregion

        #region Functions
        internal virtual unsafe bool CheckClose()
        {
            return Convert.ToBoolean( Domain.Interop.AfxCanCloseFrame( GetDocument() ) );
        }

        internal virtual void Close()
        {
        }
        internal virtual unsafe Int64 CalculateCheckSum()
        {
            Int64 checksum = 0;

            if( _list == null )
            {
                _list = new ChannelList( _domain, GetDocument() );
            }

            // Each channel adds its own ChecksumChannelData sum, so the total depends on every
            // channel's names, limits and samples.
            foreach( ChannelData channel in _list )
            {
                // Increment for each channel
                checksum += ChecksumChannelData( channel );
            }

            // The event time is converted to UTC, then its fields are added as plain integers; a
            // time of 10:30:15.250, for example, contributes 10 + 30 + 15 + 250 = 305 on top of
            // the month, day and year.
            DateTime eventTime = this.EventTime.ToUniversalTime();
            log.VerboseFormat( "StartTime {0}/{1}/{2} {3}:{4}:{5}.{6}", eventTime.Month, eventTime.Day, eventTime.Year, eventTime.Hour, eventTime.Minute, eventTime.Second, eventTime.Millisecond );

            checksum += eventTime.Month;
            checksum += eventTime.Day;
            checksum += eventTime.Year;
            checksum += eventTime.Hour;
            checksum += eventTime.Minute;
            checksum += eventTime.Second;
            checksum += eventTime.Millisecond;

            // The document-level part from ChecksumOther is added to the channel and time sum.
            return ChecksumOther( GetDocument() ) + checksum; 
        }

       
        internal virtual unsafe UInt32 GetControllerID()
        {
            // The controller ID is looked up through interop from the document's
            // m_BlockTriggeredBy field.
            return Domain.Interop.EventDocGetControllerID( GetDocument()->m_BlockTriggeredBy );
        }

        public virtual bool GetDataForEvent( string blockName )
        {
            return GetDataForEvent( blockName, false );
        }
        

        public virtual void CancelDataRetrieval ( string blockName )
        {
            // Nothing happens when no task exists; otherwise Cancel waits for a busy worker to
            // stop before the completion handler is detached and the task disposed.
            if ( _task != null )
            {
                log.VerboseFormat( "EventsDocument::CancelDataRetrieval({0})", blockName );

                _task.Cancel();
                _task.OnTaskComplete -= new ReadEventCompletedHandler( OnTaskComplete );
                _task.Dispose();
            }
        }

        public virtual void Save()
        {
            SaveAs( _fileName );
        }

        public virtual unsafe int GetChannelCount()
        {
            if ( _list == null )
            {
                _list = new ChannelList( _domain, GetDocument() );
            }

            return _list.Count();
        }

        public virtual unsafe ChannelData GetChannelData( int channelIndex )
        {
            if ( _list == null )
            {
                _list = new ChannelList( _domain, GetDocument() );
            }
            
            // channelIndex goes straight to ChannelList.GetEntry, which does no range check, so it
            // must lie from 0 to GetChannelCount() - 1.
            return _list.GetEntry( ref channelIndex );
        }
        #endregion

        public virtual void Attach( object context )
        {
        }

        public virtual void Detach( object context )
        {
        }

        #region Events
        /// <summary>A data logger's record read from the device goes into the document, with the logger's channels in RAM; an SSE's, its frequency response.</summary>
        private unsafe void ReadEventTaskCompleted()
        {
            // The data logger case is tested first; when Record is null, neither branch fills the
            // document.
            if ( _eventType == EventType.DataLogger && _task.Record != null )
            {
                // The current block's number is wrapped as a DataLogBlock with the RAM
                // configuration and an empty colour.
                Engine.EventDocuments.Fill( GetDocument(), new DataLogBlock( _domain, _block.BlockNumber, Basler.BESTCOMSPro.Utilities.ConfigType.RAM, System.Drawing.Color.Empty ), _task.Record );
            }
            else if ( this is BodeEventsDocument && _task.Record != null )
            {
                // A Bode document fills its own native document, reached through the
                // BodeEventsDocument cast, rather than the base CEventDoc.
                Engine.EventDocuments.Fill( ( (BodeEventsDocument)this ).GetDocument(), (Block)_block, _task.Record );
            }
        }

        private void OnTaskProgress( Int32 bytesRead, Int32 bytesToRead )
        {
            string blockName = null;
            // With no block set, progress is still raised, but with a null block name.
            if ( _block != null )
            {
                blockName = _block.BlockName;
            }
            raise_OnDataProgress( this, blockName, bytesRead, bytesToRead );
        }
        #endregion

        #region Private Functions

        /// <summary>
        /// Returns a plain additive sum: the character codes of the name, block and output names,
        /// the bytes of the min and max values, the sample count, and the bytes of each sample; a
        /// name of "AB", for example, adds 65 + 66 = 131.
        /// </summary>
        protected Int64 ChecksumChannelData( ChannelData channel )
        {
            Int64 checksum = 0;
            Int32 count;

            log.VerboseFormat( "ChannelName: {0}.  Assignment: {1}.{2}", channel.Name, channel.AssignedBlockName, channel.AssignedOutputName );

            char[] ch = channel.Name.ToCharArray();
            for( int i = 0; i < ch.Length; ++i )
            {
                checksum += Convert.ToInt32( ch[i] );
            }

            ch = channel.AssignedBlockName.ToCharArray();
            for( int i = 0; i < ch.Length; ++i )
            {
                checksum += Convert.ToInt32( ch[i] );
            }

            ch = channel.AssignedOutputName.ToCharArray();
            for( int i = 0; i < ch.Length; ++i )
            {
                checksum += Convert.ToInt32( ch[i] );
            }

            foreach ( byte b in Utilities.BinaryUtils.SingleToByteArray( channel.MinValue ) )
            {
                checksum += b;
            }

            foreach ( byte b in Utilities.BinaryUtils.SingleToByteArray( channel.MaxValue ) )
            {
                checksum += b;
            }

            // The sample count is added once, separately from the bytes of the samples themselves.
            checksum += channel.Data.Count();

            // add checksum value of data bytes
            foreach ( float f in channel.Data )
            {
                // Each float is split into its bytes, and every byte is added as an unsigned value
                // from 0 to 255.
                byte[] bytes = Utilities.BinaryUtils.SingleToByteArray( f );

                for( count = 0; count < bytes.Length; ++count )
                {
                    checksum += bytes[count];
                }
            }

            return checksum;
        }
        #endregion

        #region Dispose Methods
        public void Dispose()
        {
            Dispose( true );
            // Finalization is suppressed because Dispose(true) has already run Close and Destroy.
            GC.SuppressFinalize( this );
        }

        ~EventsDocument()
        {
            Dispose( false );
        }
        #endregion

        #region Member Variables

        protected IDomain _domain;
        protected EventType _eventType;
        protected String _fileName;
        protected ReadEventTask _task;
        /// <summary>
        /// Native document pointer, null until GetDocument allocates it.
        /// </summary>
        private unsafe CEventDoc* _doc;
        private ChannelList _list;
        private IBlock _block;
        private TracerX.Logger log;
        #endregion
    }
}
