' Declares one postal link of a membership product. It holds a product id, a from and to postal
' code range, state and country codes in ICode and String forms, read-only audit fields and the
' linked product.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipProductPostalLink classes implement.
  ''' </summary>
  Public Interface IMembershipProductPostalLink
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MembershipProductPostalLinkId() As Long
    Property ProductId() As Long
    ''' <summary>
    ''' Both ends of the range are Strings, so any comparison between them is text-based.
    ''' </summary>
    Property PostalCodeFrom() As String
    Property PostalCodeTo() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' State and CountryCode each come as an ICode plus a String twin.
    ''' </summary>
    Property State() As CALNENIX.API.Core.ICode
    Property StateString() As String
    Property CountryCode() As CALNENIX.API.Core.ICode
    Property CountryCodeString() As String
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
  End Interface
End Namespace
