' Contract for a lockbox map identified by organization, unit and MapId. It carries a complex-file
' flag and read-only audit fields. LckMapMasters returns the ILockBoxMapMasters collection below
' it.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxMap classes implement.
  ''' </summary>
  Public Interface ILockBoxMap
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MapId() As String
    Property ComplexFileFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property LckMapMasters() As CALNENIX.API.LockBoxInfo.ILockBoxMapMasters
  End Interface
End Namespace
