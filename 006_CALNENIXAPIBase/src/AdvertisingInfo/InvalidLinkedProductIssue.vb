' Error-level issue raised when a linked product is not an active, valid, non-advertising product.
' Assert adds it when the expression is true. Otherwise it removes the entry stored under the key
' built from the object's Guid and this type's full name.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated

Namespace AdvertisingInfo

    <Serializable()> _
    Public Class InvalidLinkedProductIssue
        Inherits IssueBase


        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , , "Linked product must be active, valid and non-advertising product.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key has an empty last segment, so there is one key per object.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidLinkedProductIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidLinkedProductIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
