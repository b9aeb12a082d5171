' Flags, as an error, that the committee enforcement flag cannot be turned on while member counts
' per position break the structure rule. A true condition in Assert adds the issue and a false one
' removes it by key.
Imports CALNENIX.API.Core

Namespace CustomerInfo
<Serializable()>
Public Class CannotChangeCommitteeEnforceFlag
    Inherits CALNENIX.API.Core.Validation.IssueBase


    ''' <summary>
    ''' ByRef on an interface reference would let this constructor replace the caller's variable.
    ''' None of the members shown here reassign it.
    ''' </summary>
    Public Sub New(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)

        ' The fifth base argument is True here, where CanNotAssignJobIssue and the other plain
        ' error issues pass False.
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, , True, "The number of current Committee Members per Position exceeds the number defined by the Commitee Structure rule.  The flag should not be able to be set to 'Y' until the committee members confirm to the Committee Structure Rules.")
    End Sub


    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(CannotChangeCommitteeEnforceFlag).FullName}:"
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotChangeCommitteeEnforceFlag(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
