' Holds the shared ConfigSettingsTxLog instance that the rest of the program reads through the
' module.
Imports Basler.ConfigSettings

Partial Public Module ConfigSettingsUtils

    Public TxLogConfig As New ConfigSettingsTxLog

End Module
