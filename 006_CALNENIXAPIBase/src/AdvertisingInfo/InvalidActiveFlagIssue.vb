' Information-level issue for an active flag that conflicts with a set material disposal date; per
' the message, the flag must be 'N' once that date is not null. Assert adds it when the expression
' is true and removes it by the per-object key otherwise.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated

Namespace AdvertisingInfo

    <Serializable()> _
    Public Class InvalidActiveFlagIssue
        Inherits IssueBase


        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, , , "Active Flag must equal to 'N' if MaterialDisposalDate is not null.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' There is no property segment, so one key covers this issue on each object.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidActiveFlagIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidActiveFlagIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
