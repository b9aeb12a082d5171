' Contract for one constituent role a customer holds within an organization and organization unit.
' It gives the role code in ICode and String form, a primary flag, a date range, a display order
' and read-only audit data.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerConstituentRole classes implement.
  ''' </summary>
  Public Interface ICustomerConstituentRole
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerConstituentRoleId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property ConstituentRoleCode() As CALNENIX.API.Core.ICode
    Property ConstituentRoleCodeString() As String
    Property PrimaryFlag() As Boolean
    ''' <summary>
    ''' BeginDate and EndDate are settable, but ActiveFlag below is read-only, so callers cannot set
    ''' the active state directly.
    ''' </summary>
    Property BeginDate() As Date
    Property EndDate() As Date
    ReadOnly Property ActiveFlag() As Boolean
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' Settable Integer used for ordering; no range is imposed here.
    ''' </summary>
    Property DisplayOrder() As Integer
  End Interface
End Namespace
