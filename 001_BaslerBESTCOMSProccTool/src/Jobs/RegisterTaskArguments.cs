namespace Basler.BESTCOMSPro.ccTool.Jobs
{
using System;
using System.Collections.Generic;

using Basler.BESTCOMSPro.ccTool.App;

/// <summary>
/// Class which contains arguments for a register read task
/// </summary>
internal class RegisterTaskArguments : IDisposable
{
    /// <summary>
    /// Reference to active Domain object
    /// </summary>
    private IDomain _domain;

    /// <summary>
    /// The list of registers to read
    /// </summary>
    private RegisterList _registerList;

    /// <summary>
    /// Constructor for a register read arguments class
    /// </summary>
    internal RegisterTaskArguments( IDomain domain, List<RegisterEntity> registerList )
    {
        // The register list starts with the registers passed in registerList.
        _domain = domain;

        // Create list of registers
        _registerList = new RegisterList();

        if( registerList != null )
        {
            foreach( RegisterEntity entry in registerList )
            {
                _registerList.AddRegister( entry );
            }
        }
    }

    #region Properties

    /// <summary>
    /// Gets the list of registers to read
    /// </summary>
    /// <value>The value.</value>
    internal RegisterList RegisterList
    {
        get
        {
            // Dispose clears the list but keeps the reference, so this lazy create runs only when
            // the field is null.
            if( _registerList == null )
            {
                _registerList = new RegisterList();
            }

            return _registerList;
        }
    }
    #endregion

    /// <summary>
    /// Fetches the <see cref="IDomain"/> associated with this object.
    /// </summary>
    internal IDomain GetDomain()
    {
        return _domain;
    }

    /// <summary>
    /// Adds the register.
    /// </summary>
    /// <param name="entry">The entry.</param>
    public void AddRegister( RegisterEntity entry )
    {
        if( _registerList == null )
        {
            _registerList = new RegisterList();
        }

        _registerList.AddRegister( entry );
    }

    /// <summary>
    /// Clears this instance.
    /// </summary>
    public void Clear()
    {
        if( _registerList == null )
        {
            _registerList = new RegisterList();
        }

        _registerList.Clear();
    }

    /// <summary>
    /// Gets the count.
    /// </summary>
    /// <value>The count.</value>
    public int Count
    {
        get
        {
            if( _registerList == null )
            {
                _registerList = new RegisterList();
            }

            return _registerList.Count;
        }
    }

    #region IDisposable

    /// <summary>
    /// Releases the register list.
    /// </summary>
    private void DisposeCore()
    {
        if( _registerList != null )
        {
            // Only the entries are cleared; the list object stays set and can still be used.
            _registerList.Dispose();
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
