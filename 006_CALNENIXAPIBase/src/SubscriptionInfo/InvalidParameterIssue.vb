' Builds an error-severity validation issue, tied to no object, naming the parameter and the
' function whose argument was invalid.
Namespace SubscriptionInfo
    <Serializable()>
    Public Class InvalidParameterIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal ParameterName As String, ByVal FunctionName As String)
            MyBase.New(Nothing)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Parameter Issue"
            Message = "The parmeter " & ParameterName & " to the function " & FunctionName & " is invalid."
        End Sub

        Public Shared Function GetKey() As String
            ' No Guid goes into the key, so every invalid-parameter issue shares one key, whatever
            ' the parameter or function.
            Return String.Format("{0}:{1}:", Nothing, GetType(InvalidParameterIssue).FullName)
        End Function
    End Class
End Namespace
