' Summary view of one membership renewal order: organization and order keys, bill-to and ship-to
' customer ids, product and rate data, cycle begin and end dates and an order total. Details
' exposes the order's lines, and AlternateMemberships exposes the alternative products. Only
' ProductId, AlternateMembershipLookup and ShortName can be set. ChangeOrder, the one method,
' takes the selected products as an untyped Array and returns IOrderMasters.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipRenewalOrderView classes implement.
  ''' </summary>
  Public Interface IWebMembershipRenewalOrderView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property OrderNumber() As String
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property Details() As CALNENIX.API.WebInfo.IWebMembershipRenewalOrderDetailViewList
    ''' <summary>
    ''' ProductId is Integer here but Long in the detail and alternative views, so assigning from
    ''' those narrows and overflows above Integer.MaxValue.
    ''' </summary>
    Property ProductId() As Integer
    ReadOnly Property Description() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property MemberGroup() As CALNENIX.API.Core.ICode
    ReadOnly Property MemberGroupString() As String
    ReadOnly Property RateStructure() As CALNENIX.API.Core.ICode
    ReadOnly Property RateStructureString() As String
    ReadOnly Property RateCode() As CALNENIX.API.Core.ICode
    ReadOnly Property RateCodeString() As String
    ReadOnly Property CurrencyCode() As String
    ReadOnly Property BillMasterCustomerId() As String
    ReadOnly Property BillSubCustomerId() As Integer
    ReadOnly Property ProductCode() As String
    ReadOnly Property AlternateMemberships() As CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltViewList
    Property AlternateMembershipLookup() As CALNENIX.API.Core.ICode
    ReadOnly Property UserDefinedField1() As String
    ReadOnly Property UserDefinedField2() As String
    ReadOnly Property UserDefinedField3() As String
    ReadOnly Property UserDefinedField4() As String
    ReadOnly Property UserDefinedField5() As String
    ReadOnly Property QualifiedRateStructures() As ArrayList
    ''' <summary>
    ''' OrderTotal is a String rather than a Decimal, so arithmetic on it needs a parse first.
    ''' </summary>
    ReadOnly Property OrderTotal() As String
    ReadOnly Property ShipLabelName() As String
    ReadOnly Property CycleBeginDate() As Date
    ReadOnly Property CycleEndDate() As Date
    Property ShortName() As String
    Function ChangeOrder(ByVal SelectedProducts As Array) As CALNENIX.API.OrderInfo.IOrderMasters
  End Interface
End Namespace
