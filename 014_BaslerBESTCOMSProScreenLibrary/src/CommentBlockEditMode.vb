''' <summary>
''' Distinguishes adding, editing and removing a comment block.
''' </summary>
Public Enum CommentBlockEditMode
    Add
    Edit
    Remove
End Enum
