''' <summary>
''' Exposes the form's status strip, its two status labels, its progress bar and its tab control as
''' read-only properties, so that code outside the form can set status text, report progress and
''' fill in tabs without reaching into designer fields.
''' </summary>
Public Class AfterLoadedForm

    Public ReadOnly Property StatusLine1Label As ToolStripStatusLabel
        Get
            Return uiStatusLabel
        End Get
    End Property

    Public ReadOnly Property StatusLine2Label As ToolStripStatusLabel
        Get
            Return uiStatusLine2Label
        End Get
    End Property

    Public ReadOnly Property StatusProgressBar As ToolStripProgressBar
        Get
            Return uiProgressBar
        End Get
    End Property

    Public ReadOnly Property TabControl As TabControl
        Get
            Return uiTabControl
        End Get
    End Property

    ''' <summary>
    ''' Gets the Status Strip.
    ''' </summary>
    Public ReadOnly Property StatusStrip As StatusStrip
        Get
            Return uiStatusStrip
        End Get
    End Property
End Class
