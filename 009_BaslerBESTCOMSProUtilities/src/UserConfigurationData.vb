' Saves and restores one object of type T as XML in isolated storage, the registry or a
' per-application XML file, chosen once at construction. The constructor records the object's
' runtime type and type name, and for the XmlFile option it builds and creates the folder that
' GetFilePath later combines with a file name. Save and Restore both branch on the stored option
' and hand the object to SerializationUtils. Neither throws: each catches any exception, raises
' AddExceptionToLog and then AddEventToLog with the Windows user name, and reports the outcome as
' a Boolean.
Imports Basler
Imports System.IO
Imports System.Text

Friend Class UserConfigurationData(Of T)
    Implements IEventExecutor

#Region " Constants "
    ''' <summary>
    ''' Value name under the application and section key that the registry option reads and writes.
    ''' </summary>
    Public Const DEFAULT_REGISTRY_KEY As String = "Data"
    ''' <summary>
    ''' Fixed user part of the XML file name, so every Windows user shares the same file name within
    ''' the root path.
    ''' </summary>
    Public Const DEFAULT_USERNAME As String = "default"
#End Region

#Region " Enums "
    Public Enum UserStorageOption
        IsolatedStorage
        Registry
        XmlFile
    End Enum
#End Region

#Region " Events "
    Public Event AddEventToEventsList As IEventExecutor.AddEventToEventsListEventHandler Implements IEventExecutor.AddEventToEventsList
    Public Event AddEventToLog As IEventExecutor.AddEventToLogEventHandler Implements IEventExecutor.AddEventToLog
    Public Event AddExceptionToLog As IEventExecutor.AddExceptionToLogEventHandler Implements IEventExecutor.AddExceptionToLog
#End Region

#Region " Fields "
    ''' <summary>
    ''' Used when no option is passed; it is also the only option for which the constructor sets the
    ''' root path.
    ''' </summary>
    Private _storageOption As UserStorageOption = UserStorageOption.XmlFile
    Private _appName As String = String.Empty
    Private _companyName As String = String.Empty
    Private _section As String = String.Empty
    Private _rootPath As String = String.Empty
    ''' <summary>
    ''' Runtime type of the object given to the constructor, which may be a subclass of T; Restore
    ''' deserializes this type, so later Save calls should pass objects of the same type.
    ''' </summary>
    Private _type As Type
#End Region

#Region " Properties "
    Public ReadOnly Property Section() As String
        Get
            Return _section
        End Get
    End Property

    Public ReadOnly Property CompanyName() As String
        Get
            Return _companyName
        End Get
    End Property

    Public ReadOnly Property ApplicatonName As String
        Get
            Return _appName
        End Get
    End Property

    Public ReadOnly Property RootPath As String
        Get
            Return _rootPath
        End Get
    End Property

    Public ReadOnly Property StorageOption As UserStorageOption
        Get
            Return _storageOption
        End Get
    End Property
#End Region

#Region " Methods "
    ''' <summary>
    ''' A companyName of "*EMPTY*", which is also its default, leaves the company name empty so the
    ''' folder is the application name alone. forAllUsers matters only for XmlFile, where it picks
    ''' the common rather than the per-user application data folder.
    ''' </summary>
    Public Sub New(ByVal obj As T, ByVal appName As String, Optional ByVal companyName As String = "*EMPTY*", Optional ByVal storageOption As UserStorageOption = UserStorageOption.XmlFile, Optional ByVal forAllUsers As Boolean = False)
        _storageOption = storageOption

        If companyName <> "*EMPTY*" Then _companyName = companyName
        _section = obj.GetType.Name
        _appName = appName
        _type = obj.GetType

        If storageOption = UserStorageOption.XmlFile Then
            CreateRootPath(forAllUsers)
        End If
    End Sub

    Public Sub Destroy()

    End Sub

    ''' <summary>
    ''' Returns False, and leaves any stored data to whatever the serializer had written, when any
    ''' exception is thrown.
    ''' </summary>
    Public Function Save(ByVal obj As T) As Boolean
        Dim functionReturnValue As Boolean = True

        Try
            Select Case _storageOption
                Case UserStorageOption.IsolatedStorage
                    SerializationUtils.XmlSerializeToIsolatedStorage(obj, _section)

                Case UserStorageOption.Registry
                    SerializationUtils.XmlSerializeToRegistry(obj, _appName, _section, DEFAULT_REGISTRY_KEY)

                Case UserStorageOption.XmlFile
                    SerializationUtils.XmlSerializeToXmlFile(obj, GetFilePath)
            End Select

        Catch ex As Exception
            functionReturnValue = False
            RaiseEvent AddExceptionToLog(ex, True)

        End Try

        ' The current Windows identity is read only to put the user name into the log message, for
        ' both success and failure.
        Dim identity As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()

        If functionReturnValue = True Then
            RaiseEvent AddEventToLog(String.Format("Successfully saved object '{0}' for user '{1}'", obj.GetType.Name, identity.Name))
        Else
            RaiseEvent AddEventToLog(String.Format("Failed to save '{0}' for user '{1}'!", obj.GetType.Name, identity.Name))
        End If

        Return functionReturnValue
    End Function

    ''' <summary>
    ''' obj is assigned only after deserialization and the cast succeed, so on failure the caller's
    ''' existing value is left unchanged.
    ''' </summary>
    Public Function Restore(ByRef obj As T) As Boolean
        Dim functionReturnValue As Boolean = True

        Try
            Select Case _storageOption
                Case UserStorageOption.IsolatedStorage
                    obj = DirectCast(SerializationUtils.XmlDeserializeFromIsolatedStorage(_type, Me._section), T)

                Case UserStorageOption.Registry
                    obj = DirectCast(SerializationUtils.XmlDeserializeFromRegistry(_type, _appName, _section, DEFAULT_REGISTRY_KEY), T)

                Case UserStorageOption.XmlFile
                    obj = DirectCast(SerializationUtils.XmlDeserializeFromXmlFile(_type, GetFilePath), T)
            End Select

        Catch ex As Exception
            functionReturnValue = False
            RaiseEvent AddExceptionToLog(ex, True)

        End Try

        Dim identity As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()

        If functionReturnValue = True Then
            RaiseEvent AddEventToLog(String.Format("Successfully restored object '{0}' for user '{1}'", _type.Name, identity.Name))
        Else
            RaiseEvent AddEventToLog(String.Format("Failed to restore '{0}' for user '{1}'!", _type.Name, identity.Name))
        End If

        Return functionReturnValue
    End Function


    ''' <summary>
    ''' Example: company "Acme", app "Tool", forAllUsers False gives LocalApplicationData\Acme\Tool,
    ''' created if absent. Failures are logged, not thrown.
    ''' </summary>
    Private Sub CreateRootPath(Optional ByVal forAllUsers As Boolean = False)
        Dim dir As String = String.Empty

        Try
            Dim fldr As String = String.Empty
            If _companyName = String.Empty Then
                fldr = _appName
            Else
                fldr = Path.Combine(_companyName, _appName)
            End If

            If forAllUsers Then
                dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), fldr)
            Else
                dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), fldr)
            End If

            If Not Directory.Exists(dir) Then
                Directory.CreateDirectory(dir)
            End If

        Catch ex As Exception
            RaiseEvent AddEventToLog("Root path could not be created:  " & dir)
            RaiseEvent AddExceptionToLog(ex, True)
        End Try

        ' Assigned even when creating the folder failed, so later file operations use a path that
        ' may not exist.
        _rootPath = dir
    End Sub
#End Region

#Region " Private Methods "
    ''' <summary>
    ''' Example: section "Settings" and root "C:\Data\Tool" give
    ''' "C:\Data\Tool\Settings.default.xml"; an empty section would give "default.xml".
    ''' </summary>
    Private Function GetFilePath() As String
        Dim usrName As String = DEFAULT_USERNAME
        Dim sb As New StringBuilder
        With sb
            If _section <> String.Empty Then
                .Append(_section)
                .Append(".")
            End If
            .Append(usrName)
            .Append(".xml")
        End With

        Return Path.Combine(_rootPath, sb.ToString())
    End Function
#End Region
End Class
