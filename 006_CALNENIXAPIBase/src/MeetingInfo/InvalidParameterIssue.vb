' Error-severity issue reporting that a named parameter passed to a named function is invalid,
' with the message built from both names. It provides no Assert, only the constructor and GetKey,
' and GetKey also accepts a missing business object.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace MeetingInfo
<System.Serializable()> _
Public Class InvalidParameterIssue
    Inherits IssueBase


    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ParameterName As String, ByVal FunctionName As String)
        MyBase.New(BusinessObject)
        Severity = IssueSeverityEnum.Error
        ResponseRequired = False
        Caption = "Invalid Parameter Issue"
        ' Example: ParameterName "Id" and FunctionName "Load" give "The parmeter Id to the
        ' function Load is invalid."
        Message = "The parmeter " & ParameterName & " to the function " & FunctionName & " is invalid."
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' With no business object, the key has an empty Guid part, as the issue's own key does.
        If BusinessObject Is Nothing Then
            Return (":" & GetType(InvalidParameterIssue).FullName & ":")
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidParameterIssue).FullName)
        End If
    End Function

End Class
End Namespace
