' Adds or clears a warning-severity issue on a batch that is not in a status allowing it to be
' marked for posting. Assert receives the caller's evaluated condition. It adds the issue when
' True and removes it by the key from GetKey when False.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class BatchCanMarkedForPostingOnlyIfAvailableIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, "Only Batches with status of 'Available' can be Marked For Posting.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key pairs the batch's Guid with this type name, so each batch holds at most one
            ' key for this issue.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BatchCanMarkedForPostingOnlyIfAvailableIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New BatchCanMarkedForPostingOnlyIfAvailableIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub


#End Region

    End Class


End Namespace
