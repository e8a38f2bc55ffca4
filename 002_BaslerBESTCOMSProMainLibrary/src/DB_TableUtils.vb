' Builds a plain-text diagnostic report for a form control from the bindings database. It looks up
' the control's bindings by view and control name. For each binding it reports the matching object
' definition (block and port), each binding property with its enum name, and the current value
' from the file, working and flash configurations. A second function returns only the binding IDs.
' All report lines go through Append, which ends each with CRLF.
Imports Basler.BESTCOMSPro.Utilities

Public Class DB_TableUtils

    Public Shared Function GetControlInfo(ByVal app As MainLibrary.IApplication, ByVal dbdata As DB_Data, ByVal ctrl As Control, ByVal view As String) As String

        Try
            Dim info As String = String.Empty
            Append(info, String.Format("Control Name: {0}", ctrl.Name))
            Append(info, String.Format("View: {0}", view))

            ' get all of the bindings for this control
            Dim blist As List(Of DB_UIBinding) = dbdata.DB.GetControlBindings(view, ctrl.Name)

            For Each b In blist
                Append(info, String.Format("[UIBindings] BindingID: {0} Key: {1} SubKey:{2}", b.BindingID, b.Key, b.SubKey))
                Append(info, String.Empty)

                ' look for the entries in ObjDefs - as we look to see if these keys are referenced there
                Dim dbo As DB_ObjDef = dbdata.DB.GetDBObjDef(b.Key, b.SubKey)
                If dbo IsNot Nothing Then
                    Append(info, String.Format("   [ObjDefs] BlockNum: {0} BlockName: {1}  PortNum: {2} IOType: {3}", dbo.BlockIO.BlockNumber, dbo.BlockIO.BlockName, dbo.BlockIO.PortNumber, dbo.BlockIO.PortType))
                Else
                    Append(info, String.Format("   Unable to find item in objdefs database table : Key: {0} SubKey: {1}", b.Key, b.SubKey))
                End If

                Append(info, String.Empty)
                ' get the binding properties for this control
                Dim bindprops As List(Of DB_UIBindingProperty) = dbdata.DB.GetBindingProperties(b.BindingID)
                For Each bp As DB_UIBindingProperty In bindprops
                    ' Enum.GetName returns Nothing for an undefined value, so the name prints
                    ' empty while the number in parentheses still shows.
                    Dim propname As String = [Enum].GetName(GetType(DXBindingPropertyTypeEnum), bp.PropertyType)
                    Append(info, String.Format("   [BindingProp] : ({0}) {1} = {2}", bp.PropertyType, propname, bp.Value))
                Next

                Append(info, String.Empty)
                If b IsNot Nothing Then
                    Dim dxb As New DXBlock(app, ConfigType.File)
                    Dim dxr As New DXBlock(app, ConfigType.Working)
                    Dim dxf As New DXBlock(app, ConfigType.Flash)

                    ' CInt(b.SubKey) throws if SubKey cannot convert, and the Catch then replaces
                    ' the whole report with one error line.
                    Append(info, String.Format("   Current Values: File:{0} Ram:{1} Flash:{2}", dxb.GetValue(b.Key, CInt(b.SubKey), False), dxr.GetValue(b.Key, CInt(b.SubKey), False), dxf.GetValue(b.Key, CInt(b.SubKey), False)))

                End If

                Append(info, String.Empty)
            Next

            Return info

        Catch ex As Exception
            ' Text gathered before the failure is discarded; only the message is returned.
            Return "Error GetControlInfo: " & ex.Message
        End Try

    End Function

    Public Shared Function GetControlBindPropIDs(ByVal dbdata As DB_Data, ByVal ctrl As Control, ByVal view As String) As String
        Dim blist As List(Of DB_UIBinding) = dbdata.DB.GetControlBindings(view, ctrl.Name)
        Dim bind_prop_IDs As String = String.Empty

        For Each b In blist
            If Not b Is Nothing Then
                ' The comma goes only before the second and later IDs, so IDs 5 and 9 give "5,9".
                If bind_prop_IDs.Length > 0 Then bind_prop_IDs &= "," ' add delimiter comma if apropriate
                bind_prop_IDs &= b.BindingID.ToString
            End If
        Next

        If String.IsNullOrEmpty(bind_prop_IDs) Then
            ' "?" marks a control with no bindings for this view.
            Return "?"
        Else
            Return bind_prop_IDs
        End If

    End Function


    ''' <summary>
    ''' ByRef lets each call grow the caller's string, and an empty line adds a blank line.
    ''' </summary>
    Private Shared Sub Append(ByRef info As String, ByVal line As String)
        info &= line & vbCrLf
    End Sub


End Class
