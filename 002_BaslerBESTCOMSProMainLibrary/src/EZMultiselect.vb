''' <summary>
''' Wraps a MultiSelect child (uiMultiSelect) that shows available and selected lists, and passes
''' list operations through to it. Any exception from the child is swallowed, and the caller gets an
''' empty list, -1 or False instead. The settings framework fills the available items through
''' DXApplyProperty and sets the selection through DXSetValue as a delimited ID string. When the
''' child raises DataChanged, SaveData sends the selected IDs, joined with commas, to Fnvalchanged
''' once initialization has completed.
''' </summary>
Public Class EZMultiselect
    Inherits EZSettingsControl

    Private WithEvents uiMS As MultiSelect

    Public Event DataChanged()

    Public uiListAvailable As Windows.Forms.ListBox

    Public uiListSelected As Windows.Forms.ListBox

    ''' <summary>
    ''' uiMS refers to the designer-created uiMultiSelect only after InitializeComponent has run, so
    ''' it is Nothing before that point.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        uiMS = uiMultiSelect

    End Sub

    ''' <summary>
    ''' Returns the IDs of the selected items, or a new empty list if the child throws.
    ''' </summary>
    Public Function GetSelectedData() As List(Of Integer)

        Try
            Return uiMultiSelect.GetSelectedIds()
        Catch ex As Exception

        End Try

        Return New List(Of Integer)
    End Function

    Public Function GetSelectedNames() As List(Of String)

        Try
            Return uiMultiSelect.GetSelectedNames()
        Catch ex As Exception

        End Try

        Return New List(Of String)

    End Function

    Public Function GetAvailable() As List(Of MultiSelectItem)
        Try
            Return uiMultiSelect.GetAvailable()
        Catch ex As Exception

        End Try
        Return New List(Of MultiSelectItem)
    End Function

    Public Sub SetAvailable(Avail As List(Of MultiSelectItem))
        Try
            uiMultiSelect.SetAvailable(Avail)
        Catch ex As Exception

        End Try
    End Sub
    Public Function GetSelected() As List(Of MultiSelectItem)
        Try
            Return uiMultiSelect.GetSelected()
        Catch ex As Exception

        End Try
        Return New List(Of MultiSelectItem)
    End Function
    Public Sub SetSelected(Avail As List(Of MultiSelectItem))
        Try
            uiMultiSelect.SetSelected(Avail)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub MoveToAvailable(AvailIndex As Integer)
        Try
            uiMultiSelect.MoveToAvailable(AvailIndex)
        Catch ex As Exception

        End Try

    End Sub


    Public Sub MoveToSelected(SelIndex As Integer)
        Try
            uiMultiSelect.MoveToSelected(SelIndex)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns -1 if the child throws, so callers cannot tell an exception from a not-found result
    ''' that also uses -1.
    ''' </summary>
    Public Function FindAvailable(Name As String) As Integer
        Try
            Return uiMultiSelect.FindAvailable(Name)
        Catch ex As Exception

        End Try

        Return -1
    End Function


    Public Function FindSelected(Name As String) As Integer
        Try
            Return uiMultiSelect.FindSelected(Name)
        Catch ex As Exception

        End Try

        Return -1
    End Function

    ''' <summary>
    ''' Returns False if the child throws.
    ''' </summary>
    Public Function MakeFirstSelected(Name As String) As Boolean

        Try
            Return uiMultiSelect.MakeFirstSelected(Name)
        Catch ex As Exception

        End Try

        Return False

    End Function

    Public Function MakeSecondSelected(Name As String) As Boolean

        Try
            Return uiMultiSelect.MakeSecondSelected(Name)
        Catch ex As Exception

        End Try

        Return False

    End Function

#Region "EZSetting Events/Methods"

    ''' <summary>
    ''' Either '|' or ',' is accepted and empty pieces are dropped, so "3|5,7" and "3||5,7" both
    ''' give IDs 3, 5, 7. An empty string gives an empty list. CInt throws on a non-numeric piece,
    ''' and nothing here catches it.
    ''' </summary>
    Public Overrides Sub DXSetValue(vals As String, Optional ByVal context As String = "")
        'val is type string. For the checkbox type, the string consists of '|'s seperating the df ID's
        Dim arvals() = vals.Split(New Char() {"|"c, ","c}, StringSplitOptions.RemoveEmptyEntries)

        Dim sellist As New List(Of Integer)
        For Each val As String In arvals
            sellist.Add(CInt(val))
        Next

        ' Items are matched by ID, which is the integer taken from each pair's Data in the
        ' EZPROP_ENUMVALUES case.
        uiMultiSelect.SetSelectedByID(sellist)

    End Sub

    Public Overrides Sub DXApplyProperty(propid As Integer, val As Object)
        ' The base class handles shared properties first, including storing the text decoration
        ' that is read below.
        MyBase.DXApplyProperty(propid, val)

        Select Case propid
            Case EZSettingProperties.EZPROP_ENUMVALUES  'DB_NameDataPairList
                'NameList is the combination of the Name and Data value
                'Set the available text box
                Dim avail As New List(Of MultiSelectItem)

                ' Each pair becomes an item whose ID is CInt(Data) and whose text is Name; for
                ' example Data "4" with Name "Auto" gives item (4, "Auto"). Data that is not
                ' numeric throws.
                Dim lst As List(Of DB_NameDataPair) = CType(val, List(Of DB_NameDataPair))
                For Each itm In lst
                    Dim msitm As New MultiSelectItem(CInt(itm.Data), itm.Name)
                    avail.Add(msitm)
                Next
                ' Existing items are cleared before the new list is loaded, so nothing from an
                ' earlier list remains.
                uiMultiSelect.ClearAll()
                uiMultiSelect.SetAvailable(avail)
            Case EZSettingProperties.EZPROP_DEFAULTVALUE
                'Set/Get the selected list 
                'Take the data values 
                DXSetValue(CStr(val))

            ' Read-only gets no handling here beyond the base call.
            Case EZSettingProperties.EZPROP_READ_ONLY
            Case EZSettingProperties.EZPROP_TEXTDECORATION
                ' Captions are set only when there are exactly two groups: the first labels the
                ' available list and the second labels the selected list.
                Dim textdecor As DXPropertyTextDecorations = Prop_TextDecoration
                If textdecor.Groups.Count = 2 Then 'Yes Right now it is always 2
                    uiMultiSelect.uiCaptionAvailable.Text = textdecor.Groups(0).Caption
                    uiMultiSelect.uiCaptionSelected.Text = textdecor.Groups(1).Caption
                End If
        End Select
    End Sub


    Private Sub uiMS_DataChanged() Handles uiMultiSelect.DataChanged
        SaveData()
    End Sub
    ''' <summary>
    ''' The comma delimiter matches one of the separators DXSetValue splits on, so a value that was
    ''' saved can be applied again. Nothing is sent before InitControlDataUpdateComplete is set or
    ''' while no callback is assigned.
    ''' </summary>
    Private Function SaveData() As Boolean
        If InitControlDataUpdateComplete Then
            If Fnvalchanged IsNot Nothing Then
                Fnvalchanged.Invoke(MultiSelect.ConvertToDelimitedString(GetSelectedData().ToArray, ","), Me)
            End If
        End If

    End Function

#End Region
End Class
