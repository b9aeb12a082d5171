' Reports at collection level that an item of a given kind cannot be created for a call submission
' type. The issue carries no business object, is informational and needs no response. Assert adds
' it to the collection's issue list, or removes it by key.
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AbstractInfo
    <Serializable()> _
    Public Class CannotCreateItemIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObjectCollection As IBusinessObjectCollection, ByVal Type As String)
            MyBase.New(CType(Nothing, IBusinessObject), Type)
            Severity = IssueSeverityEnum.Information
            ResponseRequired = False
            Caption = "Cannot Create Item Issue"
            ' The Type code selects the message, and an unlisted code leaves Message unset here.
            Select Case Type
                Case "ABS_CALL_SUBMISSION_TYPE_KEYWORD"
                    Message = "Keyword can only be created for call submission type if Validate Keyword Control is Submission Type List."

                Case "ABS_CALL_SUBMISSION_TYPE_TOPIC"
                    Message = "Topic can only be created for call submission type if Validate Topic Control is Submission Type List."

                Case "ABS_CALL_SUBMISSION_TYPE_REVIEW_BOARD"
                    Message = "Review Board can only be created for call submission type if Review Type is Review Board."

            End Select
        End Sub
        ''' <summary>
        ''' The key uses only the issue type and Type, so the collection argument plays no part in
        ''' it. The Remove in Assert depends on this same key.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObjectCollection As IBusinessObjectCollection, ByVal Type As String) As String
            Return String.Format(":{0}:{1}", GetType(CannotCreateItemIssue).FullName, Type)
        End Function
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As IBusinessObjectCollection, ByVal Type As String)
            If Expression Then
                BusinessObjectCollection.ValidationIssues.Add(New CannotCreateItemIssue(BusinessObjectCollection, Type))
            Else
                BusinessObjectCollection.ValidationIssues.Remove(GetKey(BusinessObjectCollection, Type))
            End If
        End Sub
    End Class
End Namespace
