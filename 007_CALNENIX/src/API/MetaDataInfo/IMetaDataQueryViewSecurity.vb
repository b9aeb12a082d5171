' Declares one query-view security row linking an organization unit and user group to a view name,
' with read-only audit fields.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetaDataQueryViewSecurity classes implement.
  ''' </summary>
  Public Interface IMetaDataQueryViewSecurity
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property UserGroup() As String
    Property ViewName() As String
    ''' <summary>
    ''' The audit fields and ConcurrencyId are read-only through this interface.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
