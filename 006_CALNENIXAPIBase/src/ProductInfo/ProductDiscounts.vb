' Extends the generated product-discount collection with save-time rules. RemoveItem refuses to
' drop a discount that already has orders and records an issue instead. The BeforeSave handler
' clears a discount's details when the user picked the default response to the
' delete-on-specific-product issue. Save expires the cached discount data after a successful save.
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Generated.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Server
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload
Imports CALNENIX.ThirdPartyInterfaces

Namespace ProductInfo
    <Serializable, ComponentModel.Bindable(True), ComponentModel.ListBindable(True)>
    Public Class ProductDiscounts
        Inherits CALNENIX.API.Generated.ProductInfo.ProductDiscounts

        Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(orgid, orgunitid)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub


        Public Overrides Sub CreateAutomaticDiscount(ByVal DiscountPercentage As Double, Optional ByVal DiscountAmount As Double = 0, Optional ByVal Product() As IProduct = Nothing, Optional ByVal RateStructure As IRateStructure = Nothing, Optional ByVal RateCode As ICode = Nothing, Optional ByVal ProductClass As ICode = Nothing, Optional ByVal PurchasingGroup As IOrderPurchasingGroup = Nothing, Optional ByVal Customer As ICustomer = Nothing, Optional ByVal MarketCode As String = "", Optional ByVal SalesMethod As String = "")
            Return
        End Sub

        Public Overrides Sub CreateManualDiscount(ByVal DiscountPercentage As Double, Optional ByVal DiscountAmount As Double = 0, Optional ByVal QuantityFrom As Integer = -1, Optional ByVal QuantityTo As Integer = -1)
            Return
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            ' The key is read before any removal, because after MyBase.RemoveItem the same index
            ' would point at a different item.
            Dim objProductDiscount As IProductDiscount = Me(index)
            Dim key As String = OrderExistsIssue.GetKey(objProductDiscount)

            ' Only a discount with no orders is removed. Otherwise an OrderExistsIssue naming the
            ' discount id is added, and the method leaves the item in place.
            If objProductDiscount.Orders.Count = 0 Then
                MyBase.RemoveItem(index)
            Else
                ValidationIssues.Add(New OrderExistsIssue(objProductDiscount, "Product Discount Id:" & objProductDiscount.ProductDiscountId))
                Exit Sub
            End If

            ' After a removal succeeds, any OrderExistsIssue left from an earlier blocked attempt
            ' on this discount is cleared, so a stale issue cannot keep blocking the save.
            If ValidationIssues.Contains(key) Then
                ValidationIssues.Remove(key)
            End If
        End Sub

        ''' <summary>
        ''' Runs before the collection saves and never sets Cancel. It only rewrites data so that a
        ''' pending issue is resolved before the save continues.
        ''' </summary>
        Private Sub ProductDiscounts_BeforeSave(ByRef Cancel As Boolean) Handles Me.BeforeSave
            'Get the validation issues that need to be resolved and resolve them to the default value.

            For Each objProductDiscount As IProductDiscount In Me
                With objProductDiscount
                    If .Details.Count > 0 Then
                        ' Only discounts that are deleted or modified and still have details are
                        ' checked. New or unchanged discounts keep their details.
                        If .ObjectState = BusinessObjectState.Deleted OrElse .ObjectState = BusinessObjectState.Modified Then
                            'By default Product that Has/Doesn't Have details has been selected
                            'When User Delete a product from details, User is forced to select default product
                            'In order to continue with save. Errror is logged in validation issue
                            'In this there are two respons Product that Has details and Default Product
                            'If User has deleted items from Detail, resolve the error automatically set
                            'product that Doesn't contains details

                            Dim objResolveIssue As IIssue =
                                objProductDiscount.ValidationIssues(DeleteDiscountOnSpecificProductIssue.GetKey(objProductDiscount))
                            ' The issue counts as resolved only when a response is selected and
                            ' its value matches the Default response's value. Any other choice
                            ' leaves the details and the issue untouched.
                            If Not objResolveIssue Is Nothing AndAlso Not objResolveIssue.Responses.SelectedResponse Is Nothing AndAlso
                               objResolveIssue.Responses.SelectedResponse.Value = objResolveIssue.Responses(StandardResponseEnum.Default).Value Then
                                If .Details.Count > 0 Then
                                    ' Details are removed from the last index down to 0 so that
                                    ' each RemoveAt leaves the indexes still to be visited
                                    ' unchanged.
                                    For i As Integer = .Details.Count - 1 To 0 Step -1
                                        .Details.RemoveAt(i)
                                    Next
                                End If
                                ValidationIssues.Remove(objResolveIssue)
                            End If
                        End If
                    End If
                End With
            Next
        End Sub

        Public Overrides Function Save() As Boolean
            ' Cache entries are expired only when the base save reports success, for both the
            ' discount table and the detail type. Later reads then reload current rows; a failed
            ' save expires nothing and returns False.
            If MyBase.Save() Then
                CachedApplicationData.ApplicationDataCache.Expire(Schema.TableName)
                CachedApplicationData.ApplicationDataCache.Expire(GetType(IProductDiscountDetails))
                Return True
            End If
            Return False
        End Function

    End Class

End Namespace
