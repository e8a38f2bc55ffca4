Imports Basler.BESTCOMSPro.Utilities

Partial Friend Class BlockOutput

    ''' <summary>
    ''' Clears, in the given configuration, the assignments of every input assigned to this output.
    ''' </summary>
    Friend Sub ClearAssignments(config As ConfigType)
        Dim assignments As AssignmentCollection = CType(Device, BaseBaslerDevice).DeviceInfo.Assignments
        For Each portName As String In assignments.GetOutputAssignments(config, BlockNumber, PortNumber)
            assignments.ClearAssignment(config, portName)
        Next
    End Sub

End Class
