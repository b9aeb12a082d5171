' Declares one contact on an advertising contract: its id, the owning ContractId, a contact type
' in ICode and String form, name, phone, fax, email, a free-text address, read-only audit stamps
' and a primary-contact flag.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingContractContact classes implement.
  ''' </summary>
  Public Interface IAdvertisingContractContact
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ContractContactId() As Long
    Property ContractId() As Long
    Property ContactTypeCode() As CALNENIX.API.Core.ICode
    Property ContactTypeCodeString() As String
    Property ContactName() As String
    Property ContactPhone() As String
    Property ContactFax() As String
    Property ContactEmailAddress() As String
    ''' <summary>
    ''' Where IAdvertisementContact has ContactComments, this contact instead has a ContactAddress
    ''' string and a PrimaryContactFlag.
    ''' </summary>
    Property ContactAddress() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property PrimaryContactFlag() As Boolean
  End Interface
End Namespace
