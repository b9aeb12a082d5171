' Builds SelectTable entries through Add and finds them by one or two keys.
Namespace SqlObjects
  ''' <summary>
  ''' The tables of a request, found by alias first and then by table name, case-insensitively.
  ''' </summary>
  <Serializable()>
  Public Class SelectTableCollection
    Inherits List(Of ISelectTable)

    ''' <summary>
    ''' Returns the new table so columns can be added to it. Duplicates are not checked, and the
    ''' lookups return the first match.
    ''' </summary>
    Public Overloads Function Add(tableName As String, Optional [alias] As String = Nothing) As ISelectTable
      Dim table As New SelectTable(tableName, [alias])
      MyBase.Add(table)
      Return table
    End Function

    Default Public Overloads ReadOnly Property Item(nameOrAlias As String) As ISelectTable
      Get
        ' An alias match wins over a table name match. E.g. with table ORDERS aliased O and table
        ' CUSTOMER aliased ORDERS, "ORDERS" finds CUSTOMER. Nothing is returned when neither
        ' matches.
        Return If(Me.FirstOrDefault(Function(t) String.Equals(t.Alias, nameOrAlias, StringComparison.OrdinalIgnoreCase)),
                  Me.FirstOrDefault(Function(t) String.Equals(t.TableName, nameOrAlias, StringComparison.OrdinalIgnoreCase)))
      End Get
    End Property

    Default Public Overloads ReadOnly Property Item(tableName As String, [alias] As String) As ISelectTable
      Get
        ' Both keys must match; otherwise the lookup falls back to tableName alone. A Nothing
        ' alias never matches the first step, because Alias falls back to TableName.
        Return If(Me.FirstOrDefault(Function(t) String.Equals(t.TableName, tableName, StringComparison.OrdinalIgnoreCase) AndAlso
                                                String.Equals(t.Alias, [alias], StringComparison.OrdinalIgnoreCase)),
                  Item(tableName))
      End Get
    End Property
  End Class
End Namespace
