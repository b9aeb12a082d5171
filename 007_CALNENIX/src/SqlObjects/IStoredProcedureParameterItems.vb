' Declares an enumerable collection that stored procedure parameter items are added to.
Namespace SqlObjects
  Public Interface IStoredProcedureParameterItems
    Inherits IEnumerable

    Sub Add(item As IStoredProcedureParameterItem)
  End Interface
End Namespace
