Namespace API.Core
  ''' <summary>
  ''' Members that ProductInvoiceMessage implements under this name; IProductInvoiceMessage inherits it.
  ''' </summary>
  Public Interface IAudit
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
