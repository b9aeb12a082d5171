Namespace API.Core
  ''' <summary>
  ''' Members that RateStructureDefault implements under this name; IRateStructureDefault inherits it.
  ''' </summary>
  Public Interface ISystemFields
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
