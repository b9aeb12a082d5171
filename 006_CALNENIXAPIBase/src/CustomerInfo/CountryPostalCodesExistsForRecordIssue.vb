' Raises or clears an Error issue when a postal code already exists for another record. Assert
' adds or removes it on the business object under a key built from its Guid and this type's full
' name.
Imports CALNENIX.API.Core
Namespace CustomerInfo
<Serializable()> _
Public Class CountryPostalCodesExistsForRecordIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, _
                   Nothing, False, "Postal Code exists for another record.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' For a Nothing object, the Guid part is empty, which gives ":<full type name>:".
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(CountryPostalCodesExistsForRecordIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CountryPostalCodesExistsForRecordIssue).FullName)
        End If
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        ' A Nothing object returns at once. True adds a new issue, and False removes the entry
        ' under GetKey.
        If BusinessObject Is Nothing Then Exit Sub
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CountryPostalCodesExistsForRecordIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(CountryPostalCodesExistsForRecordIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
