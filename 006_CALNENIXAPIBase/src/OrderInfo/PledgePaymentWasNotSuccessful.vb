' Reports a failed pledge payment as an error issue on a business object, appending the caller's
' error text to a fixed message. Assert adds it when true and removes it when false, using a key
' of the object's Guid and this type's full name with an empty last segment.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
<Serializable()>
Public Class PledgePaymentWasNotSuccessful
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As IBusinessObject, ErrorMessage As String)
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "Pledge Payment was not successfull - Error:" & ErrorMessage)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PledgePaymentWasNotSuccessful).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ErrorMessage As String)
        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New PledgePaymentWasNotSuccessful(BusinessObject, ErrorMessage))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
