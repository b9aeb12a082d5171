' Yes/no question asking whether shipping charges should be recalculated, keyed per object by its
' UniqueKey; Assert raises or clears it.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues

Namespace OrderInfo
    <Serializable()> Partial Public Class ShippingChargesRecalculationIssue
        Inherits YesNoIssue

        ''' <summary>
        ''' Asks whether the shipping charges are to be recalculated.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' UniqueKey goes to the base and is also the third part of the key GetKey builds.
            MyBase.New(BusinessObject, BusinessObject.UniqueKey)
            Caption = "Shipping Charges Recalculation"
            Message = "Do you want the shipping charges to be recalculated?"
        End Sub


        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' Shadows the base GetKey; for UniqueKey u the key is "Guid:type name:u".
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(ShippingChargesRecalculationIssue).FullName, BusinessObject.UniqueKey)
        End Function
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            ' No Nothing check is made on the object.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ShippingChargesRecalculationIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

End Namespace
