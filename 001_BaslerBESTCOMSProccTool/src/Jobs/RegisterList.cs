namespace Basler.BESTCOMSPro.ccTool.Jobs
{
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Linq;

using Utilities;

/// <summary>
/// Class to keep track of memory addresses to be used for controller coordination. 
/// </summary>
internal sealed class RegisterList : IDisposable
{
    #region Members

    /// <summary>
    /// Dictionary of register entities mapped out by the register controller, type, and number.
    /// </summary>
    private ConcurrentDictionary<String, RegisterEntity> _list;

    #endregion


    /// <summary>
    /// Initializes a new instance of the <see cref="RegisterList"/> class.
    /// </summary>
    public RegisterList() 
    { 
        _list = null;
        _list = new ConcurrentDictionary<string, RegisterEntity>();
    }

    #region Public Methods

    /// <summary>
    /// Adds the register.
    /// </summary>
    /// <param name="entry">The entry.</param>
    public void AddRegister( RegisterEntity entry )
    {
        if ( _list == null )
        {
              _list = new ConcurrentDictionary<string, RegisterEntity>();
        }

        // The key is type, controller and address, so the same address on another controller or
        // type is a separate entry; a duplicate key keeps the first entry.
        _list.TryAdd( GetKey( entry ), entry );
    }

    /// <summary>
    /// Clears this instance.
    /// </summary>
    public void Clear()
    {
        if ( _list == null )
        {
              _list = new ConcurrentDictionary<string, RegisterEntity>();
        }

        _list.Clear();
    }

    /// <summary>
    /// Gets the registers.
    /// </summary>
    /// <value>The registers.</value>
    public IEnumerable<RegisterEntity> Registers
    {
        get
        {
            if ( _list == null )
            {
                  _list = new ConcurrentDictionary<string, RegisterEntity>();
            }

            // A live view of the dictionary values is returned; callers needing a fixed snapshot
            // must copy it.
            return _list.Values;
        }
    }

    /// <summary>
    /// Gets the count.
    /// </summary>
    /// <value>The count.</value>
    /// <summary>
    /// The registers of one type on one controller as groups of consecutive addresses, lowest
    /// address first, so each group is read with one request.
    /// </summary>
    public IEnumerable<RegisterGroup> GetSortedRegisterGroups( Register registerType, int controllerID )
    {
        List<RegisterGroup> groups = new List<RegisterGroup>();
        RegisterGroup current = null;
        foreach ( RegisterEntity entry in Registers.Where( r => r.RegisterType == registerType && r.ControllerID == controllerID ).OrderBy( r => r.Address ) )
        {
            if ( current != null && entry.Address <= current.startRegister + current.registerCount )
            {
                current.registerCount = Math.Max( current.registerCount, entry.Address + entry.RegisterCount - current.startRegister );
            }
            else
            {
                current = new RegisterGroup { startRegister = entry.Address, registerCount = entry.RegisterCount, registerType = registerType, controllerID = controllerID };
                groups.Add( current );
            }
        }
        return groups;
    }

    public int Count
    {
        get
        {
            if ( _list == null )
            {   
                _list = new ConcurrentDictionary<string, RegisterEntity>();
            }

            return _list.Count;
        }
    }

    /// <summary>
    /// Parses the data.
    /// </summary>
    /// <param name="group">The group.</param>
    /// <param name="data">The data.</param>
    public void ParseBooleanData( RegisterGroup group, IEnumerable<bool> data )
    {
        int startRegister = group.startRegister;
        int nextRegister = group.startRegister;
        // lastRegister is one past the end. Example: start 100, count 4 gives 104, covering 100
        // through 103.
        int lastRegister = group.registerCount + startRegister;
        int dataIndex = 0;
        RegisterEntity result;

        // Iterate through the range defined by a group
        while ( nextRegister < lastRegister )
        {
            result = null;
            // The key format must match GetKey(RegisterEntity) or no entry will ever be found.
            string key = string.Format( "{0}:{1}:{2}", group.registerType, group.controllerID, nextRegister );
            if ( _list == null )
            {
                  _list = new ConcurrentDictionary<string, RegisterEntity>();
            }
            // When the current register has no entry, it is skipped along with its data item.
            if ( _list.TryGetValue( key, out result ) )
            {
                result.ClearValue();
                // Extract the number of registers allocated by this register entity
                for ( int index = 0; index < result.RegisterCount; index++ )
                {
                    // Skip from the start of the sequence for each value makes the parse quadratic
                    // in the group size; a short reply gives false for the missing items.
                    result.AddBooleanValue( data.Skip( dataIndex ).Take( 1 ).FirstOrDefault() );
                    dataIndex++;
                }
                // Now, increment the register beyond the end of this register entity
                nextRegister += result.RegisterCount;
            }
            else
            {
                nextRegister++;
                dataIndex++;
            }
        }
    }

    /// <summary>
    /// Parses the data.
    /// </summary>
    /// <param name="group">The group.</param>
    /// <param name="data">The data.</param>
    public void ParseIntegerData( RegisterGroup group, IEnumerable<ushort> data )
    {
        int startRegister = group.startRegister;
        int nextRegister = group.startRegister;
        int lastRegister = group.registerCount + startRegister;
        int dataIndex = 0;
        RegisterEntity result;

        // Iterate through the range defined by a group
        while ( nextRegister < lastRegister )
        {
            result = null;
            // The key must use the same format as GetKey so lookups match the keys stored by
            // AddRegister.
            string key = string.Format( "{0}:{1}:{2}", group.registerType, group.controllerID, nextRegister );
            if ( _list == null )
            {
                _list = new ConcurrentDictionary<string, RegisterEntity>();
            }

            // Iterate through the mapped register entities.
            if ( _list.TryGetValue( key, out result ) )
            {
                result.ClearValue();
                // Extract the number of registers allocated by this register entity
                for ( int index = 0; index < result.RegisterCount; index++ )
                {
                    // Missing data reads as 0 here, so a short reply fills words with zeros.
                    result.AddIntegerValue( data.Skip( dataIndex ).Take( 1 ).FirstOrDefault() );
                    dataIndex++;
                }
                // Now, increment the register beyond the end of this register entity
                nextRegister += result.RegisterCount;
            }
            else
            {
                nextRegister++;
                dataIndex++;
            }
        }
    }

    #endregion

    /// <summary>
    /// Gets the wrapped dictionary.
    /// </summary>
    private ConcurrentDictionary<String, RegisterEntity> WrappedDictionary
    {
        get
        {
        if ( _list == null )
        {
              _list = new ConcurrentDictionary<string, RegisterEntity>();
        }

        return _list;
        }
    }

    /// <summary>
    /// Gets the key.
    /// </summary>
    /// <param name="type">The type.</param>
    /// <param name="controllerID">The controller identifier.</param>
    /// <param name="registerNumber">The register number.</param>
    private String GetKey( Register type, int controllerID, int registerNumber )
    {
        // This key format is repeated inline in both parse methods; all of them must stay the
        // same.
        return string.Format( "{0}:{1}:{2}", type, controllerID, registerNumber );
    }
    
    /// <summary>
    /// Gets the key.
    /// </summary>
    /// <param name="entry">The entry.</param>
    private String GetKey( RegisterEntity entry )
    {
        var registerNumber = entry.Address;
        var controllerID = entry.ControllerID;
        var registerType = entry.RegisterType;

        return string.Format( "{0}:{1}:{2}", registerType, controllerID, registerNumber );
    }

    /// <summary>
    /// Clears the register dictionary.
    /// </summary>
    private void DisposeCore()
    {
        if ( _list != null )
        {
            // Only the entries are cleared; the dictionary stays set, so the list can still be
            // used after Dispose.
            _list.Clear();
        }
    }

    /// <summary>
    /// Determines whether the user wants to dispose 
    /// unmanaged resources.
    /// </summary>
    /// <param name="dispose">If true, managed resources are disposed; otherwise, false.</param>
    protected void Dispose( bool dispose )
    {
        if ( dispose )
        {
            // dispose-only, i.e. non-finalizable logic
            DisposeCore();
        }
    }

    public void Dispose()
    {
        Dispose(true);

        GC.SuppressFinalize( this );
    }
}
}
