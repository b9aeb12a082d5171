' Declares one customer opt-in record for an option type and product id. It records whether the
' customer is opted in, the opt-in, expiry and opt-out dates, an opt-out reason, and the
' communication, address and delivery choices. Related objects are read-only: the customer,
' membership subscriptions, the marketing option view and the customer address.
' IsPreferredCommunicationMethodValid takes a candidate method string and returns a Boolean.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerOptIn classes implement.
  ''' </summary>
  Public Interface ICustomerOptIn
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerOptInId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' Code fields here come as ICode plus String pairs, and both members are settable, so either
    ''' form can be written.
    ''' </summary>
    Property OptionTypeCode() As CALNENIX.API.Core.ICode
    Property OptionTypeCodeString() As String
    Property ProductId() As Long
    Property OptionDescription() As String
    Property OptedInFlag() As Boolean
    Property OptedInDate() As Date
    Property OptInExpirationDate() As Date
    Property OptedOutDate() As Date
    Property OptOutReasonCode() As CALNENIX.API.Core.ICode
    Property OptOutReasonCodeString() As String
    Property CommunicationChoiceCode() As CALNENIX.API.Core.ICode
    Property CommunicationChoiceCodeString() As String
    Property EmailFaxUseCode() As CALNENIX.API.Core.ICode
    Property EmailFaxUseCodeString() As String
    Property PreferredCommunicatinSeq() As Long
    Property AddressUseCode() As CALNENIX.API.Core.ICode
    Property AddressUseCodeString() As String
    Property PreferredAddressId() As Long
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property OrderMbrSubscriptions() As CALNENIX.API.OrderInfo.IOrderMembershipSubscriptions
    ReadOnly Property MarketingOptInOptionsView() As CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView
    ReadOnly Property CustomerAddress() As CALNENIX.API.CustomerInfo.ICustomerAddress
    Property PreferredCommunicationMethodCode() As String
    Function IsPreferredCommunicationMethodValid(PreferredCommMethod As String) As Boolean
    Property DeliveryMethodCode() As String
    ''' <summary>
    ''' DeliveryMethodCodeList is a read-only ICodeList beside the settable DeliveryMethodCode
    ''' string.
    ''' </summary>
    ReadOnly Property DeliveryMethodCodeList() As CALNENIX.API.Core.ICodeList
    Property PreferredAddressTypeCode() As String
    Property OptionShortName() As CALNENIX.API.Core.ICode
    Property OptionShortNameString() As String
    Property OptionShortSubName() As CALNENIX.API.Core.ICode
    Property OptionShortSubNameString() As String
  End Interface
End Namespace
