' Typed collection of IMarketingEmailMessage items. Fill takes organization, unit and email
' message code, the same three values each message exposes. Typed Add, AddNew and CreateNew are
' declared, but no Remove.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingEmailMessages classes implement.
  ''' </summary>
  Public Interface IMarketingEmailMessages
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingEmailMessage
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal EmailMessageCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingEmailMessage) As Integer
    Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingEmailMessage
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingEmailMessage
  End Interface
End Namespace
