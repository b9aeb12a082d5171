' Reports as an error that a phone number does not follow an expected format, naming that format
' in the message. Assert adds the issue when its condition is true and removes it by key when it
' is false.
Namespace CustomerInfo

<Serializable()>
Public Class InvalidPhoneFormat
       Inherits CALNENIX.API.Core.Validation.IssueBase


    Public Sub New(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject, strFormat As String)

        ' Example: format "(999) 999-9999" is appended after the colon and space of the fixed
        ' text.
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, , False, "The formatting of the phone number is incorrect. The phone number should be using the format : " & strFormat)
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(InvalidPhoneFormat).FullName}:"
    End Function

    ''' <summary>
    ''' The format comes before the object in this parameter list, unlike the other Assert helpers
    ''' here, so positional callers must keep that order.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, strFormat As String, ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidPhoneFormat(BusinessObject, strFormat))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
