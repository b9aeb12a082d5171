' Wraps one marketing prospect activity record as a business object whose every value is read and
' written through the base class's Getter and Setter, keyed by field name. Code-valued fields
' (Subsystem, ActivityCode, ActivitySubCode, SubTopic, ListCode) each have a String companion
' property. The companion reads a text form of the field and, when set, converts text back into a
' code object that is stored through the typed property. PropertyDescriptors lists the bindable
' properties in a fixed order, and ContainerType ties the record to its
' MarketingProspectActivities collection.
Imports CALNENIX.API.Core
Imports CALNENIX.API.MarketingInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace MarketingInfo

 ''' <summary>
 ''' The Serializable attribute and the SerializationInfo constructor below let instances be
 ''' serialized and rebuilt through the base class.
 ''' </summary>
 <Serializable(), Description("Marketing Prospect Activity")>
 Public Class MarketingProspectActivity
  Inherits BusinessObject
  Implements IMarketingProspectActivity

#Region "Constructors" ' ==================================================================
  Public Sub New()
   MyBase.New()
  End Sub

  ''' <summary>
  ''' Passes Nothing as the row, so the object is bound to a container without an existing data row.
  ''' </summary>
  Public Sub New(Container As IBusinessObjectCollection)
   MyBase.New(Container, Nothing)
  End Sub

  ''' <summary>
  ''' Binds the object to an existing DataRow of the container, whose columns the Getter and Setter
  ''' calls address by name.
  ''' </summary>
  Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
   MyBase.New(Container, Row)
  End Sub

  Public Sub New(Schema As ISchema)
   MyBase.New(Schema)
  End Sub

  ''' <summary>
  ''' Deserialization constructor; it hands the stored state straight to the base class.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
   MyBase.New(info, context)
  End Sub

#End Region '============================================================================

#Region "Shared Properties/Methods" ' ==========================================================
  ''' <summary>
  ''' Builds the bindable property descriptors for the API type mapped to
  ''' IMarketingProspectActivity, ordered by the name list below rather than left in discovery
  ''' order.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
   ' VB array bounds are inclusive, so String(19) holds the 20 names at indexes 0 through 19.
   Dim properties() As String = New String(19) {}
   Dim attributes(0) As Attribute

   properties(0) = "ProspectActivityId"
   properties(1) = "ProspectId"
   properties(2) = "Subsystem"
   properties(3) = "ActivityDate"
   properties(4) = "ActivityCode"
   properties(5) = "ActivitySubCode"
   properties(6) = "ActivityText"
   properties(7) = "Topic"
   properties(8) = "SubTopic"
   properties(9) = "FollowupDate"
   properties(10) = "KeyCode"
   properties(11) = "ListCode"
   properties(12) = "ResolvedFlag"
   properties(13) = "AttachedFile"
   properties(14) = "Priority"
   properties(15) = "AddedBy"
   properties(16) = "AddedOn"
   properties(17) = "ChangedBy"
   properties(18) = "ChangedOn"
   properties(19) = "ConcurrencyId"

   ' Only properties marked Bindable(True) are passed to the type cache as the filter.
   attributes(0) = New BindableAttribute(True)

   ' The interface is first mapped to its API type, so the descriptors can come from an overriding
   ' type rather than from this class itself.
   Return App.TypeCache.GetProperties(App.GetApiTypeForInterface(GetType(IMarketingProspectActivity)), attributes).Sort(properties)
  End Function

  ''' <summary>
  ''' Tells the base class which collection type holds objects of this kind.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As Type
   Get
    Return GetType(MarketingProspectActivities)
   End Get
  End Property

#End Region '===================================================================================

#Region "Property Access Methods" ' ==========================================================
  ''' <summary>
  ''' Each getter casts the base value with CType; if Getter returns Nothing, a value type gets its
  ''' default, e.g. 0 for Long, Date.MinValue for Date and False for Boolean.
  ''' </summary>
  Public Overridable Property ProspectActivityId() As Long Implements IMarketingProspectActivity.ProspectActivityId
   Get
    ProspectActivityId = CType(Getter("ProspectActivityId"), Long)
   End Get
   Set(ByVal Value As Long)
    Setter("ProspectActivityId", Value)
   End Set
  End Property

  Public Overridable Property ProspectId() As String Implements IMarketingProspectActivity.ProspectId
   Get
    ProspectId = CType(Getter("ProspectId"), String)
   End Get
   Set(ByVal Value As String)
    Setter("ProspectId", Value)
   End Set
  End Property

  Public Overridable Property Subsystem() As ICode Implements IMarketingProspectActivity.Subsystem
   Get
    Subsystem = CType(Getter("Subsystem"), ICode)
   End Get
   Set(ByVal Value As ICode)
    Setter("Subsystem", Value)
   End Set
  End Property

  ''' <summary>
  ''' Text view of Subsystem: Getter is called with True as its second argument to get a String in
  ''' place of the ICode object.
  ''' </summary>
  Public Property SubsystemString() As String
   Get
    SubsystemString = CType(Getter("Subsystem", True), String)
   End Get
   Set(ByVal Value As String)
    ' Looks the text up through the List of the current Subsystem value, converts the entry with
    ' ToCodeObject and assigns it through the typed property, so the change is stored by the same
    ' Setter call.
    Subsystem = Subsystem.List(Value).ToCodeObject
   End Set
  End Property

  Public Overridable Property ActivityDate() As Date Implements IMarketingProspectActivity.ActivityDate
   Get
    ActivityDate = CType(Getter("ActivityDate"), Date)
   End Get
   Set(ByVal Value As Date)
    Setter("ActivityDate", Value)
   End Set
  End Property

  Public Overridable Property ActivityCode() As ICode Implements IMarketingProspectActivity.ActivityCode
   Get
    ActivityCode = CType(Getter("ActivityCode"), ICode)
   End Get
   Set(ByVal Value As ICode)
    Setter("ActivityCode", Value)
   End Set
  End Property

  ''' <summary>
  ''' Same text-to-code pattern as SubsystemString. Like that property and ActivitySubCodeString, it
  ''' is not part of the interface and is reachable only on this class.
  ''' </summary>
  Public Property ActivityCodeString() As String
   Get
    ActivityCodeString = CType(Getter("ActivityCode", True), String)
   End Get
   Set(ByVal Value As String)
    ActivityCode = ActivityCode.List(Value).ToCodeObject
   End Set
  End Property

  Public Overridable Property ActivitySubCode() As ICode Implements IMarketingProspectActivity.ActivitySubCode
   Get
    ActivitySubCode = CType(Getter("ActivitySubCode"), ICode)
   End Get
   Set(ByVal Value As ICode)
    Setter("ActivitySubCode", Value)
   End Set
  End Property

  Public Property ActivitySubCodeString() As String
   Get
    ActivitySubCodeString = CType(Getter("ActivitySubCode", True), String)
   End Get
   Set(ByVal Value As String)
    ActivitySubCode = ActivitySubCode.List(Value).ToCodeObject
   End Set
  End Property

  Public Overridable Property ActivityText() As String Implements IMarketingProspectActivity.ActivityText
   Get
    ActivityText = CType(Getter("ActivityText"), String)
   End Get
   Set(ByVal Value As String)
    Setter("ActivityText", Value)
   End Set
  End Property

  Public Overridable Property Topic() As String Implements IMarketingProspectActivity.Topic
   Get
    Topic = CType(Getter("Topic"), String)
   End Get
   Set(ByVal Value As String)
    Setter("Topic", Value)
   End Set
  End Property

  Public Overridable Property SubTopic() As ICode Implements IMarketingProspectActivity.SubTopic
   Get
    SubTopic = CType(Getter("SubTopic"), ICode)
   End Get
   Set(ByVal Value As ICode)
    Setter("SubTopic", Value)
   End Set
  End Property

  ''' <summary>
  ''' Unlike the Subsystem and activity code companions, this text property and ListCodeString
  ''' implement interface members, so callers holding the interface can use them.
  ''' </summary>
  Public Property SubTopicString() As String Implements IMarketingProspectActivity.SubTopicString
   Get
    SubTopicString = CType(Getter("SubTopic", True), String)
   End Get
   Set(ByVal Value As String)
    SubTopic = SubTopic.List(Value).ToCodeObject
   End Set
  End Property

  Public Overridable Property FollowupDate() As Date Implements IMarketingProspectActivity.FollowupDate
   Get
    FollowupDate = CType(Getter("FollowupDate"), Date)
   End Get
   Set(ByVal Value As Date)
    Setter("FollowupDate", Value)
   End Set
  End Property

  Public Overridable Property KeyCode() As String Implements IMarketingProspectActivity.KeyCode
   Get
    KeyCode = CType(Getter("KeyCode"), String)
   End Get
   Set(ByVal Value As String)
    Setter("KeyCode", Value)
   End Set
  End Property

  Public Overridable Property ListCode() As ICode Implements IMarketingProspectActivity.ListCode
   Get
    ListCode = CType(Getter("ListCode"), ICode)
   End Get
   Set(ByVal Value As ICode)
    Setter("ListCode", Value)
   End Set
  End Property

  Public Property ListCodeString() As String Implements IMarketingProspectActivity.ListCodeString
   Get
    ListCodeString = CType(Getter("ListCode", True), String)
   End Get
   Set(ByVal Value As String)
    ListCode = ListCode.List(Value).ToCodeObject
   End Set
  End Property

  Public Overridable Property ResolvedFlag() As Boolean Implements IMarketingProspectActivity.ResolvedFlag
   Get
    ResolvedFlag = CType(Getter("ResolvedFlag"), Boolean)
   End Get
   Set(ByVal Value As Boolean)
    Setter("ResolvedFlag", Value)
   End Set
  End Property

  Public Overridable Property AttachedFile() As String Implements IMarketingProspectActivity.AttachedFile
   Get
    AttachedFile = CType(Getter("AttachedFile"), String)
   End Get
   Set(ByVal Value As String)
    Setter("AttachedFile", Value)
   End Set
  End Property

  Public Overridable Property Priority() As Decimal Implements IMarketingProspectActivity.Priority
   Get
    Priority = CType(Getter("Priority"), Decimal)
   End Get
   Set(ByVal Value As Decimal)
    Setter("Priority", Value)
   End Set
  End Property

  ''' <summary>
  ''' The audit fields from here on have no setter, so their values come only through the base
  ''' class, for example from the bound row.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements IMarketingProspectActivity.AddedBy
   Get
    AddedBy = CType(Getter("AddedBy"), String)
   End Get
  End Property

  Public Overridable ReadOnly Property AddedOn() As Date Implements IMarketingProspectActivity.AddedOn
   Get
    AddedOn = CType(Getter("AddedOn"), Date)
   End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy() As String Implements IMarketingProspectActivity.ChangedBy
   Get
    ChangedBy = CType(Getter("ChangedBy"), String)
   End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn() As Date Implements IMarketingProspectActivity.ChangedOn
   Get
    ChangedOn = CType(Getter("ChangedOn"), Date)
   End Get
  End Property

  ''' <summary>
  ''' Exposes the stored concurrency value read-only. It is listed last among the bindable
  ''' properties in PropertyDescriptors.
  ''' </summary>
  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IMarketingProspectActivity.ConcurrencyId
   Get
    ConcurrencyId = CType(Getter("ConcurrencyId"), Long)
   End Get
  End Property

#End Region '=================================================================================

 End Class

End Namespace
