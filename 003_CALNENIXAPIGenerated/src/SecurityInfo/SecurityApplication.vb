' Exposes one security application record as a bindable business object whose fields are stored
' and read through the BusinessObject base's Getter and Setter, keyed by property name. Each
' accessor only converts the stored value to its declared type. Scalar fields, such as the
' application code, the flags, the web URL and the audit columns, are read directly, and most of
' them can be written. Related lists, such as menu items, tabs and reporting links, are read-only
' and are cast to their API interfaces. The constructors pass their arguments straight to the
' base, and PropertyDescriptors gives data binding a fixed order for the scalar fields.
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.SecurityInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Exceptions

Namespace SecurityInfo
  ''' <summary>
  ''' Serializable pairs with the serialization constructor below, and the Description attribute
  ''' supplies the caption that component-model tools show for this type.
  ''' </summary>
  <Serializable()> _
  <ComponentModel.Description("Security Application")> _
  Public Class SecurityApplication
    Inherits BusinessObject
    Implements ISecurityApplication

#Region " Code "

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates an object that belongs to a collection but has no backing DataRow, because Nothing
    ''' is passed as the row.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Part of the Serializable pattern: it rebuilds the object by handing info and context to the
    ''' base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Reports SecurityApplications as the collection type that holds these objects, matching the
    ''' Container constructors above.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(SecurityApplications)
      End Get
    End Property


#End Region

#Region " Business Methods "

#Region " Properties "
    Public Overridable Property [Application]() As String Implements ISecurityApplication.Application
      Get
        ' Each accessor follows this pattern: the base Getter returns the stored value by name and
        ' the accessor only converts it. If that value is Nothing, CStr returns Nothing rather
        ' than an empty string.
        Return CStr(Getter("Application"))
      End Get
      Set(Value As String)
        ' Writes go through the base Setter under the same name the getter reads, so the two
        ' strings must stay identical.
        Setter("Application", Value)
      End Set
    End Property

    Public Overridable Property ApplicationDescription() As String Implements ISecurityApplication.ApplicationDescription
      Get
        Return CStr(Getter("ApplicationDescription"))
      End Get
      Set(Value As String)
        Setter("ApplicationDescription", Value)
      End Set
    End Property

    Public Overridable Property IconFile() As String Implements ISecurityApplication.IconFile
      Get
        Return CStr(Getter("IconFile"))
      End Get
      Set(Value As String)
        Setter("IconFile", Value)
      End Set
    End Property

    Public Overridable Property AllowCustomizationFlag() As Boolean Implements ISecurityApplication.AllowCustomizationFlag
      Get
        ' If the stored value is Nothing, CBool yields False, so an unset flag reads as False.
        Return CBool(Getter("AllowCustomizationFlag"))
      End Get
      Set(Value As Boolean)
        Setter("AllowCustomizationFlag", Value)
      End Set
    End Property

    Public Overridable Property AllowDynamicFormsFlag() As Boolean Implements ISecurityApplication.AllowDynamicFormsFlag
      Get
        Return CBool(Getter("AllowDynamicFormsFlag"))
      End Get
      Set(Value As Boolean)
        Setter("AllowDynamicFormsFlag", Value)
      End Set
    End Property

    Public Overridable Property BatchApplicationFlag() As Boolean Implements ISecurityApplication.BatchApplicationFlag
      Get
        Return CBool(Getter("BatchApplicationFlag"))
      End Get
      Set(Value As Boolean)
        Setter("BatchApplicationFlag", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit fields have no setter, so the creator and the last changer of the record cannot be
    ''' altered through this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements ISecurityApplication.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements ISecurityApplication.AddedOn
      Get
        ' If the stored value is Nothing, CDate yields the default Date, midnight on 1 January of
        ' year 1, instead of throwing.
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements ISecurityApplication.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements ISecurityApplication.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ISecurityApplication.ConcurrencyId
      Get
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property

    ''' <summary>
    ''' Related lists are fetched by name and passed through DirectCast to their API interface.
    ''' DirectCast passes Nothing through, but throws InvalidCastException if the stored object does
    ''' not implement the interface.
    ''' </summary>
    Public Overridable ReadOnly Property ApplicationMetadatasView() As CALNENIX.API.ApplicationInfo.IApplicationMetadatasView Implements ISecurityApplication.ApplicationMetadatasView
      Get
        Return DirectCast(Getter("ApplicationMetadatasView"), CALNENIX.API.ApplicationInfo.IApplicationMetadatasView)
      End Get
    End Property

    Public Overridable ReadOnly Property ApplicationQuickHelpList() As CALNENIX.API.ApplicationInfo.IApplicationQuickHelpList Implements ISecurityApplication.ApplicationQuickHelpList
      Get
        Return DirectCast(Getter("ApplicationQuickHelpList"), CALNENIX.API.ApplicationInfo.IApplicationQuickHelpList)
      End Get
    End Property

    Public Overridable ReadOnly Property CustomerDuplicateMatchFunctions() As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctions Implements ISecurityApplication.CustomerDuplicateMatchFunctions
      Get
        Return DirectCast(Getter("CustomerDuplicateMatchFunctions"), CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctions)
      End Get
    End Property

    Public Overridable ReadOnly Property MetadataForms() As CALNENIX.API.MetaDataInfo.IMetadataForms Implements ISecurityApplication.MetadataForms
      Get
        Return DirectCast(Getter("MetadataForms"), CALNENIX.API.MetaDataInfo.IMetadataForms)
      End Get
    End Property

    Public Overridable ReadOnly Property ApplicationOperations() As CALNENIX.API.SecurityInfo.ISecurityApplicationOperations Implements ISecurityApplication.ApplicationOperations
      Get
        Return DirectCast(Getter("ApplicationOperations"), CALNENIX.API.SecurityInfo.ISecurityApplicationOperations)
      End Get
    End Property

    Public Overridable ReadOnly Property ApplicationTabs() As CALNENIX.API.SecurityInfo.ISecurityApplicationTabs Implements ISecurityApplication.ApplicationTabs
      Get
        Return DirectCast(Getter("ApplicationTabs"), CALNENIX.API.SecurityInfo.ISecurityApplicationTabs)
      End Get
    End Property

    Public Overridable ReadOnly Property MenuItems() As CALNENIX.API.SecurityInfo.ISecurityMenuItems Implements ISecurityApplication.MenuItems
      Get
        Return DirectCast(Getter("MenuItems"), CALNENIX.API.SecurityInfo.ISecurityMenuItems)
      End Get
    End Property

    Public Overridable ReadOnly Property ReportingApplication() As CALNENIX.API.ReportingInfo.IReportingApplication Implements ISecurityApplication.ReportingApplication
      Get
        Return DirectCast(Getter("ReportingApplication"), CALNENIX.API.ReportingInfo.IReportingApplication)
      End Get
    End Property

    Public Overridable ReadOnly Property ReportingApplicationLinks() As CALNENIX.API.ReportingInfo.IReportingApplicationLinks Implements ISecurityApplication.ReportingApplicationLinks
      Get
        Return DirectCast(Getter("ReportingApplicationLinks"), CALNENIX.API.ReportingInfo.IReportingApplicationLinks)
      End Get
    End Property

    Public Overridable Property WebApplicationFlag() As Boolean Implements ISecurityApplication.WebApplicationFlag
      Get
        Return CBool(Getter("WebApplicationFlag"))
      End Get
      Set(Value As Boolean)
        Setter("WebApplicationFlag", Value)
      End Set
    End Property

    Public Overridable Property WebApplicationUrl() As String Implements ISecurityApplication.WebApplicationUrl
      Get
        Return CStr(Getter("WebApplicationUrl"))
      End Get
      Set(Value As String)
        Setter("WebApplicationUrl", Value)
      End Set
    End Property

    Public Overridable Property ContextHelpId() As String Implements ISecurityApplication.ContextHelpId
      Get
        Return CStr(Getter("ContextHelpId"))
      End Get
      Set(Value As String)
        Setter("ContextHelpId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Subsystem holds a code object rather than text; SubsystemString below reads and writes the
    ''' same field as a string.
    ''' </summary>
    Public Overridable Property Subsystem() As ICode Implements ISecurityApplication.Subsystem
      Get
        Return DirectCast(Getter("Subsystem"), ICode)
      End Get
      Set(Value As ICode)
        Setter("Subsystem", Value)
      End Set
    End Property

    Public Property SubsystemString() As String Implements ISecurityApplication.SubsystemString
      Get
        ' Reads the Subsystem field through the Getter overload that takes True as a second
        ' argument, then converts the result to a string. Unlike its neighbours, this property is
        ' not Overridable.
        Return CStr(Getter("Subsystem", True))
      End Get
      Set(Value As String)
        ' Resolves Value against the List of the current Subsystem code, then stores the resulting
        ' code object through the Subsystem property, which in turn calls Setter. This needs
        ' Subsystem to already hold a code object; if it is Nothing, the call fails with
        ' NullReferenceException.
        Me.Subsystem = Me.Subsystem.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable ReadOnly Property PSMOnlineReports() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReports Implements ISecurityApplication.PSMOnlineReports
      Get
        Return DirectCast(Getter("PSMOnlineReports"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReports)
      End Get
    End Property
#End Region

#End Region

#Region " Validation "

#End Region

#Region " Factory Methods "

#End Region

#Region " Data Access "

#End Region

#Region "Shared Methods"

    ''' <summary>
    ''' Builds the descriptor list used for binding. It takes the properties of the concrete type
    ''' mapped to ISecurityApplication, filters them by the single Bindable(True) attribute and
    ''' orders them by the name array.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      Dim Attributes(0) As Attribute
      ' An upper bound of 14 gives 15 slots, one for each scalar field. Related-list properties
      ' such as MenuItems and ApplicationTabs are not named in the sort order.
      Dim PropertyNames(14) As String

      PropertyNames(0) = "Application"
      PropertyNames(1) = "ApplicationDescription"
      PropertyNames(2) = "IconFile"
      PropertyNames(3) = "AllowCustomizationFlag"
      PropertyNames(4) = "AllowDynamicFormsFlag"
      PropertyNames(5) = "BatchApplicationFlag"
      PropertyNames(6) = "AddedBy"
      PropertyNames(7) = "AddedOn"
      PropertyNames(8) = "ChangedBy"
      PropertyNames(9) = "ChangedOn"
      PropertyNames(10) = "ConcurrencyId"
      PropertyNames(11) = "WebApplicationFlag"
      PropertyNames(12) = "WebApplicationUrl"
      PropertyNames(13) = "ContextHelpId"
      PropertyNames(14) = "Subsystem"
      Attributes(0) = New ComponentModel.BindableAttribute(True)

      ' The descriptors come from whatever type App maps to ISecurityApplication, which need not
      ' be SecurityApplication itself.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ISecurityApplication)), Attributes).Sort(PropertyNames)

    End Function

#End Region

#Region "Child Methods"

#End Region

  End Class

End Namespace
