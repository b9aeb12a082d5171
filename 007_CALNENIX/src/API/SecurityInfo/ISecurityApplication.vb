' Describes an application record keyed by the Application string. It holds a description, an
' icon, behaviour flags and web settings. Read-only members lead to its metadata, quick help,
' duplicate match functions, forms, operations, tabs, menu items, reporting objects and online
' reports. Subsystem is offered as both an ICode and a String.
Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityApplication classes implement.
  ''' </summary>
  Public Interface ISecurityApplication
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property ApplicationDescription() As String
    Property IconFile() As String
    ''' <summary>
    ''' AllowCustomizationFlag, AllowDynamicFormsFlag and BatchApplicationFlag are independent
    ''' settable Booleans.
    ''' </summary>
    Property AllowCustomizationFlag() As Boolean
    Property AllowDynamicFormsFlag() As Boolean
    Property BatchApplicationFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' ApplicationMetadatasView through ReportingApplicationLinks are read-only. Callers change
    ''' their contents through the returned objects, not by assigning them.
    ''' </summary>
    ReadOnly Property ApplicationMetadatasView() As CALNENIX.API.ApplicationInfo.IApplicationMetadatasView
    ReadOnly Property ApplicationQuickHelpList() As CALNENIX.API.ApplicationInfo.IApplicationQuickHelpList
    ReadOnly Property CustomerDuplicateMatchFunctions() As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctions
    ReadOnly Property MetadataForms() As CALNENIX.API.MetaDataInfo.IMetadataForms
    ReadOnly Property ApplicationOperations() As CALNENIX.API.SecurityInfo.ISecurityApplicationOperations
    ReadOnly Property ApplicationTabs() As CALNENIX.API.SecurityInfo.ISecurityApplicationTabs
    ReadOnly Property MenuItems() As CALNENIX.API.SecurityInfo.ISecurityMenuItems
    ''' <summary>
    ''' ReportingApplication returns a single IReportingApplication, while ReportingApplicationLinks
    ''' returns a collection.
    ''' </summary>
    ReadOnly Property ReportingApplication() As CALNENIX.API.ReportingInfo.IReportingApplication
    ReadOnly Property ReportingApplicationLinks() As CALNENIX.API.ReportingInfo.IReportingApplicationLinks
    ''' <summary>
    ''' WebApplicationFlag and WebApplicationUrl are separate settable members.
    ''' </summary>
    Property WebApplicationFlag() As Boolean
    Property WebApplicationUrl() As String
    Property ContextHelpId() As String
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property SubsystemString() As String
    ReadOnly Property PSMOnlineReports() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReports
  End Interface
End Namespace
