using System;
using Basler.BESTCOMSPro.Communications;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// IDomain provides an abstraction to interface with the database and main framework
    /// </summary>
    public interface IDomain
    {
        #region Public Methods

        /// <summary>
        /// Gets the pointer to the actual document
        /// </summary>
        /// <returns>Pointer to the VC CFCAdminDoc managed class</returns>
        unsafe CFCAdminDoc* GetDocument();

        #endregion

        #region Public Properties

        /// <summary>
        /// Gets or sets the connection to the device
        /// </summary>
        IConnection Connection { get; set; }

        /// <summary>
        /// Name of the device
        /// </summary>
        string DeviceName { get; set; }

        /// <summary>
        /// String which identifies the person or
        /// software making changes to the device
        /// </summary>
        string Initials { get; set; }

        /// <summary>
        /// Reads block IO object value from the device
        /// </summary>
        /// <param name="startAddress">
        /// Address to start reading from
        /// </param>
        /// <param name="byteCount">
        /// Number of bytes to read
        /// </param>
        /// <returns></returns>
        DeviceReadData ReadMemory(int startAddress, int byteCount);

        /// <summary>
        /// Blocks of the loaded configuration, the device state and its change events, as the
        /// tasks use them
        /// </summary>
        BlockList BlockList { get; }
        ControllerState CurrentControllerState { get; }
        event Events.StateChangeHandler OnStateChange;
        event Events.AssignmentChangedHandler OnAssignmentChanged;
        #endregion
    }
}
