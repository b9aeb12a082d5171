' Represents one persona-security online report record as a business object. Each stored property
' reads and writes its value through the base Getter and Setter by name. The columns, key and
' relationships for those names are declared in the schema of PersonaSecurityOnlineReports, the
' type ContainerType returns. The view-permission flag sits in a plain field outside that store,
' and a shared method lists the bindable properties in a fixed order.
Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.PersonaSecurityInfo

Namespace PersonaSecurityInfo

  #Region "Class PersonaSecurityOnlineReport"
  <Serializable(), _
  Description("Persona Security Online Report")>  _
  Public Class PersonaSecurityOnlineReport
    Inherits BusinessObject
    Implements IPersonaSecurityOnlineReport

    ''' <summary>
    ''' Backs HasViewPermission directly instead of going through Getter. It is Friend so code in
    ''' the same assembly can set it, because the public property has no setter. The collection
    ''' schema gives this value no column and a default of False.
    ''' </summary>
    Friend _HasViewPermission As Boolean
    
    Public Sub New()

      MyBase.New()

    End Sub
    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)

      ' Passes Nothing as the row, so the object starts with no DataRow behind it, unlike the
      ' overload that takes Container and Row.
      MyBase.New(Container, Nothing)

    End Sub
    Public Sub New(ByVal Container As Core.IBusinessObjectCollection,  _
    ByVal Row As System.Data.DataRow)

      MyBase.New(Container, Row)

    End Sub
    Public Sub New(ByVal Schema As Core.ISchema)

      MyBase.New(Schema)

    End Sub
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,  _
    ByVal context As System.Runtime.Serialization.StreamingContext)

      ' Serialization uses this constructor to rebuild the object, and all state restoration is
      ' left to the base constructor.
      MyBase.New(info, context)

    End Sub
  
    Public Overrides ReadOnly Property  ContainerType() As Type
    Get

      Return GetType(PersonaSecurityOnlineReports)

    End Get
    End Property
    Public Overridable Property ReportId() As String Implements IPersonaSecurityOnlineReport.ReportId
    Get

      Return CType(Getter("ReportId"), String)

    End Get
    Set (ByVal Value As String)

      Setter("ReportId", Value)

    End Set
    End Property
    Public Overridable Property Application() As String Implements IPersonaSecurityOnlineReport.Application
    Get

      Return CType(Getter("Application"), String)

    End Get
    Set (ByVal Value As String)

      Setter("Application", Value)

    End Set
    End Property
    Public Overridable Property ActiveFlag() As Boolean Implements IPersonaSecurityOnlineReport.ActiveFlag
    Get

      Return CType(Getter("ActiveFlag"), Boolean)

    End Get
    Set (ByVal Value As Boolean)

      Setter("ActiveFlag", Value)

    End Set
    End Property
    Public Overridable ReadOnly Property AddedBy() As String Implements IPersonaSecurityOnlineReport.AddedBy
    Get

      Return CType(Getter("AddedBy"), String)

    End Get
    End Property
    Public Overridable ReadOnly Property AddedOn() As Date Implements IPersonaSecurityOnlineReport.AddedOn
    Get

      Return CDate(Getter("AddedOn"))

    End Get
    End Property
    Public Overridable ReadOnly Property ChangedBy() As String Implements IPersonaSecurityOnlineReport.ChangedBy
    Get

      Return CType(Getter("ChangedBy"), String)

    End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn() As Date Implements IPersonaSecurityOnlineReport.ChangedOn
    Get

      Return CDate(Getter("ChangedOn"))

    End Get
    End Property
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IPersonaSecurityOnlineReport.ConcurrencyId
    Get

      Return CLng(Getter("ConcurrencyId"))

    End Get
    End Property
    Public Overridable Property ReportCategoryCode() As Core.ICode Implements IPersonaSecurityOnlineReport.ReportCategoryCode
    Get

      Return CType(Getter("ReportCategoryCode"), Core.ICode)

    End Get
    Set (ByVal Value As Core.ICode)

      Setter("ReportCategoryCode", Value)

    End Set
    End Property
    Public Property ReportCategoryCodeString() As String
    Get

      ' Reads the same ReportCategoryCode entry but passes the extra True argument to Getter, and
      ' returns the result as a string rather than as an ICode.
      Return CType(Getter("ReportCategoryCode", True), String)

    End Get
    Set (ByVal Value As String)

      ' Looks the text up through the List of the code object the property currently holds, then
      ' converts the match with ToCodeObject. It stores the result through the typed
      ' ReportCategoryCode setter, so both properties share one stored value.
      ReportCategoryCode = ReportCategoryCode.List(Value).ToCodeObject()

    End Set
    End Property
    Public Overridable ReadOnly Property ReportingApplication() As CALNENIX.API.ReportingInfo.IReportingApplication Implements IPersonaSecurityOnlineReport.ReportingApplication
    Get

      Return CType(Getter("ReportingApplication"), CALNENIX.API.ReportingInfo.IReportingApplication)

    End Get
    End Property
    Public Overridable ReadOnly Property PSMApplication() As IPersonaSecurityApplication Implements IPersonaSecurityOnlineReport.PSMApplication
    Get

      Return CType(Getter("PSMApplication"), IPersonaSecurityApplication)

    End Get
    End Property
    Public Overridable ReadOnly Property HasViewPermission() As Boolean Implements IPersonaSecurityOnlineReport.HasViewPermission
    Get

      Return CType(Me._HasViewPermission, Boolean)

    End Get
    End Property
    
    ''' <summary>
    ''' Takes the properties of the type the application maps to IPersonaSecurityOnlineReport from
    ''' the type cache, filtered by a Bindable(True) attribute. That type need not be this class.
    ''' Sort(props) puts the nine named properties first in the listed order, and any others follow
    ''' alphabetically.
    ''' </summary>
    Public Shared Overloads Function PropertyDescriptors() As PropertyDescriptorCollection

      Dim props() As String = {"ReportId", "Application", "ActiveFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "ReportCategoryCode"}
      Dim attrs() As Attribute = { New BindableAttribute(True) }
      Dim coll As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IPersonaSecurityOnlineReport)), attrs)

      Return coll.Sort(props)

    End Function

 End Class
  #End Region


End Namespace
