' Exposes one fund raising event task as a business object in which every property except
' ProspectName reads and writes its value through the inherited Getter and Setter, keyed by
' property name. The three code-valued fields (TaskTypeCode, TaskStatus and TaskPriority) each
' have a String companion. Each companion reads the same field and writes by looking the text up
' in the current code's List. Audit fields, linked customers, child activity and procurement
' collections, and parent event records are exposed read-only. ContainerType names the collection
' class that holds tasks. The shared PropertyDescriptors fixes the order in which the bindable
' properties are presented.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
''' <summary>
''' The Event Management Fund Raising Task Detail info entity is used
''' to describe the task details behavior to use for the event.
''' </summary>
<Serializable(), System.ComponentModel.Description("Fund Raising Event Task")> _
Public Class FundRaisingEventTask
  Inherits BusinessObject
  Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTask

#Region " Base Class Support "

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Creates a task owned by the given collection, with no row data supplied.
  ''' </summary>
  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container)
  End Sub

  ''' <summary>
  ''' Wraps an existing DataRow that belongs to the given collection; both the row and the container
  ''' are handed to BusinessObject unchanged.
  ''' </summary>
  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub

  ''' <summary>
  ''' Builds the task from a schema alone, without a container.
  ''' </summary>
  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  ''' <summary>
  ''' Deserialization constructor: the serialization runtime calls it with the stored
  ''' SerializationInfo, and the whole rebuild is delegated to BusinessObject.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    ' add your custom deserialization code here
    MyBase.New(info, context)
  End Sub

  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      ' Returns the concrete FundRaisingEventTasks class from the Generated namespace, not an
      ' interface type.
      Return GetType(CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventTasks)
    End Get
  End Property

#End Region

#Region " Object Properties "

  ''' <summary>
  ''' The names passed to Getter and Setter are plain strings, so a misspelled name compiles and
  ''' only fails or misbehaves at run time; keep each one identical to its property name.
  ''' </summary>
  Public Overridable Property FundRaisingEventTaskId() As Long Implements IFundRaisingEventTask.FundRaisingEventTaskId
    Get
      Return Me.Getter("FundRaisingEventTaskId")
    End Get
    Set(ByVal Value As Long)
      Me.Setter("FundRaisingEventTaskId", Value)
    End Set
  End Property

  Public Overridable Property FundRaisingEventCommitteeId() As Long Implements IFundRaisingEventTask.FundRaisingEventCommitteeId
    Get
      Return Me.Getter("FundRaisingEventCommitteeId")
    End Get
    Set(ByVal Value As Long)
      Me.Setter("FundRaisingEventCommitteeId", Value)
    End Set
  End Property

  ''' <summary>
  ''' TaskSequenceNumber is held as a String despite its name, so any comparison between two values
  ''' is by text, where "10" comes before "9".
  ''' </summary>
  Public Overridable Property TaskSequenceNumber() As String Implements IFundRaisingEventTask.TaskSequenceNumber
    Get
      Return Me.Getter("TaskSequenceNumber")
    End Get
    Set(ByVal Value As String)
      Me.Setter("TaskSequenceNumber", Value)
    End Set
  End Property

  Public Overridable Property TaskDescription() As String Implements IFundRaisingEventTask.TaskDescription
    Get
      Return Me.Getter("TaskDescription")
    End Get
    Set(ByVal Value As String)
      Me.Setter("TaskDescription", Value)
    End Set
  End Property

  ''' <summary>
  ''' The master and sub ids are two separate fields, a String and an Integer, and are set
  ''' independently; AssignedCustomer is read under its own Getter key rather than assembled from
  ''' them here.
  ''' </summary>
  Public Overridable Property AssignedMasterCustomerId() As String Implements IFundRaisingEventTask.AssignedMasterCustomerId
    Get
      Return Me.Getter("AssignedMasterCustomerId")
    End Get
    Set(ByVal Value As String)
      Me.Setter("AssignedMasterCustomerId", Value)
    End Set
  End Property

  Public Overridable Property AssignedSubCustomerId() As Integer Implements IFundRaisingEventTask.AssignedSubCustomerId
    Get
      Return Me.Getter("AssignedSubCustomerId")
    End Get
    Set(ByVal Value As Integer)
      Me.Setter("AssignedSubCustomerId", Value)
    End Set
  End Property

  ''' <summary>
  ''' Holds a code object; TaskTypeCodeString below reads and writes this same TaskTypeCode field.
  ''' </summary>
  Public Overridable Property TaskTypeCode() As ICode Implements IFundRaisingEventTask.TaskTypeCode
    Get
      Return Me.Getter("TaskTypeCode")
    End Get
    Set(ByVal Value As ICode)
      Me.Setter("TaskTypeCode", Value)
    End Set
  End Property

  Public Property TaskTypeCodeString() As String
    Get
      ' Reads TaskTypeCode through the Getter overload that takes True and returns the result as a
      ' String, so binding code can work with text instead of an ICode.
      Return Me.Getter("TaskTypeCode", True)
    End Get
    Set(ByVal Value As String)
      ' Looks Value up in the List of the code currently stored, turns the match into a code
      ' object and assigns it through TaskTypeCode, so the write still passes through Setter; the
      ' current TaskTypeCode must not be Nothing, or the List call raises a
      ' NullReferenceException.
      Me.TaskTypeCode = Me.TaskTypeCode.List(Value).ToCodeObject
    End Set
  End Property

  Public Overridable Property TaskStatus() As ICode Implements IFundRaisingEventTask.TaskStatus
    Get
      Return Me.Getter("TaskStatus")
    End Get
    Set(ByVal Value As ICode)
      Me.Setter("TaskStatus", Value)
    End Set
  End Property

  Public Property TaskStatusString() As String
    Get
      Return Me.Getter("TaskStatus", True)
    End Get
    Set(ByVal Value As String)
      ' Same lookup-and-assign pattern as TaskTypeCodeString, so TaskStatus must already hold a
      ' code object.
      Me.TaskStatus = Me.TaskStatus.List(Value).ToCodeObject
    End Set
  End Property

  Public Overridable Property Subject() As String Implements IFundRaisingEventTask.Subject
    Get
      Return Me.Getter("Subject")
    End Get
    Set(ByVal Value As String)
      Me.Setter("Subject", Value)
    End Set
  End Property

  Public Overridable Property TaskPriority() As ICode Implements IFundRaisingEventTask.TaskPriority
    Get
      Return Me.Getter("TaskPriority")
    End Get
    Set(ByVal Value As ICode)
      Me.Setter("TaskPriority", Value)
    End Set
  End Property

  Public Property TaskPriorityString() As String
    Get
      Return Me.Getter("TaskPriority", True)
    End Get
    Set(ByVal Value As String)
      ' Same lookup-and-assign pattern again, requiring a non-Nothing TaskPriority.
      Me.TaskPriority = Me.TaskPriority.List(Value).ToCodeObject
    End Set
  End Property

  Public Overridable Property DateAssigned() As Date Implements IFundRaisingEventTask.DateAssigned
    Get
      Return Me.Getter("DateAssigned")
    End Get
    Set(ByVal Value As Date)
      Me.Setter("DateAssigned", Value)
    End Set
  End Property

  Public Overridable Property StartDate() As Date Implements IFundRaisingEventTask.StartDate
    Get
      Return Me.Getter("StartDate")
    End Get
    Set(ByVal Value As Date)
      Me.Setter("StartDate", Value)
    End Set
  End Property

  ''' <summary>
  ''' StartDateReqFlag and CompletedDateReqFlag are plain Boolean fields stored apart from the
  ''' dates; nothing in this class checks a date against its flag.
  ''' </summary>
  Public Overridable Property StartDateReqFlag() As Boolean Implements IFundRaisingEventTask.StartDateReqFlag
    Get
      Return Me.Getter("StartDateReqFlag")
    End Get
    Set(ByVal Value As Boolean)
      Me.Setter("StartDateReqFlag", Value)
    End Set
  End Property

  Public Overridable Property CompletedDate() As Date Implements IFundRaisingEventTask.CompletedDate
    Get
      Return Me.Getter("CompletedDate")
    End Get
    Set(ByVal Value As Date)
      Me.Setter("CompletedDate", Value)
    End Set
  End Property

  Public Overridable Property CompletedDateReqFlag() As Boolean Implements IFundRaisingEventTask.CompletedDateReqFlag
    Get
      Return Me.Getter("CompletedDateReqFlag")
    End Get
    Set(ByVal Value As Boolean)
      Me.Setter("CompletedDateReqFlag", Value)
    End Set
  End Property

  ''' <summary>
  ''' The prospect pair follows the same split as the assigned pair: a String master id and an
  ''' Integer sub id, set separately, with ProspectCustomer read under its own key.
  ''' </summary>
  Public Overridable Property ProspectAssignedMasterCustomerId() As String Implements IFundRaisingEventTask.ProspectAssignedMasterCustomerId
    Get
      Return Me.Getter("ProspectAssignedMasterCustomerId")
    End Get
    Set(ByVal Value As String)
      Me.Setter("ProspectAssignedMasterCustomerId", Value)
    End Set
  End Property

  Public Overridable Property ProspectAssignedSubCustomerId() As Integer Implements IFundRaisingEventTask.ProspectAssignedSubCustomerId
    Get
      Return Me.Getter("ProspectAssignedSubCustomerId")
    End Get
    Set(ByVal Value As Integer)
      Me.Setter("ProspectAssignedSubCustomerId", Value)
    End Set
  End Property

  ''' <summary>
  ''' The audit fields have getters only, so outside code can read them but can never assign them
  ''' through this class.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingEventTask.AddedBy
    Get
      Return Me.Getter("AddedBy")
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingEventTask.AddedOn
    Get
      Return Me.Getter("AddedOn")
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingEventTask.ChangedBy
    Get
      Return Me.Getter("ChangedBy")
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingEventTask.ChangedOn
    Get
      Return Me.Getter("ChangedOn")
    End Get
  End Property

  ''' <summary>
  ''' ConcurrencyId is likewise read-only through this class.
  ''' </summary>
  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingEventTask.ConcurrencyId
    Get
      Return Me.Getter("ConcurrencyId")
    End Get
  End Property

  ''' <summary>
  ''' User defined value property
  ''' </summary>
  Friend _ProspectName As String = String.Empty
  ''' <summary>
  ''' Returns the Friend field _ProspectName, which starts as String.Empty and can be assigned only
  ''' by code in the same assembly; it is also absent from the PropertyList names in
  ''' PropertyDescriptors.
  ''' </summary>
  Public Overridable ReadOnly Property ProspectName() As String Implements IFundRaisingEventTask.ProspectName
    Get
      Return _ProspectName
    End Get
  End Property

  Public Overridable ReadOnly Property ProspectCustomer() As ICustomer Implements IFundRaisingEventTask.ProspectCustomer
    Get
      Return Me.Getter("ProspectCustomer")
    End Get
  End Property

  Public Overridable Property NeededDate() As Date Implements IFundRaisingEventTask.NeededDate
    Get
      Return Me.Getter("NeededDate")
    End Get
    Set(ByVal Value As Date)
      Me.Setter("NeededDate", Value)
    End Set
  End Property

  Public Overridable ReadOnly Property AssignedCustomer() As ICustomer Implements IFundRaisingEventTask.AssignedCustomer
    Get
      Return Me.Getter("AssignedCustomer")
    End Get
  End Property

  ''' <summary>
  ''' TaskActivities, TaskProcurements, EventDetailInfo and FundRaisingFunctionInfo have no setter,
  ''' so callers can reach these objects but cannot replace them through this class.
  ''' </summary>
  Public Overridable ReadOnly Property TaskActivities() As IFundRaisingEventTaskActivities Implements IFundRaisingEventTask.TaskActivities
    Get
      Return Me.Getter("TaskActivities")
    End Get
  End Property

  ''' <summary>
  ''' CompletedFlag is independent of CompletedDate; setting one does not change the other here.
  ''' </summary>
  Public Overridable Property CompletedFlag() As Boolean Implements IFundRaisingEventTask.CompletedFlag
    Get
      Return Me.Getter("CompletedFlag")
    End Get
    Set(ByVal Value As Boolean)
      Me.Setter("CompletedFlag", Value)
    End Set
  End Property

  ''' <summary>
  ''' Changing this id goes only through Setter; whether EventDetailInfo reflects the new id is
  ''' decided inside Getter, not by this class.
  ''' </summary>
  Public Overridable Property FundRaisingEventDetailId() As Long Implements IFundRaisingEventTask.FundRaisingEventDetailId
    Get
      Return Me.Getter("FundRaisingEventDetailId")
    End Get
    Set(ByVal Value As Long)
      Me.Setter("FundRaisingEventDetailId", Value)
    End Set
  End Property

  Public Overridable ReadOnly Property EventDetailInfo() As IFundRaisingEventDetail Implements IFundRaisingEventTask.EventDetailInfo
    Get
      Return Me.Getter("EventDetailInfo")
    End Get
  End Property

  Public Overridable ReadOnly Property TaskProcurements() As IFundRaisingProcurements Implements IFundRaisingEventTask.TaskProcurements
    Get
      Return Me.Getter("TaskProcurements")
    End Get
  End Property

  Public Overridable Property FundRaisingEventMasterId() As Long Implements IFundRaisingEventTask.FundRaisingEventMasterId
    Get
      Return Me.Getter("FundRaisingEventMasterId")
    End Get
    Set(ByVal Value As Long)
      Me.Setter("FundRaisingEventMasterId", Value)
    End Set
  End Property

  Public Overridable ReadOnly Property FundRaisingFunctionInfo() As IFundRaisingEventMaster Implements IFundRaisingEventTask.FundRaisingFunctionInfo
    Get
      Return Me.Getter("FundRaisingFunctionInfo")
    End Get
  End Property

#End Region

#Region " Object Methods "

  ''' <summary>
  ''' Assigns the task to procurements
  ''' </summary>
  Public Overridable Function AssignTaskToProcurement(ProcurementIDs As String, TaskID As Long) As Boolean Implements IFundRaisingEventTask.AssignTaskToProcurement
    ' Throws NotImplementedException on every call; because the method is Overridable, working
    ' behaviour has to come from a type that overrides it.
    Throw New NotImplementedException(" AssignTaskToProcurement is not implemeted in the generated layer.  Please use the base layer method.")
  End Function

  ''' <summary>
  ''' Delete a procurement from a task
  ''' </summary>
  Public Overridable Function DeleteProcurement(ProcurementID As Long, TaskId As Long) As Boolean Implements IFundRaisingEventTask.DeleteProcurement
    ' Likewise throws on every call unless an overriding type replaces it.
    Throw New NotImplementedException(" DeleteProcurement is not implemeted in the generated layer.  Please use the base layer method.")
  End Function

#End Region

#Region " Shared "

  ''' <summary>
  ''' Returns the bindable property descriptors of the API type registered for
  ''' IFundRaisingEventTask, ordered by the PropertyList names below.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim Attributes(0) As System.Attribute
    ' The one-element attribute array holding BindableAttribute(True) is passed as the filter for
    ' the property lookup.
    Attributes(0) = New System.ComponentModel.BindableAttribute(True)
    ' The type is resolved from the interface rather than taken as GetType(FundRaisingEventTask),
    ' so whichever type the application maps to IFundRaisingEventTask is the one described.
    Dim CachedPropertyDescriptors As System.ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTask)), Attributes)
    Dim PropertyList() As String
    ' ReDim to 25 gives 26 slots, indexes 0 through 25; adding a name means raising this bound
    ' too, or the extra assignment throws IndexOutOfRangeException.
    ReDim PropertyList(25)
    PropertyList(0) = "FundRaisingEventTaskId"
    PropertyList(1) = "FundRaisingEventCommitteeId"
    PropertyList(2) = "TaskSequenceNumber"
    PropertyList(3) = "TaskDescription"
    PropertyList(4) = "AssignedMasterCustomerId"
    PropertyList(5) = "AssignedSubCustomerId"
    PropertyList(6) = "TaskTypeCode"
    PropertyList(7) = "TaskStatus"
    PropertyList(8) = "Subject"
    PropertyList(9) = "TaskPriority"
    PropertyList(10) = "DateAssigned"
    PropertyList(11) = "StartDate"
    PropertyList(12) = "StartDateReqFlag"
    PropertyList(13) = "CompletedDate"
    PropertyList(14) = "CompletedDateReqFlag"
    PropertyList(15) = "ProspectAssignedMasterCustomerId"
    PropertyList(16) = "ProspectAssignedSubCustomerId"
    PropertyList(17) = "AddedBy"
    PropertyList(18) = "AddedOn"
    PropertyList(19) = "ChangedBy"
    PropertyList(20) = "ChangedOn"
    PropertyList(21) = "ConcurrencyId"
    PropertyList(22) = "NeededDate"
    PropertyList(23) = "CompletedFlag"
    PropertyList(24) = "FundRaisingEventDetailId"
    PropertyList(25) = "FundRaisingEventMasterId"
    ' Sort places the listed names first in the order given; descriptors not listed, such as
    ' ProspectName or the String companions, follow after them.
    Return CachedPropertyDescriptors.Sort(PropertyList)
  End Function

#End Region

End Class
End Namespace
