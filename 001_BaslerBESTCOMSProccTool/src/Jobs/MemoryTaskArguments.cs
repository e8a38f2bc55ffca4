namespace Basler.BESTCOMSPro.ccTool.Jobs
{

using System.Collections.Concurrent;
using System.Collections.Generic;

using Basler.BESTCOMSPro.ccTool.App;

/// <summary>
/// Class which contains arguments for a Memory View task
/// </summary>
internal class MemoryTaskArguments : System.IDisposable
{
    #region Members

    /// <summary>
    /// Reference to active Domain object
    /// </summary>
    private IDomain _domain;

    /// <summary>
    /// Dictionary of addresses to read
    /// </summary>
    private ConcurrentDictionary<int, AddressEntity> _addressDict;

    #endregion

    /// <summary>
    /// Constructor for a memory read arguments class
    /// </summary>
    internal MemoryTaskArguments(IDomain domain)
    {
        // The domain reference is held, not copied; every read goes through the domain passed in
        // here.
        _domain = domain;
        _addressDict = null;

        // Create dictionary of elements
        _addressDict = new ConcurrentDictionary<int, AddressEntity>();
    }

    #region Properties

    /// <summary>
    /// Gets the list of those addresses that will be read.
    /// </summary>
    /// <value>The dictionary.</value>
    internal ConcurrentDictionary<int, AddressEntity> AddressList
    {
        get
        {
            // Dispose only clears the dictionary and leaves it set, so this branch does not run
            // after Dispose; the lazy create covers a null field only.
            if ( _addressDict == null )
            {
                _addressDict = new ConcurrentDictionary<int, AddressEntity>();
            }

            return _addressDict;
        }
    }

    #endregion

    /// <summary>
    /// Fetches the <see cref="IDomain"/> associated with this object.
    /// </summary>
    /// <returns></returns>
    internal IDomain GetDomain()
    {
        return _domain;
    }

    /// <summary>
    /// Add a memory address to the list
    /// </summary>
    /// <param name="entry">Entry to add</param>
    internal void AddEntry(AddressEntity entry)
    {
        // TryAdd keeps the first entry for an address; a second entry with the same Address is
        // dropped without error.
        _addressDict?.TryAdd(entry.Address, entry);
    }

    #region IDisposable

    /// <summary>
    /// Clears the address dictionary.
    /// </summary>
    private void DisposeCore()
    {
        if ( _addressDict != null )
        {
            // Clearing empties the shared dictionary, so any worker still reading AddressList
            // afterwards finds no addresses.
            _addressDict.Clear();
        }
    }

    /// <summary>
    /// Determines whether the user wants to dispose 
    /// unmanaged resources.
    /// </summary>
    /// <param name="dispose">If true, managed resources are disposed; otherwise, false.</param>
    protected virtual void Dispose( bool dispose )
    {
        if ( dispose )
        {
            // dispose-only, i.e. non-finalizable logic
            DisposeCore();
        }
    }

    public void Dispose()
    {
        Dispose( true );

        System.GC.SuppressFinalize( this );
    }
    #endregion
}
}
