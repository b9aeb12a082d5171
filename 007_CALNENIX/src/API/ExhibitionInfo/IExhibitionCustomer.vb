' Defines an exhibitor customer record. The editable part holds identity, address choice,
' directory and signage names and a contact customer. Callers can only read the rest: audit
' fields, linked points, values, space credits and orders, related customer objects and Decimal
' totals. None of the linked objects has a setter, so none can be replaced through this contract.
Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionCustomer classes implement.
  ''' </summary>
  Public Interface IExhibitionCustomer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Int32
    ''' <summary>
    ''' UsePrimaryAddressFlag and CustomerAddressId are separate settable members, and the contract
    ''' does not tie one to the other.
    ''' </summary>
    Property UsePrimaryAddressFlag() As Boolean
    Property CustomerAddressId() As Int64
    Property AddressTypeCode() As CALNENIX.API.Core.ICode
    Property AddressTypeCodeString() As String
    Property DirectoryName() As String
    Property SignageName() As String
    ''' <summary>
    ''' The contact is keyed like the customer itself, by a String master id and an Int32 sub id,
    ''' and ContactCustomer exposes it as an ICustomer.
    ''' </summary>
    Property ContactMasterCustomer() As String
    Property ContactSubCustomer() As Int32
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property Points() As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoints
    ReadOnly Property Values() As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerValues
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ContactCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property SpaceCredits() As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredits
    ''' <summary>
    ''' All totals and the credit balance are read-only Decimals, so the contract gives callers no
    ''' way to write them.
    ''' </summary>
    ReadOnly Property TotalSpacePoints() As Decimal
    ReadOnly Property TotalShowPoints() As Decimal
    ReadOnly Property TotalBonusPoints() As Decimal
    ReadOnly Property TotalViolations() As Decimal
    ReadOnly Property TotalPoints() As Decimal
    ReadOnly Property TotalShows() As Decimal
    ReadOnly Property SpaceCreditBalance() As Decimal
    ReadOnly Property Orders() As CALNENIX.API.OrderInfo.IOrderDetails
    ReadOnly Property PriorityValue() As Decimal
    ReadOnly Property AddressDetailInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
  End Interface
End Namespace
