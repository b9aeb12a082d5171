Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' Members that GLShippingAccount implements under this name; IGLShippingAccount inherits it.
  ''' </summary>
  Public Interface IChangedBy
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
  End Interface
End Namespace
