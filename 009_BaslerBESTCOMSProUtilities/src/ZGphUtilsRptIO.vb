Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports Basler.TracerX
Imports DevExpress.XtraPrinting
Imports ZedGraph
Imports DevExpress.XtraReports.UI

''' <summary>
''' BESTCOMS Utils for ZedGraphControl
''' </summary>
Public NotInheritable Class ZGphUtilsRptIO
    Private Shared ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Utilities.ZGphUtilsRptIO")

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Add renamed for CommonTools library compatibility(for GenerateReport function)
    ''' </summary>
    ''' <param name="reportTitle">Public title for report</param>
    ''' <param name="gphs">Collection of graphics</param>
    ''' <param name="titleArray">String array of titles separated by the symbol "|"</param>
    Public Shared Sub GenerateReport(ByVal reportTitle As String, ByVal gphs As List(Of ZedGraphControl), Optional ByVal titleArray As String = "")
        Dim rep As New XtraReport()
        Dim title() As String = Split(titleArray, "|")

        ' Fixed margins around the content; every label and picture below is 700 units wide, so
        ' all of them line up with the main title.
        rep.Margins.Left = 50
        rep.Margins.Right = 50
        rep.Margins.Top = 75
        rep.Margins.Bottom = 75

        Dim headerBand As New PageHeaderBand()

        rep.Bands.Add(headerBand)

        Dim detail As New DetailBand()

        rep.Bands.Add(detail)

        ' Asks the report to keep the detail band's content on one page rather than split it.
        detail.KeepTogether = True

        Dim mainTitle As XRLabel = New XRLabel()

        mainTitle.Text = reportTitle
        mainTitle.CanGrow = True
        mainTitle.CanShrink = True
        mainTitle.TextAlignment = TextAlignment.TopCenter
        mainTitle.Font = New Font("Tahoma", 14, FontStyle.Bold)

        mainTitle.Size = New Size(700, 25)

        headerBand.Controls.Add(mainTitle)

        ' Leaves room under the 25-high main title before the detail band starts.
        headerBand.Height = 50

        ' Y is the running vertical offset inside the single detail band, and each graph's title
        ' and image are stacked beneath the previous ones. forTitleIndex pairs each graph with its
        ' entry in title.
        Dim Y As Integer = 0
        Dim forTitleIndex As Integer = 0

        For Each gph As ZedGraphControl In gphs
            Dim gphTitle As New XRLabel()

            ' Split("", "|") still yields one empty element, so the emptiness of titleArray itself
            ' is tested. For example, "A|B" with three graphs titles them A, B and then the third
            ' pane's own title. "A||C" gives the second graph an empty label rather than its pane
            ' title, because only a missing entry falls back.
            If String.IsNullOrEmpty(titleArray) OrElse forTitleIndex >= title.Length Then
                gphTitle.Text = gph.GraphPane.Title.Text
            Else
                gphTitle.Text = title(forTitleIndex)
            End If

            gphTitle.Font = New Font("Tahoma", 12, FontStyle.Bold)
            gphTitle.Size = New Size(700, 25)
            gphTitle.CanShrink = True
            gphTitle.CanGrow = True
            ' The title sits 5 units below Y, and Y then moves to its bottom. For the first graph
            ' the title is at 5 and Y becomes 30, the image goes at 35, and a 400-high image
            ' leaves Y at 445, so the next title lands at 450.
            gphTitle.Location = New Point(0, Y + 5)

            Y = gphTitle.Top + gphTitle.Height

            Dim gphImg As New XRPictureBox()

            ' Renders the graph pane to a bitmap, so the report holds a snapshot rather than a
            ' live graph.
            gphImg.Image = gph.GraphPane.GetImage()
            gphImg.Sizing = ImageSizeMode.StretchImage

            ' Height is capped at 400, and StretchImage fills the box. A 600x900 image is squeezed
            ' into 700x400, while a 600x300 image becomes 700x300, stretched only in width.
            If gphImg.Image.Size.Height > 400 Then
                gphImg.Size = New Size(700, 400)
            Else
                gphImg.SizeF = New Size(700, gphImg.Image.Size.Height)
            End If

            gphImg.Location = New Point(0, Y + 5)
            Y = gphImg.Top + gphImg.Height + 10

            ' All graphs go into the one detail band, which grows with each pair added.
            detail.Controls.Add(gphTitle)
            detail.Controls.Add(gphImg)

            forTitleIndex += 1
        Next

        ' The preview dialog is modal, so the report is disposed only after the user closes it.
        rep.ShowPreviewDialog()
        rep.Dispose()
    End Sub

    ''' <summary>
    ''' Export gphCtrls to file
    ''' </summary>
    ''' <remarks>Throws exceptions at SerializationException </remarks>
    Public Shared Sub ExportToFileSystem(ByVal gphCtrls As List(Of ZedGraphControl), ByVal fileName As String)
        If Not String.IsNullOrWhiteSpace(fileName) Then
            ' Only each control's MasterPane is written, in list order, and ImportFile relies on
            ' that order. A blank or whitespace name writes nothing and raises no error.
            Serialize(fileName, (From gph In gphCtrls Select gph.MasterPane).ToList())
        End If
    End Sub

    ''' <summary>
    ''' Import file to gphCtrls
    ''' </summary>
    ''' <remarks>Throws exceptions at SerializationException </remarks>
    Public Shared Sub ImportFile(ByVal gphCtrls As List(Of ZedGraphControl), ByVal fileName As String)
        Using log.VerboseCall()

            If Not String.IsNullOrWhiteSpace(fileName) Then
                ' The cast throws InvalidCastException if the file's root object is anything other
                ' than List(Of MasterPane).
                Dim masterPanes As List(Of MasterPane) = CType(Deserialize(fileName), List(Of MasterPane))
                For forIndex As Integer = 0 To masterPanes.Count - 1

                    ' Panes are matched to controls by position. Panes beyond the number of
                    ' controls are dropped, and controls beyond the number of panes keep their
                    ' current panes. For example, 3 panes and 2 controls drop the third pane.
                    If forIndex < gphCtrls.Count Then
                        gphCtrls(forIndex).MasterPane = masterPanes(forIndex)
                    End If
                Next
                ' Clearing the list removes only its references; panes already given to controls
                ' stay in use.
                masterPanes.Clear()
                masterPanes = Nothing
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Refresh GPH
    ''' </summary>
    Public Shared Sub ImportRefresh(ByVal frm As Form)
        ' Switching the state away and back makes the form resize and lay out its controls again.
        ' A minimized form is left unchanged.
        With frm
            If .WindowState = FormWindowState.Maximized Then
                .WindowState = FormWindowState.Normal
                .WindowState = FormWindowState.Maximized
            ElseIf .WindowState = FormWindowState.Normal Then
                .WindowState = FormWindowState.Maximized
                .WindowState = FormWindowState.Normal
            End If
        End With
    End Sub

    ''' <summary>
    ''' Serialize object to file
    ''' </summary>
    ''' <param name="fullFileName">File name</param>
    ''' <param name="obj">Object</param>
    ''' <remarks>Throws exceptions at SerializationException </remarks>
    Private Shared Sub Serialize(ByVal fullFileName As String, ByVal obj As Object)
        Dim stream As Stream = Nothing
        Dim formatter As BinaryFormatter = New BinaryFormatter()

        Try
            ' FileMode.Create replaces any existing file. The Finally block closes the stream even
            ' when serialization fails, leaving whatever was written.
            stream = New FileStream(fullFileName, FileMode.Create)
            formatter.Serialize(stream, obj)
        Catch ex As Runtime.Serialization.SerializationException

            Throw
        Finally
            If stream IsNot Nothing Then
                stream.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deserialize object from file
    ''' </summary>
    ''' <param name="fullFileName">File name</param>
    ''' <remarks>Throws exceptions at SerializationException </remarks>
    Private Shared Function Deserialize(ByVal fullFileName As String) As Object
        ' The binder decides every type named in the stream before it is built, and any type it
        ' rejects aborts the read with SerializationException.
        Dim formatter As BinaryFormatter = New BinaryFormatter() With {.Binder = New GraphFileBinder()}
        Dim returnObj As Object

        Dim stream As Stream = Nothing
        Try
            ' If the file cannot be opened, stream stays Nothing, so the Finally block skips Close
            ' and the open error propagates.
            stream = New FileStream(fullFileName, FileMode.Open, FileAccess.Read)
            returnObj = formatter.Deserialize(stream)
        Catch ex As Runtime.Serialization.SerializationException

            Throw
        Finally
            If stream IsNot Nothing Then
                stream.Close()
            End If
        End Try

        Return returnObj
    End Function

    ''' <summary>
    ''' Lets a graph file build only what an export writes into it: the list of panes, ZedGraph's
    ''' own types and the System.Drawing colours, sizes and enums they hold.
    ''' </summary>
    Private NotInheritable Class GraphFileBinder
        Inherits Runtime.Serialization.SerializationBinder

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            ' The resolver matches assemblies by simple name among those already loaded, ignoring
            ' the version and key stored in the file. If no loaded assembly matches, the result is
            ' Nothing and the type is rejected.
            Dim t As Type = Type.GetType(typeName & ", " & assemblyName, Function(name) AppDomain.CurrentDomain.GetAssemblies().FirstOrDefault(Function(a) a.GetName().Name = name.Name), Nothing)
            If t Is Nothing OrElse Not IsGraphType(t) Then Throw New Runtime.Serialization.SerializationException("A graph file holds no " & typeName)
            Return t
        End Function

        Private Shared Function IsGraphType(ByVal t As Type) As Boolean
            ' A List(Of T) is allowed only when T is, checked recursively so nested lists follow
            ' the same rule.
            If t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(List(Of )) Then Return IsGraphType(t.GetGenericArguments()(0))
            ' The assembly defining MasterPane supplies all of ZedGraph's types. From the assembly
            ' defining Color, only value types pass, so reference types such as Font are rejected.
            Return t.Assembly Is GetType(MasterPane).Assembly OrElse (t.Assembly Is GetType(Color).Assembly AndAlso t.IsValueType)
        End Function
    End Class

#Region "Not use"
    ''' <summary>
    ''' Поиск всех элементов типа ZedGraphControl в контейнере ctrl
    ''' </summary>
    ''' <returns>Найдены ли элементы типа "ZedGraphControl"</returns>
    Private Shared Function FindZedGraphControls(ByVal ctrl As System.Windows.Forms.Control, ByVal ctrlList As List(Of System.Windows.Forms.Control)) As Boolean
        If TypeOf (ctrl) Is ZedGraphControl Then
            ctrlList.Add(ctrl)

            Return True

        End If
        For Each innerCtrl As System.Windows.Forms.Control In ctrl.Controls
            FindZedGraphControls(innerCtrl, ctrlList)
        Next

        Return False
    End Function

    ''' <summary>
    ''' Полное имя контроллера на форме, вплоть до формы
    ''' </summary>
    Private Shared Sub GetControllFullName(ByVal ctrl As System.Windows.Forms.Control, ByRef name As String)
        If ctrl IsNot Nothing Then
            If Not String.IsNullOrEmpty(name) Then
                name = name + "."
            End If

            name = name + ctrl.Name

            GetControllFullName(ctrl.Parent, name)
        End If
    End Sub

    ''' <summary>
    ''' Преобразование списка Control'ов в список ZedGraphControl'ов
    ''' </summary>
    ''' <returns>Список найденных теоретически ZedGraphControl'ов</returns>
    Private Shared Function ConvertToZedGraphControls(ByVal ctrlList As List(Of System.Windows.Forms.Control)) As List(Of ZedGraphControl)
        Dim gphCtrls As List(Of ZedGraphControl) = New List(Of ZedGraphControl)

        For Each ctrl As System.Windows.Forms.Control In ctrlList
            gphCtrls.Add(CType(ctrl, ZedGraphControl))
        Next

        Return gphCtrls
    End Function
#End Region

End Class
