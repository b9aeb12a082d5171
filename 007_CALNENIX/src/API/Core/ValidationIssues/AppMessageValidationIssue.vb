' An informational validation issue whose text comes from the message tables by subsystem and
' message id. Its properties map the issue's severity and its set of Yes/No/Cancel responses to
' simpler enums. Every constructor starts the issue at Information severity, and the properties
' read and rewrite the base class's Severity and Responses.
Namespace API.Core.ValidationIssues
    ''' <summary>
    ''' Defines a message to be presented to the login user.
    ''' </summary>
    <Serializable()> _
    Public Class AppMessageValidationIssue
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Gives the issue a fresh 32-character hexadecimal key with no hyphens, so each instance
        ''' is distinct, and attaches no business object.
        ''' </summary>
        Public Sub New()
            MyBase.New(Nothing, Guid.NewGuid.ToString("N"), Validation.IssueSeverityEnum.Information, Nothing, False, String.Empty)
        End Sub

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Key As String, ByVal Subsystem As String, ByVal MessageId As Integer)
            ' Delegates to the ParamArray constructor, passing 0 as its argument list.
            Me.New(BusinessObject, Key, Subsystem, MessageId, 0)
        End Sub

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Key As String, ByVal Subsystem As String, ByVal MessageId As Integer, ByVal ParamArray Parameters() As String)
            MyBase.New(BusinessObject, Key, Validation.IssueSeverityEnum.Information, Nothing, False, Subsystem, MessageId, Parameters)
        End Sub

        ''' <summary>
        ''' Converts by member name in both directions, so the two enums must share member names. A
        ''' name that is missing from the target enum makes Enum.Parse throw.
        ''' </summary>
        Public Property ErrorLevel() As ValidationIssueErrorLevelEnum
            Get
                Return [Enum].Parse(GetType(ValidationIssueErrorLevelEnum), MyBase.Severity.ToString)
            End Get
            Set(ByVal value As ValidationIssueErrorLevelEnum)
                MyBase.Severity = [Enum].Parse(GetType(Validation.IssueSeverityEnum), value.ToString)
            End Set
        End Property

        Public Property ResponseOption() As ValidationIssueResponseOptionEnum
            Get
                ' Yes and No must both be present. With Cancel as well, it reports YesNoCancel;
                ' any other set, such as Yes alone, reports None.
                If MyBase.Responses.Contains(Validation.StandardResponseEnum.Yes.ToString) AndAlso MyBase.Responses.Contains(Validation.StandardResponseEnum.No.ToString) Then
                    ' Yes/No/Cancel
                    If MyBase.Responses.Contains(Validation.StandardResponseEnum.Cancel.ToString) Then
                        Return ValidationIssueResponseOptionEnum.YesNoCancel
                    Else
                        ' Yes/No
                        Return ValidationIssueResponseOptionEnum.YesNo
                    End If
                Else
                    Return ValidationIssueResponseOptionEnum.None
                End If
            End Get
            Set(ByVal value As ValidationIssueResponseOptionEnum)
                ' Existing responses are cleared first. Setting None, or any value other than the
                ' two listed, therefore leaves the issue with no responses.
                MyBase.Responses.Clear()
                Select Case value
                    Case ValidationIssueResponseOptionEnum.YesNo
                        MyBase.Responses.Add(New Validation.IssueResponse(Validation.StandardResponseEnum.Yes, Nothing, "Yes"))
                        MyBase.Responses.Add(New Validation.IssueResponse(Validation.StandardResponseEnum.No, Nothing, "No"))
                    Case ValidationIssueResponseOptionEnum.YesNoCancel
                        MyBase.Responses.Add(New Validation.IssueResponse(Validation.StandardResponseEnum.Yes, Nothing, "Yes"))
                        MyBase.Responses.Add(New Validation.IssueResponse(Validation.StandardResponseEnum.No, Nothing, "No"))
                        MyBase.Responses.Add(New Validation.IssueResponse(Validation.StandardResponseEnum.Cancel, Nothing, "Cancel"))
                End Select
            End Set
        End Property

    End Class
End Namespace
