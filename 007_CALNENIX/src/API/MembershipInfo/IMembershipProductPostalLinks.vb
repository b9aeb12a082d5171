' Declares the typed collection of membership product postal links. It has add, create and remove
' members plus a CreatePostalLink factory.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipProductPostalLinks classes implement.
  ''' </summary>
  Public Interface IMembershipProductPostalLinks
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(Item As CALNENIX.API.MembershipInfo.IMembershipProductPostalLink) As Integer
    Overloads Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipProductPostalLink
    Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipProductPostalLink
    Overloads Sub Remove(Item As CALNENIX.API.MembershipInfo.IMembershipProductPostalLink)
    ''' <summary>
    ''' Takes the ProductId explicitly, then the same country, optional state and optional postal
    ''' range as IMembershipProduct.CreatePostalLink. The optional arguments default to Nothing.
    ''' </summary>
    Function CreatePostalLink(ProductId As Long, CountryCode As String, Optional StateCode As String = Nothing, Optional PostalCodeFrom As String = Nothing, Optional PostalCodeTo As String = Nothing) As CALNENIX.API.MembershipInfo.IMembershipProductPostalLink
  End Interface
End Namespace
