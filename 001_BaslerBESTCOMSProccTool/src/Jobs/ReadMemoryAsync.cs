namespace Basler.BESTCOMSPro.ccTool.Jobs
{

using System;
using System.Collections.Generic;
using System.Diagnostics;

using Basler.BESTCOMSPro.Communications;
using Basler.BESTCOMSPro.ccTool.App;
using Basler.BESTCOMSPro.Utilities.Worker;

/// <summary>
/// Thread worker class to read memory data.
/// </summary>
/// <seealso cref="WorkerBase{TArg, TMsg, TResult}" />
internal class ReadMemoryAsync : WorkerBase<MemoryTaskArguments, string, bool>
{
    #region Members

    /// <summary>
    /// Local storage for arguments.
    /// </summary>
    private MemoryTaskArguments _arguments;

    #endregion

    #region Private Members

    /// <summary>
    /// Update the progress of the background task.
    /// </summary>
    /// <param name="msg">Progress message.</param>
    private void UpdateProgress( string msg )
    {
        this.WorkerProgressSignal( msg );
    }

    #endregion

    /// <summary>
    /// Initializes a new instance of the <see cref="ReadMemoryAsync" /> class.
    /// </summary>
    /// <param name="arguments">Arguments.</param>
    internal ReadMemoryAsync( MemoryTaskArguments arguments  )
        : base( arguments )
    {
        _arguments = arguments;
    }

    /// <summary>
    /// Performs the memory read.
    /// </summary>
    /// <param name="arguments">Arguments.</param>
    /// <returns>True if the read was successful; otherwise, false.</returns>
#pragma warning disable CA1031 // Do not catch general exception types
    protected override bool DoWork( MemoryTaskArguments arguments )
    {
        AddressGroup group = null;
        List<AddressGroup> groupList = null;
        bool interrupted = false;
        bool readFailed = false;
        DeviceReadData result;
        bool isSuccess = false;
        AddressEntity addr = null;
        int value, offset;

        try
        {
            // Keys are copied and sorted ascending because the grouping below relies on each
            // address being at least the previous one.
            List<int> addrList = new List<int>( arguments.AddressList.Keys );
            addrList.Sort();

            if (InterruptionRequested)
            {
                interrupted = true;
            }


            groupList = new List<AddressGroup>();

            // Create a list of address groups
            if (!interrupted &&  addrList.Count > 0 )
            {
                group = new AddressGroup();
                group.startAddress = addrList[0];
                // A group starts with 4 units so a lone 4-byte value at the start address is fully
                // covered.
                group.readCount = 4;
                groupList.Add( group );

                foreach ( int address in addrList )
                {
                    // A new group starts once an address is more than 100 past the group start.
                    // Example: 10, 60, 110 share one group; 111 starts a new one.
                    if ( address > ( group.startAddress + 100 ) )
                    {
                        group = new AddressGroup();
                        group.startAddress = address;
                        group.readCount = 4;
                        groupList.Add( group );
                    }

                    group.addressList.Add( address );
                    // The count runs from the start to 4 past the latest address. Example: start
                    // 10, last 60 gives 54, enough for a 4-byte value at 60.
                    group.readCount = address - group.startAddress + 4;
                }

                addrList.Clear();
            }

            if (InterruptionRequested)
            {
                interrupted = true;
            }
            else
            {
                if (!interrupted && groupList.Count > 0)
                {
                    foreach (AddressGroup readGroup in groupList)
                    {
                        if( InterruptionRequested )
                        {
                            break;
                        }

                        // One read per group replaces one read per address; addresses inside a
                        // group's span share that read.
                        result = arguments.GetDomain().ReadMemory( readGroup.startAddress, readGroup.readCount );

                        // A failed or empty read leaves the address values as they were, and the
                        // loop moves on to the next group; the result becomes false below.
                        if( result.Status == ConnectStatus.Success && result.Count > 0 )
                        {
                            foreach( int addrVal in readGroup.addressList )
                            {
                                if( arguments.AddressList.TryGetValue( addrVal, out addr ) == true )
                                {
                                    value = 0;
                                    // The offset is relative to the group start because the read
                                    // buffer begins at startAddress.
                                    offset = addrVal - readGroup.startAddress;

                                    // Byte counts other than 2 or 4 store 0 as the value.
                                    if( addr.ByteCount == 2 )
                                    {
                                        value = result.ReadInt16( offset );
                                    }
                                    else if( addr.ByteCount == 4 )
                                    {
                                        value = result.ReadInt32( offset );
                                    }

                                    addr.Value = value;
                                }
                            }
                        }
                        else
                        {
                            readFailed = true;
                        }
                    }

                }
            }

            // True is returned even when the job was interrupted; a failed or empty read or an
            // exception gives false.
            isSuccess = !readFailed;
        }
        catch ( Exception exError )
        {
            Trace.WriteLine( exError.Message );
        }

        return isSuccess;
    }
#pragma warning restore CA1031 // Do not catch general exception types

    #region IDisposable

    /// <summary>
    /// Releases resources held by this worker.
    /// </summary>
    private void DisposeCore()
    {
    }

    /// <summary>
    /// Releases the unmanaged resources used by 
    /// the object and optionally releases 
    /// the managed resources.
    /// </summary>
    /// <param name="dispose">If true, managed resources are disposed; otherwise, false.</param>
    [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
    protected override void Dispose( bool dispose )
    {
        if ( dispose )
        {
            // dispose-only, i.e. non-finalizable logic
            try
            {
                DisposeCore();
            }
            finally
            {
                // The base dispose runs in finally so it happens even if DisposeCore throws.
                base.Dispose( true );
            }
        }
        else
        {
            // finalizer
            base.Dispose( false ); // always the *last* call in the method      
        }
    }

    #endregion
}
}
