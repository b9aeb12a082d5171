' Defines a lookup header with an id, name, description and active flag. Its audit fields are
' read-only.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfLookupMaster classes implement.
  ''' </summary>
  Public Interface IApplicationSfLookupMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationSfLookupMasterId() As Long
    Property LookupName() As String
    Property LookupDescription() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As String
    ''' <summary>
    ''' This returns the detail collection. Each IApplicationSfLookupDetail exposes a master of this
    ''' type through Parent.
    ''' </summary>
    ReadOnly Property Details() As CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetails
  End Interface
End Namespace
