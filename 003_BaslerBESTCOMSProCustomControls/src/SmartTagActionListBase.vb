Imports System.ComponentModel
Imports System.ComponentModel.Design

Namespace SmartTagDesigners

    ''' <summary>
    ''' Base of a control's smart-tag list in the designer: AddActionItems lists headers and
    ''' properties; Name and Text, and properties set through SetPropertyByName, go through the
    ''' component's property descriptors so that the designer records the change.
    ''' </summary>
    Public MustInherit Class SmartTagActionListBase
        Inherits DesignerActionList

        ''' <summary>
        ''' Rebuilt from scratch on each GetSortedActionItems call.
        ''' </summary>
        Private ReadOnly _items As New DesignerActionItemCollection

        Protected Sub New(ByVal component As IComponent)
            MyBase.New(component)
        End Sub

        ''' <summary>
        ''' Derived lists call AddActionHeader and AddActionProperty here. The panel shows the items
        ''' in the order they are added.
        ''' </summary>
        Public MustOverride Sub AddActionItems()

        Public Property Name As String
            Get
                ' Read through the property descriptor. If the component has no such property, the
                ' lookup returns Nothing and the GetValue call throws.
                Return CStr(TypeDescriptor.GetProperties(Component)("Name").GetValue(Component))
            End Get
            Set(ByVal value As String)
                SetPropertyByName(Component, "Name", value)
            End Set
        End Property

        Public Property Text As String
            Get
                Return CStr(TypeDescriptor.GetProperties(Component)("Text").GetValue(Component))
            End Get
            Set(ByVal value As String)
                SetPropertyByName(Component, "Text", value)
            End Set
        End Property

        Protected Sub SetPropertyByName(ByVal target As Object, ByVal propertyName As String, ByVal value As Object)
            ' Setting through the descriptor, rather than assigning directly, lets the designer's
            ' change service see the change, so it is serialized and can be undone.
            TypeDescriptor.GetProperties(target)(propertyName).SetValue(target, value)
        End Sub

        Protected Sub AddActionHeader(ByVal header As String)
            _items.Add(New DesignerActionHeaderItem(header))
        End Sub

        Protected Sub AddActionProperty(ByVal propertyName As String, ByVal displayName As String, ByVal category As String, ByVal description As String)
            ' The designer binds propertyName to a public property of this action list, such as
            ' Name or Text here, not to the component itself.
            _items.Add(New DesignerActionPropertyItem(propertyName, displayName, category, description))
        End Sub

        Public Overrides Function GetSortedActionItems() As DesignerActionItemCollection
            ' Cleared first, so that repeated calls by the designer do not duplicate items.
            _items.Clear()
            AddActionItems()
            Return _items
        End Function

    End Class

End Namespace
