Public Enum EzToggleButtonMode
    ''' <summary>
    ''' Values 0–4 follow declaration order. None is the default, and inserting a member renumbers
    ''' the ones after it.
    ''' </summary>
    None
    TurningOn
    TurningOff
    [On]
    Off
    ' DECS-2100 (016) simulation panel designer: a plain toggle button.
    Standard = None
End Enum
