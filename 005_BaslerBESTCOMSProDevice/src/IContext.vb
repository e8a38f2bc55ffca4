Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' SetContext copies the configuration and unit display setting from the given context into this
''' one.
''' </summary>
Public Interface IContext
    ''' <summary>
    ''' Gets or sets the configuration
    ''' </summary>
    ''' <value>ConfigType configuration</value>
    Property ConfigurationType As Utilities.ConfigType
    ''' <summary>
    ''' Gets and sets engineer unit display state 
    ''' </summary>
    ''' <value>True to display, else false</value>
    Property ShowEngineerUnits As Boolean

    ''' <summary>
    ''' Set the current context to the provided context
    ''' </summary>
    ''' <param name="context">IContext to copy</param>
    Sub SetContext(context As IContext)
End Interface
