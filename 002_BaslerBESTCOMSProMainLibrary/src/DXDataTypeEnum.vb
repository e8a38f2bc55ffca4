''' <summary>
''' Data types, implicitly numbered from 0 for DB_Integer to 4 for DB_Logic.
''' </summary>
Public Enum DXDataTypeEnum
    DB_Integer
    DB_Decimal
    DB_Bool
    DB_String
    DB_Logic
End Enum
