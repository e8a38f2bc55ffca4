''' <summary>
''' Keeps a raw value and a display label. Setting the value looks the label up in a name/data list
''' and falls back to a default; the list and the default arrive through applied properties.
''' </summary>
Public Class EZLabelBase : Inherits EZSettingsControl

    Protected [Label] As String = String.Empty
    Protected Value As String = String.Empty
    Protected DefaultValue As String = String.Empty
    Protected DataValueList As List(Of DB_NameDataPair)

#Region "Constructor"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "EZ_Interface"
    ''' <summary>
    ''' This is a linear search where the first match wins. With pairs (Off,0) and (On,1), Value 1
    ''' gives On, while Value 2 or a missing list gives DefaultValue.
    ''' </summary>
    Public Overridable Sub SetLabel()
        ' Lookup the value in the list
        If Not Me.DataValueList Is Nothing Then
            For Each pair In Me.DataValueList
                If pair.Data = Me.Value Then
                    Me.Label = pair.Name
                    Exit Sub
                End If
            Next
        End If
        Me.Label = Me.DefaultValue
    End Sub

    Public Overrides Sub DXSetValue(ByVal val As String, Optional ByVal context As String = "")
        Me.Value = val
        SetLabel()
    End Sub


#End Region

    Public Overrides Sub DXApplyProperty(ByVal propid As Integer, ByVal val As Object)

        MyBase.DXApplyProperty(propid, val)

        ' Neither case recomputes Label, so the new list or default shows only after the next
        ' DXSetValue.
        Select Case propid
            Case EZPropertyIDs.DataValueList
                Me.DataValueList = val
            Case EZPropertyIDs.DefaultValue
                Me.DefaultValue = Me.Prop_DefaultValue
        End Select

    End Sub

End Class
