' Typed collection contract for fax comments. It has the usual typed Item, Add, AddNew, CreateNew
' and Remove, plus a Fill overload keyed by organization, unit, key code and field name.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMailFaxComments classes implement.
  ''' </summary>
  Public Interface IMarketingMailFaxComments
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingMailFaxComment
    ''' <summary>
    ''' FieldName is a String here, while IMarketingMailFaxComment.FieldName is an ICode, so callers
    ''' pass the text form.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal KeyCode As String, ByVal FieldName As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMailFaxComment) As Integer
    Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingMailFaxComment
    Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingMailFaxComment
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMailFaxComment)
  End Interface
End Namespace
