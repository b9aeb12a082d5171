' Asks, at Question severity, whether a committee short name code that another committee already
' uses should still be kept. Assert adds the question when its condition is true and removes it by
' key when it is false.
Imports CALNENIX.API.Core

Namespace CustomerInfo
<Serializable()>
Public Class ShortNameCodeRepeatedForCommitteeAndSubGroups
    Inherits CALNENIX.API.Core.Validation.IssueBase


    Public Sub New(ByRef BusinessObject As IBusinessObject)

        ' Question severity together with a True fifth argument sets this apart from the error
        ' issues, which pass False.
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Question, , True, "The short name code is being used for another committee.  Do you still want to use this code?")
    End Sub


    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(ShortNameCodeRepeatedForCommitteeAndSubGroups).FullName}:"
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New ShortNameCodeRepeatedForCommitteeAndSubGroups(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
