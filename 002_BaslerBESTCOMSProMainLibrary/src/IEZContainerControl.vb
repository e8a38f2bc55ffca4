Imports System.Collections.Generic
Imports System.Windows.Forms

''' <summary>
''' Call order: InitBegin, then SetProperties, then AddControl for each control, then
''' InitComplete. Values are set only after that.
''' </summary>
Public Interface IEZContainerControl

    ''' <summary>
    ''' Initialize the container control - this method must be called before any controls are added to the container.
    ''' </summary>
    ''' <remarks></remarks>
    Sub InitBegin()

    '''<summary>
    '''Sets properties for subcontrols in the container. Must be called before SetValues.
    '''</summary>
    '''<remarks></remarks>
    Sub SetProperties(properties As List(Of DXContainerProperty))

    '''<summary>
    '''Add controls to the container. Must be called after InitBegin and SetProperties
    '''</summary>
    '''<remarks></remarks>
    Sub AddControl(ctrl As Control)

    '''<summary>
    '''Indicate that all properties and controls have been established. Must be called before SetValues.
    '''</summary>
    '''<remarks></remarks>
    Sub InitComplete()

End Interface
