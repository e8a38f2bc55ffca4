Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' A comment placed on the logic diagram of one configuration.
''' </summary>
Public Interface ICommentBlock
    Property Text As String
    Property ConfigurationType As ConfigType
    ReadOnly Property Id As Short
    Property Origin As System.Drawing.Point
End Interface
