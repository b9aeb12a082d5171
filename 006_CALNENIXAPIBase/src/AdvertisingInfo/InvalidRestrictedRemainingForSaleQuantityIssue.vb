' Error-level issue raised when the restricted remaining-for-sale quantity does not equal the
' restricted sale quantity minus the restricted sold quantity; for example, sale 10 and sold 4
' require remaining 6. The issue is attached to a property name that also ends its key, and Assert
' adds or removes it from the result the caller computed.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    <Serializable()> _
    Public Class InvalidRestrictedRemainingForSaleQuantityIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
            MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, , , "Restricted Remaining For Sale Qty must equal Restricted Sale Qty minus Restricted Sold Qty.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
            ' The key ends with the property name, so the issue is tracked per property.
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidRestrictedRemainingForSaleQuantityIssue).FullName, PropertyName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidRestrictedRemainingForSaleQuantityIssue(BusinessObject, PropertyName))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
            End If
        End Sub
    End Class
End Namespace
