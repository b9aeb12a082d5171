' Error-level issue raised when the restricted sale quantity is below the restricted sold
' quantity: sale 5 with sold 7 fails, while sale 7 with sold 7 passes. The comparison itself
' happens in the caller. Assert only adds the issue on true and removes it by the
' property-specific key on false.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    <Serializable()> _
    Public Class InvalidRestrictedSaleQuantityIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
            MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, , , "Restricted Sale Qty must be greater than or equal to Restricted Sold Qty")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
            ' Assert must receive the same property name when clearing as when adding.
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidRestrictedSaleQuantityIssue).FullName, PropertyName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidRestrictedSaleQuantityIssue(BusinessObject, PropertyName))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
            End If
        End Sub
    End Class
End Namespace
