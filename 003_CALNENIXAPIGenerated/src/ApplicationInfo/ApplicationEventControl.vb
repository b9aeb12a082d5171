' Holds one event-control record's settings: organization ids, event and call-topic codes,
' external and internal email text, activity and contact-tracking switches, follow-up days, audit
' stamps and child lists. Most values are read and written by name through the base class Getter
' and Setter, so each property name string must match the field name the base class stores. Each
' code property has a String companion that reads the same field as text and writes by looking the
' text up into a code object. Four preview-style values live in Friend fields instead, so only
' code in the same assembly can assign them. PropertyDescriptors exposes the bindable properties
' in a fixed display order.
Namespace ApplicationInfo
''' <summary>
''' The deserialization constructor below pairs with this attribute so a serialized instance can be
''' rebuilt through the base class.
''' </summary>
<System.Serializable()>
<System.ComponentModel.Description("Application Event Control")>
Public Class ApplicationEventControl
  Inherits Core.BusinessObject
  Implements CALNENIX.API.ApplicationInfo.IApplicationEventControl

  Public Sub New()
    MyBase.New()
  End Sub
  ''' <summary>
  ''' Passes Nothing as the row, so the object belongs to a collection without being bound to an
  ''' existing DataRow.
  ''' </summary>
  Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub
  ''' <summary>
  ''' Binds the object to an existing row inside the given collection, so values come from that row.
  ''' </summary>
  Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub
  Public Sub New(ByVal Schema As Core.ISchema)
    MyBase.New(Schema)
  End Sub
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub
  ''' <summary>
  ''' Names the collection type that holds these objects, which the base class can use when building
  ''' or attaching containers.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType As System.Type
    Get
      Return GetType(ApplicationEventControls)
    End Get
  End Property

  Public Overridable Property OrganizationId As String
    Get
      Return Getter(Of String)("OrganizationId")
    End Get
    Set(Value As String)
      Setter("OrganizationId", Value)
    End Set
  End Property

  Public Overridable Property OrganizationUnitId As String
    Get
      Return Getter(Of String)("OrganizationUnitId")
    End Get
    Set(Value As String)
      Setter("OrganizationUnitId", Value)
    End Set
  End Property

  Public Overridable Property EventCode As Core.ICode
    Get
      Return Getter(Of Core.ICode)("EventCode")
    End Get
    Set(Value As Core.ICode)
      Setter("EventCode", Value)
    End Set
  End Property
  ''' <summary>
  ''' Text form of EventCode: the getter reads the same "EventCode" field as the ICode property,
  ''' passing True as the extra Getter argument.
  ''' </summary>
  <MethodExecute> _
  Public Property EventCodeString() As String
    Get
      Return Getter(Of String)("EventCode", True)
    End Get
    Set(value As String)
      ' Looks the text up through the current code object's List and assigns through the EventCode
      ' property, so the value still goes through Setter exactly as a direct assignment would.
      EventCode = EventCode.List(value).ToCodeObject()
    End Set
  End Property

  Public Overridable Property Description As String
    Get
      Return Getter(Of String)("Description")
    End Get
    Set(Value As String)
      Setter("Description", Value)
    End Set
  End Property

  Public Overridable Property SendEmailFlag As Boolean
    Get
      Return Getter(Of Boolean)("SendEmailFlag")
    End Get
    Set(Value As Boolean)
      Setter("SendEmailFlag", Value)
    End Set
  End Property

  Public Overridable Property EmailFromAddress As String
    Get
      Return Getter(Of String)("EmailFromAddress")
    End Get
    Set(Value As String)
      Setter("EmailFromAddress", Value)
    End Set
  End Property

  Public Overridable Property EmailSubject As String
    Get
      Return Getter(Of String)("EmailSubject")
    End Get
    Set(Value As String)
      Setter("EmailSubject", Value)
    End Set
  End Property

  Public Overridable Property EmailBody As String
    Get
      Return Getter(Of String)("EmailBody")
    End Get
    Set(Value As String)
      Setter("EmailBody", Value)
    End Set
  End Property

  Public Overridable Property InternalOnlyFlag As Boolean
    Get
      Return Getter(Of Boolean)("InternalOnlyFlag")
    End Get
    Set(Value As Boolean)
      Setter("InternalOnlyFlag", Value)
    End Set
  End Property

  Public Overridable Property InternalEmailSubject As String
    Get
      Return Getter(Of String)("InternalEmailSubject")
    End Get
    Set(Value As String)
      Setter("InternalEmailSubject", Value)
    End Set
  End Property

  Public Overridable Property InternalEmailBody As String
    Get
      Return Getter(Of String)("InternalEmailBody")
    End Get
    Set(Value As String)
      Setter("InternalEmailBody", Value)
    End Set
  End Property

  Public Overridable Property CreateActivityFlag As Boolean
    Get
      Return Getter(Of Boolean)("CreateActivityFlag")
    End Get
    Set(Value As Boolean)
      Setter("CreateActivityFlag", Value)
    End Set
  End Property

  Public Overridable Property ActivityText As String
    Get
      Return Getter(Of String)("ActivityText")
    End Get
    Set(Value As String)
      Setter("ActivityText", Value)
    End Set
  End Property

  Public Overridable Property CreateContactTrackingFlag As Boolean
    Get
      Return Getter(Of Boolean)("CreateContactTrackingFlag")
    End Get
    Set(Value As Boolean)
      Setter("CreateContactTrackingFlag", Value)
    End Set
  End Property

  Public Overridable Property CallTopicCode As Core.ICode
    Get
      Return Getter(Of Core.ICode)("CallTopicCode")
    End Get
    Set(Value As Core.ICode)
      Setter("CallTopicCode", Value)
    End Set
  End Property
  <MethodExecute> _
  Public Property CallTopicCodeString() As String
    Get
      Return Getter(Of String)("CallTopicCode", True)
    End Get
    Set(value As String)
      ' Same lookup-and-assign path as EventCodeString, applied to the call-topic code.
      CallTopicCode = CallTopicCode.List(value).ToCodeObject()
    End Set
  End Property

  ''' <summary>
  ''' Stored as a plain Integer; no range check is made here, so zero or negative values are passed
  ''' to Setter unchanged.
  ''' </summary>
  Public Overridable Property FollowupDays As Integer
    Get
      Return Getter(Of Integer)("FollowupDays")
    End Get
    Set(Value As Integer)
      Setter("FollowupDays", Value)
    End Set
  End Property

  Public Overridable Property DetailDisplayFlag As Boolean
    Get
      Return Getter(Of Boolean)("DetailDisplayFlag")
    End Get
    Set(Value As Boolean)
      Setter("DetailDisplayFlag", Value)
    End Set
  End Property

  ''' <summary>
  ''' The audit fields from here to ConcurrencyId have no setter, so callers can read but never
  ''' assign them through this class.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy As String
    Get
      Return Getter(Of String)("AddedBy")
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn As Date
    Get
      Return Getter(Of Date)("AddedOn")
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy As String
    Get
      Return Getter(Of String)("ChangedBy")
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn As Date
    Get
      Return Getter(Of Date)("ChangedOn")
    End Get
  End Property

  ''' <summary>
  ''' A Long version stamp read from the stored field; it is read-only here like the audit stamps.
  ''' </summary>
  Public Overridable ReadOnly Property ConcurrencyId As Long
    Get
      Return Getter(Of Long)("ConcurrencyId")
    End Get
  End Property

  ''' <summary>
  ''' The child collections and OrgInfo are read-only and fetched by name; they are not in the
  ''' PropertyDescriptors name list, so they get no fixed position there.
  ''' </summary>
  Public Overridable ReadOnly Property EmailDataList As CALNENIX.API.ApplicationInfo.IApplicationEmailDataList
    Get
      Return Getter(Of CALNENIX.API.ApplicationInfo.IApplicationEmailDataList)("EmailDataList")
    End Get
  End Property

  Public Overridable ReadOnly Property Customers As CALNENIX.API.ApplicationInfo.IApplicationEventCustomers
    Get
      Return Getter(Of CALNENIX.API.ApplicationInfo.IApplicationEventCustomers)("Customers")
    End Get
  End Property

  Public Overridable ReadOnly Property Details As CALNENIX.API.ApplicationInfo.IApplicationEventDetails
    Get
      Return Getter(Of CALNENIX.API.ApplicationInfo.IApplicationEventDetails)("Details")
    End Get
  End Property

  Public Overridable ReadOnly Property EmailAddresses As CALNENIX.API.ApplicationInfo.IApplicationEventEmailAddresses
    Get
      Return Getter(Of CALNENIX.API.ApplicationInfo.IApplicationEventEmailAddresses)("EmailAddresses")
    End Get
  End Property

  Public Overridable Property Subsystem As Core.ICode
    Get
      Return Getter(Of Core.ICode)("Subsystem")
    End Get
    Set(Value As Core.ICode)
      Setter("Subsystem", Value)
    End Set
  End Property
  <MethodExecute> _
  Public Property SubsystemString() As String
    Get
      Return Getter(Of String)("Subsystem", True)
    End Get
    Set(value As String)
      ' Same lookup-and-assign path as EventCodeString, applied to the subsystem code.
      Subsystem = Subsystem.List(value).ToCodeObject()
    End Set
  End Property

  Public Overridable ReadOnly Property OrgInfo As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit
    Get
      Return Getter(Of CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit)("OrgInfo")
    End Get
  End Property

  Public Overridable Property StaffUserId As Core.ICode
    Get
      Return Getter(Of Core.ICode)("StaffUserId")
    End Get
    Set(Value As Core.ICode)
      Setter("StaffUserId", Value)
    End Set
  End Property
  <MethodExecute> _
  Public Property StaffUserIdString() As String
    Get
      Return Getter(Of String)("StaffUserId", True)
    End Get
    Set(value As String)
      ' Same lookup-and-assign path as EventCodeString, applied to the staff user code.
      StaffUserId = StaffUserId.List(value).ToCodeObject()
    End Set
  End Property

  ''' <summary>
  ''' Starts as String.Empty, so EmailMessagePreview returns an empty string rather than Nothing
  ''' until assembly code assigns the field; the next three Friend strings start the same way.
  ''' </summary>
  Friend _EmailMessagePreview As String = String.Empty
  Public Overridable ReadOnly Property EmailMessagePreview As String Implements CALNENIX.API.ApplicationInfo.IApplicationEventControl.EmailMessagePreview
    Get
      Return _EmailMessagePreview
    End Get
  End Property

  Friend _InternalEmailMessagePreview As String = String.Empty
  Public Overridable ReadOnly Property InternalEmailMessagePreview As String Implements CALNENIX.API.ApplicationInfo.IApplicationEventControl.InternalEmailMessagePreview
    Get
      Return _InternalEmailMessagePreview
    End Get
  End Property

  Friend _ActivityMessagePreview As String = String.Empty
  Public Overridable ReadOnly Property ActivityMessagePreview As String Implements CALNENIX.API.ApplicationInfo.IApplicationEventControl.ActivityMessagePreview
    Get
      Return _ActivityMessagePreview
    End Get
  End Property

  Friend _EventCodeOption1 As String = String.Empty
  Public Overridable ReadOnly Property EventCodeOption1 As String Implements CALNENIX.API.ApplicationInfo.IApplicationEventControl.EventCodeOption1
    Get
      Return _EventCodeOption1
    End Get
  End Property

  Public Overridable Property EmailJobSubmitter As Boolean
    Get
      Return Getter(Of Boolean)("EmailJobSubmitter")
    End Get
    Set(Value As Boolean)
      Setter("EmailJobSubmitter", Value)
    End Set
  End Property

  ''' <summary>
  ''' Left uninitialised, so IsEventReorder reads False until code in the same assembly sets it.
  ''' </summary>
  Friend _IsEventReorder As Boolean
  Public Overridable ReadOnly Property IsEventReorder As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationEventControl.IsEventReorder
    Get
      Return _IsEventReorder
    End Get
  End Property

  ''' <summary>
  ''' Shared, so it can be called without an instance.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    ' Only descriptors carrying BindableAttribute(True) pass this filter.
    Dim filter() As Attribute = New Attribute() {
      New System.ComponentModel.BindableAttribute(True)
    }
    ' Sets the display order: PropertyDescriptorCollection.Sort puts these 25 names first in this
    ' order and sorts any remaining descriptors alphabetically, so a bindable property left out of
    ' the list falls to the end.
    Dim names() As String = New String() {
      "OrganizationId" _
      , "OrganizationUnitId" _
      , "EventCode" _
      , "Description" _
      , "SendEmailFlag" _
      , "EmailFromAddress" _
      , "EmailSubject" _
      , "EmailBody" _
      , "InternalOnlyFlag" _
      , "InternalEmailSubject" _
      , "InternalEmailBody" _
      , "CreateActivityFlag" _
      , "ActivityText" _
      , "CreateContactTrackingFlag" _
      , "CallTopicCode" _
      , "FollowupDays" _
      , "DetailDisplayFlag" _
      , "AddedBy" _
      , "AddedOn" _
      , "ChangedBy" _
      , "ChangedOn" _
      , "ConcurrencyId" _
      , "Subsystem" _
      , "StaffUserId" _
      , "EmailJobSubmitter"
    }
    ' Descriptors are taken from the type that App.GetAPITypeForInterface returns for the
    ' interface, not directly from this class.
    Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationEventControl)), filter).Sort(names)
  End Function

End Class
End Namespace
