''' <summary>
''' TemplateM is used for manufacturer designed meter templates.
''' </summary>    
Public Class TemplateM
    Inherits BaseMeterView

End Class
