' Represents one call-center staff assignment row as a business object. Each stored value is read
' and written by name through the base Getter and Setter, and those names must match the schema
' that CallCenterStaffAssignments builds. Each code-typed property has a hidden String companion:
' it reads the same entry as text, and it sets the entry by looking the text up in the current
' code object's list. The audit fields and ConcurrencyId can only be read here. TotalCallsAssigned
' is held in a separate Friend field, outside that named storage.
Option Strict On
Imports System
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core

Namespace CallCenterInfo

  '''-----------------------------------------------------------------------------
  ''' <summary>
  ''' CallCenter Staff Assignment. 
  ''' </summary>
  '''-----------------------------------------------------------------------------
  <Serializable(),
   Description("CallCenter Staff Assignment")>
  Public Class CallCenterStaffAssignment
    Inherits BusinessObject
    Implements API.CallCenterInfo.ICallCenterStaffAssignment


#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <exclude />
    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
      ' Passes Nothing for the row, so the object is tied to its collection without a DataRow.
      MyBase.New(Container, Nothing)
    End Sub

    ''' <exclude />
    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
      ' Pairs the object with a container and an existing DataRow, and hands both straight to the
      ' base constructor.
      MyBase.New(Container, Row)
    End Sub

    ''' <exclude />
    Public Sub New(ByVal Schema As Core.ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <exclude />
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      ' Serialization constructor that goes with the Serializable attribute; the base class
      ' restores the serialized state.
      MyBase.New(info, context)
    End Sub


#End Region

#Region " BusinessObject Overrides "

    Public Overrides ReadOnly Property ContainerType As Type
      Get
        ' Names the collection type that owns this object. That collection builds the schema, so
        ' each name passed to Getter or Setter here must match a Name in it.
        Return GetType(CallCenterStaffAssignments)
      End Get
    End Property

#End Region

#Region " Field Declarations "

    '''<exclude/>
    Friend _TotalCallsAssigned As Integer


#End Region

#Region " Property Declarations "

    <Category("88.01 - Tracking"), _
          DescriptionAttribute("This value property displays the call center staff assignment ID.")> _
          Public Overridable Property CallCenterStaffAssignmentId() As Int64 Implements API.CallCenterInfo.ICallCenterStaffAssignment.CallCenterStaffAssignmentId
      Get
        ' The key string must equal the schema Name; the schema marks this value as auto-numbered
        ' and as key position 1.
        CallCenterStaffAssignmentId = CType(Getter("CallCenterStaffAssignmentId"), Int64)
      End Get
      Set(ByVal Value As Int64 _
)
        Me.Setter("CallCenterStaffAssignmentId", Value)
      End Set
    End Property

    ''' <exclude />
    <Category("88.01 - Tracking"), _
                DescriptionAttribute("Organization")> _
          Public Overridable Property OrganizationId() As String Implements API.CallCenterInfo.ICallCenterStaffAssignment.OrganizationId
      Get
        OrganizationId = CType(Getter("OrganizationId"), String)
      End Get
      Set(ByVal Value As String _
)
        ' The schema requires this value, caps it at 8 characters and sets it to uppercase. The
        ' StaffUserID code list takes the ORG_ID column as one of its parameters.
        Me.Setter("OrganizationId", Value)
      End Set
    End Property

    ''' <exclude />
    <Category("88.01 - Tracking"), _
                DescriptionAttribute("Org Unit")> _
          Public Overridable Property OrganizationUnitId() As String Implements API.CallCenterInfo.ICallCenterStaffAssignment.OrganizationUnitId
      Get
        OrganizationUnitId = CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(ByVal Value As String _
)
        Me.Setter("OrganizationUnitId", Value)
      End Set
    End Property

    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Call Topic Code
    ''' </summary>
    '''-----------------------------------------------------------------------------
    <Category("88.02 - General"), Description("Call Topic."), TypeConverter(GetType(CodeConverter))> _
    Public Overridable Property CallTopicCode() As ICode Implements API.CallCenterInfo.ICallCenterStaffAssignment.CallTopicCode
      Get
        ' Returns the stored code object through a CType cast to ICode, so a missing value comes
        ' back as Nothing.
        Return CType(Getter("CallTopicCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("CallTopicCode", Value)
      End Set
    End Property

    ''' <exclude/>
    <Browsable(False)> _
    Public Property CallTopicCodeString() As String Implements API.CallCenterInfo.ICallCenterStaffAssignment.CallTopicCodeString
      Get
        ' Reads the same CallTopicCode entry, but through the Getter overload with a True flag,
        ' and casts that result to String.
        Return CType(Getter("CallTopicCode", True), String)
      End Get
      Set(ByVal Value As String)
        ' Looks the text up in the List of the code object currently held, so CallTopicCode must
        ' already hold a value. The result is then stored through the CallTopicCode property.
        CallTopicCode = CallTopicCode.List.Item(Value).ToCodeObject()
      End Set
    End Property

    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Call Topic Sub code
    ''' </summary>
    '''-----------------------------------------------------------------------------
    <Category("88.02 - General"), Description("Sub-Topic."), TypeConverter(GetType(CodeConverter))> _
    Public Overridable Property CallTopicSubcode() As ICode Implements API.CallCenterInfo.ICallCenterStaffAssignment.CallTopicSubcode
      Get
        ' In the schema this sub-topic is an AppSubcode and, unlike the topic, is not required.
        Return CType(Getter("CallTopicSubcode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("CallTopicSubcode", Value)
      End Set
    End Property

    ''' <exclude/>
    <Browsable(False)> _
    Public Property CallTopicSubcodeString() As String Implements API.CallCenterInfo.ICallCenterStaffAssignment.CallTopicSubcodeString
      Get
        Return CType(Getter("CallTopicSubcode", True), String)
      End Get
      Set(ByVal Value As String)
        ' Uses the same lookup as CallTopicCodeString. The sub-topic list in the schema has a Code
        ' parameter that names the CALL_TOPIC_CODE column.
        CallTopicSubcode = CallTopicSubcode.List.Item(Value).ToCodeObject()
      End Set
    End Property

    ''' <exclude />
    <Category("88.01 - Tracking"), _
                DescriptionAttribute("This value property displays all of the calls that have been assigned.")> _
          Public Overridable Property CallsAssigned() As Int32 Implements API.CallCenterInfo.ICallCenterStaffAssignment.CallsAssigned
      Get
        ' Stored column value, limited by the schema to the range -99999 through 99999. It is
        ' separate from TotalCallsAssigned, which is not read through Getter.
        CallsAssigned = CType(Getter("CallsAssigned"), Int32)
      End Get
      Set(ByVal Value As Int32)
        Me.Setter("CallsAssigned", Value)
      End Set
    End Property

    ''' <exclude />
    <Category("88.01 - Tracking"), _
          DescriptionAttribute("This value property displays the name of the person who added " & _
              "the record.")> _
    Public Overridable ReadOnly Property AddedBy() As String Implements API.CallCenterInfo.ICallCenterStaffAssignment.AddedBy
      Get
        ' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter, and this class
        ' never assigns them.
        AddedBy = CType(Getter("AddedBy"), String)
      End Get
    End Property

    ''' <exclude />
    <Category("88.01 - Tracking"), _
          DescriptionAttribute("This value property displays the date the record was added.")> _
          Public Overridable ReadOnly Property AddedOn() As DateTime Implements API.CallCenterInfo.ICallCenterStaffAssignment.AddedOn
      Get
        AddedOn = CType(Getter("AddedOn"), DateTime)
      End Get
    End Property

    ''' <exclude />
    <Category("88.01 - Tracking"), _
                DescriptionAttribute("This value property displays the name of the person who last " & _
                     "modified the record.")> _
          Public Overridable ReadOnly Property ChangedBy() As String Implements API.CallCenterInfo.ICallCenterStaffAssignment.ChangedBy
      Get
        ChangedBy = CType(Getter("ChangedBy"), String)
      End Get
    End Property

    ''' <exclude />
    <Category("88.01 - Tracking"), _
                DescriptionAttribute("This value property displays the date the record was last " & _
                    "modified.")> _
          Public Overridable ReadOnly Property ChangedOn() As DateTime Implements API.CallCenterInfo.ICallCenterStaffAssignment.ChangedOn
      Get
        ChangedOn = CType(Getter("ChangedOn"), DateTime)
      End Get
    End Property

    ''' <exclude />
    <Category("88.01 - Tracking"), _
                DescriptionAttribute("This value property displays the concurrency ID.")> _
          Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements API.CallCenterInfo.ICallCenterStaffAssignment.ConcurrencyId
      Get
        ' The schema range is 0 to 999999999999, which needs Int64; the value is only exposed for
        ' reading.
        ConcurrencyId = CType(Getter("ConcurrencyId"), Int64)
      End Get
    End Property

    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Staff Assigned
    ''' </summary>
    '''-----------------------------------------------------------------------------
    <Category("88.02 - General"), Description("Staff Assigned."), TypeConverter(GetType(CodeConverter))> _
    Public Overridable Property StaffUserID() As ICode Implements API.CallCenterInfo.ICallCenterStaffAssignment.StaffUserID
      Get
        Return CType(Getter("StaffUserID"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("StaffUserID", Value)
      End Set
    End Property

    ''' <exclude/>
    <Browsable(False)> _
    Public Property StaffUserIDString() As String Implements API.CallCenterInfo.ICallCenterStaffAssignment.StaffUserIDString
      Get
        Return CType(Getter("StaffUserID", True), String)
      End Get
      Set(ByVal Value As String)
        ' Uses the same list lookup as the other String setters, on the StaffUserID code list,
        ' whose schema parameters are ORG_ID and ORG_UNIT_ID.
        StaffUserID = StaffUserID.List.Item(Value).ToCodeObject()
      End Set
    End Property

    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Calls Assigned
    ''' </summary>
    '''-----------------------------------------------------------------------------
    <Browsable(False), _
     DesignOnly(False), Category("88.02 - General"), _
     Description("Calls Assigned.")> _
    Public Overridable ReadOnly Property TotalCallsAssigned() As Int32 Implements API.CallCenterInfo.ICallCenterStaffAssignment.TotalCallsAssigned
      Get
        ' Returns the Friend field directly instead of calling Getter. The value is whatever code
        ' in the assembly last assigned, and 0 until then; the schema entry for this name has no
        ' column.
        Return _TotalCallsAssigned
      End Get
    End Property

#Region " Computed Property Implementations "


    '''<exclude/>
    Public Overridable Function ComputeCallsAssigned() _
      As Int32 Implements API.CallCenterInfo.ICallCenterStaffAssignment.ComputeCallsAssigned

      Throw New NotImplementedException(" ComputeCallsAssigned is not implemeted in the generated " & _
        "layer.  Please use the base layer method.")

    End Function

#End Region

#End Region

#Region " PropertyDescriptors "

    ''' <summary>
    ''' Returns a list of PropertyDescriptor objects that represent the properties
    ''' of the <see cref="CallCenterStaffAssignment">CallCenterStaffAssignment</see> class.
    ''' </summary>
    ''' <remarks>
    ''' This is a convenience method that enables a quick reference to 
    ''' the property descriptors in order to pass them to a host.
    ''' </remarks>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' These twelve names set the order of the descriptors; an upper bound of 11 gives indices 0
      ' to 11. The String companions and TotalCallsAssigned are not in the list.
      Dim properties() As String = New String(11) {"CallCenterStaffAssignmentId", "OrganizationId", "OrganizationUnitId", "CallTopicCode", "CallTopicSubcode", "CallsAssigned", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "StaffUserID"}
      Dim attributes(0) As Attribute
      ' GetProperties keeps only properties marked BindableAttribute(True).
      attributes(0) = New BindableAttribute(True)
      ' The descriptors come from the type the app maps to the interface, which may be a class
      ' derived from this one, looked up through the shared type cache.
      Dim pdc As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(API.CallCenterInfo.ICallCenterStaffAssignment)), attributes)
      ' Sorting by a name array puts the listed properties first, in array order, and any others
      ' after them alphabetically. For example, CallCenterStaffAssignmentId comes first and
      ' StaffUserID twelfth.
      Return pdc.Sort(properties)
    End Function

#End Region


  End Class

End Namespace
