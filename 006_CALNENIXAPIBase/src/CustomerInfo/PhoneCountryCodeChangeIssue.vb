' An Information-level yes/no issue that asks whether to clear the phone number when the country
' code changes, with Yes as the default answer. Assert adds or removes it under a key of the
' object's Guid and this type's full name.
Imports CALNENIX.API.Core
Namespace CustomerInfo
<Serializable()> _
  Public Class PhoneCountryCodeChangeIssue
    Inherits CustomerYesNoIssueBase
    ''' <summary>
    ''' This field holds each response only while it is built and added. After the constructor it
    ''' refers to the No response.
    ''' </summary>
    Private oResponse As Validation.IssueResponse

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject)
        Me.Severity = Validation.IssueSeverityEnum.Information
        Me.Message = "Changing the country code will clear the phone number. Do you really want to clear phone number?"

        oResponse = New Validation.IssueResponse(Validation.StandardResponseEnum.Yes, Nothing, "Yes")
        Me.Responses.Add(oResponse)
        ' The default is set between the two adds, so it is Yes, not No.
        Me.Responses.DefaultResponse = oResponse
        oResponse = New Validation.IssueResponse(Validation.StandardResponseEnum.No, Nothing, "No")
        Me.Responses.Add(oResponse)

    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PhoneCountryCodeChangeIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        ' Neither branch checks for Nothing, and both read BusinessObject, so it must be set.
        If Expression Then
            BusinessObject.ValidationIssues.Add(New PhoneCountryCodeChangeIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(PhoneCountryCodeChangeIssue.GetKey(BusinessObject))
        End If
    End Sub


End Class
End Namespace
