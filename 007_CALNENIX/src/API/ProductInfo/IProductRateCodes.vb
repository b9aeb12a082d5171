' Declares a typed collection of IProductRateCode rows, filled by product id, rate structure and
' rate code. The GetRate overloads return one rate code, and the AddRateCode overloads return a
' new one, either with or without a structure and code. GetRateWithRIAuditType takes a rate
' structure and returns a rate code. GetDefaultUnits takes a rate code and returns a Long.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductRateCodes classes implement.
  ''' </summary>
  Public Interface IProductRateCodes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductRateCode
    Overloads Sub Fill(ByVal ProductId As Long, ByVal RateStructure As String, ByVal RateCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductRateCode) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductRateCode
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductRateCode
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductRateCode)
    ''' <summary>
    ''' Only the zero- and one-structure forms accept IsWebDefault, which defaults to False. As a
    ''' result, GetRate("S", True) binds to the one-structure form, while GetRate("S", "R") binds to
    ''' the structure-and-code form.
    ''' </summary>
    Overloads Function GetRate(Optional ByVal IsWebDefault As Boolean = False) As CALNENIX.API.ProductInfo.IProductRateCode
    Overloads Function GetRate(ByVal RateStructure As String, Optional ByVal IsWebDefault As Boolean = False) As CALNENIX.API.ProductInfo.IProductRateCode
    Overloads Function GetRate(ByVal RateStructure As String, ByVal RateCode As String) As CALNENIX.API.ProductInfo.IProductRateCode
    Overloads Function AddRateCode(ByVal RateStructure As String, ByVal RateCode As String) As CALNENIX.API.ProductInfo.IProductRateCode
    Overloads Function AddRateCode() As CALNENIX.API.ProductInfo.IProductRateCode
    Sub SetPropertiesToReadOnly()
    Function GetRateWithRIAuditType(ByVal RateStructure As String) As CALNENIX.API.ProductInfo.IProductRateCode
    Function GetDefaultUnits(ByVal oRateCode As CALNENIX.API.ProductInfo.IProductRateCode) As Long
  End Interface
End Namespace
