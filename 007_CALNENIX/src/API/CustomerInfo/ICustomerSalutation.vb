' Declares an editable business object that holds one salutation text for a customer and
' salutation type, along with a DefaultFlag. The type is exposed both as an ICode and as a String,
' and the audit fields are read-only.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSalutation classes implement.
  ''' </summary>
  Public Interface ICustomerSalutation
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property SalutationTypeCode() As CALNENIX.API.Core.ICode
    Property SalutationTypeCodeString() As String
    Property Salutation() As String
    Property DefaultFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
