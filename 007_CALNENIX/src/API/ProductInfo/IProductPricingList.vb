' Declares a typed collection of IProductPricing rows. Fill takes the five key values of a price
' row, and the GetPrice overloads each return one IProductPricing chosen by some mix of rate
' structure, rate code, date and currency. The default rate structure, rate code and currency are
' exposed as read-only strings. CreateNewPrice returns a new IProductPricing from zero, one or two
' arguments. GetMemberPrice returns a price with or without a currency argument.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductPricingList classes implement.
  ''' </summary>
  Public Interface IProductPricingList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductPricing
    ''' <summary>
    ''' Fill takes the rate structure, rate code and currency as Strings, even though
    ''' IProductPricing exposes them as ICode values with String twins.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductId As Long, ByVal RateStructure As String, ByVal RateCode As String, ByVal CurrencyCode As String, ByVal PriceBeginDate As DateTime)
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductPricing) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductPricing
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductPricing
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductPricing)
    ReadOnly Property DefaultRateStructure() As String
    ReadOnly Property DefaultRateCode() As String
    ReadOnly Property DefaultCurrency() As String
    ''' <summary>
    ''' The overloads resolve by the type of the first arguments. GetPrice(someDate) binds to the
    ''' Date-first form. GetPrice("S", someDate, "C") binds to the RateStructure, PriceDate,
    ''' CurrencyCode form. GetPrice("S", "R", someDate) binds to the rate-code form because its
    ''' second argument is a String. An ArrayList first argument binds to the several-structures
    ''' form. When called through this interface, omitted optional values take the defaults declared
    ''' here: Nothing for the currency and False for the web switch.
    ''' </summary>
    Overloads Function GetPrice(Optional ByVal IsWebDefault As Boolean = False) As CALNENIX.API.ProductInfo.IProductPricing
    Overloads Function GetPrice(ByVal RateStructure As String, ByVal PriceDate As Date, Optional ByVal CurrencyCode As String = Nothing, Optional ByVal IsWebDefault As Boolean = False) As CALNENIX.API.ProductInfo.IProductPricing
    ''' <summary>
    ''' In this overload the web-default parameter is spelled IsWeDefault, so named-argument calls
    ''' must use that exact name.
    ''' </summary>
    Overloads Function GetPrice(ByVal RateStructure As String, ByVal RateCode As String, ByVal PriceDate As Date, Optional ByVal Currency As String = Nothing, Optional ByVal IsWeDefault As Boolean = False) As CALNENIX.API.ProductInfo.IProductPricing
    Overloads Function GetPrice(ByVal PriceDate As Date, Optional ByVal Currency As String = Nothing, Optional ByVal IsWebDefault As Boolean = False) As CALNENIX.API.ProductInfo.IProductPricing
    Overloads Function GetPrice(ByVal RateStructures As ArrayList, ByVal PriceDate As Date, Optional ByVal Currency As String = Nothing, Optional ByVal IsWebDefault As Boolean = False) As CALNENIX.API.ProductInfo.IProductPricing
    Overloads Function CreateNewPrice(ByVal PriceBeginDate As Date) As CALNENIX.API.ProductInfo.IProductPricing
    Overloads Function CreateNewPrice(ByVal PriceCurrency As String, ByVal PriceBeginDate As Date) As CALNENIX.API.ProductInfo.IProductPricing
    Overloads Function CreateNewPrice() As CALNENIX.API.ProductInfo.IProductPricing
    Sub SetPropertiesToReadOnly()
    Overloads Function GetMemberPrice(Optional ByVal IsForWeb As Boolean = False) As CALNENIX.API.ProductInfo.IProductPricing
    Overloads Function GetMemberPrice(ByVal Currency As String, Optional ByVal IsForWeb As Boolean = False) As CALNENIX.API.ProductInfo.IProductPricing
    Sub SetRateCardYearCodes()
    ''' <summary>
    ''' GetBeginDate takes the same three code strings as Fill, plus an availability date and a Guid
    ''' string, and returns a Date.
    ''' </summary>
    Function GetBeginDate(RateStructure As String, RateCode As String, CurrencyCode As String, ProductAvailableDate As Date, Guid As String) As Date
  End Interface
End Namespace
