' Contract for a subsystem record built on IBusinessObject, with a subsystem key and name and
' read-only audit stamps. It holds active, financial, product and sales-communication flags, a
' license key string and an integer pay priority. Its read-only members reach into other API
' areas, returning parameter, type, general ledger account, metadata link table, rate structure,
' security application and interface parameter comment collections. Each of these collections is
' typed by an interface from its own namespace, so this contract ties ApplicationInfo to
' GeneralLedgerInfo, MetaDataInfo, ProductInfo and SecurityInfo.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSubsystem classes implement.
  ''' </summary>
  Public Interface IApplicationSubsystem
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Subsystem() As String
    Property SubsystemName() As String
    Property ActiveFlag() As Boolean
    Property LicenseKey() As String
    Property FinancialFlag() As Boolean
    Property ProductFlag() As Boolean
    Property PayPriority() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Parameters() As CALNENIX.API.ApplicationInfo.IApplicationParameters
    ReadOnly Property Types() As CALNENIX.API.ApplicationInfo.IApplicationTypes
    ReadOnly Property GLARAccountPairs() As CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs
    ReadOnly Property GLProductAccountDefaults() As CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefaults
    ReadOnly Property GLRevenueAccountPairs() As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs
    ReadOnly Property MetadataLinktables() As CALNENIX.API.MetaDataInfo.IMetadataLinktables
    ReadOnly Property RateStructureDefaultRates() As CALNENIX.API.ProductInfo.IRateStructureDefaultRates
    ReadOnly Property SecurityApplications() As CALNENIX.API.SecurityInfo.ISecurityApplications
    Property SalesCommunicationEnabledFlag() As Boolean
    ReadOnly Property InterfaceParameterCommentes() As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterCommentes
  End Interface
End Namespace
