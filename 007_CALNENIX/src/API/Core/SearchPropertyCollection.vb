' Keeps search terms in order and addressable by key. A term supplied explicitly can replace one
' added automatically, and repeated property names get distinct keys. Each Add overload builds a
' SearchProperty and routes it through Add(ISearchProperty), where the replace-or-rename decision
' is made. OpenGroup and CloseGroup append bracket markers straight to the inner list and bypass
' that logic. IsLegacyMode decides whether a replacement keeps the replaced term's position or
' moves to the end.
Imports System.Xml.Serialization
Imports CALNENIX.API.Core

Namespace API.Core

    Public Class SearchPropertyCollection
        Inherits KeyedObjectCollection
        Implements ISearchPropertyCollection

#Region "Constructors"

        Public Sub New()
            ' The parameterless constructor keeps legacy placement, matching the property
            ' initializer.
            IsLegacyMode = True
        End Sub

        Public Sub New(ByVal isLegacyMode As Boolean)
            Me.IsLegacyMode = isLegacyMode
        End Sub

#End Region

#Region "Properties"

        Public Property IsLegacyMode As Boolean = True

#End Region

#Region "Access"

        ''' <summary>
        ''' Looks the key up through the base collection's IndexOf. An absent key returns Nothing
        ''' rather than throwing.
        ''' </summary>
        Default Public ReadOnly Property Item(Key As String) As ISearchProperty Implements ISearchPropertyCollection.Item
            Get
                Dim Index = MyBase.IndexOf(Key)
                If Index >= 0 Then
                    Return Me.List(Index)
                Else : Return Nothing
                End If
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As _
            ISearchProperty Implements ISearchPropertyCollection.Item
            Get
                ' An index that is negative or past the end returns Nothing instead of throwing.
                If Index >= 0 AndAlso Index < Me.List.Count Then Return Me.List(Index)
                Return Nothing
            End Get
        End Property

#End Region

#Region "Methods"

        Public Overloads Sub Add(ByVal Item As ISearchProperty) Implements ISearchPropertyCollection.Add

            ' Item must be a SearchProperty, because it is cast in order to read its Key and, on a
            ' duplicate, to rewrite it.
            Dim i As Integer = MyBase.IndexOf(CType(Item, SearchProperty).Key)

            If (i > -1) Then
                ' An automatically added term with the same key is replaced. In legacy mode the
                ' new term takes the old term's slot. Otherwise the old term is removed and the
                ' new one is appended at the end.
                If Me(i).AutoAdded Then
                    List.RemoveAt(i)
                    If IsLegacyMode Then
                        List.Insert(i, Item)
                        Return
                    End If
                Else
                    ' The suffix starts at the number of terms already using this property name
                    ' and rises until the key is free. For example, with "Price" and "Price__1"
                    ' present, a new "Price" counts 2 and gets the key "Price__2".
                    Dim n = 0
                    For x = 0 To List.Count - 1
                        If DirectCast(List(x), ISearchProperty).PropertyName = Item.PropertyName Then n += 1
                    Next

                    If n > 0 Then
                        Do While MyBase.IndexOf(CType(Item, SearchProperty).Key & "__" & n.ToString) > -1
                            n += 1
                        Loop
                        CType(Item, SearchProperty).Key = CType(Item, SearchProperty).Key & "__" & n.ToString
                    End If
                End If
            End If

            ' Reached for new keys, for renamed duplicates and for non-legacy replacements.
            List.Add(Item)

        End Sub

        Public Overloads Sub Add(ByVal PropertyName As String) Implements ISearchPropertyCollection.Add
            Me.Add(New SearchProperty(PropertyName))
        End Sub

        Public Overloads Sub Add(ByVal PropertyName As String, ByVal Value As String) Implements ISearchPropertyCollection.Add
            Me.Add(New SearchProperty(PropertyName, Value))
        End Sub

        Public Overloads Sub Add(ByVal PropertyName As String, _
            ByVal [Operator] As CALNENIX.Enumerations.QueryOperatorEnum, ByVal Value As String) Implements ISearchPropertyCollection.Add
            Me.Add(New SearchProperty(PropertyName, [Operator], Value))
        End Sub

        Public Overloads Sub Add(ByVal PropertyName As String, _
            ByVal [Operator] As CALNENIX.Enumerations.QueryOperatorEnum, ByVal Value As String, ByVal UseInQuery As Boolean, ByVal ShowInResults As Boolean) Implements ISearchPropertyCollection.Add
            Me.Add(New SearchProperty(PropertyName, [Operator], Value, UseInQuery, ShowInResults))
        End Sub

        Public Sub CloseGroup() Implements ISearchPropertyCollection.CloseGroup
            ' Group markers skip Add, so they get no key suffix. Each marker has an empty
            ' PropertyName and therefore an empty Key.
            Me.List.Add(New SearchProperty() With {.ExpressionOperator = ExpressionOperatorEnum.CloseGroup})
        End Sub

        Public Sub OpenGroup() Implements ISearchPropertyCollection.OpenGroup
            Me.List.Add(New SearchProperty() With {.ExpressionOperator = ExpressionOperatorEnum.OpenGroup})
        End Sub

        Public Overloads Sub Remove(ByVal Item As ISearchProperty) Implements ISearchPropertyCollection.Remove
            Me.List.Remove(Item)
        End Sub

#End Region

    End Class

End Namespace
