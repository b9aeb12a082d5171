' Error-level issue about the order of the effective and expiration dates, raised when the
' caller's expression is true. Assert otherwise removes it by the key built from the object's Guid
' and this type's name.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    <Serializable()> _
    Public Class InvalidExpirationDateIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , , "Effective Date must be greator than Expiration Date.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key has an empty last segment because this issue is not tied to a property.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidExpirationDateIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidExpirationDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
