using System;
using System.Runtime.InteropServices;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Interface provides logical access to control block objects independently
    /// of the underlying VC6.0 implementation
    /// </summary>
    public interface IBlock
    {
        #region Public Properties
        /// <summary>
        /// Name of the block object
        /// </summary>
        string BlockName { get; }

        /// <summary>
        /// Number of the block object
        /// </summary>
        short BlockNumber { get; }

        /// <summary>
        /// Version of the block object
        /// </summary>
        byte Version { get; }

        /// <summary>
        /// Revision of the block object
        /// </summary>
        byte Revision { get; }

        /// <summary>
        /// Year the Block was compiled
        /// </summary>
        byte CreationYear { get; }

        /// <summary>
        /// Month the Block was compiled
        /// </summary>
        byte CreationMonth { get; }

        /// <summary>
        /// Day the Block was compiled
        /// </summary>
        byte CreationDay { get; }

        /// <summary>
        /// Type of the block object
        /// </summary>
        byte BlockTypeByte { get; }

        /// <summary>
        /// Block type object as pretty string
        /// </summary>
        string BlockType { get; }

        /// <summary>
        /// Execution time of the block object
        /// </summary>
        short ExecutionTime { get; }

        /// <summary>
        /// Maximum number of executions of the block
        /// </summary>
        short MaxExecutionsPerCycle { get; }

        /// <summary>
        /// Address of the code of the block
        /// </summary>
        int CodeAddress { get; }

        /// <summary>
        /// Address of the initialization code of the block
        /// </summary>
        int InitCodeAddress { get; }

        /// <summary>
        /// The special function type for the block object
        /// </summary>
        short SpecialFunction { get; }

        /// <summary>
        /// Gets the UserDescription for the block for the specified <paramref name="config"/>
        /// </summary>
        /// <param name="config">
        /// The <see cref="ConfigType"/> of the UserDescription to retrieve
        /// </param>
        /// <returns>
        /// A <see cref="string"/> containing the User Description of the block for the
        /// specified <see cref="ConfigType"/>
        /// </returns>
        string get_UserDescription(ConfigType config);

        /// <summary>
        /// The user description of the block object for the <see cref="ConfigType"/>
        /// of the current spreadsheet mode
        /// </summary>
        string UserDescription { get; set; }

        /// <summary>
        /// Sets the UserDescription for the block for the specified <paramref name="config"/>
        /// </summary>
        /// <param name="config">
        /// The <see cref="ConfigType"/> of the UserDescription to update
        /// </param>
        /// <param name="value">
        /// A <see cref="string"/> containing the new User Description of the block.
        /// </param>
        void set_UserDescription(ConfigType config, string value);

        /// <summary>
        /// Count of the block inputs
        /// </summary>
        int InputCount { get; }

        /// <summary>
        /// Count of the visible block outputs
        /// </summary>
        /// <param name="visibleOnly">
        /// Output only visible outputs
        /// </param>
        /// <returns>
        /// An <see cref="int"/> containing the number of outputs
        /// </returns>
        int get_OutputCount([MarshalAs(UnmanagedType.U1)] bool visibleOnly);

        /// <summary>
        /// Count of the block outputs
        /// </summary>
        int OutputCount { get; }

        /// <summary>
        /// User Definitions list for the block object, used to describe
        /// variabled such as Power, MVar, Reactance etc.
        /// </summary>
        UserDefinitionsList UserDefinitions { get; }

        /// <summary>
        /// Block initials for the block object;
        /// </summary>
        /// <param name="config">
        /// The <see cref="ConfigType"/> of the UserDescription to retrieve
        /// </param>
        /// <returns>String containing the block initials</returns>
        string get_Initials(ConfigType config);

        /// <summary>
        /// Block initials for the block object in the <see cref="ConfigType"/>
        /// of the current spreadsheet mode
        /// </summary>
        string Initials { get; }

        /// <summary>
        /// Returns whether the block object is visible for the
        /// given <paramref name="config"/>
        /// </summary>
        /// <param name="config">
        /// The <see cref="ConfigType"/> of the Visible to retrieve
        /// </param>
        /// <returns>
        /// A <see cref="System.Boolean"/> containing a value indicating
        /// whether the block is visible for the specified
        /// <paramref name="config"/>.
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool get_Visible(ConfigType config);

        /// <summary>
        /// Visibility state of block object for the <see cref="ConfigType"/>
        /// of the current spreadsheet mode
        /// </summary>
        bool Visible { [return: MarshalAs(UnmanagedType.U1)] get; [param: MarshalAs(UnmanagedType.U1)] set; }

        /// <summary>
        /// Sets the visibility of the block for the given
        /// <paramref name="config"/>.
        /// </summary>
        /// <param name="config">
        /// The <see cref="ConfigType"/> of the Visible to set
        /// </param>
        /// <param name="value">
        /// A <see cref="System.Boolean"/> value indicating whether the block
        /// is visible for the specified <paramref name="config"/>.
        /// </param>
        void set_Visible(ConfigType config, [MarshalAs(UnmanagedType.U1)] bool value);

        /// <summary>
        /// Gets the Execution Strategy of the block for the given
        /// <paramref name="config"/>.
        /// </summary>
        /// <param name="config">
        /// The <see cref="ConfigType"/> of the Execution Strategy to retrieve
        /// </param>
        /// <returns>
        /// The <see cref="ExecutionStrategy"/> of the block for the given
        /// <paramref name="config"/>.
        /// </returns>
        ExecutionStrategy get_ExecutionStrategy(ConfigType config);

        /// <summary>
        /// Returns the execution strategy of the block based upon
        /// the config type
        /// </summary>
        ExecutionStrategy ExecutionStrategy { get; }

        /// <summary>
        /// Whether the block is assigned for the
        /// <see cref="ConfigType"/> of the current spreadsheet mode
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        bool get_IsAssigned(ConfigType config);

        /// <summary>
        /// Whether the block is assigned for the
        /// <see cref="ConfigType"/> of the current spreadsheet mode
        /// </summary>
        bool IsAssigned { [return: MarshalAs(UnmanagedType.U1)] get; [param: MarshalAs(UnmanagedType.U1)] set; }

        /// <summary>
        /// Sets whether the block is assigned for the given <paramref name="config"/>.
        /// <paramref>
        /// <name>value</name>
        /// <value>
        /// A <see cref="System.Boolean"/> value indicating whether the block is
        /// assigned for the specified <paramref name="config"/>.
        /// </value>
        /// </paramref>
        /// <paramref>
        /// <name>config</name>
        /// <value>
        /// The <see cref="ConfigType"/> of the IsAssigned property to set
        /// </value>
        /// </paramref>
        /// </summary>
        void set_IsAssigned(ConfigType config, [MarshalAs(UnmanagedType.U1)] bool value);

        /// <summary>
        /// The comma-delimited string of the block properties
        /// </summary>
        string Properties { get; }

        /// <summary>
        /// Returns the group number to which the block belongs
        /// </summary>
        int GroupNumber { get; }

        /// <summary>
        /// Returns the index of the selected execution strategy slot
        /// for a block with a dynamic execution strategy
        /// </summary>
        int ExecutionStrategyIndex { get; }
        #endregion

        #region Public Methods
        /// <summary>
        /// Returns whether the block object is configured for the given <see cref="ConfigType"/>.
        /// <paramref>
        /// <name>config</name>
        /// <value>
        /// The <see cref="ConfigType"/> of the block to check for configuration
        /// </value>
        /// </paramref>
        /// </summary>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the block
        /// is properly configured for the given <see cref="ConfigType"/>
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool IsConfigured(ConfigType config);

        /// <summary>
        /// Returns whether block execution strategy is fixed. Block must not be
        /// used beyond System block types such as Physical, Analog Output, and CAP
        /// </summary>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the block has a
        /// fixed execution strategy.
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool IsFixedExecution();

        /// <summary>
        /// Whether the block is an <see cref="Interrupt"/> type
        /// </summary>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the block
        /// is an <see cref="Interrupt"/> type
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool IsInterruptBlock();

        /// <summary>
        /// Whether the block is an <see cref="Mainline"/> type
        /// </summary>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the block
        /// is an <see cref="Mainline"/> type
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool IsMainline();

        /// <summary>
        /// Whether the block is a purchased type
        /// </summary>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the block
        /// is a purchased type
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool IsPurchased();

        /// <summary>
        /// Whether the block is a special feaure type
        /// </summary>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the block
        /// is a special feaure type
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool IsSpecialFunction();

        /// <summary>
        /// Returns whether the block is visible for the given <paramref name="config"/>
        /// </summary>
        /// <paramref>
        /// <name>config</name>
        /// <value>
        /// The <see cref="ConfigType"/> of the Visible to retrieve
        /// </value>
        /// </paramref>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the block is visible
        /// for the specified <paramref name="config"/>.
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool IsVisible(ConfigType config);

        /// <summary>
        /// Returns whether the block is visible for the <see cref="ConfigType"/>
        /// of the current spreadsheet mode
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        bool IsVisible();

        /// <summary>
        /// Returns the input in the block with the given
        /// <paramref name="inputNumber"/>.
        /// </summary>
        /// <returns>
        /// The <see cref="IBlockIO"/> instance of the input in the block
        /// that has the given <paramref name="inputNumber"/>.
        /// </returns>
        /// <param name='inputNumber'>
        /// Number of the desired input in the block
        /// </param>
        IBlockIO FindInput(int inputNumber);

        /// <summary>
        /// Returns the input in the block with the given
        /// <paramref name="inputName"/>.
        /// </summary>
        /// <returns>
        /// The <see cref="IBlockIO"/> instance of the input in the block
        /// that has the given <paramref name="inputName"/>.
        /// </returns>
        /// <param name='inputName'>
        /// Short name of the desired input in the block
        /// </param>
        IBlockIO FindInput(string inputName);

        /// <summary>
        /// Returns the <see cref="IBlockIO"/> the parameter with the given <paramref name="paramName"/>
        /// </summary>
        /// <paramref>
        /// <name>paramName</name>
        /// <value>Number of the desired parameter</value>
        /// </paramref>
        /// <returns></returns>
        IBlockIO FindParameter(int paramNumber);

        /// <summary>
        /// Returns the <see cref="IBlockIO"/> the parameter with the given <paramref name="paramName"/>
        /// </summary>
        /// <paramref>
        /// <name>paramName</name>
        /// <value>Name of the desired parameter</value>
        /// </paramref>
        /// <returns></returns>
        IBlockIO FindParameter(string paramName);

        /// <summary>
        /// Returns the output in the block with the given
        /// <paramref name="outputNumber"/>.
        /// </summary>
        /// <returns>
        /// The <see cref="IBlockIO"/> instance of the output in the block
        /// that has the given <paramref name="outputName"/>.
        /// </returns>
        /// <param name='outputNumber'>
        /// Number of the desired output in the block
        /// </param>
        IBlockIO FindOutput(int outputNumber);

        /// <summary>
        /// Returns the output in the block with the given
        /// <paramref name="outputName"/>.
        /// </summary>
        /// <returns>
        /// The <see cref="IBlockIO"/> instance of the output in the block
        /// that has the given <paramref name="outputName"/>.
        /// </returns>
        /// <param name='outputName'>
        /// Short name of the desired output in the block
        /// </param>
        IBlockIO FindOutput(string outputName);

        /// <summary>
        /// Returns the <see cref="IBlockIO"/> the given <paramref name="input"/>.
        /// </summary>
        /// <returns>The <see cref="IBlockIO"/>.</returns>
        /// <param name='input'>
        /// Pointer to the desired input <see cref="CProgramBlockInput"/>
        /// in the block
        /// </param>
        unsafe IBlockIO GetInput(CProgramBlockInput* input);

        /// <summary>
        /// Returns the input in the block with the given
        /// <paramref name="inputNumber"/>.
        /// </summary>
        /// <returns>
        /// The <see cref="IBlockIO"/> instance of the input in the block
        /// that has the given <paramref name="inputNumber"/>,
        /// or null if no input exists with the given parameter.
        /// </returns>
        /// <param name='inputNumber'>
        /// Number of the desired input in the block.
        /// </param>
        IBlockIO GetInput(int inputNumber);

        /// <summary>
        /// Returns the input in the block with the given
        /// <paramref name="inputName"/>.
        /// </summary>
        /// <returns>
        /// The <see cref="IBlockIO"/> instance of the input in the block
        /// that has the given <paramref name="inputName"/>,
        /// or null if no input exists with the given parameter.
        /// </returns>
        /// <param name='inputName'>
        /// Short name of the desired input in the block.
        /// </param>
        IBlockIO GetInput(string inputName);

        /// <summary>
        /// Returns the parameter whose number is the given
        /// <paramref name="paramNumber"/>.
        /// </summary>
        /// <returns>The <see cref="IBlockIO"/></returns>
        /// <param name='paramNumber'>
        /// Number of the desired parameter in the block.
        /// </param>
        IBlockIO GetParameter(int paramNumber);

        /// <summary>
        /// Returns the parameter whose name is the given
        /// <paramref name="paramName"/>.
        /// </summary>
        /// <returns>The <see cref="IBlockIO"/> or null if no matching
        /// <see cref="IBlockIO"/> exists in the block</returns>
        /// <param name='paramName'>
        /// Short name of the desired parameter.
        /// </param>
        IBlockIO GetParameter(string paramName);

        /// <summary>
        /// Returns the output in the block with the given
        /// <paramref name="outputNumber"/>.
        /// </summary>
        /// <returns>
        /// The <see cref="IBlockIO"/> instance of the output in the block
        /// that has the given <paramref name="outputNumber"/>,
        /// or null if no output exists with the given parameter.
        /// </returns>
        /// <param name='outputNumber'>
        /// Number of the desired output in the block.
        /// </param>
        IBlockIO GetOutput(int outputNumber);

        /// <summary>
        /// Returns the output in the block with the given
        /// <paramref name="outputName"/>.
        /// </summary>
        /// <returns>
        /// The <see cref="IBlockIO"/> instance of the output in the block
        /// that has the given <paramref name="outputName"/>,
        /// or null if no output exists with the given parameter.
        /// </returns>
        /// <param name='outputName'>
        /// Short name of the desired output in the block.
        /// </param>
        IBlockIO GetOutput(string outputName);

        /// <summary>
        /// Returns the <see cref="IBlockIO"/> with given number and type.
        /// </summary>
        /// <returns>
        /// The <see cref="IBlockIO"/> or null if no matching
        /// <see cref="IBlockIO"/> exists in the block.
        /// </returns>
        /// <param name='portNumber'>
        /// Number of the desired <see cref="IBlockIO"/>.
        /// </param>
        /// <param name='portType'>
        /// Type of the desired <see cref="IBlockIO"/>.
        /// </param>
        IBlockIO GetPort(int portNumber, PortType portType);

        /// <summary>
        /// Returns the <see cref="IBlockIO"/> with given name and type.
        /// </summary>
        /// <returns>
        /// The <see cref="IBlockIO"/> or null if no matching
        /// <see cref="IBlockIO"/> exists in the block.
        /// </returns>
        /// <param name='portName'>
        /// Short name of the desired <see cref="IBlockIO"/>.
        /// </param>
        /// <param name='portType'>
        /// Type of the desired <see cref="IBlockIO"/>.
        /// </param>
        IBlockIO GetPort(string portName, PortType portType);

        /// <summary>
        /// Sets the block with the given <paramref name="slotNumber"/> in the
        /// execution grid to visible for the given <paramref name="config"/>.
        /// </summary>
        /// <returns>
        /// The <see cref="ExecutionStrategy"/> of the block after the operation
        /// </returns>
        /// <param name='config'>
        /// The <see cref="ConfigType"/>.
        /// </param>
        /// <param name='slotNumber'>
        /// Number of slot in the execution grid in which the block
        /// is to be placed.
        /// </param>
        /// <exception cref="System.Exception">
        /// If the slot number is invalid.
        /// </exception>
        ExecutionStrategy SetExecutionSlot(ConfigType config, int slotNumber);

        /// <summary>
        /// Sets the execution count of the block with the given
        /// <paramref name="slotNumber"/> to the given
        /// <paramref name="executionsPerCycle"/>.
        /// </summary>
        /// <returns>
        /// The <see cref="ExecutionStrategy"/> of the block after the operation
        /// </returns>
        /// <param name='config'>
        /// The <see cref="ConfigType"/>.
        /// </param>
        /// <param name='executionsPerCycle'>
        /// Requested execution count.
        /// </param>
        /// <param name='slotNumber'>
        /// Number of slot in the execution grid where the block is
        /// to be placed.
        /// </param>
        /// <exception cref="System.Exception">
        /// If the slot number is invalid or if the execution count
        /// is greater than the maximum allowed by the block).
        /// </exception>
        ExecutionStrategy SetExecutionsPerCycle(ConfigType config, int executionsPerCycle, int slotNumber);

        /// <summary>
        /// Sets the block execution count to the given
        /// <paramref name="executionsPerCycle"/>.
        /// </summary>
        /// <returns>
        /// The <see cref="ExecutionStrategy"/> of the block after the operation
        /// </returns>
        /// <param name='config'>
        /// The <see cref="ConfigType"/>.
        /// </param>
        /// <param name='executionsPerCycle'>
        /// Requested execution count.
        /// </param>
        ExecutionStrategy SetExecutionsPerCycle(ConfigType config, int executionsPerCycle);

        /// <summary>
        /// Returns whether the block execution strategy is editable. Block must not be
        /// used beyond System block types such as Physical, Analog Output, and CAP
        /// </summary>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the block has an
        /// editable execution strategy.
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool IsExecutionStrategyEditable(ConfigType config);

        /// <summary>
        /// Makes block which is permanently visible after purchase.
        /// </summary>
        void PurchaseBlock();

        #endregion
    }
}
