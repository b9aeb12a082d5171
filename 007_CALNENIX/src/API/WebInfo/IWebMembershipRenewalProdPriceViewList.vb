' Typed collection of price options, with a Shadows indexer and typed Add, AddNew, CreateNew and
' Remove. Fill is keyed on product, rate structure and rate code, and SelectedPrice is read as a
' String.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipRenewalProdPriceViewList classes implement.
  ''' </summary>
  Public Interface IWebMembershipRenewalProdPriceViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView
    ''' <summary>
    ''' Int64 is the same type as Long, so ProductId values from the element views pass in without
    ''' conversion.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductId As Int64, ByVal RateStructure As String, ByVal RateCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView
    Function CreateNew() As CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView)
    ReadOnly Property SelectedPrice() As String
  End Interface
End Namespace
