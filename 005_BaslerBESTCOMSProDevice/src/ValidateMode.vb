'***************************************************************
' ValidateMode.vb - Enumeration of validation mode 
'***************************************************************

Option Strict On
Option Explicit On


''' <summary>
''' Identifies wether the validation mode will return "all results" or "errors only" it
''' has the same values as Excitation Validation
''' </summary>
Public Enum ValidateMode As Short
    ''' <summary>
    ''' Validation will return errors only
    ''' </summary>
    ErrorsOnly
    ''' <summary>
    ''' Validation will return all results
    ''' </summary>
    AllResults
End Enum
