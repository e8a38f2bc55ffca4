Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Implementers must also provide every IEZControl member, because this interface inherits from it.
''' </summary>
Public Interface IEZSettingsControl
    Inherits IEZControl

    Event DataSaved()

    ''' <summary>
    ''' Passes in the application, the configuration, a change delegate and a DXBlock together in
    ''' one call.
    ''' </summary>
    Sub DXInitControl(app As IApplication, cfg As ConfigType, dxChanged As EZDataExchangeSettings.DXControlDataChanged, dxLogBlock As DXBlock)

    Sub DXEventInitComplete()

    Sub DXEventUpdateBegin()

    Sub DXEventUpdateComplete()

    Sub DXSetBinding(blkIO As App.IBlockIO)

    Sub DXSetValue(val As String, Optional context As String = "")

    Sub DXShowWarningIfBlank(show As Boolean)

    Sub DXClearErrorsAndWarnings()

    ''' <summary>
    ''' The value arrives as Object, so implementers must cast it to match the Integer property id.
    ''' </summary>
    Sub DXApplyProperty(propid As Integer, obj As Object)

    Property DXCanSave() As Boolean

    Property CustomValidator() As EZSettingCustomValidator

End Interface
