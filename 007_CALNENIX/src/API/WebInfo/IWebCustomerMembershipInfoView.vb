' Describes one membership order line for a customer. It joins the customer's identity, contact,
' company and address fields with the order date, the order and line numbers, the fulfillment
' status, the membership cycle and grace dates, and the product. The order number and line number
' are the values that IWebCustomerMembershipInfoViewList.Fill takes.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebCustomerMembershipInfoView classes implement.
  ''' </summary>
  Public Interface IWebCustomerMembershipInfoView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property LabelName() As String
    ReadOnly Property SearchName() As String
    ReadOnly Property PrimaryPhone() As String
    ReadOnly Property PrimaryFax() As String
    ReadOnly Property PrimaryEmailAddress() As String
    ReadOnly Property PublishPrimaryEmailFlag() As Boolean
    ReadOnly Property AllowEmailFlag() As Boolean
    ReadOnly Property CompanyName() As String
    ReadOnly Property Address1() As String
    ReadOnly Property Address2() As String
    ReadOnly Property Address3() As String
    ReadOnly Property Address4() As String
    ReadOnly Property City() As String
    ReadOnly Property State() As String
    ReadOnly Property PostalCode() As String
    ReadOnly Property FormattedAddress() As String
    ReadOnly Property OrderDate() As Date
    ReadOnly Property OrderNumber() As String
    ''' <summary>
    ''' OrderLineNumber is Decimal, matching the Fill parameter and the subscription view.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property FulfillStatusCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' InitialBeginDate, CycleBeginDate, CycleEndDate and GraceDate are Date, a value type, so none
    ''' of them can return Nothing.
    ''' </summary>
    ReadOnly Property InitialBeginDate() As Date
    ReadOnly Property CycleBeginDate() As Date
    ReadOnly Property CycleEndDate() As Date
    ReadOnly Property GraceDate() As Date
    ReadOnly Property ShortName() As String
    ReadOnly Property ProductId() As Long
    ReadOnly Property Level1() As String
    ''' <summary>
    ''' CountryCode is the only member with a setter; everything else is read-only.
    ''' </summary>
    Property CountryCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
