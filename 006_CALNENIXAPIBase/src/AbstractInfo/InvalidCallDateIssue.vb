' Raises and clears date-order validation errors on a business object, with one issue per named
' date rule. Assert is the entry point: through GetKey it builds a key from the object's Guid,
' this type's full name and the rule string. It then adds a new InvalidCallDateIssue to
' ValidationIssues when Expression is True, or removes the keyed entry when it is False. The rule
' string both picks the constructor's message and keeps rules apart, so two rules failing on one
' object give two separate issues.
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AbstractInfo
    <Serializable()> _
    Public Class InvalidCallDateIssue
        Inherits IssueBase
        ''' <summary>
        ''' DateIssueType selects the message and is also the key suffix. A value not listed below
        ''' leaves Message unset.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal DateIssueType As String)
            MyBase.New(BusinessObject, DateIssueType)
            ' These values are set after MyBase.New, so they override any base values; every date
            ' rule gets the same severity and caption and differs only in Message.
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Date Issue"
            ' Callers must pass these strings exactly as written here.
            Select Case DateIssueType
                Case "CallEndDate < CallStartDate"
                    Message = "Call Start Date must be less than or euqal to Call End Date."

                Case "CallStartDate > MinSubmissionDate"
                    Message = "Call Start Date cannot be greater than Minimum SubmissionDate of AbstractSubmissions."

                Case "CallStartDate > MinWebSubmittalStartDate"
                    Message = "Call Start Date cannot be greater than Minimum WebSubmittalStartDate of AbstractCallSubmissionTypes."

                Case "CallEndDate < MaxSubmissionDate"
                    Message = "Call End Date cannot be less than Maximum SubmissionDate of AbstractSubmissions."

                Case "CallEndDate < MaxWebSubmittalEndDate"
                    Message = "Call End Date cannot be less than Maximum WebSubmittalEndDate of AbstractCallSubmissionTypes."

                Case "SubmissionTypeEndDate < SubmissionTypeStartDate"
                    Message = "Submission Type Start Date must be less than or euqal to Submission Type End Date."

                Case "SubmissionTypeEndDate < MaxSubmissionDate"
                    Message = "Submission Type End Date cannot be less than Maximum SubmissionDate of AbstractSubmissions."

                Case "WebSubmittalEndDate < WebSubmittalStartDate"
                    Message = "WebSubmittal Start Date must be less than or euqal to WebSubmittal End Date."

                Case "FinalReviewDate < WebSubmittalEndDate"
                    Message = "Final Review Date can not be less than WebSubmittal End Date."

                Case "AnnouncementDate < FinalReviewDate"
                    Message = "Announcement can not be less than Final Review Date."

                Case "WebSubmittalStartDate < CallStartDate"
                    Message = "Online submission Start Date can not be less than Call Start Date."

                Case "WebSubmittalEndDate > CallEndDate"
                    Message = "WebSubmittal End Date can not be greater than Call End Date."

                ' With the next case, this bounds an appointment date by the submission type's
                ' date window, each bound as its own rule so either can fail alone.
                Case "AppointmentDate < SubmissionTypeStartDate"
                    Message = "Appointment Date must be greater than or equal to Submission Type Start Date."

                Case "AppointmentDate > SubmissionTypeEndDate"
                    Message = "Appointment Date must be less than Submission Type End Date."
            End Select
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal DateIssueType As String) As String
            ' The key includes DateIssueType, so each date rule has its own issue on the same
            ' object.
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidCallDateIssue).FullName, DateIssueType)
        End Function
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal DateIssueType As String)
            ' The lookup and the removal both use this one key, so only an issue for the same
            ' object and the same rule string is affected, and other date rules on the object stay
            ' put.
            Dim InvalidCallDateIssueKey As String = GetKey(BusinessObject, DateIssueType)
            If Expression Then
                ' The Contains checks make repeated asserts harmless: a true assert adds at most
                ' one issue, and a false one with no issue present does nothing.
                If Not BusinessObject.ValidationIssues.Contains(InvalidCallDateIssueKey) Then
                    BusinessObject.ValidationIssues.Add(New InvalidCallDateIssue(BusinessObject, DateIssueType))
                End If
            Else
                ' Take Expression set to whether the end date is before the start date, with rule
                ' "CallEndDate < CallStartDate". An end date before the start adds the issue, and
                ' asserting again after the dates are corrected passes False and withdraws it.
                If BusinessObject.ValidationIssues.Contains(InvalidCallDateIssueKey) Then
                    BusinessObject.ValidationIssues.Remove(InvalidCallDateIssueKey)
                End If
            End If
        End Sub
    End Class
End Namespace
