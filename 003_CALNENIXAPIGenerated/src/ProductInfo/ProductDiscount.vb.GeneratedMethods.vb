' Adds the non-property members of ProductDiscount. One is a manual-discount method that throws
' whenever it is called on this class. The other is a shared method that returns the bindable
' property descriptors of the API type behind IProductDiscount, ordered by a fixed list of names.
Namespace ProductInfo
    Partial Public Class ProductDiscount
        ''' <summary>
        ''' Calling this on ProductDiscount as written always throws NotImplementedException, whose
        ''' message directs callers to the base layer's method.
        ''' </summary>
        Public Overridable Sub SetReadOnlyPropertiesForManualDiscount(
            ByVal ManualFlag As Boolean) Implements CALNENIX.API.ProductInfo.IProductDiscount.SetReadOnlyPropertiesForManualDiscount

            Throw New NotImplementedException(" SetReadOnlyPropertiesForManualDiscount is not implemeted in the generated layer.  Please use the base layer method.")

        End Sub

        ''' <summary>
        ''' Shared, so it works without an instance; it resolves the API type registered for
        ''' IProductDiscount and returns that type's properties.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim Attributes As Attribute() = New Attribute(0) {}
            ' The 39 is an upper bound, so the array has 40 slots, indexes 0 to 39; adding a name
            ' means raising that bound too, or the new index throws IndexOutOfRangeException.
            Dim PropertyNames(39) As String

            PropertyNames(0) = "ProductDiscountId"
            PropertyNames(1) = "OrganizationId"
            PropertyNames(2) = "OrganizationUnitId"
            PropertyNames(3) = "Description"
            PropertyNames(4) = "ActiveFlag"
            PropertyNames(5) = "ProductOrganizationUnitId"
            PropertyNames(6) = "ParentProduct"
            PropertyNames(7) = "ProductCode"
            PropertyNames(8) = "RateCode"
            PropertyNames(9) = "ProductClassCode"
            PropertyNames(10) = "MemberParentProduct"
            PropertyNames(11) = "MemberProductCode"
            PropertyNames(12) = "MasterCustomerId"
            PropertyNames(13) = "SubCustomerId"
            PropertyNames(14) = "OrderMethodCode"
            PropertyNames(15) = "QuantityFrom"
            PropertyNames(16) = "QuantityTo"
            PropertyNames(17) = "EffectiveBeginDate"
            PropertyNames(18) = "EffectiveEndDate"
            PropertyNames(19) = "DiscountPercentage"
            PropertyNames(20) = "ManualFlag"
            PropertyNames(21) = "AddedBy"
            PropertyNames(22) = "AddedOn"
            PropertyNames(23) = "ChangedBy"
            PropertyNames(24) = "ChangedOn"
            PropertyNames(25) = "ConcurrencyId"
            PropertyNames(26) = "OrderLevelFlag"
            PropertyNames(27) = "FlatAmountFlag"
            PropertyNames(28) = "FlatDiscountAmount"
            PropertyNames(29) = "ManualOverrideFlag"
            PropertyNames(30) = "MemberOrganizationUnitId"
            PropertyNames(31) = "RateStructure"
            PropertyNames(32) = "Subsystem"
            PropertyNames(33) = "MarketCode"
            PropertyNames(34) = "DiscountCategoryCode"
            PropertyNames(35) = "CustomerClassCode"
            PropertyNames(36) = "CustomerStatusCode"
            PropertyNames(37) = "PurchasingGroup"
            PropertyNames(38) = "PurchasingGroupBillShipCode"
            PropertyNames(39) = "QuantityDiscountDisplayForOnlineCustomersFlag"
            ' The single filter attribute is BindableAttribute(True), so only properties matching
            ' it are requested.
            Attributes(0) = New System.ComponentModel.BindableAttribute(True)


            ' Sort applies the array's order first, so the 40 names above lead the result in index
            ' order and any other returned property comes after them.
            Return App.TypeCache.GetProperties(
                App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductDiscount)),
                Attributes).Sort(PropertyNames)

        End Function

    End Class

End Namespace
