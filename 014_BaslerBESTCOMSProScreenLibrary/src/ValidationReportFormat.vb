Friend Enum ValidationReportFormat
    ''' <summary>
    ''' Compact is 0, so an unset variable means Compact.
    ''' </summary>
    Compact
    Verbose
    ''' <summary>The verbose report is the HTML one.</summary>
    html = Verbose
End Enum
