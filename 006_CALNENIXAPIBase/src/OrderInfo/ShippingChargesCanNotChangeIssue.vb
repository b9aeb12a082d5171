' Error that blocks changing the shipping amount once the product is pre-shipped or shipped,
' toggled on and off by Assert.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()> Public Class ShippingChargesCanNotChangeIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            ' ResponseRequired is not set here, so it keeps whatever the base class gives it.
            Severity = Validation.IssueSeverityEnum.Error
            Caption = "Shipping Charges Issue"
            Message = "Shipping amount can not be changed, If the product is already Pre-Shipped/Shipped !"

        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key is the Guid, the full type name and a trailing colon.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ShippingChargesCanNotChangeIssue).FullName)
        End Function
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ShippingChargesCanNotChangeIssue(BusinessObject))
            Else
                ' Remove is called directly with the key, whether or not an issue was raised.
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

End Namespace
