' Declares a read-only view joining a household member to a membership order line. It covers
' member and household ids, name, association and membership, cycle and grace dates, line and
' fulfil status, ship customer, order and product keys, the corporate customer and associate
' details. No member has a setter.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderMembershipInfoHouseholdMemberView classes implement.
  ''' </summary>
  Public Interface IOrderMembershipInfoHouseholdMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CustomerHouseholdMemberId() As Long
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property Association() As String
    ReadOnly Property Primaryassociationflag() As Boolean
    ReadOnly Property Membership() As String
    ReadOnly Property InitialBeginDate() As Date
    ReadOnly Property CycleBeginDate() As Date
    ReadOnly Property CycleEndDate() As Date
    ReadOnly Property GraceDate() As Date
    ''' <summary>
    ''' Line and fulfil status each come as an ICode plus a separate description String.
    ''' </summary>
    ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property LineStatusDescr() As String
    ReadOnly Property FulfillStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property FulfillStatusDescr() As String
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderLineNumber() As Integer
    ReadOnly Property OrderDate() As Date
    ReadOnly Property ProductId() As Long
    ReadOnly Property ProductCode() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property PrimaryLevelFlag() As Boolean
    ReadOnly Property CorporateMasterCustomerID() As String
    ReadOnly Property CorporateSubCustomerID() As Integer
    ReadOnly Property CorpName() As String
    ''' <summary>
    ''' AssociateClassCode is a plain String here, unlike the ICode that IOrderMembershipAssociate
    ''' uses for the same name.
    ''' </summary>
    ReadOnly Property AssociateClassCode() As String
    ReadOnly Property RecordTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property DonationFlag() As Boolean
    ReadOnly Property AssociateClassDescr() As String
    ReadOnly Property AssociateStatusDescr() As String
    ReadOnly Property AssociateStatusDate() As Date
    ReadOnly Property IncludeInMemberCountsFlag() As Boolean
    ''' <summary>
    ''' CorporateCustomer returns an ICustomer object, alongside the raw CorporateMasterCustomerID
    ''' and CorporateSubCustomerID values.
    ''' </summary>
    ReadOnly Property CorporateCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CurrencyCode() As String
    ReadOnly Property IsAssociateFlag() As Boolean
  End Interface
End Namespace
