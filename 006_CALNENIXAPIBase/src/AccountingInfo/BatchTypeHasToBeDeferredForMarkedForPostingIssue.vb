' Adds or clears a warning-severity issue on a batch that is being marked for posting without a
' Deferred batch type. Assert takes the caller's evaluated condition. It adds the issue when True
' and removes it by the Guid-based key when False.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class BatchTypeHasToBeDeferredForMarkedForPostingIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' Severity is Warning, and the message is fixed text, the same for every batch.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, "Batch Type has to be Deferred to be Marked For Posting.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BatchTypeHasToBeDeferredForMarkedForPostingIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New BatchTypeHasToBeDeferredForMarkedForPostingIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub


#End Region

    End Class


End Namespace
