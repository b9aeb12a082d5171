' Orders items by the value of one named property, for sorting a list. Compare reads that property
' by reflection from each item's runtime type, compares the two values in ascending order, and
' negates the result for descending.
Imports System.ComponentModel
Imports System.Reflection

Namespace API.Core
    <Serializable()> _
    Public Class PropertyComparer(Of T)
        Inherits Comparer(Of T)

        Private _property As PropertyDescriptor
        Private _direction As ListSortDirection

        Public Sub New(ByVal [property] As PropertyDescriptor, ByVal direction As ListSortDirection)
            Me._property = [property]
            Me._direction = direction
        End Sub

        ''' <summary>
        ''' Only the descriptor's name is used, so each item's runtime type must expose a public
        ''' property of that name.
        ''' </summary>
        Public Overrides Function Compare(ByVal xWord As T, ByVal yWord As T) As Integer
            Dim xValue As Object = GetPropertyValue(xWord, Me._property.Name)
            Dim yValue As Object = GetPropertyValue(yWord, Me._property.Name)
            If Me._direction = ListSortDirection.Ascending Then
                Return Me.CompareAscending(xValue, yValue)
            Else
                Return Me.CompareDescending(xValue, yValue)
            End If
        End Function

        ''' <summary>
        ''' Delegates to the item's own Equals and GetHashCode and ignores the sort property.
        ''' </summary>
        Public Overloads Function Equals(ByVal xWord As T, ByVal yWord As T) As Boolean
            Return xWord.Equals(yWord)
        End Function

        Public Overloads Function GetHashCode(ByVal obj As T) As Integer
            Return obj.GetHashCode()
        End Function

        ''' <summary>
        ''' IComparable values compare directly. Otherwise Nothing sorts before a value, equal
        ''' values give 0, and anything else falls back to comparing ToString text. Example: 3
        ''' against 5 is negative, and the descending path makes it positive.
        ''' </summary>
        Private Function CompareAscending(ByVal xValue As Object, ByVal yValue As Object) As Integer
            Dim result As Integer
            If TypeOf xValue Is IComparable Then
                result = DirectCast(xValue, IComparable).CompareTo(yValue)
            ElseIf xValue Is Nothing Then
                result = If(yValue Is Nothing, 0, -1)
            ElseIf xValue.Equals(yValue) Then
                result = 0
            Else
                result = xValue.ToString().CompareTo(yValue.ToString())
            End If
            Return result
        End Function

        Private Function CompareDescending(ByVal xValue As Object, ByVal yValue As Object) As Integer
            Return CompareAscending(xValue, yValue) * -1
        End Function

        Private Function GetPropertyValue(ByVal value As T, ByVal [property] As String) As Object
            Dim propertyInfo As System.Reflection.PropertyInfo = value.[GetType]().GetProperty([property])
            Return propertyInfo.GetValue(value, Nothing)
        End Function
    End Class
End Namespace
