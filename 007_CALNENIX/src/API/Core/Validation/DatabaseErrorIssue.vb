' Turns a database error message into an Error issue with no business object and no reference. A
' fresh GUID as the additional key keeps every instance's Key distinct.
Imports CALNENIX.Common


Namespace API.Core.Validation
    <Serializable()> _
    Public Class DatabaseErrorIssue
        Inherits IssueBase


        Public Sub New(ByVal ErrorMessage As String)

            MyBase.New(Nothing, System.Guid.NewGuid.ToString("N"), IssueSeverityEnum.Error, Nothing, False, ErrorMessage)

        End Sub

    End Class
End Namespace
