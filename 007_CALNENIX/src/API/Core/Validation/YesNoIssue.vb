Imports CALNENIX.Common

Namespace API.Core.Validation
    ''' <summary>
    ''' A question that requires a response, offering Yes and No.
    ''' </summary>
    <Serializable()> _
    Public Class YesNoIssue
        Inherits IssueBase

        Public Sub New(ByVal Businessobject As IBusinessObject, ByVal AdditionalKey As String, ByVal Reference As Object, ByVal Subsystem As String, ByVal MessageId As Integer, ByVal ParamArray Parameters() As String)
            MyBase.New(Businessobject, AdditionalKey, IssueSeverityEnum.Question, Reference, True, Subsystem, MessageId, Parameters)
            AddResponses()
        End Sub

        Public Sub New(ByVal Businessobject As IBusinessObject, ByVal AdditionalKey As String, Optional ByRef Reference As Object = Nothing)
            ' The message comes from the class's ValidationIssueAttribute and the responses from its
            ' ValidationIssueOptionAttributes, if it has them; otherwise Yes and No. With an empty
            ' AdditionalKey, the key allows one such issue per business object.
            MyBase.New(Businessobject, AdditionalKey, IssueSeverityEnum.Question, Reference, True, "", New String() {})
            AddResponses()
            ApplyIssueAttributes()
        End Sub

        ''' <summary>
        ''' A class that states its question by a ValidationIssue attribute takes caption and message
        ''' from it, and its responses from its ValidationIssueOption attributes when it has any.
        ''' </summary>
        Private Sub ApplyIssueAttributes()
            Dim info = CType(Attribute.GetCustomAttribute(Me.GetType(), GetType(ValidationIssues.ValidationIssueAttribute)), ValidationIssues.ValidationIssueAttribute)
            If info IsNot Nothing Then
                Caption = info.Caption
                Message = info.Message
            End If
            Dim options = Attribute.GetCustomAttributes(Me.GetType(), GetType(ValidationIssues.ValidationIssueOptionAttribute))
            If options.Length > 0 Then Responses.Clear()
            For Each opt As ValidationIssues.ValidationIssueOptionAttribute In options
                Responses.Add(New IssueResponse(opt.Value, Nothing, opt.Description))
            Next
        End Sub

        ''' <summary>
        ''' Add replaces entries by value, so calling this twice still leaves two entries.
        ''' </summary>
        Private Sub AddResponses()
            With Responses
                .Add(New IssueResponse(StandardResponseEnum.Yes, Nothing, "Yes"))
                .Add(New IssueResponse(StandardResponseEnum.No, Nothing, "No"))
            End With
        End Sub
    End Class
End Namespace
