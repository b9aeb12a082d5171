' Declares how one customer uses one address. It holds the customer key as a master String and sub
' Int32, the Int64 CustomerAddressId, an address type and priority, label lines, usage flags,
' status and seasonal dates. Read-only links reach the address, the customer, the attention and
' company customers, and address histories for the customer and for orders. Methods link and
' delink addresses, make one primary or bad, mark it for deletion, log changes, rebuild the
' formatted detail and apply required and maximum-length rules.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAddressDetail classes implement.
  ''' </summary>
  Public Interface ICustomerAddressDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Int32
    Property CustomerAddressId() As Int64
    Property AddressTypeCode() As CALNENIX.API.Core.ICode
    Property AddressTypeCodeString() As String
    ''' <summary>
    ''' PrioritySeq is an Int32 and DirectoryPriority an Int64, two separate orderings in this
    ''' contract.
    ''' </summary>
    Property PrioritySeq() As Int32
    Property LabelName() As String
    Property CompanyName() As String
    Property AttentionLine() As String
    Property PersonalLine() As String
    Property JobTitle() As String
    Property MailStop() As String
    Property FormattedDetail() As String
    ''' <summary>
    ''' APFlag, ShipToFlag, BillToFlag, DirectoryFlag and ConfidentialFlag are independent settable
    ''' Booleans, so one detail can carry several at once.
    ''' </summary>
    Property APFlag() As Boolean
    Property ShipToFlag() As Boolean
    Property BillToFlag() As Boolean
    Property DirectoryFlag() As Boolean
    Property ConfidentialFlag() As Boolean
    Property DirectoryPriority() As Int64
    Property AddressStatusCode() As CALNENIX.API.Core.ICode
    Property AddressStatusCodeString() As String
    Property AddressStatusChangeDate() As DateTime
    Property RecurFlag() As Boolean
    Property SeasonalStartDate() As DateTime
    Property SeasonalEndDate() As DateTime
    Property OneTimeUseFlag() As Boolean
    Property OneTimeUseOrderNumber() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property Histories() As CALNENIX.API.CustomerInfo.ICustomerAddressHistories
    ReadOnly Property OrderAddressHistories() As CALNENIX.API.OrderInfo.IOrderAddressHistories
    ReadOnly Property Address() As CALNENIX.API.CustomerInfo.ICustomerAddress
    ''' <summary>
    ''' The attention and company customers each have a master String and sub Integer pair, plus a
    ''' read-only ICustomer in AttentionCustomer and CompanyCustomer.
    ''' </summary>
    Property AttentionMasterCustomer() As String
    Property AttentionSubCustomer() As Integer
    Property CompanyMasterCustomer() As String
    Property CompanySubCustomer() As Integer
    ReadOnly Property AttentionCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    Property CreateCorporateRelationshipFlag() As Boolean
    ReadOnly Property CustomerInformation() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AddressLabel() As String
    ReadOnly Property IsAddressLinked() As Boolean
    ReadOnly Property CompanyCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AddressLabelWithHTMLLineBrakes() As String
    Property ManualBadStatusFlag() As Boolean
    ReadOnly Property AddressLabelWithoutAddressTypeCode() As String
    Property WebMobileDirectory() As Boolean
    ReadOnly Property AddressTypeCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property AddressLabelWithoutAddressTypeCodeAndStreet() As String
    ReadOnly Property AddressLabelWithAddressID() As String
    ''' <summary>
    ''' LinkAddress takes the target customer key, a RecordType String, the label name, the status
    ''' and the Long id of the address to link, and returns a Boolean. The status is passed as a
    ''' String even though AddressStatusCode is an ICode here.
    ''' </summary>
    Function LinkAddress(ByVal MasterCustomerID As String, ByVal SubCustomerID As Integer, ByVal RecordType As String, ByVal LabelName As String, ByVal AddressStatusCode As String, ByVal CusAddressID As Long) As Boolean
    ''' <summary>
    ''' BuildFormattedDetail takes no arguments and returns nothing, while FormattedDetail above is
    ''' itself settable.
    ''' </summary>
    Sub BuildFormattedDetail()
    Function DelinkAddress() As Boolean
    Sub LogAddressChangeInformation()
    Function MakeAddressPrimary() As Boolean
    Function MakeAddressBad() As Boolean
    ''' <summary>
    ''' SetAddressDeletionMark takes the mark as a Boolean, so it can both set and clear it, and
    ''' IsAddressMarkedForDeletion reads it back.
    ''' </summary>
    Sub SetAddressDeletionMark(ByVal MarkForDeletion As Boolean)
    Function IsAddressMarkedForDeletion() As Boolean
    ''' <summary>
    ''' ImposeRequiredAndMaxLength takes no arguments. ICustomerAddressDetailStructure carries the
    ''' RequiredFlag and MaxLength values for each RecordType and FieldName.
    ''' </summary>
    Sub ImposeRequiredAndMaxLength()
  End Interface
End Namespace
