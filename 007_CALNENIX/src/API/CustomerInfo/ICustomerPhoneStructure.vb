' Declares a business object that holds phone layout values for a country code: prefix, suffix,
' format, a minimum and maximum length, and an availability flag. The audit fields and
' ConcurrencyId are read-only, so only the implementing class sets them.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerPhoneStructure classes implement.
  ''' </summary>
  Public Interface ICustomerPhoneStructure
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CountryCode() As String
    Property FieldName() As String
    Property Prefix() As String
    Property Suffix() As String
    Property MaxLength() As Integer
    Property Format() As String
    Property AvailableFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property MinLength() As Integer
  End Interface
End Namespace
