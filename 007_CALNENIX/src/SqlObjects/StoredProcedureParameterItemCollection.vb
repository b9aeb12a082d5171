' Holds a stored procedure's parameters in the order they are added.
Namespace SqlObjects
  <Serializable()>
  Public Class StoredProcedureParameterItemCollection
    Inherits List(Of IStoredProcedureParameterItem)
    Implements IStoredProcedureParameterItems

    ''' <summary>
    ''' Routes the interface's Add to the list's own Add.
    ''' </summary>
    Public Overloads Sub Add(item As IStoredProcedureParameterItem) Implements IStoredProcedureParameterItems.Add
      MyBase.Add(item)
    End Sub
  End Class
End Namespace
