' Raises and clears a validation error on a business object when one of its assignment limits
' conflicts with a maximum. Assert is the entry point. It builds a key with GetKey, then keeps the
' object's ValidationIssues in step with Expression. When Expression is True it adds a new
' InvalidAssignmentsIssue, and when it is False it removes the keyed entry, so callers pass True
' when the rule is broken.
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AbstractInfo
    <Serializable()> _
    Public Class InvalidAssignmentsIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal AssignmentType As String)
            ' AssignmentType selects the message and is also the key suffix. An unlisted value
            ' leaves Message unset.
            MyBase.New(BusinessObject, AssignmentType)
            ' These values are set after MyBase.New, so they replace whatever the base constructor
            ' assigned; both rules share them and differ only in Message.
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Assignments Issue"
            Select Case AssignmentType
                Case "ReviewerAssignments"
                    Message = "DefaultMaxReviewerAssignments can not be less than Maximum Number of Reviewer Assignments."

                Case "OpenReviewerAssignments"
                    Message = "DefaultMaxOpenReviewerAssignments can not be less than Maximum Number of Open Reviewer Assignments."

            End Select
        End Sub
        ''' <summary>
        ''' For a Guid g and the rule "ReviewerAssignments", the key is g, then this type's full
        ''' name, then ReviewerAssignments, joined by colons.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal AssignmentType As String) As String
            ' One issue per assignment rule per object.
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidAssignmentsIssue).FullName, AssignmentType)
        End Function
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal AssignmentType As String)
            Dim InvalidAssignmentKey As String = GetKey(BusinessObject, AssignmentType)
            If Expression Then
                ' The Contains checks keep repeated asserts from adding or removing twice.
                If Not BusinessObject.ValidationIssues.Contains(InvalidAssignmentKey) Then
                    BusinessObject.ValidationIssues.Add(New InvalidAssignmentsIssue(BusinessObject, AssignmentType))
                End If
            Else
                If BusinessObject.ValidationIssues.Contains(InvalidAssignmentKey) Then
                    BusinessObject.ValidationIssues.Remove(InvalidAssignmentKey)
                End If
            End If
        End Sub
    End Class
End Namespace
