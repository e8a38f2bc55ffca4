Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.DataLibrary

''' <summary>
''' Application settings kept by AppDatabase in BestcomsPro.dat, the file the program finds in the
''' Data folder beside its executable (here the test host's).
''' </summary>
Public Class AppDatabaseTests

    Public Sub New()
        ' The path is built as AppDatabase builds it. The file is shared with other test runs, so
        ' it is created only when missing and the table only if absent.
        Dim dataFolder As String = Path.GetDirectoryName(Application.ExecutablePath) & "\Data"
        Directory.CreateDirectory(dataFolder)
        Try
            File.Open(dataFolder & "\BestcomsPro.dat", FileMode.CreateNew).Dispose()
        Catch ex As IOException
        End Try
        Using db As New AppDatabase()
            db.ExecuteQuery("CREATE TABLE IF NOT EXISTS AppSettings (SettingName nvarchar(100) PRIMARY KEY, Value ntext)")
        End Using
        AppDatabase.Cleanup()
    End Sub

    <Fact>
    Public Sub SavedSettingIsReadBackFromTheDatabase()
        Dim value As String = "O'Brien " & Guid.NewGuid().ToString()
        Assert.True(AppDatabase.SaveSettingShared(AppSettingsEnum.USER_INITIALS, "first"))
        Assert.True(AppDatabase.SaveSettingShared(AppSettingsEnum.USER_INITIALS, value))

        ' Dropping the cache makes the read go to the table, where it is stored under its
        ' Description name.
        AppDatabase.Cleanup()
        Assert.Equal(value, AppDatabase.ReadSettingShared(AppSettingsEnum.USER_INITIALS))
        Assert.Equal(value, AppDatabase.ReadSettingShared("UserInitials"))
    End Sub

    <Fact>
    Public Sub MissingSettingGetsItsDefaultStored()
        Dim name As String = "Test" & Guid.NewGuid().ToString("N")
        Assert.Equal(MainDatabase.SETTING_NOT_FOUND, AppDatabase.ReadSettingShared(name))

        Assert.Equal(42, AppDatabase.ReadSettingShared(name, 42))
        AppDatabase.Cleanup()
        Assert.Equal("42", AppDatabase.ReadSettingShared(name))
    End Sub

    Private Class InitialsSettings
        <AppSettings(AppSettingsEnum.USER_INITIALS, "")>
        Public Property Initials As String
    End Class

    <Fact>
    Public Sub ClassSettingsAreSavedAndReadBackWithSuccess()
        Dim value As String = "CS " & Guid.NewGuid().ToString()
        Using db As New AppDatabase()
            Assert.True(db.SaveClassSettings(New InitialsSettings With {.Initials = value}, GetType(InitialsSettings)))
            Dim read As New InitialsSettings()
            Assert.True(db.ReadClassSettings(read, GetType(InitialsSettings)))
            Assert.Equal(value, read.Initials)
        End Using
    End Sub
End Class
