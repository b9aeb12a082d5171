' Raises a yes/no question on a business object whose membership price comes from a dues schedule,
' and clears the question when the condition no longer holds.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Namespace OrderInfo


    <System.Serializable()>
    Partial Public Class CanRecalculateDuesForDirectPriceUpdateProduct
        Inherits YesNoIssue

        ''' <summary>
        ''' Asks whether the price of a membership line priced from a dues schedule may be changed.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' The constructor reads UniqueKey, so a Nothing object fails here; Assert checks for
            ' Nothing before it constructs the issue.
            MyBase.New(BusinessObject, BusinessObject.UniqueKey)
            Caption = "Recalculate Dues"
            Message = "The price of this membership comes from a dues schedule. Do you want to change it?"
        End Sub
        Shared Function GetKey(BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing = False Then
                ' Unlike the other order issues, this key has a third part: for UniqueKey "7" it
                ' is the Guid, then the full type name, then "7", so each key value of one object
                ' is addressed separately.
                Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(CanRecalculateDuesForDirectPriceUpdateProduct).FullName, BusinessObject.UniqueKey)
            End If
            Return String.Empty
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean,
                                 ByVal BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing = False Then
                If Expression = True Then
                    BusinessObject.ValidationIssues.Add(New CanRecalculateDuesForDirectPriceUpdateProduct(BusinessObject))
                Else
                    BusinessObject.ValidationIssues.Remove(CanRecalculateDuesForDirectPriceUpdateProduct.GetKey(BusinessObject))
                End If
            End If

        End Sub
    End Class
End Namespace
