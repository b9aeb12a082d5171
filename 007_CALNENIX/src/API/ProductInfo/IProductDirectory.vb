' Describes a product directory entry made of two typed search terms and a description, with a
' read-only ProductListing of web product views.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductDirectory classes implement.
  ''' </summary>
  Public Interface IProductDirectory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductDirectoryId() As Long
    ''' <summary>
    ''' Each search term carries its type as an ICode and as a String beside the term text.
    ''' </summary>
    Property SearchTerm1typeCode() As CALNENIX.API.Core.ICode
    Property SearchTerm1typeCodeString() As String
    Property SearchTerm1() As String
    Property SearchTerm2typeCode() As CALNENIX.API.Core.ICode
    Property SearchTerm2typeCodeString() As String
    Property SearchTerm2() As String
    Property Description() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ''' <summary>
    ''' ConcurrencyId is a Decimal here, whereas the sibling product interfaces use Long or Int64.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As Decimal
    ReadOnly Property ProductListing() As CALNENIX.API.WebInfo.ICalmedorWebProductViewList
  End Interface
End Namespace
