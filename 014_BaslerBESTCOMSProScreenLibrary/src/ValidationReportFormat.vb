Friend Enum ValidationReportFormat
    ''' <summary>
    ''' Compact is 0, so an unset variable means Compact.
    ''' </summary>
    Compact
    Verbose
End Enum
