' Defines one detail row of a lookup: its own id, its master's id, a PersonifyCode and
' SfDescription pair, and active and default flags. Its audit fields are read-only.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfLookupDetail classes implement.
  ''' </summary>
  Public Interface IApplicationSfLookupDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationSfLookupDetailId() As Long
    Property ApplicationSfLookupMasterId() As Long
    Property PersonifyCode() As String
    Property SfDescription() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As String
    Property DefaultFlag() As Boolean
    ''' <summary>
    ''' Parent returns the IApplicationSfLookupMaster object, while ApplicationSfLookupMasterId
    ''' above holds that master's key as a Long.
    ''' </summary>
    ReadOnly Property Parent() As CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster
  End Interface
End Namespace
