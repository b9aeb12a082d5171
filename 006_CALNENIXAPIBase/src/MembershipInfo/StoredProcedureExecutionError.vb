' Error-severity issue with no business object, built from a message the caller supplies and a Key
' value passed in the base constructor's second argument.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace MembershipInfo
<Serializable> _
Public Class StoredProcedureExecutionError
    Inherits IssueBase
    Public Sub New(ByVal Key As String, ByVal ErrorMessage As String)
        MyBase.New(Nothing, Key, IssueSeverityEnum.Error, Nothing, False, ErrorMessage, New String() {})
    End Sub
End Class
End Namespace
