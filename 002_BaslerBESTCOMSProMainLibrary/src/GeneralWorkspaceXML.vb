' Holds three workspace layout settings and keeps them as XML through XmlSerializer, which writes
' and reads the public read/write properties. Load fills the current instance by deserializing a
' separate object and copying its values across with Clone.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO


Public Class GeneralWorkspaceXML
    Private _meteringPanelVisible As Boolean
    Private _settingsPanelVisible As Boolean
    Private _splitterPercentage As Single

    Public Property MeteringPanelVisible() As Boolean
        Get
            Return _meteringPanelVisible
        End Get
        Set(ByVal Value As Boolean)
            _meteringPanelVisible = Value
        End Set
    End Property

    Public Property SettingsPanelVisible() As Boolean
        Get
            Return _settingsPanelVisible
        End Get
        Set(ByVal Value As Boolean)
            _settingsPanelVisible = Value
        End Set
    End Property

    Public Property SplitterPercentage() As Single
        Get
            Return _splitterPercentage
        End Get
        Set(ByVal Value As Single)
            _splitterPercentage = Value
        End Set
    End Property

    ''' <summary>
    ''' Replaces any existing file with this object's serialized properties.
    ''' </summary>
    Public Sub Save(ByVal filename As String)
        If File.Exists(filename) Then
            File.Delete(filename)
        End If

        Using Writer As New StreamWriter(filename)
        Dim Serializer As XmlSerializer = New XmlSerializer(Me.GetType)
        ' Write the properties of this object as XML to the stream.
        Serializer.Serialize(Writer, Me)
        Writer.Close()
        End Using
    End Sub

    ''' <summary>
    ''' When the file is missing, the current property values are left untouched.
    ''' </summary>
    Public Sub Load(ByVal filename As String)
        ' check if file exists, it may be the 1st time user runs BESTCOMS
        If System.IO.File.Exists(filename) Then
            Dim Serializer As XmlSerializer = New XmlSerializer(Me.GetType)
            Using Reader As New StreamReader(filename)
            Dim RetrievedObject As GeneralWorkspaceXML
            RetrievedObject = CType(Serializer.Deserialize(Reader), GeneralWorkspaceXML)
            Reader.Close()
            ' Deserialize returns a new object rather than filling this one, so its values are
            ' copied into this instance.
            Me.Clone(RetrievedObject)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Copies the three properties from obj into this instance, overwriting its own; obj must not
    ''' be Nothing.
    ''' </summary>
    Public Sub Clone(ByVal obj As GeneralWorkspaceXML)
        Me.MeteringPanelVisible = obj.MeteringPanelVisible
        Me.SettingsPanelVisible = obj.SettingsPanelVisible
        Me.SplitterPercentage = obj.SplitterPercentage
    End Sub

End Class
