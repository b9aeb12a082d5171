' Yes/no issue asking whether to keep an expired credit card on the order; Assert adds it for a
' true expression and removes the entry under GetKey otherwise.
Imports CALNENIX.API.Core

Namespace OrderInfo
    <Serializable()> Partial Public Class CreditCardExpiredIssue
        Inherits CALNENIX.API.Core.Validation.YesNoIssue

        ''' <summary>
        ''' Asks whether the expired card is kept; No renews the card information.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' The object's UniqueKey is handed to the YesNoIssue base, matching the third part
            ' that GetKey appends.
            MyBase.New(BusinessObject, BusinessObject.UniqueKey)
            Caption = "Credit Card Expired"
            Message = "The credit card on this order has expired. Do you want to keep it?"
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' Shadows the base GetKey; the key is "Guid:type name:UniqueKey", so for UniqueKey u
            ' it ends in ":u" rather than a bare colon.
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(CreditCardExpiredIssue).FullName, BusinessObject.UniqueKey)
        End Function
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            ' There is no Nothing check, so the object must be non-null in both branches.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CreditCardExpiredIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace
