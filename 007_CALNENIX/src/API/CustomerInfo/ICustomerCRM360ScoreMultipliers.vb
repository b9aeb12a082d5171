' Typed collection of ICustomerCRM360ScoreMultiplier items; the element interface declares no
' members of its own, so items expose only what IBusinessObject provides.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCRM360ScoreMultipliers classes implement.
  ''' </summary>
  Public Interface ICustomerCRM360ScoreMultipliers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier
    ''' <summary>
    ''' Fill takes a String identifier, unlike the Long ids taken by the single-key Fill methods of
    ''' the address, audit-history and bank-account collections.
    ''' </summary>
    Overloads Sub Fill(ByVal CustomerCRM360ScoreMultiplierId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier)
  End Interface
End Namespace
