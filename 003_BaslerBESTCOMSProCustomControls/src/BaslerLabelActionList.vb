' Supplies the designer smart-tag panel for BaslerLabel, with one "Main" section that exposes the
' Name and Text properties with captions and hints.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports Basler.BESTCOMSPro.CustomControls.SmartTagDesigners

Public Class BaslerLabelActionList
    Inherits SmartTagActionListBase

#Region "Private Members"

    Private _control As BaslerLabel

#End Region

#Region "Public Methods"

    Public Overrides Sub AddActionItems()
        AddActionHeader("Main")
        AddActionProperty("Name", "Name:", "Main", "Set the control name")
        AddActionProperty("Text", "Text:", "Main", "Set the control text")
    End Sub

#End Region

#Region "Public Constructor"

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="component">The smart task component</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal component As IComponent)
        MyBase.New(component)
        ' CType throws an InvalidCastException if the component is not a BaslerLabel.
        _control = CType(component, BaslerLabel)
    End Sub

#End Region

End Class
