' Reports that the current batch cannot be accessed, with a more specific text when posting rights
' are missing. Assert always uses the privilege-aware constructor, with an empty privilege by
' default, and removes the issue by its GetKey key when the condition is False.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace AccountingInfo
<Serializable()> _
Public Class CannotAccessCurrentBatchIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Cannot access this batch.")
    End Sub
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Privilege As String)
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Cannot access this batch.")
        ' Shared Object.Equals compares the strings exactly, so only the literal POSTBATCH in
        ' capitals switches to the posting message; an empty or any other privilege keeps the
        ' generic text.
        If Equals(Privilege, "POSTBATCH") Then
            Me.Message = "You do not have security rights to post the batch."
        End If
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotAccessCurrentBatchIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, Optional ByVal Privilege As String = "")
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotAccessCurrentBatchIssue(BusinessObject, Privilege))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
