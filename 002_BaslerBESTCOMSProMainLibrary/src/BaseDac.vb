Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities

Public Class BaseDac
    Implements IDisposable

#Region " Events "

    '<Summary>Similar to Frame.OnStatusChange, this fires when anything unexpected or noteworthy
    'happens in the lower tier (such as this project)
    'Subscribers should subscribe to this event if they wan to be notified
    'when something happens in the lower tier</Summary>
    Public Event BaseDacEvent(ByVal message As String)

    Private Delegate Sub DeserializeDelegate(ByVal info As System.Runtime.Serialization.SerializationInfo)

#End Region

#Region " Fields "

    Private disposedValue As Boolean = False

#End Region

#Region " Properties "

    ' represents the tree structure for the metering window's menu items.
    Private _meteringTreeView As New TreeViewCollection
    Public ReadOnly Property MeteringTreeView() As TreeViewCollection
        Get
            Return _meteringTreeView
        End Get
    End Property

    Private _blockHelpFiles As New BlockHelpCollection
    Public ReadOnly Property BlockHelpFiles() As BlockHelpCollection
        Get
            Return _blockHelpFiles
        End Get
    End Property

    ' represents the tree structure for the Settings window's menu items.
    Private _settingsTreeView As New TreeViewCollection
    Public ReadOnly Property SettingsTreeView() As TreeViewCollection
        Get
            Return _settingsTreeView
        End Get
    End Property

#End Region

#Region " Methods "

    Public Sub InitializeBaseDac(ByVal app As IApplication, _
                                 ByVal databaseNameAndPath As String, _
                                 Optional ByVal initializeCommonKeys As Boolean = True)

        'open the DB. The MainDb constructor should initialize the settings tables with default values
        Using mainDb As New MainDatabase(databaseNameAndPath)
            ' Both trees load inside the Using block because they read from mainDb, which is
            ' closed once the block ends.
            InitSettingsTreeViewCollection(app, mainDb)
            InitMeteringTreeViewCollection(app, mainDb)
        End Using

        ' Help files are loaded from app, not the database, so this step runs after the
        ' database has closed.
        BlockHelpFiles.Initialize(app)

    End Sub

    ''' <summary>
    ''' The body is empty on purpose: opening and then closing MainDatabase is the whole effect
    ''' of this call.
    ''' </summary>
    Public Sub ReloadDefaults(ByVal databaseNamenPath As String)
        Using mainDb As New MainDatabase(databaseNamenPath)
        End Using
    End Sub

    Private Sub InitSettingsTreeViewCollection(ByVal app As IApplication, ByVal mainDatabase As MainDatabase)
        ' Errors are logged and not rethrown, so a failed settings load leaves this tree
        ' partly filled and the metering load still runs.
        Try
            _settingsTreeView.LoadTreeView(app, mainDatabase, TreeViewCollection.TreeViewLoadType.Settings)
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub

    Private Sub InitMeteringTreeViewCollection(ByVal app As IApplication, ByVal mainDatabase As MainDatabase)
        Try
            _meteringTreeView.LoadTreeView(app, mainDatabase, TreeViewCollection.TreeViewLoadType.Metering)
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub

#End Region

#Region " Disposal "

    ''' <summary>
    ''' Only the first call does any work; after that, later calls do nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
                ' These collections are the same instances the properties hand out, so any
                ' reference a caller still holds is disposed here too.
                If Not _meteringTreeView Is Nothing Then _meteringTreeView.Dispose()

                If Not _settingsTreeView Is Nothing Then _settingsTreeView.Dispose()

                If Not _blockHelpFiles Is Nothing Then _blockHelpFiles.Dispose()
            End If
        End If
        disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class
