' A selectable sub-product and the element of the Chapters, SIGs and Donations lists. It carries a
' record type code, rate strings, a name and a formatted price, and IsSelected is its only
' writable member.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipRenewalSubProductView classes implement.
  ''' </summary>
  Public Interface IWebMembershipRenewalSubProductView
    Inherits CALNENIX.API.Core.IBusinessObject
    Property IsSelected() As Boolean
    ReadOnly Property OrderLineNo() As Integer
    ReadOnly Property ProductId() As Long
    ReadOnly Property RateCodeString() As String
    ReadOnly Property RateStructureString() As String
    ReadOnly Property RecordTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ShortName() As String
    ReadOnly Property YourPriceFormatted() As String
  End Interface
End Namespace
