' One price option for a membership product. It joins product identity with a rate structure and a
' rate code, and gives Price and YourPrice as Decimals and as formatted Strings. It also carries
' benefit data and three sub-product lists: Chapters, SIGs and Donations. IsSelected is the only
' settable property. The two Set methods each take a key list and return a Boolean.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipRenewalProdPriceView classes implement.
  ''' </summary>
  Public Interface IWebMembershipRenewalProdPriceView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ProductId() As Long
    ReadOnly Property RateStructure() As CALNENIX.API.Core.ICode
    ReadOnly Property RateCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CurrencyCode() As String
    ReadOnly Property Price() As Decimal
    Property IsSelected() As Boolean
    ReadOnly Property YourPrice() As Decimal
    ReadOnly Property YourPriceFormatted() As String
    ReadOnly Property PriceFormatted() As String
    ReadOnly Property BenefitSummary() As String
    ReadOnly Property BenefitInfo() As CALNENIX.API.MembershipInfo.IMembershipRateSubscriptions
    ReadOnly Property UserDefinedField1() As String
    ReadOnly Property UserDefinedField2() As String
    ReadOnly Property UserDefinedField3() As String
    ReadOnly Property UserDefinedField4() As String
    ReadOnly Property UserDefinedField5() As String
    ReadOnly Property ShortName() As String
    ReadOnly Property ProductCode() As String
    ReadOnly Property ParentProduct() As String
    ''' <summary>
    ''' Chapters, SIGs and Donations all have the type IWebMembershipRenewalSubProductViewList, so
    ''' one routine can walk any of them.
    ''' </summary>
    ReadOnly Property Chapters() As CALNENIX.API.WebInfo.IWebMembershipRenewalSubProductViewList
    ReadOnly Property SIGs() As CALNENIX.API.WebInfo.IWebMembershipRenewalSubProductViewList
    ReadOnly Property Donations() As CALNENIX.API.WebInfo.IWebMembershipRenewalSubProductViewList
    ReadOnly Property DefaultForWebFlag() As Boolean
    ReadOnly Property FormattedRateCodePrice() As String
    ReadOnly Property HasChapters() As Boolean
    ReadOnly Property HasSIGs() As Boolean
    ReadOnly Property HasDonations() As Boolean
    ReadOnly Property HasChaptersAndSIGs() As Boolean
    ''' <summary>
    ''' A parameter with no passing modifier defaults to ByVal. These methods can therefore change
    ''' the ArrayList's contents but cannot replace the caller's reference.
    ''' </summary>
    Function SetSubProductSelections(arrSelectedKeys As ArrayList) As Boolean
    Function SetDonationSelections(arrSelectedKeys As ArrayList) As Boolean
    ReadOnly Property RateCodeString() As String
    ReadOnly Property RateStructureString() As String
  End Interface
End Namespace
