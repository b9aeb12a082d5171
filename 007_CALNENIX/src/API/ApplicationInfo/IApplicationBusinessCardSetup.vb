' Defines the contract for a business card layout setup kept per organization and organization
' unit. The message, address and phone blocks each carry the same five style settings: font, size,
' color, bold and italic. Audit fields and three inclusion flags follow.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationBusinessCardSetup classes implement.
  ''' </summary>
  Public Interface IApplicationBusinessCardSetup
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationUnitId() As String
    Property OrganizationId() As String
    Property MessageFont() As String
    Property MessageFontSize() As Integer
    ''' <summary>
    ''' In all three blocks, font colors are held as Long values and font sizes as Integer.
    ''' </summary>
    Property MessageFontColor() As Long
    Property MessageBoldFlag() As Boolean
    Property MessageItalicFlag() As Boolean
    Property AddressFont() As String
    Property AddressFontSize() As Integer
    Property AddressFontColor() As Long
    Property AddressBoldFlag() As Boolean
    Property AddressItalicFlag() As Boolean
    Property PhoneFont() As String
    Property PhoneFontSize() As Integer
    Property PhoneFontColor() As Long
    Property PhoneBoldFlag() As Boolean
    Property PhoneItalicFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property IncludeAssociatesFlag() As Boolean
    Property IncludeSubsidiariesFlag() As Boolean
    Property ExpiredMemberFlag() As Boolean
  End Interface
End Namespace
