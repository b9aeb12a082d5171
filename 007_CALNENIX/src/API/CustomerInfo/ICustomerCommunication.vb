' Contract for one customer communication record, keyed by MasterCustomerId and SubCustomerId. It
' exposes settable contact fields, read-only audit and concurrency values, and linked objects:
' CommHistories, CountryInfo, CommTypeCodeInfo and CustomerInfo. Checks are offered as calls
' rather than properties (GetPhoneStructureMask, IsPhoneFormatValid, IsRecordDuplicate), so a
' caller must invoke them explicitly before relying on the record.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCommunication classes implement.
  ''' </summary>
  Public Interface ICustomerCommunication
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' Typed as ICode, not String; CommTypeCodeString at the end of the interface carries the same
    ''' kind of value as plain text, and nothing here ties the two together.
    ''' </summary>
    Property CommTypeCode() As CALNENIX.API.Core.ICode
    Property CommLocationCode() As CALNENIX.API.Core.ICode
    Property PrimaryFlag() As Boolean
    Property ActiveFlag() As Boolean
    Property FormattedPhoneAddress() As String
    Property PhoneCountryCode() As String
    Property PhoneAreaCode() As String
    Property PhoneNumber() As String
    Property PhoneExtension() As String
    Property Comments() As String
    Property SearchPhoneAddress() As String
    Property CountryCode() As String
    Property PublishFlag() As Boolean
    ''' <summary>
    ''' The audit fields and ConcurrencyId have no setter in this interface, so callers can read
    ''' them but cannot change them.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Each communication carries its own history collection, typed as the
    ''' ICustomerCommunicationHistories contract.
    ''' </summary>
    ReadOnly Property CommHistories() As CALNENIX.API.CustomerInfo.ICustomerCommunicationHistories
    ReadOnly Property IsPhoneRecord() As Boolean
    ReadOnly Property IsWebRecord() As Boolean
    ReadOnly Property CountryInfo() As CALNENIX.API.ApplicationInfo.IApplicationCountry
    Property InputPhoneNumber() As String
    Property DoNotCallFlag() As Boolean
    Property DoNotCallDate() As Date
    ReadOnly Property DoNotCallDateString() As String
    Property IsCommunicationValidated() As Boolean
    ReadOnly Property OutlookCode() As String
    Property UseForDigitalSubscriptionFlag() As Boolean
    ReadOnly Property CommTypeCodeInfo() As CALNENIX.API.ApplicationInfo.IApplicationCode
    Property WebMobileDirectory() As Boolean
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property WebUserIdChanged() As Boolean
    Function GetPhoneStructureMask() As String
    ''' <summary>
    ''' The field is named by a string argument rather than by one method per phone field; the
    ''' Boolean result is the only outcome reported.
    ''' </summary>
    Function IsPhoneFormatValid(PhoneFieldName As String, FieldValue As String) As Boolean
    Function IsRecordDuplicate() As Boolean
    Property CommTypeCodeString() As String
  End Interface
End Namespace
