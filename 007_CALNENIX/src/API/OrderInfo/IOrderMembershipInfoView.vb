' Declares a view of one membership order line for a ship customer. It covers association,
' membership, cycle and grace dates, order and product keys, status codes and descriptions, the
' corporate customer, associate details and renewal information. Every member is read-only except
' ProductUrl, RecordTypeCode and RecordTypeDescr.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderMembershipInfoView classes implement.
  ''' </summary>
  Public Interface IOrderMembershipInfoView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property Association() As String
    ReadOnly Property Membership() As String
    ReadOnly Property InitialBeginDate() As Date
    ReadOnly Property CycleBeginDate() As Date
    ReadOnly Property CycleEndDate() As Date
    ReadOnly Property GraceDate() As Date
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property OrderNumber() As String
    ''' <summary>
    ''' OrderLineNumber is a Decimal here, matching the Decimal line number that
    ''' IOrderMembershipInfoViewList.Fill takes; RelatedLineNumber is Decimal as well.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property ProductId() As Long
    ReadOnly Property ProductCode() As String
    ReadOnly Property ParentProduct() As String
    ''' <summary>
    ''' The status codes and OrderDate are Strings in this view, not ICode or Date, so callers that
    ''' compare or order them work on text.
    ''' </summary>
    ReadOnly Property FulfillStatusCode() As String
    ReadOnly Property LineStatusCode() As String
    ReadOnly Property OrderDate() As String
    ReadOnly Property PrimaryLevelFlag() As Boolean
    ReadOnly Property PrimaryAssociationFlag() As Boolean
    ReadOnly Property CorporateMasterCustomerID() As String
    ReadOnly Property CorporateSubCustomerID() As Integer
    ReadOnly Property CurrencyCode() As String
    ''' <summary>
    ''' CorporateCustomer is an ICustomer object, next to the raw corporate master and sub ids above
    ''' it.
    ''' </summary>
    ReadOnly Property CorporateCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AssociateClassCode() As String
    ReadOnly Property FulfillStatusDescr() As String
    ReadOnly Property LineStatusDescr() As String
    ReadOnly Property CorpName() As String
    ''' <summary>
    ''' IsAssociate is a String, while the flags around it are Boolean.
    ''' </summary>
    ReadOnly Property IsAssociate() As String
    ReadOnly Property AssociateClassDescr() As String
    ReadOnly Property AssociateStatusDescr() As String
    ReadOnly Property AssociateStatusDate() As Date
    ReadOnly Property IncludeInMemberCountsFlag() As Boolean
    ReadOnly Property DonationFlag() As Boolean
    Property ProductUrl() As String
    Property RecordTypeCode() As String
    Property RecordTypeDescr() As String
    ReadOnly Property RelatedLineNumber() As Decimal
    ReadOnly Property OriginalOrderNumber() As String
    ReadOnly Property RenewalDateNextOrder() As Date
    ReadOnly Property RenewToCC() As Boolean
    ReadOnly Property ProductRenewableFlag() As Boolean
    ReadOnly Property CustomerCreditCardProfileId() As Long
  End Interface
End Namespace
