' Declares one layout entry for a field of an address record type, keyed by RecordType and
' FieldName. It holds the caption, line number and position, delimiter and prefix, whether the
' field shows on screen or on the label, whether it is required, and its maximum length, plus
' read-only audit fields.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAddressDetailStructure classes implement.
  ''' </summary>
  Public Interface ICustomerAddressDetailStructure
    Inherits CALNENIX.API.Core.IBusinessObject
    Property RecordType() As String
    Property FieldName() As String
    Property Caption() As String
    Property LineNumber() As Integer
    Property Position() As Integer
    Property Delimiter() As String
    Property Prefix() As String
    Property ScreenFlag() As Boolean
    Property LabelFlag() As Boolean
    Property RequiredFlag() As Boolean
    Property MaxLength() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
