' Reports an error when a batch has no receipt type detail defined. Assert both raises and clears
' it, so callers re-run it with the current condition on every validation pass.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
<Serializable()> _
Public Class AtLeastOneBatchDetailNeedToBeDefinedIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "At least one Receipt Type detail needs to be defined.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' The key is the object's Guid, a colon, this type's full name and a trailing colon, so it
        ' names this issue on this one object and nothing else.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AtLeastOneBatchDetailNeedToBeDefinedIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New AtLeastOneBatchDetailNeedToBeDefinedIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
