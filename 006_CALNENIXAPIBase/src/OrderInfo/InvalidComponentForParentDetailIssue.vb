' Reports a problem with a sub-product or component under its parent detail, using the caller's
' text as the message. The severity is a Warning by default or an Error on request. Assert adds
' the issue and drops it at once if the entry under its key is answered. When Expression is false,
' it calls Remove without first checking Contains.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()>
    Public Class InvalidComponentForParentDetailIssue : Inherits IssueBase

        Public Sub New(BusinessObject As BusinessObject, ErrMessage As String, Optional IsErrorIssue As Boolean = False)
            MyBase.New(BusinessObject)
            ' With IsErrorIssue left at False this is a Warning; passing True makes the same issue
            ' an Error.
            If IsErrorIssue Then Severity = IssueSeverityEnum.Error Else Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Invalid Sub-product/Component  issue"
            Message = ErrMessage
        End Sub

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject, ErrMessage As String, Optional IsErrorIssue As Boolean = False)
            Dim Key As String
            ' GetKey yields an empty string for Nothing, so computing the key before the null
            ' check cannot throw.
            Key = GetKey(BusinessObject)
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New InvalidComponentForParentDetailIssue(BusinessObject, ErrMessage, IsErrorIssue))
                    ' After Add, the entry found under Key is removed straight away if it reports
                    ' Responded.
                    If BusinessObject.ValidationIssues(Key).Responded Then
                        BusinessObject.ValidationIssues.Remove(Key)
                    End If
                Else
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub

        Public Shared Function GetKey(BusinessObject As BusinessObject) As String
            If BusinessObject IsNot Nothing Then
                ' Guid g gives "g:<full type name>:", so one key covers every such issue on the
                ' object regardless of message.
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidComponentForParentDetailIssue).FullName)
            Else
                Return String.Empty
            End If
        End Function

    End Class

End Namespace
