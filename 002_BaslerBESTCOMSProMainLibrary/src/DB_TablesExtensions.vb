Option Explicit On
Option Strict On

Imports Basler.BESTCOMSPro.Utilities

Module DB_TablesExtensions

    ''' <summary>
    ''' This returns a list of the properties associated with a MeterBinding in the UIBindings
    ''' </summary>
    ''' <returns>A list of DXMeterProperty objects that contains the information of the MeterBindings and all of their properties</returns>
    <System.Runtime.CompilerServices.Extension()>
    Function GetControlPropertyDictionary(ByVal dbdata As DB_Data, ByVal view As String, ctrlname As String) As List(Of DXMeterProperty)

        Dim uibindlist As List(Of DB_UIBinding) = dbdata.DB.GetControlBindings(view, ctrlname)
        Dim totalMeterPropertyList As New List(Of DXMeterProperty)


        ' Properties from all bindings are merged into one flat list, in binding order.
        For Each uiBind As DB_UIBinding In uibindlist
            Dim PropList As List(Of DXMeterProperty) = GetMeterPropertyDictionary(uiBind)
            totalMeterPropertyList.AddRange(PropList)
        Next

        Return totalMeterPropertyList

    End Function

    ''' <summary>
    ''' Will get the list of properties for a DB_UIBinding object
    ''' </summary>
    ''' <returns>A list of DXMeterProperty objects that correspond to the bindings for the UIBinding</returns>
    Function GetMeterPropertyDictionary(ByVal dbuibinding As DB_UIBinding) As List(Of DXMeterProperty)

        Try

            Dim dnplist As New List(Of DXMeterProperty)

            ' Get the meter style caption
            Dim caption As String = String.Empty
            ' Every property of this binding carries this same caption.
            dbuibinding.GetPropertyValue(DXBindingPropertyTypeEnum.MeterStypeCaption, caption)

            ' Get all of the properties and add them into the list (appended)
            For Each bindprop In dbuibinding.Properties
                Dim mtrproprty = New DXMeterProperty(bindprop.PropertyType, bindprop.Value, caption)
                dnplist.Add(mtrproprty)
            Next

            Return dnplist

        Catch ex As Exception
            ' Any failure is logged and Nothing is returned instead of a partial list.
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

        Return Nothing
    End Function


End Module
