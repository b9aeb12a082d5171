Imports CALNENIX.Enumerations

Namespace API.Core
''' <summary>
''' The overloads that take only a name, or a name and values, leave every other setting of the
''' search property to the implementation.
''' </summary>
Public Interface ISearchPropertyCollection
    Inherits IKeyedObjectCollection

#Region "Public Methods"
    'Handles the collection functionality of a SearchPropertyCollection
    Overloads Sub Add(ByVal Item As ISearchProperty)
    Overloads Sub Add(ByVal PropertyName As String)
    Overloads Sub Add(ByVal PropertyName As String, ByVal Value As String)
    Overloads Sub Add(ByVal PropertyName As String, ByVal [Operator] As QueryOperatorEnum, ByVal Value As String)
    Overloads Sub Add(ByVal PropertyName As String, ByVal [Operator] As QueryOperatorEnum, ByVal Value As String, ByVal UseInQuery As Boolean, ByVal ShowInResults As Boolean)
    Sub Remove(ByVal Item As ISearchProperty)
    ''' <summary>
    ''' Open and close a parenthesized group of the properties added between the two calls.
    ''' </summary>
    Sub OpenGroup()
    Sub CloseGroup()
    Default ReadOnly Property Item(ByVal Key As String) As ISearchProperty
    Default ReadOnly Property Item(ByVal Index As Integer) As ISearchProperty
#End Region

End Interface
End Namespace
