' Typed collection contract for IOrderShippingAccount rows, with a shadowing indexer, a Fill keyed
' by five values and typed Add, AddNew, CreateNew and Remove members.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderShippingAccounts classes implement.
  ''' </summary>
  Public Interface IOrderShippingAccounts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderShippingAccount
    ''' <summary>
    ''' Fill's parameters match the item properties of the same names, except that ShipViaCode is
    ''' passed as a String while the item exposes it as ICode. EffectiveEndDate and IncomeAccount
    ''' are not parameters.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ShipViaCode As String, ByVal CountryCode As String, ByVal EffectiveBeginDate As Date)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderShippingAccount) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderShippingAccount
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderShippingAccount
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderShippingAccount)
  End Interface
End Namespace
