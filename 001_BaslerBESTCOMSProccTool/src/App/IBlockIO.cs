using System;
using System.Runtime.InteropServices;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Provides logical access to the block I/O objects independently
    /// of the underlying VC6.0 implementation
    /// </summary>
    public interface IBlockIO
    {
        #region Public Properties

        /// <summary>
        /// Port for the Block IO object
        /// </summary>
        IPort Port { get; }

        /// <summary>
        /// Block containing the block IO object
        /// </summary>
        IBlock ParentBlock { get; }

        /// <summary>
        /// Type of the block IO object
        /// </summary>
        PortType Type { get; }

        /// <summary>
        /// Name of the block IO object
        /// </summary>
        string Name { get; }

        /// <summary>
        /// Short name of the block IO object
        /// </summary>
        string ShortName { get; }

        /// <summary>
        /// Econo name of the block IO object
        /// </summary>
        string EZName { get; set; }

        /// <summary>
        /// Gets the <see cref="UserDescription"/> for the <see cref="ConfigType"/>
        /// specified
        /// </summary>
        /// <param name="type">
        /// The <see cref="ConfigType"/> of the UserDescription to get.
        /// </param>
        /// <returns>
        /// The user description for the <see cref="ConfigType"/> of the port.
        /// </returns>
        string get_UserDescription(ConfigType type);

        /// <summary>
        /// The user description for the <see cref="ConfigType"/> of the current
        /// spreadsheet mode.
        /// </summary>
        string UserDescription { get; set; }

        /// <summary>
        /// Sets the <see cref="UserDescription"/> for the <see cref="ConfigType"/>
        /// specified
        /// </summary>
        /// <param name="type">
        /// The <see cref="ConfigType"/> of the UserDescription to set.
        /// </param>
        /// <param name="value">
        /// A <see cref="string"/> containing the user description that should be set for
        /// the <see cref="ConfigType"/> specified in the type parameter
        /// </param>
        void set_UserDescription(ConfigType type, string value);

        /// <summary>
        /// Number of the block object
        /// </summary>
        byte IONumber { get; }

        /// <summary>
        /// Data type of the block IO object
        /// </summary>
        IODataType DataType { get; }

        /// <summary>
        /// Gets or sets the display base for the IO object in the
        /// <see cref="ConfigType"/> specified in the parameter.
        /// </summary>
        /// <param name="type">
        /// The <see cref="ConfigType"/> for the value get.
        /// </param>
        /// <returns>
        /// Base in which the object's value should be displayed for the
        /// given <see cref="ConfigType"/>.
        /// </returns>
        NumberBaseType get_DisplayBase(ConfigType type);

        /// <summary>
        /// Display base for the IO object in the <see cref="ConfigType"/>
        /// of the current spreadsheet mode
        /// </summary>
        NumberBaseType DisplayBase { get; set; }

        /// <summary>
        /// Sets the display base for the IO object in the
        /// <see cref="ConfigType"/> specified in the parameter.
        /// </summary>
        /// <param name="type">
        /// The <see cref="ConfigType"/> to set for the value.
        /// </param>
        /// <param name="value">
        /// The <see cref="NumberBaseType"/> to assign to the value.
        /// </param>
        void set_DisplayBase(ConfigType type, NumberBaseType value);

        /// <summary>
        /// Default display base of the block IO object
        /// </summary>
        NumberBaseType DefaultDisplayBase { get; set; }

        /// <summary>
        /// Display symbol type of the block IO object
        /// </summary>
        DisplaySymbolType DisplaySymbol { get; set; }

        /// <summary>
        /// Gets the engineering units for the specified <see cref="ConfigType"/>.
        /// </summary>
        /// <param name="type">
        /// The <see cref="ConfigType"/> of the engineering units to get.
        /// </param>
        /// <returns>
        /// A <see cref="EngineeringUnits"/> object representing the engineering
        /// units.
        /// </returns>
        EngineeringUnits get_EngineerUnits(ConfigType type);

        /// <summary>
        /// Engineering units for the block/port object in the
        /// <see cref="ConfigType"/> of the current spreadsheet mode.
        /// </summary>
        EngineeringUnits EngineerUnits { get; }

        /// <summary>
        /// RAM value of the block IO object
        /// </summary>
        NumericValue RamValue { get; }

        /// <summary>
        /// RAM address of the block IO object
        /// </summary>
        uint RamValueAddress { get; }

        /// <summary>
        /// Gets the initials associated with the block parent of the object
        /// </summary>
        /// <param name="type">
        /// The <see cref="ConfigType"/> to retrieve the initials for.
        /// </param>
        /// <returns>
        /// Initials of the block containing the port
        /// </returns>
        string get_Initials(ConfigType config);

        /// <summary>
        /// Initials of the block containing the port in the ConfigType
        /// of the current spreadsheet mode
        /// </summary>
        string Initials { get; }

        /// <summary>
        /// User Definitions list of the block io object object
        /// </summary>
        UserDefinitionsList UserDefinitions { get; }

        /// <summary>
        /// Returns <see cref="System.Boolean"/>.True if the port's data type is of
        /// Constant type; <see cref="System.Boolean"/>.False if not.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        bool IsConstantType();

        /// <summary>
        /// Returns <see cref="System.Boolean"/>.True if the port's data type is of
        /// Parameter type; <see cref="System.Boolean"/>.False if not.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        bool IsParameterType();
       
        /// <summary>
        /// Data type of the block IO included appropriate pretty prefixes
        /// </summary>
        string FormattedDataType { get; }

        /// <summary>
        /// Data type of the block IO object as a string
        /// </summary>
        string DataTypeString { get; }

        /// <summary>
        /// BesDoc.NumericValue returned by the Port.Value property.
        /// </summary>
        /// <returns>
        /// Flag of true indicates that only the upper 16 bits of
        /// <see cref="Value"/> contain valid data.
        /// <br><seealso cref="Value"/></br>
        /// </returns>
        /// <paramref name="type">
        /// The <see cref="ConfigType"/> as retrieved from the port.
        /// </paramref>
        NumericValue get_Value(ConfigType type);

        /// <summary>
        /// BesDoc.NumericValue returned by the Port.Value property for the
        /// current spreadsheet mode.
        /// </summary>
        /// <returns>
        /// Flag of true indicates that only the upper 16 bits of
        /// <see cref="Value"/> contain valid data.
        /// <br><seealso cref="Value"/></br>
        /// </returns>
        NumericValue Value { get; }

        /// <summary>
        /// Comma-delimited string of <see cref="IBlockIO"/> properties
        /// </summary>
        string Properties { get; }

        /// <summary>
        /// Whether the the RAM value of the block IO object needs to be refreshed
        /// </summary>
        bool RamValueRefreshState { [return: MarshalAs(UnmanagedType.U1)] get; [param: MarshalAs(UnmanagedType.U1)] set; }

        /// <summary>
        /// Returns the <see cref="Assignment"/> of the port for the ConfigType.
        /// </summary>
        /// <param name="config">
        /// The <see cref="ConfigType"/> to retrieve the <see cref="Assignment"/>.
        /// </param>
        /// <returns>
        /// The <see cref="Assignment"/> stored in the port for the <see cref="ConfigType"/>.
        /// </returns>
        Assignment get_Assignment(ConfigType config);

        /// <summary>
        /// Returns the Assignment of the port for the <see cref="ConfigType"/>
        /// of the current spreadsheet mode.
        /// </summary>
        Assignment Assignment { get; }
        #endregion

        #region Public Methods
        /// <summary>
        /// Returns whether the block IO object is assigned for the specified
        /// <paramref name="config"/>
        /// </summary>
        /// <param name="config">
        /// The <see cref="ConfigType"/> to retrieve the IsAssigned for
        /// </param>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the port is assigned
        /// in the configuration <paramref name="config"/>.
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool IsAssigned(ConfigType config);

        /// <summary>
        /// Returns whether the block IO object is assigned for the
        /// <see cref="ConfigType"/> of the current spreadsheet mode.
        /// </summary>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the port is assigned
        /// in the <see cref="ConfigType"/> for the current spreadsheet mode.
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool IsAssigned();
        
        /// <summary>
        /// Returns whether the <see cref="ConfigType"/> specified connection
        /// line for the block io is visible
        /// </summary>
        /// <param name="config">
        /// The <see cref="ConfigType"/> to retrieve the IsConnectionVisible for
        /// </param>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the connection
        /// is visible in the configuration <paramref name="config"/>.
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool IsConnectionVisible(ConfigType config);

        /// <summary>
        /// Returns whether the connection line for the given all configurations
        /// </summary>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the port is configured
        /// in the configuration <paramref name="config"/>.
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool IsConnectionVisible();

        /// <summary>
        /// Gets whether the block IO object is visible in the
        /// current spreadsheet mode.
        /// </summary>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the port is
        /// visible in the current spreadsheet mode.
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool IsVisible();

        /// <summary>
        /// Returns referrence the list of all links from this object for given config
        /// </summary>
        System.Collections.Generic.List<ILink> get_Links(ConfigType type);
        
        /// <summary>
        /// Returns referrence the list of all links from this object for given config
        /// </summary>
        System.Collections.Generic.List<ILink> Links { get; }

        /// <summary>
        /// Show/Unselect <see cref="ILink"> for given <paramref name="config"
        /// </summary>
        void ShowLink(ConfigType type, ILink link);

        /// <summary>
        /// Show/Unselect all <see cref="ILink"> for given <paramref name="config"
        /// </summary>
        void ShowLink(ConfigType type);

        /// <summary>
        /// Hide/Select <see cref="ILink"> for given <paramref name="config"
        /// </summary>
        void HideLink(ConfigType type, ILink link);

        /// <summary>
        /// Hide/Select all <see cref="ILink"> for given <paramref name="config"
        /// </summary>
        void HideLink(ConfigType type);
        
        /// <summary>
        /// Carries out safety and sanity checks on the passed-in assignment
        /// based upon the passed-in settings and, if everything passes
        /// sanity and safety checks, assigns it to the port.
        /// </summary>
        /// <param name="assignment">
        /// The assignment to be assigned to the port.
        /// </param>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the assignment
        /// was made successfully. Prompts user if <paramref name="ignoreWarnings"/> is false.
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool UpdateAssignment(Assignment assignment, ConfigType config, [MarshalAs(UnmanagedType.U1)] bool ignoreWarnings,
            [MarshalAs(UnmanagedType.U1)] bool ignoreDynamicAssgnmtWarning);

        /// <summary>
        /// A function to try to assign an assignment to a point with the
        /// necessary sanity checks in place.
        /// </summary>
        /// <param name="assignment">
        /// The assignment to make.
        /// </param>
        /// <param name="config">
        /// The <see cref="ConfigType"/> for which the the
        /// assignment is to be made.
        /// </param>
        /// <param name="ignoreWarnings">
        /// Boolean to control the whether warning dialogs are displayed.
        /// </param>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the assignment
        /// was made successfully. Prompts user if <paramref name="ignoreWarnings"/> is false.
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool UpdateAssignment(Assignment assignment, ConfigType config, [MarshalAs(UnmanagedType.U1)] bool ignoreWarnings);

        /// <summary>
        /// A function to try to assign an assignment to a point with the
        /// necessary sanity checks in place.
        /// </summary>
        /// <param name="assignment">
        /// The assignment to make.
        /// </param>
        /// <param name="config">
        /// The <see cref="ConfigType"/> for which the the
        /// assignment is to be made.
        /// </param>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the assignment
        /// was made. Prompts user if required types are mis-matched.
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool UpdateAssignment(Assignment assignment, ConfigType config);
        
        /// <summary>
        /// A function to try to assign an assignment to a point with the
        /// necessary sanity checks in place.
        /// </summary>
        /// <param name="assignment">
        /// The assignment to make.
        /// </param>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the assignment
        /// was made. Prompts user if required types are mis-matched.
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool UpdateAssignment(Assignment assignment);

        /// <summary>
        /// Checks if data type is 16-bit to determine whether
        /// the extra bit (which Bestcomsplus cannot currently use)
        /// should be ignored.
        /// </summary>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the port is
        /// of a 16-bit type.
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool Is16BitDataType();

        /// <summary>
        /// Checks if data type is 32-bit to determine whether
        /// the extra bit (which Bestcomsplus cannot currently use)
        /// should be ignored.
        /// </summary>
        /// <returns>
        /// A <see cref="System.Boolean"/> value indicating whether the port is
        /// of a 32-bit type.
        /// </returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool Is32BitDataType();

        /// <summary>
        /// Assigns a constant value of hard logic '1' to the port
        /// in the given <paramref name="config"/>.
        /// </summary>
        /// <paramref name="config">
        /// The <see cref="ConfigType"/> of the constant assignment
        /// </paramref>
        void AssignLogicTrue(ConfigType config);

        /// <summary>
        /// Assigns a constant value of hard logic '1' to the port
        /// in the <see cref="ConfigType"/> of the current spreadsheet mode
        /// </summary>
        void AssignLogicTrue();

        /// <summary>
        /// Assigns a constant value of hard logic '0' to the port
        /// in the given <paramref name="config"/>.
        /// </summary>
        /// <paramref name="config">
        /// The <see cref="ConfigType"/> of the constant assignment
        /// </paramref>
        void AssignLogicFalse(ConfigType config);

        /// <summary>
        /// Assigns a constant value of hard logic '0' to the port
        /// in the <see cref="ConfigType"/> of the current spreadsheet mode
        /// </summary>
        void AssignLogicFalse();

        /// <summary>
        /// Assigns a constant value of hard logic '0' to the port
        /// in the given <paramref name="config"/>.
        /// </summary>
        /// <paramref name="config">
        /// The <see cref="ConfigType"/> of the constant assignment
        /// </paramref>
        void AssignZeroValue(ConfigType config);

        /// <summary>
        /// Assigns a constant value of hard logic '0' to the port
        /// in the <see cref="ConfigType"/> of the current spreadsheet mode
        /// </summary>
        void AssignZeroValue();

        /// <summary>
        /// Returns um current viewed value of connected port if available.
        /// </summary>
        /// <paramref name="config">
        /// The <see cref="ConfigType"/> of the constant assignment
        /// </paramref>
        /// <returns></returns>
        NumericValue GetCurrentValue(ConfigType config);

        #endregion
    }
}
