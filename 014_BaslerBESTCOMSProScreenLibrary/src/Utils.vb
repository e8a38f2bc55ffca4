Imports Basler.TracerX

Public NotInheritable Class Utils

    'get a reference to the logger for this class
    Private Shared ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.Utils")
    
    ''' <summary>
    ''' A private constructor makes this a static helper class that cannot be instantiated.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Sets the items in a combo box based on the items in the list of strings.
    ''' </summary>
    ''' <param name="lst">The list of items to set the combo box.</param>
    ''' <param name="items">The combo box items property.</param>
    ''' <remarks></remarks>
    Public Shared Sub SetComboboxItems(ByVal lst As List(Of String), ByVal items As ComboBox.ObjectCollection)

        ' Existing items are removed first, so the combo ends with exactly the list's contents.
        items.Clear()
        For Each sVal As String In lst
            items.Add(sVal)
        Next
    End Sub

    ''' <summary>
    ''' Finds the value in the combo box items and sets the selection. Automatically calls the combo index changed.
    ''' </summary>
    ''' <param name="val">The exact value to find.</param>
    ''' <param name="cb">The combo box control to find the value in.</param>
    ''' <remarks></remarks>
    Public Shared Sub ComboboxFindStringExact(ByVal val As String, ByVal cb As ComboBox)
        Dim i As Integer = cb.FindStringExact(val)
        ' When no match is found (-1), the current selection is left unchanged. Setting
        ' SelectedIndex raises SelectedIndexChanged.
        If i >= 0 Then
            cb.SelectedIndex = i
        End If
    End Sub

    ''' <summary>
    ''' AutoSize Controls. Automatically adjust each controls location on the screen with some padding.
    ''' </summary>
    ''' <param name="ctrls">An array of controls to arrange on the screen.</param>
    ''' <param name="padding">The amount of padding to give each control.</param>
    ''' <remarks></remarks>
    Public Shared Sub AutoSizeControls(ByVal ctrls() As Control, Optional ByVal padding As Integer = 0)
        Dim icnt As Integer = 0
        Dim ctrlprev As Control = Nothing

        ' Only Left changes. The first control keeps its position and each later one starts at the
        ' previous right edge plus padding. With a first control at Left 10, Width 50 and padding
        ' 5, the second goes to Left 65. An empty array does nothing.
        For Each ctrl As Control In ctrls

            If icnt <> 0 Then
                ctrl.Left = ctrlprev.Left + ctrlprev.Width + padding
            End If
            ctrlprev = ctrl
            icnt += 1
        Next
    End Sub

    ''' <summary>
    ''' Limit a value to a min and max range.
    ''' </summary>
    ''' <param name="val">The value to limit to a range.</param>
    ''' <param name="min">The minimum range.</param>
    ''' <param name="max">The maximum range.</param>
    ''' <returns>A value within the min and max range.</returns>
    ''' <remarks></remarks>
    Public Shared Function LimitToRange(ByVal val As Integer, ByVal min As Integer, ByVal max As Integer) As Integer
        ' Max is checked first, so if min > max, large values return max; val 5, min 10, max 0
        ' gives 0.
        If val > max Then
            Return max
        ElseIf val < min Then
            Return min
        Else
            Return val
        End If
    End Function

    Public Shared Sub AddContextMenuSeparator(ByVal menuStrip As ToolStrip)
        menuStrip.Items.Add(New ToolStripSeparator)
    End Sub

    Public Shared Function AddContextMenu(ByVal menuStrip As ToolStrip, ByVal title As String, ByRef evnt As EventHandler, ByVal name As String, Optional ByVal tagid As Integer = -1) As ToolStripMenuItem
        Dim mnu As New ToolStripMenuItem
        mnu.Name = name
        mnu.Text = title
        ' Pass -1 to leave Tag unset; other values are stored as an Integer.
        If tagid <> -1 Then mnu.Tag = tagid
        AddHandler mnu.Click, evnt

        menuStrip.Items.Add(mnu)

        Return mnu

    End Function

    Public Shared Function RadianToDegree(ByVal radians As Single) As Single
        ' The math runs in Double and is narrowed to Single on return; Math.PI / 2 gives 90.
        Return radians * 180.0 / Math.PI
    End Function

    Public Shared Function DegreeToRadian(ByVal degree As Single) As Single
        ' 180 degrees gives about 3.1415927 after narrowing to Single.
        Return Math.PI * degree / 180.0F
    End Function

    ''' <summary>
    ''' Gets an custom attribute defined by an attrType for the value given by the key in the Enum defined by objEnumType
    ''' For example, if you entered '1' for the keyId and 'GetType(OnOFF)'for objEnumType, it will return the
    ''' DescriptionAttribute defined as "On" in the OnOFF Enum. 
    ''' </summary>
    ''' <param name="keyId">The value of the enum to find the attribute.</param>
    ''' <param name="objEnumType">The enum to get the attrbutes from.</param>
    ''' <param name="attrType">The type of attribute to return.  Example, GetType(DescriptionAttribute).</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetEnumAttribute(ByVal keyId As Integer, ByVal objEnumType As Type, ByVal attrType As Type) As Attribute
        Dim attr As Attribute

        'get list of enumValues
        Try
            For Each dfield As Reflection.FieldInfo In objEnumType.GetFields(Reflection.BindingFlags.Static Or _
                                                                    Reflection.BindingFlags.Public Or _
                                                                    Reflection.BindingFlags.GetField)
                ' The first attribute on the field whose value equals keyId is returned. A null
                ' attrType accepts any attribute, and fields without attributes never match.
                For Each attr In dfield.GetCustomAttributes(True)
                    Dim compkey = CType(dfield.GetValue(Nothing), Integer)
                    If keyId = compkey AndAlso (attrType Is Nothing OrElse attrType.IsInstanceOfType(attr)) Then
                        Return attr
                    End If
                Next
            Next
        Catch ex As Exception
            ' Any reflection or conversion failure is logged, and Nothing is returned.
            log.Error(ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Exchanges the control data based on the tags. Pass either a form or a container control to extract the data from
    ''' and its associated destination.
    ''' </summary>
    ''' <param name="source">The source control.</param>
    ''' <param name="dest">The destination control.</param>
    ''' <param name="type">Indicates the direction of conversion. 0 is source to destination. 1 is destination to source.</param>
    ''' <remarks></remarks>
    Public Shared Sub ExchangeControlData(ByVal source As Control, ByVal dest As Control, ByVal type As Integer)
        ' Only direct children are compared; nested controls are not visited.
        For Each sourceCtrl As Control In source.Controls()
            For Each destCtrl As Control In dest.Controls

                ' Controls pair up when their Tags match as strings. If tags repeat, every
                ' matching pair is copied, and the last match wins.
                If sourceCtrl.Tag IsNot Nothing AndAlso CStr(sourceCtrl.Tag) = CStr(destCtrl.Tag) Then
                    'exchange the value
                    If type = 0 Then
                        destCtrl.Text = sourceCtrl.Text   'source to destination
                    Else
                        sourceCtrl.Text = destCtrl.Text   'destination to source
                    End If

                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Gets a string value between the start character and end character. 
    ''' If the start or end character does not exist, an empty string will be returned.  
    ''' </summary>
    ''' <param name="txt">The string of text to parse.</param>
    ''' <param name="startchr">The starting character.</param>
    ''' <param name="endChr">The ending character.</param>
    ''' <returns>The string of text between the starting and ending character.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetTextBetween(ByVal txt As String, ByVal startchr As String, ByVal endChr As String) As String
        ' Both Contains calls always run, because And does not short-circuit.
        If Not CBool(txt.Contains(startchr) And txt.Contains(endChr)) Then
            Return String.Empty
        End If

        Dim startpos As Integer = txt.IndexOf(startchr)
        ' The end is searched only after the first start, so an end that appears only earlier
        ' gives an empty result.
        Dim endpos As Integer = txt.IndexOf(endChr, startpos + 1)
        If endpos < 0 Then
            Return String.Empty
        End If

        ' The +1 assumes a one-character start. For "a[bc]d" with "[" and "]", startpos is 1,
        ' endpos is 4, and the result is "bc".
        Return txt.Substring(startpos + 1, endpos - startpos - 1)
    End Function

End Class
