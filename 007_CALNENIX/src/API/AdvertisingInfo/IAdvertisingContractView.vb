' A read-only summary of an advertising contract. It covers the advertiser, agency and bill-to
' parties, the effective and expiration dates, status and organization. Only the contract-linking
' fields can be written back.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingContractView classes implement.
  ''' </summary>
  Public Interface IAdvertisingContractView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ContractId() As Long
    ReadOnly Property AdvertiserMasterCustomerId() As String
    ''' <summary>
    ''' Each party is a master/sub customer key pair plus name text, repeated for the advertiser,
    ''' agency and bill-to.
    ''' </summary>
    ReadOnly Property AdvertiserSubCustomerId() As Integer
    ReadOnly Property Advertiserlastfirstname() As String
    ReadOnly Property Advertisername() As String
    ReadOnly Property AgencyMasterCustomerId() As String
    ReadOnly Property AgencySubCustomerId() As Integer
    ReadOnly Property Agencyname() As String
    ReadOnly Property EffectiveDate() As Date
    ReadOnly Property ExpirationDate() As Date
    ''' <summary>
    ''' Status is exposed twice: as an ICode object and as its plain string form.
    ''' </summary>
    ReadOnly Property ContractStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ContractStatusCodeString() As String
    ReadOnly Property BillToMasterCustomerID() As String
    ReadOnly Property BillToSubCustomerId() As Integer
    ReadOnly Property BillToCustomerName() As String
    ''' <summary>
    ''' These three properties are the only settable members on the view, so any relinking of
    ''' contracts goes through them.
    ''' </summary>
    Property CurrentContractId() As Long
    Property LinkedContractId() As Long
    Property PrimaryGroupContractFlag() As Boolean
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
  End Interface
End Namespace
