''' <summary>
''' Adds nothing to BaseTestInjectionController; it only gives that base class a concrete subclass.
''' </summary>
Public Class TestInjectionController
    Inherits BaseTestInjectionController

End Class
