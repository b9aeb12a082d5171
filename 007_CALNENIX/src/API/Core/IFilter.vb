Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects


Namespace API.Core

    ''' <summary>
    ''' A set of filter items for one schema that can build SQL text.
    ''' </summary>
    Public Interface IFilter

        Inherits System.Collections.ICollection, System.IDisposable


#Region " Properties "

        Property Schema() As ISchema

#End Region

#Region " Methods "

        Function Add(ByVal Item As IFilterItem) As Integer
        Function Add(ByVal PropertyName As String, ByVal Value As String) As Integer
        Function Add(ByVal PropertyName As String, ByVal [Operator] As QueryOperatorEnum, ByVal Value As String) As Integer
        ''' <summary>
        ''' Adds another whole filter, so filters can be combined.
        ''' </summary>
        Function Add(ByVal Filter As IFilter) As Integer
        Sub Remove(ByVal Item As IFilterItem)
        Default ReadOnly Property Item(ByVal Index As Integer) As IFilterItem

        Sub Reset()

        Function SQL() As String
        Function SelectClause() As String
        Function FromClause() As String
        ''' <summary>
        ''' IncludeTableName defaults to False, giving column names without the table name.
        ''' </summary>
        Function WhereClause(Optional ByVal IncludeTableName As Boolean = False) As String

        Function IsCacheable() As Boolean

#End Region

    End Interface

End Namespace
