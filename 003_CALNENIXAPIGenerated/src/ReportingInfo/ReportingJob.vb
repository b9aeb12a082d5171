' Represents one reporting job as a business object whose data properties all read and write
' through the inherited Getter and Setter by property name, so the values are held by the base
' object rather than by fields here. The permission flags are the exception: they live in Friend
' fields that other code in the assembly sets, and this class exposes them read-only. The
' code-typed status and queue each have a String twin. The twin reads a string form through
' Getter's two-argument overload and writes through List on the current code object. The shared
' PropertyDescriptors method returns the bindable properties of the registered API type in a fixed
' order.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace ReportingInfo
''' <summary>
''' Description gives the type the display text Reporting Job for System.ComponentModel consumers.
''' Serializable works with the SerializationInfo constructor below so instances can be serialized.
''' </summary>
<Serializable>
<Description("Reporting Job")>
Public Class ReportingJob
	Inherits BusinessObject
	Implements CALNENIX.API.ReportingInfo.IReportingJob

#Region " object-specific "

	''' <summary>
	''' These flags are plain fields, kept apart from the values reached through Getter and Setter.
	''' They stay False until code in the same assembly assigns them, and outside code can only read
	''' them through HasRunPermission, HasViewPermission and CanCancelJob.
	''' </summary>
	Friend _HasRunPermission As Boolean
	Friend _HasViewPermission As Boolean
	Friend _CanCancelJob As Boolean
#End Region

#Region " Base object constructors "

	''' <summary>
	''' Every constructor only forwards to the matching base constructor, so this class adds no
	''' setup of its own.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(Container As IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub

	Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' Deserialization constructor, which hands the stored state straight to the base; a formatter
	''' uses this signature when the type implements ISerializable.
	''' </summary>
	Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

#Region " Base object Properties "

    ''' <summary>
    ''' Tells the base class that instances of this type are held by ReportingJobs collections.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(ReportingJobs)
        End Get
    End Property

#End Region

	''' <summary>
	''' Every data property follows one pattern: Getter returns an Object that is converted with
	''' CLng, CStr, CInt, CDate or CBool. Under Visual Basic rules a Nothing result becomes 0,
	''' Nothing, the default Date or False rather than failing. A DBNull or otherwise unconvertible
	''' value throws InvalidCastException.
	''' </summary>
	Public Overridable Property ReportingJobId As Long Implements CALNENIX.API.ReportingInfo.IReportingJob.ReportingJobId
		Get
			Return CLng(Getter("ReportingJobId"))
		End Get
		Set(Value As Long)
			Setter("ReportingJobId", Value)
		End Set
	End Property

	Public Overridable Property Application As String Implements CALNENIX.API.ReportingInfo.IReportingJob.Application
		Get
			Return CStr(Getter("Application"))
		End Get
		Set(Value As String)
			Setter("Application", Value)
		End Set
	End Property

	Public Overridable Property OrganizationId As String Implements CALNENIX.API.ReportingInfo.IReportingJob.OrganizationId
		Get
			Return CStr(Getter("OrganizationId"))
		End Get
		Set(Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property

	Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.ReportingInfo.IReportingJob.OrganizationUnitId
		Get
			Return CStr(Getter("OrganizationUnitId"))
		End Get
		Set(Value As String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property

	Public Overridable Property Description As String Implements CALNENIX.API.ReportingInfo.IReportingJob.Description
		Get
			Return CStr(Getter("Description"))
		End Get
		Set(Value As String)
			Setter("Description", Value)
		End Set
	End Property

	Public Overridable Property JobPriority As Integer Implements CALNENIX.API.ReportingInfo.IReportingJob.JobPriority
		Get
			Return CInt(Getter("JobPriority"))
		End Get
		Set(Value As Integer)
			Setter("JobPriority", Value)
		End Set
	End Property

	Public Overridable Property ParentJobId As Long Implements CALNENIX.API.ReportingInfo.IReportingJob.ParentJobId
		Get
			Return CLng(Getter("ParentJobId"))
		End Get
		Set(Value As Long)
			Setter("ParentJobId", Value)
		End Set
	End Property

	Public Overridable Property DesiredStartTime As Date Implements CALNENIX.API.ReportingInfo.IReportingJob.DesiredStartTime
		Get
			Return CDate(Getter("DesiredStartTime"))
		End Get
		Set(Value As Date)
			Setter("DesiredStartTime", Value)
		End Set
	End Property

	Public Overridable Property StartTime As Date Implements CALNENIX.API.ReportingInfo.IReportingJob.StartTime
		Get
			Return CDate(Getter("StartTime"))
		End Get
		Set(Value As Date)
			Setter("StartTime", Value)
		End Set
	End Property

	Public Overridable Property EndTime As Date Implements CALNENIX.API.ReportingInfo.IReportingJob.EndTime
		Get
			Return CDate(Getter("EndTime"))
		End Get
		Set(Value As Date)
			Setter("EndTime", Value)
		End Set
	End Property

	Public Overridable Property SubmittedBy As String Implements CALNENIX.API.ReportingInfo.IReportingJob.SubmittedBy
		Get
			Return CStr(Getter("SubmittedBy"))
		End Get
		Set(Value As String)
			Setter("SubmittedBy", Value)
		End Set
	End Property

	Public Overridable Property StatusCode As ICode Implements CALNENIX.API.ReportingInfo.IReportingJob.StatusCode
		Get
			Return CType(Getter("StatusCode"), ICode)
		End Get
		Set(Value As ICode)
			Setter("StatusCode", Value)
		End Set
	End Property

	''' <summary>
	''' Passing True as Getter's second argument returns a String form of the same StatusCode value.
	''' The setter never calls Setter directly: it passes Value to List on the current StatusCode,
	''' turns the result into a code object with ToCodeObject, and assigns that through the
	''' StatusCode property. StatusCode must therefore already hold a non-null code object before
	''' this setter is used.
	''' </summary>
	Public Property StatusCodeString As String Implements CALNENIX.API.ReportingInfo.IReportingJob.StatusCodeString
		Get
			Return CType(Getter("StatusCode", True), String)
		End Get
		Set(Value As String)
			StatusCode = StatusCode.List(Value).ToCodeObject()
		End Set
	End Property

	Public Overridable Property OsProcessId As Integer Implements CALNENIX.API.ReportingInfo.IReportingJob.OsProcessId
		Get
			Return CInt(Getter("OsProcessId"))
		End Get
		Set(Value As Integer)
			Setter("OsProcessId", Value)
		End Set
	End Property

	Public Overridable Property PrinterName As String Implements CALNENIX.API.ReportingInfo.IReportingJob.PrinterName
		Get
			Return CStr(Getter("PrinterName"))
		End Get
		Set(Value As String)
			Setter("PrinterName", Value)
		End Set
	End Property

	Public Overridable Property PurgeJobFlag As Boolean Implements CALNENIX.API.ReportingInfo.IReportingJob.PurgeJobFlag
		Get
			Return CBool(Getter("PurgeJobFlag"))
		End Get
		Set(Value As Boolean)
			Setter("PurgeJobFlag", Value)
		End Set
	End Property

	''' <summary>
	''' The audit properties from AddedBy through ConcurrencyId have no setters, so callers can only
	''' read whatever the base object holds for them.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ReportingInfo.IReportingJob.AddedBy
		Get
			Return CStr(Getter("AddedBy"))
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.ReportingInfo.IReportingJob.AddedOn
		Get
			Return CDate(Getter("AddedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.ReportingInfo.IReportingJob.ChangedBy
		Get
			Return CStr(Getter("ChangedBy"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.ReportingInfo.IReportingJob.ChangedOn
		Get
			Return CDate(Getter("ChangedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.ReportingInfo.IReportingJob.ConcurrencyId
		Get
			Return CLng(Getter("ConcurrencyId"))
		End Get
	End Property

	''' <summary>
	''' Files, Parameters, SortedParameters, Statuses and UserSetup are fetched through Getter by
	''' name and cast with CType, which throws if the stored value does not implement the expected
	''' interface.
	''' </summary>
	Public Overridable ReadOnly Property Files As CALNENIX.API.ReportingInfo.IReportingJobFiles Implements CALNENIX.API.ReportingInfo.IReportingJob.Files
		Get
			Return CType(Getter("Files"), CALNENIX.API.ReportingInfo.IReportingJobFiles)
		End Get
	End Property

	Public Overridable ReadOnly Property Parameters As CALNENIX.API.ReportingInfo.IReportingJobParameters Implements CALNENIX.API.ReportingInfo.IReportingJob.Parameters
		Get
			Return CType(Getter("Parameters"), CALNENIX.API.ReportingInfo.IReportingJobParameters)
		End Get
	End Property

	Public Overridable ReadOnly Property SortedParameters As CALNENIX.API.ReportingInfo.IReportingJobParameterViewList Implements CALNENIX.API.ReportingInfo.IReportingJob.SortedParameters
		Get
			Return CType(Getter("SortedParameters"), CALNENIX.API.ReportingInfo.IReportingJobParameterViewList)
		End Get
	End Property

	Public Overridable ReadOnly Property Statuses As CALNENIX.API.ReportingInfo.IReportingJobStatuses Implements CALNENIX.API.ReportingInfo.IReportingJob.Statuses
		Get
			Return CType(Getter("Statuses"), CALNENIX.API.ReportingInfo.IReportingJobStatuses)
		End Get
	End Property

	Public Overridable Property SetupCode As String Implements CALNENIX.API.ReportingInfo.IReportingJob.SetupCode
		Get
			Return CStr(Getter("SetupCode"))
		End Get
		Set(Value As String)
			Setter("SetupCode", Value)
		End Set
	End Property

	Public Overridable ReadOnly Property UserSetup As CALNENIX.API.ReportingInfo.IReportingUserSetup Implements CALNENIX.API.ReportingInfo.IReportingJob.UserSetup
		Get
			Return CType(Getter("UserSetup"), CALNENIX.API.ReportingInfo.IReportingUserSetup)
		End Get
	End Property

	Public Overridable ReadOnly Property HasRunPermission As Boolean Implements CALNENIX.API.ReportingInfo.IReportingJob.HasRunPermission
		Get
			Return _HasRunPermission
		End Get
	End Property

	Public Overridable ReadOnly Property HasViewPermission As Boolean Implements CALNENIX.API.ReportingInfo.IReportingJob.HasViewPermission
		Get
			Return _HasViewPermission
		End Get
	End Property

	Public Overridable ReadOnly Property CanCancelJob As Boolean Implements CALNENIX.API.ReportingInfo.IReportingJob.CanCancelJob
		Get
			Return _CanCancelJob
		End Get
	End Property

	Public Overridable Property JobQueue As ICode Implements CALNENIX.API.ReportingInfo.IReportingJob.JobQueue
		Get
			Return CType(Getter("JobQueue"), ICode)
		End Get
		Set(Value As ICode)
			Setter("JobQueue", Value)
		End Set
	End Property

	''' <summary>
	''' JobQueueString follows the same scheme as StatusCodeString. The read uses Getter's True
	''' overload, and the write needs a non-null JobQueue to call List on.
	''' </summary>
	Public Property JobQueueString As String Implements CALNENIX.API.ReportingInfo.IReportingJob.JobQueueString
		Get
			Return CType(Getter("JobQueue", True), String)
		End Get
		Set(Value As String)
			JobQueue = JobQueue.List(Value).ToCodeObject()
		End Set
	End Property

	''' <summary>
	''' Shadows hides the base shared method of the same name, so this version is reached only
	''' through ReportingJob. It describes whichever concrete type the application registers for
	''' IReportingJob, which may differ from this class, and keeps only properties marked
	''' Bindable(True).
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim ProductionAttributes(0) As Attribute
		ProductionAttributes(0) = New BindableAttribute(True)
		Dim PDC As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingJob)), ProductionAttributes)
		' Sort with a name array puts these names first in the given order and the rest after them
		' in the collection's default order. StatusCodeString, JobQueueString, the child
		' collections and the permission flags are not listed, so any of them that pass the
		' Bindable filter come after the listed ones.
		Return PDC.Sort(New String() {"ReportingJobId", "Application", "OrganizationId", "OrganizationUnitId", "Description", "JobPriority", "ParentJobId", "DesiredStartTime", "StartTime", "EndTime", "SubmittedBy", "StatusCode", "OsProcessId", "PrinterName", "PurgeJobFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "SetupCode", "JobQueue"})
	End Function
End Class
End Namespace
