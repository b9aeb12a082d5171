' Declares the typed collection of ICustomerPostalMap items, with typed indexing, add, create and
' remove on top of the base collection.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerPostalMaps classes implement.
  ''' </summary>
  Public Interface ICustomerPostalMaps
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerPostalMap
    ''' <summary>
    ''' Fill takes the country code as a plain String, while each item exposes CountryCode as an
    ''' ICode, so callers pass the code value rather than an ICode object.
    ''' </summary>
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal CountryCode As String, ByVal PostalCode As String, ByVal PrimarySearchGroup As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerPostalMap) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerPostalMap
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerPostalMap
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerPostalMap)
  End Interface
End Namespace
