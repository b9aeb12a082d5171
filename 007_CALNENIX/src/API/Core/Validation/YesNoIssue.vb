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
            Dim Attr As ValidationIssues.ValidationIssueAttribute = CType(Attribute.GetCustomAttribute(Me.GetType, GetType(ValidationIssues.ValidationIssueAttribute)), ValidationIssues.ValidationIssueAttribute)
            If Attr IsNot Nothing Then
                Message = Attr.Message
                If Attr.Caption IsNot Nothing Then Caption = Attr.Caption
            End If
            Dim Options() As Object = Me.GetType.GetCustomAttributes(GetType(ValidationIssues.ValidationIssueOptionAttribute), True)
            If Options.Length = 0 Then
                AddResponses()
            Else
                For Each O As ValidationIssues.ValidationIssueOptionAttribute In Options
                    Responses.Add(New IssueResponse(O.Value, Nothing, O.Description))
                Next
            End If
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
