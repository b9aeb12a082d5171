' Defines the settable fields of one record that ties an organization unit and a web donation type
' to a product, and to a fundraising event master and detail, all through Long ids.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingGenericProductMap classes implement.
  ''' </summary>
  Public Interface IFundRaisingGenericProductMap
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingGenericProductMapId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' Typed only as an ICode with no String twin, unlike most code fields in this namespace.
    ''' </summary>
    Property WebDonationTypeCode() As CALNENIX.API.Core.ICode
    Property PrimarySearchGroup() As String
    Property ProductId() As Long
    Property FundRaisingEventMasterId() As Long
    Property FundRaisingEventDetailId() As Long
    Property DefaultFlag() As Boolean
  End Interface
End Namespace
