' Contract for one row of segment product data. It holds the customer's identity, contact, job and
' address fields, an order date, a product short name, and the segment rule with two qualifiers.
' CustomerId, CountryCode and Rank are settable; the rest are read-only.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebSegProductOthersInfoView classes implement.
  ''' </summary>
  Public Interface IWebSegProductOthersInfoView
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
    ReadOnly Property AllowEmailFlag() As Boolean
    ReadOnly Property PublishPrimaryEmailFlag() As Boolean
    ReadOnly Property CompanyName() As String
    ReadOnly Property JobTitle() As String
    ReadOnly Property Address1() As String
    ReadOnly Property Address2() As String
    ReadOnly Property Address3() As String
    ReadOnly Property Address4() As String
    ReadOnly Property City() As String
    ReadOnly Property State() As String
    ReadOnly Property PostalCode() As String
    ReadOnly Property FormattedAddress() As String
    ReadOnly Property OrderDate() As Date
    ReadOnly Property ShortName() As String
    ReadOnly Property SegmentRuleCode() As String
    ReadOnly Property SegmentQualifier1() As String
    ReadOnly Property SegmentQualifier2() As String
    ReadOnly Property SegmentDescription() As String
    Property CustomerId() As String
    ''' <summary>
    ''' CountryCode is settable only as an ICode; this view has no String form of the country code,
    ''' as the membership view does.
    ''' </summary>
    Property CountryCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Rank is a writable String, so "10" orders before "9" in any text comparison.
    ''' </summary>
    Property Rank() As String
  End Interface
End Namespace
