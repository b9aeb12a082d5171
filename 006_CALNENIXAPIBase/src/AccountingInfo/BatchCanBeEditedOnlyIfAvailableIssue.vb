' Adds or clears a warning-severity issue on a batch that may be edited only while its status is
' 'Available'. Assert applies a condition the caller has already evaluated. True adds a fresh
' issue, and False removes it by the Guid-based key from GetKey.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class BatchCanBeEditedOnlyIfAvailableIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' Severity is Warning, not Error. The message is fixed text, the same for every batch.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, "Only Batches with status of 'Available' can be edited.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BatchCanBeEditedOnlyIfAvailableIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New BatchCanBeEditedOnlyIfAvailableIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub


#End Region

    End Class


End Namespace
