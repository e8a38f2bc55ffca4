''' <summary>
''' Container property kinds. The values skip from 5 straight to 10.
''' </summary>
Public Enum DXContainerPropertyEnum
    Caption = 1
    Width = 2
    Height = 3
    WidthHeight = 4
    CaptionVisible = 5
    ContainerPadding = 10
    ContainerMargin = 11
    ControlMargin = 12
    ResizeAllControlsToMaxWidth = 13
End Enum
