' Adds or clears an error-severity issue on a batch detail whose control count and control amount
' disagree about being set. Assert takes the caller's evaluated condition. True adds the issue,
' and False removes it by the Guid-based key.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class BatchDetailControlCountsNoProperIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' The rule in the message: both values zero, or both filled. For example, count 5 with
            ' amount 0 breaks it, and the caller would pass True.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Both Control Count and Control Amount need to be zero or filled in at the same time.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BatchDetailControlCountsNoProperIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New BatchDetailControlCountsNoProperIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub


#End Region

    End Class


End Namespace
