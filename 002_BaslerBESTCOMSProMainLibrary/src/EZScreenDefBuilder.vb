''' <summary>
''' Builds a form's controls from screen definitions stored in the database. BuildScreen finds the
''' definition for a controller and view and loads its containers, falling back to the form's first
''' control when none are stored. It walks each root container's tree, creating or finding each
''' container, then creates the container's listed controls by reflection and adds them to it.
''' Containers implementing IEZContainerControl get InitBegin and their properties when created, and
''' InitComplete only after the whole form is built, so those two calls bracket every addition. Any
''' exception is logged and stops the build, leaving whatever was already added in place.
''' </summary>
Friend NotInheritable Class EZScreenDefBuilder

    Private Sub New()

    End Sub
    Const ControlNameSpace As String = "Basler.BestcomsPro.MainLibrary"

    Public Shared Sub BuildScreen(ByVal dbdata As DB_Data, ByVal frm As System.Windows.Forms.Form, _
                                  ByVal controllerName As String, ByVal viewName As String)
        Try
            Dim screendef As DB_UIScreenDef = dbdata.DB.GetScreenDef(controllerName, viewName)
            ' Without a definition the form is left exactly as designed.
            If screendef Is Nothing Then Return
            Dim screendefcontainers As List(Of DB_UIScreenDefContainer) = dbdata.DB.GetScreenDefContainers(screendef.ScreenID)
            ' Only a form with at least one control gets the default container; otherwise the list
            ' stays empty and nothing is built.
            If (screendefcontainers.Count = 0) AndAlso (frm.Controls.Count > 0) Then
                'This screen does not have containers setup in BESTconfig.mdb
                'Load just define a default container which is the first control in the form.
                Dim defaultcontainer As DB_UIScreenDefContainer = DB_UIScreenDefContainer.GetDefault
                defaultcontainer.ObjectName = frm.Controls(0).Name
                screendefcontainers.Add(defaultcontainer)
            End If
            ' Containers with an empty parent name are the roots of separate trees.
            Dim parentcontainers As List(Of DB_UIScreenDefContainer) = (From sdc As DB_UIScreenDefContainer In screendefcontainers
                                                                        Where sdc.ObjectParentName = String.Empty Select sdc).ToList
            For Each parentcontainer As DB_UIScreenDefContainer In parentcontainers
                ' CreateContainer finds a container's parent by name on the form, so a parent must
                ' already have been built when its child is returned here. GetNext returns Nothing
                ' once the tree is exhausted.
                Dim piter As New Utilities.ParentChildIterator(screendefcontainers.Cast(Of Utilities.IParentChild).ToList, parentcontainer.ObjectName, True)
                Dim valid As Boolean = False
                Do
                    Dim child As Utilities.IParentChild = piter.GetNext(valid)
                    If child Is Nothing Then Exit Do
                    Dim containerObject As DB_UIScreenDefContainer = CType(child, DB_UIScreenDefContainer)
                    Dim newcontainer As System.Windows.Forms.Control = CreateContainer(frm, _
                                                                           containerObject.ObjectName, _
                                                                           containerObject.ObjectParentName, _
                                                                           containerObject.ContainerTypeID)
                    If TypeOf (newcontainer) Is IEZContainerControl Then
                        Dim econtainer As IEZContainerControl = CType(newcontainer, IEZContainerControl)
                        ' InitBegin precedes SetProperties and every child addition; InitEnd later
                        ' issues the matching InitComplete.
                        econtainer.InitBegin()
                        econtainer.SetProperties(ConvertContainerProperties(containerObject.Properties))
                    End If
                    Dim screendefctls As List(Of DB_UIScreenDefControl) = dbdata.DB.GetScreenDefContainerControls(containerObject.ID)
                    For Each screendefctl As DB_UIScreenDefControl In screendefctls
                        'Use reflection to create an instance of the Control
                        Dim newuictl As System.Windows.Forms.Control = LoadControl(screendefctl.ControlTypeName, ControlNameSpace)
                        If newuictl IsNot Nothing Then
                            newuictl.Name = screendefctl.UIElement
                            ' The stored control order becomes the tab order within the container.
                            newuictl.TabIndex = screendefctl.ControlOrder
                            newuictl.Visible = True
                            ' The container is looked up by its name on the form, which finds both
                            ' new containers and existing Blank areas.
                            Dim parentcntrl As System.Windows.Forms.Control = GetControl(frm, containerObject.ObjectName)
                            If parentcntrl IsNot Nothing Then
                                AddControl(parentcntrl, newuictl)
                                parentcntrl.Refresh()
                            Else
                                Utilities.EventUtils.AddError(String.Format("EZScreenDefBuilder.BuildScreen unable to find parent control {0}", containerObject.ObjectParentName))
                            End If
                        End If
                    Next screendefctl
                Loop
            Next
            ' Runs once after all containers and controls exist.
            InitEnd(frm.Controls)
        Catch ex As Exception
            Utilities.EventUtils.AddException(ex)
        End Try

    End Sub
    'This mimics Control.InitLayout call.  Invoke InitializationComplete
    Private Shared Sub InitEnd(ByVal ctrls As IEnumerable)
        ' Walks depth-first, calling InitComplete on each container before descending into its
        ' children.
        Dim ctrllist As System.Collections.IEnumerator = ctrls.GetEnumerator
        While (ctrllist.MoveNext)
            Dim uictrl As System.Windows.Forms.Control = CType(ctrllist.Current, System.Windows.Forms.Control)
            If TypeOf (uictrl) Is IEZContainerControl Then
                Dim econtainer As IEZContainerControl = CType(uictrl, IEZContainerControl)
                If econtainer IsNot Nothing Then econtainer.InitComplete()
            End If
            If uictrl.HasChildren Then
                InitEnd(uictrl.Controls)
            End If
        End While
    End Sub

    ''' <summary>
    ''' Container controls receive children through their own AddControl so they can place them;
    ''' other controls use the plain Controls collection.
    ''' </summary>
    Private Shared Sub AddControl(ByVal pctrl As System.Windows.Forms.Control, ByVal addctrl As System.Windows.Forms.Control)
        If TypeOf (pctrl) Is IEZContainerControl Then
            CType(pctrl, IEZContainerControl).AddControl(addctrl)
        Else
            pctrl.Controls.Add(addctrl)
        End If
    End Sub
    ''' <summary>
    ''' The search covers all nested controls, and the first match wins when names repeat.
    ''' </summary>
    Private Shared Function GetControl(ByVal frm As System.Windows.Forms.Form, ByVal name As String) As System.Windows.Forms.Control
        Dim uicontrols() As System.Windows.Forms.Control = frm.Controls.Find(name, True)
        If uicontrols.Length = 0 Then
            Return Nothing
        End If
        Return (uicontrols(0))
    End Function
    ''' <summary>
    ''' Blank reuses an existing form control named areaName. Other type ids create the matching
    ''' container class, name it areaName, and add it under the control named parentAreaName. An
    ''' unrecognised id returns Nothing.
    ''' </summary>
    Private Shared Function CreateContainer(ByVal frm As System.Windows.Forms.Form, _
                                            ByVal areaName As String, _
                                            ByVal parentAreaName As String, _
                                            ByVal containerType As Integer) As System.Windows.Forms.Control
        Dim areactrl As System.Windows.Forms.Control = Nothing
        Dim parentcntrl As System.Windows.Forms.Control = Nothing
        Select Case containerType
            Case EZContainerTypeID.Blank
                areactrl = GetControl(frm, areaName)
            Case EZContainerTypeID.EZGroup
                parentcntrl = GetControl(frm, parentAreaName)
                areactrl = LoadControl("EZContainerGroup", ControlNameSpace)
            Case EZContainerTypeID.EZGroupScroll
                parentcntrl = GetControl(frm, parentAreaName)
                areactrl = LoadControl("EZContainerGroupScroll", ControlNameSpace)
            Case EZContainerTypeID.EZFlowLayoutLeft
                parentcntrl = GetControl(frm, parentAreaName)
                areactrl = LoadControl("EZContainerFlowLeftToRight", ControlNameSpace)
            Case EZContainerTypeID.EZFlowLayoutTop
                parentcntrl = GetControl(frm, parentAreaName)
                areactrl = LoadControl("EZContainerFlowTopDown", ControlNameSpace)
        End Select
        ' A Blank area is already on the form, so it is neither renamed nor re-added.
        If areactrl IsNot Nothing AndAlso containerType <> EZContainerTypeID.Blank Then
            areactrl.Name = areaName
            areactrl.Visible = True
            AddControl(parentcntrl, areactrl)
        End If
        Return (areactrl)
    End Function
    ''' <summary>
    ''' Builds a name such as "Basler.BestcomsPro.MainLibrary.EZContainerGroup" and looks it up
    ''' case-insensitively in this assembly. A missing type gives Nothing, which CreateInstance
    ''' rejects with an exception; that exception is caught here, so the result is again Nothing.
    ''' </summary>
    Private Shared Function LoadControl(ByVal name As String, ByVal controlNamespace As String) As System.Windows.Forms.Control
        Try
            Dim assmname As String = controlNamespace.TrimEnd(","c) & "." & name
            Dim uiobj As Object = Activator.CreateInstance(System.Reflection.Assembly.GetExecutingAssembly.GetType(assmname, False, True))
            If uiobj IsNot Nothing Then
                Return (CType(uiobj, System.Windows.Forms.Control))
            End If
            Return Nothing
        Catch ex As Exception
            'There are many times when a control is unable to load.  In those cases just return nothing.
            Utilities.EventUtils.AddExceptionToEventLog(ex, True)
            Return (Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Maps each stored type/value pair one-to-one, keeping the database order.
    ''' </summary>
    Private Shared Function ConvertContainerProperties(ByVal dbproperties As List(Of DB_UIScreenDefContainerProperty)) As List(Of DXContainerProperty)
        Dim pcollection As New List(Of DXContainerProperty)
        Dim dbpc As DB_UIScreenDefContainerProperty
        For Each dbpc In dbproperties
            Dim pc As New DXContainerProperty(dbpc.PropertyType, dbpc.Value)
            pcollection.Add(pc)
        Next
        Return pcollection
    End Function


End Class
