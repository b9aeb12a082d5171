' Declares a read-only view of one batch, identified by organization, organization unit and batch,
' with its status, dates, editing operator and group, and the detail rows beneath it.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderMasterAsyncBatchView classes implement.
  ''' </summary>
  Public Interface IOrderMasterAsyncBatchView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property Batch() As String
    ''' <summary>
    ''' Status, operator and group each appear twice: once as an ICode object and once as a plain
    ''' String property.
    ''' </summary>
    ReadOnly Property BatchStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property BatchStatusCodeString() As String
    ReadOnly Property BatchDate() As Date
    ReadOnly Property PostDate() As Date
    ReadOnly Property CCSettledFlag() As Boolean
    ReadOnly Property Comments() As String
    ReadOnly Property EditingOperator() As CALNENIX.API.Core.ICode
    ReadOnly Property EditingOperatorString() As String
    ReadOnly Property EditingUserGroup() As CALNENIX.API.Core.ICode
    ReadOnly Property EditingUserGroupString() As String
    ReadOnly Property OrderMasterAsyncDetailsViewList() As CALNENIX.API.OrderInfo.IOrderMasterAsyncDetailsViewList
  End Interface
End Namespace
