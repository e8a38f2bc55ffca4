Imports System.Xml
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.BlockGroups
Imports Basler.TracerX

''' <summary>
''' This class defines the in-memory data structure for Settings Reports
''' </summary>
''' <remarks>
''' A dictionary is used for the underlying data so that we can look up a report by its ID
''' </remarks>
Friend Class SettingsReportModel

#Region " Class Members "
    ''Initialize a new instance of logger
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.SettingsReportModel")

    ''' <summary>
    ''' Underlying collection of report data
    ''' </summary>
    Private _reports As IDictionary(Of String, ReportSettings) = New Dictionary(Of String, ReportSettings)

#Region " XML-related constants "
    Private Const ROOT_NODE As String = "Reports"
    Private Const REPORT_NODE As String = "Report"
    Private Const CURRENT_VERSION As Integer = 1
    Private Const VERSION_ATTR As String = "version"
#End Region

    Public Property IsDirty As Boolean = False

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Creates a new instance of this class.
    ''' </summary>
    Public Sub New()
        ' Every model starts with one custom report under a fresh GUID. ToXml never writes it, so
        ' each model, and each clone, always has its own custom entry.
        AddCustomReport()
    End Sub
#End Region

#Region "Methods"

#Region " Public Methods "
    ''' <summary>
    ''' Adds a report to the model
    ''' </summary>
    Public Sub AddReport(rpt As ReportSettings, e As ReportEntryEventArgs)
        ' The ID check runs first, so a report that repeats both ID and name is reported as
        ' ReportAlreadyExists. The custom report's name also counts, so "Custom" is refused. On
        ' success e is left untouched.
        If _reports.ContainsKey(rpt.ID) Then
            e.ErrorType = ReportEntryError.ReportAlreadyExists
        ElseIf _reports.Values.Where(Function(report) report.Name = rpt.Name).
        Select(Function(report) report).Any Then
            e.ErrorType = ReportEntryError.DuplicateName
        Else
            _reports.Add(rpt.ID, rpt)
            IsDirty = True
        End If
    End Sub

    Public Function Clone() As SettingsReportModel
        Dim model As New SettingsReportModel
        ' Going through XML copies only the non-custom reports. The clone keeps the custom report
        ' its own constructor made, so its custom ID differs from this model's.
        model.FromXml(Me.ToXml())

        Return model
    End Function

    ''' <summary>
    ''' Creates a new report with empty, non-null properties
    ''' </summary>
    Public Function CreateReport() As ReportSettings
        Dim rpt As ReportSettings = New ReportSettings
        ' All properties are set so that ToString and Serialize have a non-null group list to
        ' walk.
        rpt.ID = Guid.NewGuid.ToString
        rpt.Name = String.Empty
        rpt.ShowInputs = False
        rpt.ShowParameters = False
        rpt.UseOutputUserDescriptions = False
        rpt.SelectedGroups = New List(Of BlockGroup)
        Return rpt
    End Function

    ''' <summary>
    ''' Updates an existing report
    ''' </summary>
    Public Sub EditReport(rpt As ReportSettings, e As ReportEntryEventArgs)
        If Not _reports.ContainsKey(rpt.ID) Then
            e.ErrorType = ReportEntryError.DoesNotExist
        Else
            ' Fields are copied into the stored instance rather than replacing it, so callers
            ' holding that instance see the edit. The ID itself never changes here.
            Dim model_rpt As ReportSettings = _reports(rpt.ID)

            model_rpt.Name = rpt.Name
            model_rpt.ShowInputs = rpt.ShowInputs
            model_rpt.ShowParameters = rpt.ShowParameters
            model_rpt.UseOutputUserDescriptions = rpt.UseOutputUserDescriptions
            ' ToList takes a snapshot, so later changes to the caller's group list do not reach
            ' the model.
            model_rpt.SelectedGroups = rpt.SelectedGroups.ToList()
            model_rpt.IsDirty = True
            IsDirty = True
        End If
    End Sub

    Public Sub FromXml(text As String)
        Try
            Dim xDoc As XmlDocument = New XmlDocument
            ' With no resolver, the parser does not fetch external DTDs or entities that the text
            ' refers to.
            xDoc.XmlResolver = Nothing
            xDoc.LoadXml(text)

            ' Pull out our "Reports" container node.
            Dim xRoot As XmlElement
            xRoot = TryCast(xDoc.SelectSingleNode(String.Format("//{0}", ROOT_NODE)), XmlElement)

            ' If we have it, then deserialize all the settings reports it contains.
            If xRoot IsNot Nothing AndAlso xRoot.HasChildNodes Then
                Dim version As Integer = Convert.ToInt32(xRoot.GetAttribute(VERSION_ATTR))
                ' A list written by a newer format version is skipped whole, and the model keeps
                ' only what it already held.
                If version <= CURRENT_VERSION Then
                    ' GetElementsByTagName matches Report elements at any depth under the root,
                    ' not only direct children.
                    For Each xReport As XmlElement In xRoot.GetElementsByTagName(REPORT_NODE)
                        Dim rpt As ReportSettings = New ReportSettings
                        rpt.DeSerialize(xReport)
                        ' Loading merges into the current reports. On a duplicate ID the report
                        ' already present wins. IsDirty is not set.
                        If Not _reports.ContainsKey(rpt.ID) Then
                            _reports.Add(rpt.ID, rpt)
                        End If
                    Next
                End If
            End If
        Catch ex As XmlException
            ' Swallow this one.  When we fail to read settings reports, simply keep them
            ' at their default values.
        End Try
    End Sub

    Public Function GetList() As IList(Of ReportIdent)
        Return _reports.Values.Select(
            Function(rpt As ReportSettings) As ReportIdent
                Return New ReportIdent With {.ID = rpt.ID, .Name = rpt.Name}
            End Function).ToList
    End Function

    Public Function GetListExceptCustom() As IList(Of ReportIdent)
        Return _reports.Values.
        Where(Function(rpt As ReportSettings) Not rpt.IsCustom).
        Select(Function(rpt As ReportSettings) As ReportIdent
                   Return New ReportIdent With {.ID = rpt.ID, .Name = rpt.Name}
               End Function).ToList
    End Function

    Public Function GetReport(id As String) As ReportSettings
        Dim rpt As ReportSettings = Nothing
        ' Returns Nothing when the ID is unknown.
        _reports.TryGetValue(id, rpt)
        Return rpt
    End Function

    Public Function IsReportDirty(id As String) As Boolean
        Dim reportDirty As Boolean = False
        Dim rpt As ReportSettings = GetReport(id)
        If rpt IsNot Nothing Then
            ' An unknown ID counts as not dirty.
            reportDirty = rpt.IsDirty
        End If
        Return reportDirty
    End Function

    ''' <summary>
    ''' Removes a report
    ''' </summary>
    Public Sub RemoveReport(id As String)
        If _reports.ContainsKey(id) Then
            _reports.Remove(id)
            ' Removing an unknown ID does nothing and leaves IsDirty unchanged.
            IsDirty = True
        End If
    End Sub

    Public Function ToXml() As String
        Dim xDoc As XmlDocument = New XmlDocument

        ' Write our reports out to XML.
        Dim xRoot As XmlElement = xDoc.CreateElement(ROOT_NODE)
        xRoot.SetAttribute(VERSION_ATTR, CURRENT_VERSION)
        ' The root must be attached before Serialize runs, because Serialize writes nothing when
        ' the document has no DocumentElement.
        xDoc.AppendChild(xRoot)
        For Each rpt As ReportSettings In _reports.Values
            If Not rpt.IsCustom Then
                rpt.Serialize(xDoc)
            End If
        Next

        Return xDoc.OuterXml
    End Function

    Public Sub Update(model As SettingsReportModel)
        ' Only the non-custom reports are dropped, so the custom report keeps its ID and any
        ' selection that points to it stays valid. The incoming reports then replace the dropped
        ' ones.
        For Each reportId As String In _reports.Values.Where(
            Function(report) Not report.IsCustom).
            Select(Function(report) report.ID).ToList()
            _reports.Remove(reportId)
        Next
        Me.FromXml(model.ToXml())
        IsDirty = True
    End Sub

    ''' <summary>
    ''' Updates an existing report - replaces the model version with the incoming version.
    ''' Used when the Undo button is pressed
    ''' </summary>
    Public Sub UpdateReport(rpt As ReportSettings)
        If _reports.ContainsKey(rpt.ID) Then
            ' This swaps in the given instance instead of copying fields. The model's IsDirty flag
            ' is left as it is.
            _reports(rpt.ID) = rpt
        Else
            _reports.Add(rpt.ID, rpt)
        End If
    End Sub

#End Region

#Region " Private Methods "
    Private Sub AddCustomReport()
        Dim id As String = Guid.NewGuid.ToString()

        _reports.Add(id, New ReportSettings() With {.ID = id, .IsCustom = True, .Name = "Custom", .SelectedGroups = New List(Of BlockGroup)})
    End Sub

#End Region

#End Region

#Region " Class ReportErrorType "
    ''' <summary>
    ''' Possible results when entering a report into the model
    ''' </summary>
    Friend Enum ReportEntryError
        None = 0
        DuplicateName = 1
        DoesNotExist = 2
        ReportAlreadyExists = 3
    End Enum

#End Region

#Region " Class ReportIdent "
    ''' <summary>
    ''' Used to obtain a list of reports by their ID and Name. Used to populate combo boxes.
    ''' </summary>
    Friend Class ReportIdent

#Region " Class Members "

        Public Property ID() As String

        Public Property Name() As String

#End Region

    End Class
    
#End Region

#Region " Class ReportSettings "
    ''' <summary>
    ''' Keeps track of what inputs, outputs, and group choices are selected for a report
    ''' </summary>
    Friend Class ReportSettings

#Region " XML-related Constants "
        Private Const ROOT_NODE As String = "Report"
        Private Const CURRENT_VERSION As Integer = 1
        Private Const VERSION_ATTR As String = "version"
        Private Const ID_ATTR As String = "id"
        Private Const NAME_ATTR As String = "name"
        Private Const SHOW_INPUTS_NODE As String = "Inputs"
        Private Const SHOW_PARAMETERS_NODE As String = "Parameters"
        Private Const USER_DESCRIPTION_NODE As String = "UserDescr"
        Private Const VALUE_ATTR As String = "Value"
        Private Const GROUPS_NODE As String = "Groups"
        Private Const GROUP_NODE As String = "Group"
#End Region

#Region " Class Members "
        Public Property ID() As String

        ''' <summary>
        ''' Keeps track of whether a report can be saved
        ''' </summary>
        Public Property IsCustom() As Boolean = False

        ''' <summary>
        ''' Keeps track of whether a report has unsaved changes
        ''' </summary>
        Public Property IsDirty() As Boolean = True

        Public Property Name() As String

        Public Property ShowInputs() As Boolean

        Public Property ShowParameters() As Boolean

        Public Property UseOutputUserDescriptions() As Boolean

        Public Property SelectedGroups() As IEnumerable(Of BlockGroup)

        ' We need to override this by hand, because the default ToString
        ' implementation prints the fully-qualified type name, and in our
        ' case that's not terribly helpful when we want to display this guy
        ' in a list.  We'll cheat and use the Name property as well, as a
        ' sort of #ToString++ (kind of like C++, you know.. whatever.... ;o) )
        Public Overrides Function ToString() As String
            Return $"{Name}.  ID: {ID}.  ShowInputs: {ShowInputs}.  ShowParameters: {ShowParameters}.  UseOutputDescriptions: {UseOutputUserDescriptions}.  Groups: {String.Join(",", SelectedGroups.Select(Function(grp) grp.GroupId))}."
        End Function

#End Region

#Region " Serialization "
        Friend Sub DeSerialize(node As Xml.XmlElement)
            ' An element with no children is ignored, and every property keeps its default.
            If node IsNot Nothing AndAlso node.HasChildNodes Then
                ID = node.GetAttribute(ID_ATTR)
                Name = node.GetAttribute(NAME_ATTR)

                Dim xToggleNode As XmlElement
                xToggleNode = node(SHOW_INPUTS_NODE)
                If xToggleNode IsNot Nothing Then
                    ' Serialize writes Boolean attributes as "True" or "False", which CBool reads
                    ' back. A missing toggle element leaves the property False.
                    ShowInputs = CBool(xToggleNode.GetAttribute(VALUE_ATTR))
                End If

                xToggleNode = node(SHOW_PARAMETERS_NODE)
                If xToggleNode IsNot Nothing Then
                    ShowParameters = CBool(xToggleNode.GetAttribute(VALUE_ATTR))
                End If

                xToggleNode = node(USER_DESCRIPTION_NODE)
                If xToggleNode IsNot Nothing Then
                    UseOutputUserDescriptions = CBool(xToggleNode.GetAttribute(VALUE_ATTR))
                End If

                Dim groups = New BlockGroups()
                Dim sGroups = New List(Of Integer)

                xToggleNode = node(GROUPS_NODE)
                If xToggleNode IsNot Nothing Then
                    For Each xGroup As XmlElement In xToggleNode.GetElementsByTagName(GROUP_NODE)
                        ' The attribute text is converted to Integer as it is added.
                        sGroups.Add(xGroup.GetAttribute(ID_ATTR))
                    Next
                Else
                    ' With no Groups element, every known group is selected. An empty Groups
                    ' element selects none.
                    sGroups = groups.Groups.Select(Function(group) group.GroupId).ToList
                End If


                ' The join keeps BlockGroups order and drops IDs it does not know. For example,
                ' saved IDs 7, 3 and 99 give groups 3 and 7 in catalogue order, and 99 is dropped.
                SelectedGroups = New BlockGroups().Groups.Join(
                    sGroups,
                    Function(group) group.GroupId,
                    Function(selected) selected,
                    Function(group, selected) group)


            End If

        End Sub

        Public Sub Serialize(doc As XmlDocument)
            If doc IsNot Nothing AndAlso doc.DocumentElement IsNot Nothing Then

                'report create
                Dim xReport As XmlElement = doc.CreateElement(ROOT_NODE)
                xReport.SetAttribute(VERSION_ATTR, CURRENT_VERSION)
                xReport.SetAttribute(ID_ATTR, ID)
                xReport.SetAttribute(NAME_ATTR, Name)
                doc.DocumentElement.AppendChild(xReport)

                ' Show inputs
                Dim xToggle As XmlElement = doc.CreateElement(SHOW_INPUTS_NODE)
                xToggle.SetAttribute(VALUE_ATTR, ShowInputs)
                xReport.AppendChild(xToggle)

                ' Show parameters

                xToggle = doc.CreateElement(SHOW_PARAMETERS_NODE)
                xToggle.SetAttribute(VALUE_ATTR, ShowParameters)
                xReport.AppendChild(xToggle)

                ' Use output user description

                xToggle = doc.CreateElement(USER_DESCRIPTION_NODE)
                xToggle.SetAttribute(VALUE_ATTR, UseOutputUserDescriptions)
                xReport.AppendChild(xToggle)

                ' Groups
                Dim xGroups As XmlElement = doc.CreateElement(GROUPS_NODE)
                xReport.AppendChild(xGroups)

                For Each group In SelectedGroups
                    ' create the group item
                    Dim xGroup As XmlElement = doc.CreateElement(GROUP_NODE)

                    xGroup.SetAttribute(ID_ATTR, group.GroupId)
                    ' Determine if the group was selected
                    xGroup.SetAttribute(VALUE_ATTR, [Boolean].TrueString)
                    xGroups.AppendChild(xGroup)
                Next
            End If
        End Sub

#End Region

    End Class

#End Region

#Region " Class ReportEntryEventArgs "
    ''' <summary>
    ''' Keep track of errors when adding an entry to the model
    ''' </summary>
    Friend Class ReportEntryEventArgs
        Inherits EventArgs

#Region " Class Members "
        Public Property ErrorType() As ReportEntryError = ReportEntryError.None

#End Region

    End Class

#End Region

End Class
