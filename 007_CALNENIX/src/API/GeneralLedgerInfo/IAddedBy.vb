Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' Members that GLShippingAccount implements under this name; IGLShippingAccount inherits it.
  ''' </summary>
  Public Interface IAddedBy
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
  End Interface
End Namespace
