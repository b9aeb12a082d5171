' Builds an error-severity validation issue, tied to no object, saying a named function may only
' run when the parent object is of the named kind.
Namespace SubscriptionInfo
    <Serializable()> _
    Public Class InvalidFunctionCallIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal FunctionName As String, ByVal ParentObjectName As String)
            MyBase.New(Nothing)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Function Call Issue"
            Message = FunctionName & " can be called only when the parent object is " & ParentObjectName
        End Sub

        Public Shared Function GetKey() As String
            ' With Nothing as the first argument the key has no Guid, so every instance of this
            ' issue produces the same key.
            Return String.Format("{0}:{1}:", Nothing, GetType(InvalidFunctionCallIssue).FullName)
        End Function
    End Class
End Namespace
