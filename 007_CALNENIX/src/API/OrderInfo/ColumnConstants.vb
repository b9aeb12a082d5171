' Order property names held as String constants, each equal to its own identifier. They are
' compile-time Const values, so the compiler copies their text into every caller.
Namespace API.OrderInfo

  ''' <summary>
  ''' Names of the order master and order line properties the order rules look up by name (in
  ''' FindObject parameter lists, ReadOnly flags and property-change handling); each holds its name.
  ''' </summary>
  Public NotInheritable Class ColumnConstants

    ''' <summary>
    ''' The Private constructor together with NotInheritable means the class is never instantiated
    ''' or subclassed; members are reached as ColumnConstants.Name.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' These are Const, so assemblies that use them keep the old text until they are recompiled. A
    ''' lookup by name matches only while the value spells the target property exactly as it is
    ''' declared.
    ''' </summary>
    Public Const AdvertisingAgencyMasterCustomerId As String = "AdvertisingAgencyMasterCustomerId"
    Public Const AdvertisingAgencySubCustomerId As String = "AdvertisingAgencySubCustomerId"
    Public Const AdvertisingContractId As String = "AdvertisingContractId"
    Public Const AdvertisingRateCardYearCode As String = "AdvertisingRateCardYearCode"
    Public Const BillAddressId As String = "BillAddressId"
    Public Const BillMasterCustomerId As String = "BillMasterCustomerId"
    Public Const BillSubCustomerId As String = "BillSubCustomerId"
    Public Const CouponCode As String = "CouponCode"
    Public Const CurrencyCode As String = "CurrencyCode"
    Public Const KeyCode As String = "KeyCode"
    Public Const LineTypeCode As String = "LineTypeCode"
    Public Const ListCode As String = "ListCode"
    Public Const MarketCode As String = "MarketCode"
    Public Const OrderMethodCode As String = "OrderMethodCode"
    Public Const OrderQuantity As String = "OrderQuantity"
    Public Const ProductId As String = "ProductId"
    Public Const RateStructure As String = "RateStructure"
    Public Const RelatedLineNumber As String = "RelatedLineNumber"
    Public Const ShipAddressId As String = "ShipAddressId"
    Public Const ShipMasterCustomerId As String = "ShipMasterCustomerId"
    Public Const ShipSubCustomerId As String = "ShipSubCustomerId"

  End Class

End Namespace
