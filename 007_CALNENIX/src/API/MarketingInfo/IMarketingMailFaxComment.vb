Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMailFaxComment classes implement.
  ''' </summary>
  Public Interface IMarketingMailFaxComment
    Inherits CALNENIX.API.Core.IBusinessObject
    Property KeyCode() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property FieldName() As CALNENIX.API.Core.ICode
    Property FieldValue() As String
  End Interface
End Namespace
