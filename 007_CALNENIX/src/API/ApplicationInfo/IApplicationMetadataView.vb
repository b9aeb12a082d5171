' One metadata view record per application and view name. It holds a description and two reporting
' filter flags, read-only audit fields, two column collections and a security application link. It
' can also be synchronized with the database.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationMetadataView classes implement.
  ''' </summary>
  Public Interface IApplicationMetadataView
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property ViewName() As String
    Property Description() As String
    Property ReportingFilter1Flag() As Boolean
    Property ReportingFilter2Flag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Columns and MetaQueryViewColumns are separate collections with different types from two
    ''' namespaces.
    ''' </summary>
    ReadOnly Property Columns() As CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumns
    ReadOnly Property MetaQueryViewColumns() As CALNENIX.API.MetaDataInfo.IMetadataQueryViewColumns
    ''' <summary>
    ''' The property name is kept exactly as spelled. Renaming it breaks every implementer.
    ''' </summary>
    ReadOnly Property PersonaSecutiryApplicaiton() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication
    ''' <summary>
    ''' SynchronizeWithDB reports its outcome as a Boolean.
    ''' </summary>
    Function SynchronizeWithDB() As Boolean
  End Interface
End Namespace
