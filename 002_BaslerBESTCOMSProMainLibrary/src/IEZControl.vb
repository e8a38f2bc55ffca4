''' <summary>
''' Shared contract for settings and meter controls. The read-only and enable states are set
''' through separate calls.
''' </summary>
Public Interface IEZControl
    ''' <summary>
    ''' Shows or hides and error border for images on a device settings page. The color of the border will be configured as a property of the device settings control.
    ''' </summary>
    ''' <param name="show">If true, the ErrorColor will be shown.  If false, the error border is not shown and the value is hidden.</param>
    ''' <remarks></remarks>
    Sub DXShowErrBorder(show As Boolean)

    ''' <returns>True if the control has been initialized; otherwise false.</returns>
    ''' <remarks></remarks>
    Function DXInitialized() As Boolean

    ''' <summary>
    ''' Show the Properties dialog for the user to edit values on the image.
    ''' </summary>
    ''' <param name="show">If true, show the device settings.</param>
    ''' <remarks></remarks>
    Sub ShowProperties(show As Boolean)

    '''<summary>
    '''Sets the read only state of the settings controls to true or false. If true, then the user will not be able to change any properties of the UI controls.
    '''</summary>
    ''' <param name="ro">If true, make the control read only.</param>
    '''<remarks></remarks>
    Sub DXReadOnly(ro As Boolean)

    ''' <summary>
    ''' Kept apart from DXReadOnly, so a control can be enabled and read-only at once.
    ''' </summary>
    Sub DXEnable(enabled As Boolean)
End Interface
