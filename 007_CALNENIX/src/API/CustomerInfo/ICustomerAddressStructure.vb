' Contract for one address-layout field entry: a country code and field name with caption, line
' number, position, delimiter, maximum length, and screen, label, required and active flags, all
' settable, plus read-only audit stamps.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAddressStructure classes implement.
  ''' </summary>
  Public Interface ICustomerAddressStructure
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CountryCode() As String
    Property FieldName() As String
    Property ActiveFlag() As Boolean
    Property Caption() As String
    ''' <summary>
    ''' Int32 is the same type as Integer, so LineNumber, Position and MaxLength match Integer
    ''' members elsewhere.
    ''' </summary>
    Property LineNumber() As Int32
    Property Position() As Int32
    Property Delimiter() As String
    Property ScreenFlag() As Boolean
    Property LabelFlag() As Boolean
    Property RequiredFlag() As Boolean
    Property MaxLength() As Int32
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
  End Interface
End Namespace
