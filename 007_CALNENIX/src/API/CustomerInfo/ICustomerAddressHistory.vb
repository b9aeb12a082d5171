' Describes one address change as two parallel sets of settable fields, New* and Old*, each with
' the same nineteen address parts. It also carries read-only audit stamps and a read-only
' formatted rendering of each side. RevertAddressToOldAddress is the only method, and its Boolean
' result is the only outcome its signature reports.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAddressHistory classes implement.
  ''' </summary>
  Public Interface ICustomerAddressHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerAddressHistoryId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property CustomerAddressId() As Long
    ''' <summary>
    ''' This unprefixed AddressTypeCode is separate from NewAddressTypeCode and OldAddressTypeCode,
    ''' so the three can hold different codes.
    ''' </summary>
    Property AddressTypeCode() As CALNENIX.API.Core.ICode
    Property NewAddress1() As String
    Property NewAddress2() As String
    Property NewAddress3() As String
    Property NewAddress4() As String
    Property NewCity() As String
    Property NewState() As String
    Property NewPostalCode() As String
    Property NewMailStop() As String
    Property NewCountryCode() As String
    Property NewCountryDescription() As String
    Property NewCounty() As String
    Property NewAddressTypeCode() As CALNENIX.API.Core.ICode
    Property NewAddressStatusCode() As CALNENIX.API.Core.ICode
    Property NewAddressLabel() As String
    Property NewLabelName() As String
    Property NewCompanyName() As String
    Property NewAttentionLine() As String
    Property NewPersonalLine() As String
    Property NewJobTitle() As String
    Property OldAddress1() As String
    Property OldAddress2() As String
    Property OldAddress3() As String
    Property OldAddress4() As String
    Property OldCity() As String
    Property OldState() As String
    Property OldPostalCode() As String
    Property OldMailStop() As String
    Property OldCountryCode() As String
    Property OldCountryDescription() As String
    Property OldCounty() As String
    Property OldAddressTypeCode() As CALNENIX.API.Core.ICode
    Property OldAddressStatusCode() As CALNENIX.API.Core.ICode
    Property OldAddressLabel() As String
    Property OldLabelName() As String
    Property OldCompanyName() As String
    Property OldAttentionLine() As String
    ''' <summary>
    ''' Counterpart of NewPersonalLine in the Old* set.
    ''' </summary>
    Property OldPesonalLine() As String
    Property OldJobTitle() As String
    ''' <summary>
    ''' AddedBy through ConcurrencyId have getters only, so this interface gives callers no way to
    ''' set them.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ''' <summary>
    ''' DateTime is a value type and cannot be Nothing, so an implementation must return some date
    ''' even when none was recorded.
    ''' </summary>
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ApplicationEventDetails() As CALNENIX.API.ApplicationInfo.IApplicationEventDetails
    ''' <summary>
    ''' Read-only on both sides; callers change the address through the individual New* and Old*
    ''' properties.
    ''' </summary>
    ReadOnly Property NewFormattedAddress() As String
    ReadOnly Property OldFormattedAddress() As String
    Function RevertAddressToOldAddress() As Boolean
  End Interface
End Namespace
