' Describes a contact attached to a procurement through FundRaisingProcurementId. It names a
' customer by master and sub id, an address by id and type, and holds a phone, an email, a display
' name and a credit id. ContactConstituentInfo and ContactAddressDetail return the customer and
' address objects.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProcurementContact classes implement.
  ''' </summary>
  Public Interface IFundRaisingProcurementContact
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingProcurementId() As Long
    Property FundRaisingProcurementContactId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property ContactTypeCode() As CALNENIX.API.Core.ICode
    Property ContactTypeCodeString() As String
    ''' <summary>
    ''' A Long address id, with the address type given both as an ICode and as a String below.
    ''' </summary>
    Property CustomerAddressId() As Long
    Property CustomerAddressTypeCode() As CALNENIX.API.Core.ICode
    Property CustomerAddressTypeCodeString() As String
    Property PrimaryPhone() As String
    Property PrimaryEmailAddress() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ContactConstituentInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ContactAddressDetail() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    Property ListDonorAs() As String
    Property FundRaisingCreditId() As Long
  End Interface
End Namespace
