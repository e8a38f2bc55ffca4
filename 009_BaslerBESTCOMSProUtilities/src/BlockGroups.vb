''' <summary>
''' Represents a block group collection.
''' </summary>
''' <remarks></remarks>
Public NotInheritable Class BlockGroups

    ''' <summary>
    ''' Filled only by InitializeBlockGroups during construction. ReadOnly fixes the reference, not
    ''' the contents, and no member of this class adds or removes entries afterwards, so each
    ''' instance holds the same 19 groups.
    ''' </summary>
    Private ReadOnly _groupList As New List(Of BlockGroup)
    ''' <summary>
    ''' Collection of block groups.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Groups() As IEnumerable(Of BlockGroup)
        Get
            ' Hands out the backing list itself, typed only as IEnumerable, so enumeration yields
            ' the groups in the order they were added, GroupId 1 first, with no copy made per
            ' call.
            Return _groupList
        End Get
    End Property

    ''' <summary>
    ''' Represents a block group. Do not change this structure to class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure BlockGroup
        ''' <summary>
        ''' Because BlockGroup is a value type, each element read from Groups is a copy, and
        ''' assigning Description or GroupId on it leaves the stored entry unchanged. A default
        ''' instance has GroupId 0 and Description Nothing.
        ''' </summary>
        Public Property Description() As String
        ''' <summary>
        ''' Block group ID. Valid block group IDs are 1 through 19.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property GroupId() As Integer
    End Structure

    ''' <summary>
    ''' Each instance builds its own list, calling MLString.ml_string once per group, nineteen calls
    ''' in all.
    ''' </summary>
    Public Sub New()
        'Add all the block groups to the list
        InitializeBlockGroups()
    End Sub

    ''' <summary>
    ''' Adds groups in ascending GroupId order with no gaps or duplicates, so a group's zero-based
    ''' list position is GroupId minus 1. For example, GroupId 9, Limiting/Protection, sits at
    ''' position 8. Reordering these calls breaks that.
    ''' </summary>
    Private Sub InitializeBlockGroups()
        ' The first ml_string argument runs 270 through 288 and always equals GroupId plus 269, so
        ' this entry pairs 270 with GroupId 1.
        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(270, "Logic"), _
                                              .GroupId = 1})

        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(271, "Calibration/Signal Processing"), _
                                              .GroupId = 2})

        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(272, "Start-Up"), _
                                              .GroupId = 3})

        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(273, "AVR/Manual"), _
                                              .GroupId = 4})

        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(274, "Synchronizing/Voltage Matching"), _
                                              .GroupId = 5})
        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(275, "Parallel/Load Share"), _
                                              .GroupId = 6})

        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(276, "VAR/PF"), _
                                              .GroupId = 7})

        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(277, "PSS"), _
                                              .GroupId = 8})

        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(278, "Limiting/Protection"), _
                                              .GroupId = 9})

        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(279, "Bridge Firing/Interface"), _
                                              .GroupId = 10})

        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(280, "Data Switches/Selection"), _
                                              .GroupId = 11})

        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(281, "Math Operators"), _
                                              .GroupId = 12})

        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(282, "Custom Transfer Functions"), _
                                              .GroupId = 13})

        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(283, "Data Recording"), _
                                              .GroupId = 14})

        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(284, "Inputs"), _
                                              .GroupId = 15})

        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(285, "Outputs"), _
                                              .GroupId = 16})

        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(286, "Simulation/Test"), _
                                              .GroupId = 17})

        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(287, "Metering"), _
                                              .GroupId = 18})

        ' Final entry, pairing GroupId 19 with argument 288 and ending the list at nineteen
        ' groups.
        _groupList.Add(New BlockGroup() With {.Description = MLString.ml_string(288, "Controller Configuration"), _
                                              .GroupId = 19})
    End Sub
End Class
