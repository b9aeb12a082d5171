Option Strict On
Option Explicit On
Option Infer Off

Imports System.Runtime.Serialization
Imports [Global]
Imports CALNENIX.API.Core

Namespace ApplicationInfo

  ''' <summary>
  ''' One row of APP_EMAIL_DATA. Values live in the base class behind Getter and Setter, keyed by
  ''' the property Names declared in ApplicationEmailDataList.InitializeSchema. A key string that
  ''' differs from those names does not reach the column.
  ''' </summary>
  <Serializable, System.ComponentModel.Description("Application Email Data")>
  Public Class ApplicationEmailData : Inherits BusinessObject : Implements API.ApplicationInfo.IApplicationEmailData

#Region " Constructors "

    ''' <summary>
    '''   A parameterless constructor used for frameworks and deserialization.
    ''' </summary>
    ''' <remarks>Not recommended for direct usage.</remarks>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    '''   A constructor for instantiating a new <see cref="ApplicationEmailData">ApplicationEmailData</see>.
    ''' </summary>
    ''' <param name="Container">The <see cref="ApplicationEmailDataList">list</see> object this object will be instantiated within.</param>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    ''' <summary>
    '''   A constructor for instantiating a new <see cref="ApplicationEmailData">ApplicationEmailData</see>.
    ''' </summary>
    ''' <param name="Container">The <see cref="ApplicationEmailDataList">list</see> object this object will be instantiated within.</param>
    ''' <param name="Row">The <see cref="DataRow">data</see> record this object will reflect.</param>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    '''   A constructor for instantiating a new <see cref="ApplicationEmailData">ApplicationEmailData</see>.
    ''' </summary>
    ''' <param name="Schema">The <see cref="ISchema">schema</see> object for specifying meta data, primarily
    '''    to support <see cref="DynamicList">dynamic lists</see>.</param>
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    '''   A constructor used for deserialization of this object.
    ''' </summary>
    ''' <param name="info"></param>
    ''' <param name="context"></param>
    ''' <remarks>This method is not intended to be used directly by the user.</remarks>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    '''   Returns the <see cref="System.Type">Type</see> of the list object this object is based upon.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' This returns the generated list type directly rather than resolving it through App.
        Return GetType(ApplicationEmailDataList)
      End Get
    End Property

#Region "Property Methods"

#Region " Data Elements "

    ''' <summary>
    ''' Gets the value of the ApplicationEmailDataId property.
    ''' This method is an override and returns the strongly type value of the ApplicationEmailDataId property.  
    '''    It can be used where casting to an API.ApplicationInfo.IApplicationEmailData is not possible
    '''    such as in partial classes of the concrete <see cref="ApplicationEmailData">ApplicationEmailData</see> object.
    ''' </summary>
    <System.ComponentModel.Category("ApplicationEmailData Properties")>
    <System.ComponentModel.Description("Unique identifier for the email.")>
    Public Overridable Property ApplicationEmailDataId() As Int64 Implements API.ApplicationInfo.IApplicationEmailData.ApplicationEmailDataId
      Get
        ' The key string must match the schema Name exactly. The stored value is converted to
        ' Int64 here.
        Return CType(Getter("ApplicationEmailDataId"), Int64)
      End Get
      Set(ByVal Value As Int64)
        Setter("ApplicationEmailDataId", Value)
      End Set
    End Property

    ''' <summary>
    '''   Gets or sets the value of the OrganizationId property.
    ''' </summary>
    <System.ComponentModel.Category("ApplicationEmailData Properties")>
    <System.ComponentModel.Description("This value property displays the organization ID.")>
    Public Overridable Property OrganizationId() As String Implements API.ApplicationInfo.IApplicationEmailData.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    ''' <summary>
    '''   Gets or sets the value of the OrganizationUnitId property.
    ''' </summary>
    <System.ComponentModel.Category("ApplicationEmailData Properties")>
    <System.ComponentModel.Description("This value property displays the Org Unit ID.")>
    Public Overridable Property OrganizationUnitId() As String Implements API.ApplicationInfo.IApplicationEmailData.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    ''' <summary>
    '''   Gets or sets the value of the Subsystem property.
    ''' </summary>
    <System.ComponentModel.Category("ApplicationEmailData Properties")>
    <System.ComponentModel.Description("This value property displays the Subsystem code. This can be changed by the user")>
    Public Overridable Property Subsystem() As String Implements API.ApplicationInfo.IApplicationEmailData.Subsystem
      Get
        Return CType(Getter("Subsystem"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Subsystem", Value)
      End Set
    End Property

#End Region

#Region " Code Elements "

    ''' <summary>
    '''   Gets or sets the value of the EventCode property.
    ''' </summary>
    <System.ComponentModel.Category("ApplicationEmailData Properties")>
    <System.ComponentModel.Description("This code property displays the Event code.")>
    Public Overridable Property EventCode() As ICode Implements API.ApplicationInfo.IApplicationEmailData.EventCode
      Get
        Return CType(Getter("EventCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("EventCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' This reads and writes the same "EventCode" entry as EventCode, but as text. It is not
    ''' Overridable and carries no Category or Description.
    ''' </summary>
    Public Property EventCodeString() As String Implements API.ApplicationInfo.IApplicationEmailData.EventCodeString
      Get
        ' The two-argument Getter is used for the text form, and its result is cast to String.
        Return CType(Getter("EventCode", True), String)
      End Get
      Set(ByVal Value As String)
        ' The current EventCode object is used to reach its code list. The entry for Value then
        ' replaces the whole code object.
        EventCode = EventCode.List(Value).ToCodeObject
      End Set
    End Property

#End Region

#End Region

#Region " Email Addresses Group "

    ''' <summary>
    '''   Gets or sets the value of the EmailFromAddress property.
    ''' </summary>
    <System.ComponentModel.Category("ApplicationEmailData Properties")>
    <System.ComponentModel.Description("This value property displays the address the email came from.")>
    Public Overridable Property EmailFromAddress() As String Implements API.ApplicationInfo.IApplicationEmailData.EmailFromAddress
      Get
        Return CType(Getter("EmailFromAddress"), String)
      End Get
      Set(ByVal Value As String)
        Setter("EmailFromAddress", Value)
      End Set
    End Property

    ''' <summary>
    '''   Gets or sets the value of the EmailToAddress property.
    ''' </summary>
    <System.ComponentModel.Category("ApplicationEmailData Properties")>
    <System.ComponentModel.Description("This value property displays the address the email is going to.")>
    Public Overridable Property EmailToAddress() As String Implements API.ApplicationInfo.IApplicationEmailData.EmailToAddress
      Get
        Return CType(Getter("EmailToAddress"), String)
      End Get
      Set(ByVal Value As String)
        Setter("EmailToAddress", Value)
      End Set
    End Property

    ''' <summary>
    '''   Gets or sets the value of the EmailCCAddress property.
    ''' </summary>
    <System.ComponentModel.Category("ApplicationEmailData Properties")>
    <System.ComponentModel.Description("This value property displays the CC email address.")>
    Public Overridable Property EmailCCAddress() As String Implements API.ApplicationInfo.IApplicationEmailData.EmailCCAddress
      Get
        Return CType(Getter("EmailCCAddress"), String)
      End Get
      Set(ByVal Value As String)
        Setter("EmailCCAddress", Value)
      End Set
    End Property

    ''' <summary>
    '''   Gets or sets the value of the EmailBccAddress property.
    ''' </summary>
    <System.ComponentModel.Category("ApplicationEmailData Properties")>
    <System.ComponentModel.Description("This value property displays the BCC email address.")>
    Public Overridable Property EmailBccAddress() As String Implements API.ApplicationInfo.IApplicationEmailData.EmailBccAddress
      Get
        Return CType(Getter("EmailBccAddress"), String)
      End Get
      Set(ByVal Value As String)
        Setter("EmailBccAddress", Value)
      End Set
    End Property

#End Region

#Region " Content Group "

    ''' <summary>
    '''   Gets or sets the value of the EmailSubject property.
    ''' </summary>
    <System.ComponentModel.Category("ApplicationEmailData Properties")>
    <System.ComponentModel.Description("This value property displays the subject of the email.")>
    Public Overridable Property EmailSubject() As String Implements API.ApplicationInfo.IApplicationEmailData.EmailSubject
      Get
        Return CType(Getter("EmailSubject"), String)
      End Get
      Set(ByVal Value As String)
        Setter("EmailSubject", Value)
      End Set
    End Property

    ''' <summary>
    '''   Gets or sets the value of the EmailBody property.
    ''' </summary>
    <System.ComponentModel.Category("ApplicationEmailData Properties")>
    <System.ComponentModel.Description("This value property displays the body of the email.")>
    Public Overridable Property EmailBody() As String Implements API.ApplicationInfo.IApplicationEmailData.EmailBody
      Get
        Return CType(Getter("EmailBody"), String)
      End Get
      Set(ByVal Value As String)
        Setter("EmailBody", Value)
      End Set
    End Property

#End Region

#Region " Date and Time Info Group "

    ''' <summary>
    '''   Gets or sets the value of the EmailSentDate property.
    ''' </summary>
    <System.ComponentModel.Category("ApplicationEmailData Properties")>
    <System.ComponentModel.Description("This value property displays the date the email was sent.")>
    Public Overridable Property EmailSentDate() As System.DateTime Implements API.ApplicationInfo.IApplicationEmailData.EmailSentDate
      Get
        Return CType(Getter("EmailSentDate"), Date)
      End Get
      Set(ByVal Value As System.DateTime)
        Setter("EmailSentDate", Value)
      End Set
    End Property

    ''' <summary>
    '''   Gets the value of the AddedBy property.
    ''' </summary>
    <System.ComponentModel.Category("Application Email Data Properties")>
    <System.ComponentModel.Description("This value property displays the name of the person who added the record.")>
    Public Overridable ReadOnly Property AddedBy() As String Implements API.ApplicationInfo.IApplicationEmailData.AddedBy
      Get
        ' There is no setter here, so AddedBy and AddedOn can only get values through the base
        ' class, not through this interface.
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    ''' <summary>
    '''   Gets the value of the AddedOn property.
    ''' </summary>
    <System.ComponentModel.Category("Application Email Data Properties")>
    <System.ComponentModel.Description("This value property displays the date the record was added.")>
    Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements API.ApplicationInfo.IApplicationEmailData.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

#End Region

    ''' <summary>
    '''   Returns the bindable propertydescriptors of this Application Email Data object in display order.
    ''' </summary>
    ''' <returns>Returns a sorted collection of propertydescriptors for binding to another object's property.</returns>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' A VB array bound of 13 gives 14 slots, one per name below. Adding a property means raising
      ' the bound as well as adding a name.
      Dim tPropertyOrder(13) As String
      Dim tAttributes(0) As System.Attribute
      Dim tProperties As System.ComponentModel.PropertyDescriptorCollection
      ' This is the display order for bound screens. It follows the schema groups rather than the
      ' order in which InitializeSchema adds the properties.
      tPropertyOrder(0) = "ApplicationEmailDataId"
      tPropertyOrder(1) = "OrganizationId"
      tPropertyOrder(2) = "OrganizationUnitId"
      tPropertyOrder(3) = "Subsystem"
      tPropertyOrder(4) = "EventCode"
      tPropertyOrder(5) = "EmailFromAddress"
      tPropertyOrder(6) = "EmailToAddress"
      tPropertyOrder(7) = "EmailCCAddress"
      tPropertyOrder(8) = "EmailBccAddress"
      tPropertyOrder(9) = "EmailSubject"
      tPropertyOrder(10) = "EmailBody"
      tPropertyOrder(11) = "EmailSentDate"
      tPropertyOrder(12) = "AddedBy"
      tPropertyOrder(13) = "AddedOn"
      ' Only properties marked Bindable(True) survive the lookup.
      tAttributes(0) = New System.ComponentModel.BindableAttribute(True)
      ' Descriptors are cached per type, looked up by the concrete type registered for the
      ' interface.
      tProperties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IApplicationEmailData)), tAttributes)
      ' Listed names come first in array order. Properties not named in the array follow after
      ' them.
      Return tProperties.Sort(tPropertyOrder)
    End Function

  End Class

End Namespace
