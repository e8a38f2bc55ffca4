' Declares a meter view that binds a list of block numbers and shows either inputs or outputs.
Option Strict On
Imports ccCoreCoDesys
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository

Interface IMeterInputOutputView
    Enum MeterViewDisplayType
        Input
        Output
    End Enum

    Sub BindBlockList(blockNumberList As IEnumerable(Of Integer))

    Property DisplayType() As MeterViewDisplayType
End Interface
