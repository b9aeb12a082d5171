Namespace API.OrderInfo

  ''' <summary>
  ''' Order master properties the order rules name; ToString gives the property name.
  ''' </summary>
  Public Enum OrderMasterPropertyEnum
    BillMasterCustomerId
    BillSubCustomerId
    BillAddressId
    BillAddressTypeCode
    BillCustomerClassCode
    BillCustomerStatusCode
    ShipMasterCustomerId
    ShipSubCustomerId
    ShipAddressId
    ShipAddressTypeCode
    ShipCustomerClassCode
    ShipCustomerStatusCode
  End Enum

  ''' <summary>
  ''' Order line properties the order rules name; ToString gives the property name.
  ''' </summary>
  Public Enum OrderDetailPropertyEnum
    OrderLineNumber
    ProductId
    OrderQuantity
    ShipAddressId
  End Enum

  ''' <summary>
  ''' Tax level of an organization unit (ToString gives the code): tax by the bill-to address.
  ''' </summary>
  Public Enum TaxLevelCodeEnum
    BILL
  End Enum

  ''' <summary>
  ''' Order line status; the code is the first letter of the name (A).
  ''' </summary>
  Public Enum OrderDetailLineStatusCodeEnum
    Active
  End Enum

  ''' <summary>
  ''' System an order comes from (ToString gives the order method code).
  ''' </summary>
  Public Enum SystemCodeEnum
    WEB
  End Enum

  ''' <summary>
  ''' Special sources an order is created from (ToString gives the OrderCreatedFrom value).
  ''' </summary>
  Public Enum SpecialOrderCreatedFromCodeEnum
    ADV002a_Insertion_SF
  End Enum

  ''' <summary>
  ''' Product type code P (ToString gives the code).
  ''' </summary>
  Public Enum ProductTypeEnum
    P
  End Enum

  ''' <summary>
  ''' How a package's components are chosen (ToString gives the package selection type code).
  ''' </summary>
  Public Enum DisplayPackageTypeEnum
    FIXED
  End Enum

End Namespace
