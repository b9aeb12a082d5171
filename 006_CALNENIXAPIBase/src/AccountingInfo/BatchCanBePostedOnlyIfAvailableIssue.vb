' Adds or clears a warning-severity issue on a batch whose status does not allow posting. The
' caller decides whether the status is acceptable and passes that result to Assert. Assert adds
' the issue when True and removes it by the Guid-based key when False.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class BatchCanBePostedOnlyIfAvailableIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' The message names two allowed statuses, 'Available' and 'Marked For Posting'. The
            ' status test itself is not made here.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, "Only Batches with status of 'Available' or 'Marked For Posting' can be Posted.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BatchCanBePostedOnlyIfAvailableIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New BatchCanBePostedOnlyIfAvailableIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub


#End Region

    End Class


End Namespace
