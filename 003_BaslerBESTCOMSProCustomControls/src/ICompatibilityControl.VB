Friend Interface ICompatibilityControl

    Property IsCompatible() As Boolean

End Interface
