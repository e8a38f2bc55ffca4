Interface IControlAndLabel

    ''' <summary>
    '''  Control
    ''' </summary>
    <ComponentModel.Browsable(True)> _
    <ComponentModel.Category("Basler Properties")> _
    ReadOnly Property Control() As Windows.Forms.Control


    ''' <summary>
    '''  Combo Box Description Label
    ''' </summary>
    <ComponentModel.Browsable(True)> _
    <ComponentModel.Category("Basler Properties")> _
    <ComponentModel.Description("Label Control")> _
    ReadOnly Property Label() As Windows.Forms.Label

    ''' <summary>
    '''  Combo Box Control Size
    ''' </summary>
    <ComponentModel.Browsable(True)> _
    <ComponentModel.Category("Basler Properties")> _
    <ComponentModel.Description("Get or Set the size of the ComboBox Control")> _
    Property ControlSize() As System.Drawing.Size

    ''' <summary>
    '''  Combo Box Description
    ''' </summary>
    <ComponentModel.Browsable(True)> _
    <ComponentModel.Category("Basler Properties")> _
    <ComponentModel.Description("String to be displayed in the Label")> _
    Property Description() As String

    Overloads Sub SetError(message As String, _
      Optional alignment As System.Windows.Forms.ErrorIconAlignment = ErrorIconAlignment.MiddleRight, _
      Optional padding As Integer = 2, _
      Optional blinkrate As Integer = 500, _
      Optional style As System.Windows.Forms.ErrorBlinkStyle = ErrorBlinkStyle.BlinkIfDifferentError)

End Interface
