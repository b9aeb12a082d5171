' Raises or clears an Error issue saying a postal code should be numeric. Assert adds or removes
' it on the business object, keyed by the Guid and the full type name.
Imports CALNENIX.API.Core
Namespace CustomerInfo
<Serializable()> _
Public Class IsNumericPostalCodeIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, _
                   Nothing, False, "Postal Code should be numeric.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' With no object, the Guid part is empty, which gives ":<full type name>:".
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(IsNumericPostalCodeIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(IsNumericPostalCodeIssue).FullName)
        End If
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        ' A Nothing object is skipped. True adds a new issue, and False removes the one under
        ' GetKey.
        If BusinessObject Is Nothing Then Exit Sub
        If Expression Then
            BusinessObject.ValidationIssues.Add(New IsNumericPostalCodeIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(IsNumericPostalCodeIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
