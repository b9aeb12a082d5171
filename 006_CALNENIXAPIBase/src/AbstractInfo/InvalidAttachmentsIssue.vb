' Reports invalid attachment limits on a business object, one issue for each broken rule. The
' AttachmentType string names the rule: it picks the message and also ends the key. Because of
' that, the minimum, maximum and ordering rules are raised and cleared independently.
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AbstractInfo
    <Serializable()> _
    Public Class InvalidAttachmentsIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal AttachmentType As String)
            MyBase.New(BusinessObject, AttachmentType)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Attachments Issue"
            ' The same string must reach Assert and GetKey. An unlisted value still creates an
            ' issue, but Message stays unset here.
            Select Case AttachmentType
                Case "MinAttachments"
                    Message = "Minimum Attachments must be zero, if  AllowWebAttachmentFlag is false."

                Case "MaxAttachments"
                    Message = "Maximum Attachments must be zero, if  AllowWebAttachmentFlag is false."

                Case "MinAttachments > MaxAttachments"
                    Message = "Minimum Attachments can not be greater than Maximum Attachments."

            End Select
        End Sub
        ''' <summary>
        ''' A key looks like Guid:FullName:MaxAttachments, with one suffix for each rule.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal AttachmentType As String) As String
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidAttachmentsIssue).FullName, AttachmentType)
        End Function
        ''' <summary>
        ''' Contains is checked first, so asserting a rule again adds no second copy, and removing
        ''' an absent key is skipped.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal AttachmentType As String)
            Dim InvalidAttachmentsIssueKey As String = GetKey(BusinessObject, AttachmentType)
            If Expression Then
                If Not BusinessObject.ValidationIssues.Contains(InvalidAttachmentsIssueKey) Then
                    BusinessObject.ValidationIssues.Add(New InvalidAttachmentsIssue(BusinessObject, AttachmentType))
                End If
            Else
                If BusinessObject.ValidationIssues.Contains(InvalidAttachmentsIssueKey) Then
                    BusinessObject.ValidationIssues.Remove(InvalidAttachmentsIssueKey)
                End If
            End If
        End Sub
    End Class
End Namespace
