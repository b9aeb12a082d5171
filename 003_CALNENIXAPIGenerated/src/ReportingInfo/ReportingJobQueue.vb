' Wraps a BusinessObject so each queue setting is read and written by field name through the base
' class's Getter and Setter. Each stored object is converted to the typed value that
' IReportingJobQueue exposes. The audit fields and ConcurrencyId are read-only here, while
' JobsInProcess and JobQueues return Friend fields instead of going through the field store.
' ContainerType ties each instance to ReportingJobQueues, and PropertyDescriptors gives binding
' code an ordered list of the interface's properties.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ReportingInfo

Namespace ReportingInfo

<Serializable, System.ComponentModel.Description("Reporting Job Queue")> _
Public Class ReportingJobQueue
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.ReportingInfo.IReportingJobQueue

''' <summary>
''' Nothing in this class assigns this field or _JobQueues below; because they are Friend, other
''' code in the same assembly must set them, otherwise JobsInProcess and JobQueues return Nothing.
''' </summary>
Friend _JobsInProcess As CALNENIX.API.ReportingInfo.IReportingJobs
Friend _JobQueues As CALNENIX.API.ReportingInfo.IReportingJobQueues

Public Sub New()
    MyBase.New()
End Sub

''' <summary>
''' Passes Nothing as the Row argument of the base constructor; use the two-argument overload to
''' supply a DataRow.
''' </summary>
Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
End Sub
Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
End Sub
Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)
End Sub
''' <summary>
''' Lets the serializer rebuild the object by handing info and context straight to the base
''' constructor.
''' </summary>
Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
End Sub
''' <summary>
''' Reports ReportingJobQueues as the collection type for base-class code that reads this property.
''' </summary>
Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
        Return GetType(ReportingJobQueues)
    End Get
End Property

Public Overridable Property JobQueueName() As String Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.JobQueueName
    Get
        Return CStr(Getter("JobQueueName"))
    End Get
    Set(Value As String)
        Setter("JobQueueName", Value)
    End Set
End Property

Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.ActiveFlag
    Get
        ' CBool throws InvalidCastException if Getter hands back a value it can't convert, such as
        ' DBNull; the same holds for the CStr, CInt, CDate and CLng conversions in this class.
        Return CBool(Getter("ActiveFlag"))
    End Get
    Set(Value As Boolean)
        Setter("ActiveFlag", Value)
    End Set
End Property

Public Overridable Property JobsOnHoldFlag() As Boolean Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.JobsOnHoldFlag
    Get
        Return CBool(Getter("JobsOnHoldFlag"))
    End Get
    Set(Value As Boolean)
        Setter("JobsOnHoldFlag", Value)
    End Set
End Property

Public Overridable Property IpAddress() As String Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.IpAddress
    Get
        Return CStr(Getter("IpAddress"))
    End Get
    Set(Value As String)
        Setter("IpAddress", Value)
    End Set
End Property

Public Overridable Property MaxJobsAllowed() As Integer Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.MaxJobsAllowed
    Get
        Return CInt(Getter("MaxJobsAllowed"))
    End Get
    Set(Value As Integer)
        Setter("MaxJobsAllowed", Value)
    End Set
End Property

Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.AddedBy
    Get
        Return CStr(Getter("AddedBy"))
    End Get
End Property

Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.AddedOn
    Get
        Return CDate(Getter("AddedOn"))
    End Get
End Property

Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.ChangedBy
    Get
        Return CStr(Getter("ChangedBy"))
    End Get
End Property

Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.ChangedOn
    Get
        Return CDate(Getter("ChangedOn"))
    End Get
End Property

''' <summary>
''' With no setter here, this value can change only through the base class's field store, not
''' through this interface.
''' </summary>
Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.ConcurrencyId
    Get
        Return CLng(Getter("ConcurrencyId"))
    End Get
End Property

Public Overridable Property DefaultQueueFlag() As Boolean Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.DefaultQueueFlag
    Get
        Return CBool(Getter("DefaultQueueFlag"))
    End Get
    Set(Value As Boolean)
        Setter("DefaultQueueFlag", Value)
    End Set
End Property

Public Overridable ReadOnly Property ReportingJobs() As CALNENIX.API.ReportingInfo.IReportingJobs Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.ReportingJobs
    Get
        ' Read through Getter like the scalar fields, then cast; CType throws InvalidCastException
        ' if the stored object doesn't implement IReportingJobs.
        Return CType(Getter("ReportingJobs"), CALNENIX.API.ReportingInfo.IReportingJobs)
    End Get
End Property

Public Overridable ReadOnly Property UserSetupList() As CALNENIX.API.ReportingInfo.IReportingUserSetupList Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.UserSetupList
    Get
        Return CType(Getter("UserSetupList"), CALNENIX.API.ReportingInfo.IReportingUserSetupList)
    End Get
End Property

Public Overridable ReadOnly Property JobsInProcess() As CALNENIX.API.ReportingInfo.IReportingJobs Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.JobsInProcess
    Get
        ' Unlike ReportingJobs, this returns the Friend field directly and never goes through
        ' Getter.
        Return _JobsInProcess
    End Get
End Property

Public Overridable Property JobQueue() As String Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.JobQueue
    Get
        Return CStr(Getter("JobQueue"))
    End Get
    Set(Value As String)
        Setter("JobQueue", Value)
    End Set
End Property

Public Overridable ReadOnly Property JobQueues() As CALNENIX.API.ReportingInfo.IReportingJobQueues Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.JobQueues
    Get
        Return _JobQueues
    End Get
End Property

Public Overridable ReadOnly Property JobQueueInfo() As CALNENIX.API.ReportingInfo.IReportingJobQueues Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.JobQueueInfo
    Get
        ' Same IReportingJobQueues type as JobQueues, but this one is read from the field store
        ' under the JobQueueInfo key rather than from _JobQueues.
        Return CType(Getter("JobQueueInfo"), CALNENIX.API.ReportingInfo.IReportingJobQueues)
    End Get
End Property

Public Overridable Function AdjustPriority(ByVal JobID As Long, ByVal IncreasePriority As Boolean) As Boolean Implements CALNENIX.API.ReportingInfo.IReportingJobQueue.AdjustPriority
    ' Throws on every call, whatever JobID and IncreasePriority are; because the method is
    ' Overridable, a derived class must override it to get a Boolean result.
    Throw New NotImplementedException(" AdjustPriority is not implemeted in the generated layer.  Please use the base layer method.")
End Function

Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Dim Exclusions(11) makes 12 slots, indices 0 to 11, one for each name set below, so
        ' adding a name means raising this bound. Despite its name, the array is used only as a
        ' sort order.
        Dim Exclusions(11) As String
        Dim Attrs(0) As Attribute
        Exclusions(0) = "JobQueueName"
        Exclusions(1) = "ActiveFlag"
        Exclusions(2) = "JobsOnHoldFlag"
        Exclusions(3) = "IpAddress"
        Exclusions(4) = "MaxJobsAllowed"
        Exclusions(5) = "AddedBy"
        Exclusions(6) = "AddedOn"
        Exclusions(7) = "ChangedBy"
        Exclusions(8) = "ChangedOn"
        Exclusions(9) = "ConcurrencyId"
        Exclusions(10) = "DefaultQueueFlag"
        Exclusions(11) = "JobQueue"
        ' This single BindableAttribute(True) is passed to GetProperties together with the API
        ' type resolved from IReportingJobQueue.
        Attrs(0) = New System.ComponentModel.BindableAttribute(True)
        Dim pdcoll As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingJobQueue)), Attrs)
        ' Sort puts the listed names first in array order, so JobQueueName comes first and
        ' JobQueue twelfth; any returned property not in the array follows after them.
        Return pdcoll.Sort(Exclusions)
End Function

End Class

End Namespace
