' Represents an error-severity issue bound to no business object, carrying the given key and
' message.
Imports CALNENIX.API.Core.Validation

<Serializable()>
Public Class StoredProcedureExecutionError
  Inherits IssueBase

  Public Sub New(Key As String, ErrorMessage As String)
    MyBase.New(Nothing, Key, IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
  End Sub

End Class
