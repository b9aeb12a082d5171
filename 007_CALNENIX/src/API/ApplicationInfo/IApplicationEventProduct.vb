' Defines one business object that pairs an event e-mail address id with a product id. Those two
' ids are its only writable members. The audit fields, the linked product and e-mail address
' objects, and their flattened text values are read-only through this contract.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEventProduct classes implement.
  ''' </summary>
  Public Interface IApplicationEventProduct
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationEventEmailAddressId() As Long
    Property ProductId() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' ProductInfo and EventEmailAddressInfo return the related objects whole. ProductCode,
    ''' ShortName, EmailAddress and RecipientType expose single string values beside them.
    ''' </summary>
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property ProductCode() As String
    ReadOnly Property ShortName() As String
    ReadOnly Property EventEmailAddressInfo() As CALNENIX.API.ApplicationInfo.IApplicationEventEmailAddress
    ReadOnly Property EmailAddress() As String
    ReadOnly Property RecipientType() As String
  End Interface
End Namespace
