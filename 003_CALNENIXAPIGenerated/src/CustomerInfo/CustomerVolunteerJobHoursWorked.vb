' Represents one record of hours a customer worked on a volunteer job, exposing each column as a
' typed property over the base BusinessObject's Getter and Setter, which are keyed by column name.
' Each getter converts the stored value with CLng, CInt, CStr, CDate, CDec or DirectCast, so the
' column name and the target type must agree with what the base holds. Code columns come in pairs:
' an ICode property and a String companion that reads the text form and writes by looking the text
' up in the current code's list. Audit and concurrency columns are read-only here. The shared
' PropertyDescriptors function supplies the bindable properties in a fixed column order.
Option Explicit On
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API

Namespace CustomerInfo
''' <summary>
''' Customer Volunteer Job Hours Worked
''' </summary>
<Global.System.Serializable()>
<Global.System.ComponentModel.Description("Customer Volunteer Job Hours Worked")> Public Class CustomerVolunteerJobHoursWorked
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked

#Region " CONSTRUCTORS "
	''' <summary>
	''' Creates an instance without passing a container, row or schema to the base.
	''' </summary>
	Public Sub New()
        MyBase.New()
	End Sub

    ''' <summary>
    ''' Attaches the object to a collection with no row; Nothing is passed explicitly so this reuses
    ''' the base's container-and-row constructor.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Passes the container and the existing DataRow through to the base unchanged.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection, Row As Global.System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that goes with the Serializable attribute; the runtime
    ''' serializer calls it when rebuilding the object from SerializationInfo.
    ''' </summary>
    Public Sub New(info As Global.System.Runtime.Serialization.SerializationInfo, context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region    ' CONSTRUCTORS 

    ''' <summary>
    ''' Names the generated list class as the container type for objects of this class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Global.System.Type
        Get
            Return GetType(CALNENIX.API.Generated.CustomerInfo.CustomerVolunteerJobHoursWorkedList)
        End Get
    End Property

    <Global.System.ComponentModel.Description("VolCustomerJobHoursId")> 
	Public Overridable Property VolCustomerJobHoursId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.VolCustomerJobHoursId
		Get
            ' If Getter returns Nothing, CLng converts it to 0, so an unset id reads back as 0
            ' instead of failing.
            Return CLng(Getter("VolCustomerJobHoursId"))
		End Get
		Set
            Setter("VolCustomerJobHoursId", Value)
		End Set
	End Property

    <Global.System.ComponentModel.Description("VolCustomerJobAssignmentId")> 
	Public Overridable Property VolCustomerJobAssignmentId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.VolCustomerJobAssignmentId
		Get
            Return CLng(Getter("VolCustomerJobAssignmentId"))
		End Get
		Set
            Setter("VolCustomerJobAssignmentId", Value)
		End Set
	End Property

    <Global.System.ComponentModel.Description("OrganizationId")> 
	Public Overridable Property OrganizationId() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.OrganizationId
		Get
            ' CStr passes Nothing through, so an unset organization id reads back as Nothing.
            Return CStr(Getter("OrganizationId"))
		End Get
		Set
            Setter("OrganizationId", Value)
		End Set
	End Property

    <Global.System.ComponentModel.Description("OrganizationUnitId")> 
	Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.OrganizationUnitId
		Get
            Return CStr(Getter("OrganizationUnitId"))
		End Get
		Set
            Setter("OrganizationUnitId", Value)
		End Set
	End Property

    <Global.System.ComponentModel.Description("VolEventId")> 
	Public Overridable Property VolEventId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.VolEventId
		Get
            Return CLng(Getter("VolEventId"))
		End Get
		Set
            Setter("VolEventId", Value)
		End Set
	End Property

    <Global.System.ComponentModel.Description("EventCode")> 
	Public Overridable Property EventCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.EventCode
		Get
            ' DirectCast needs the stored object to implement ICode; Nothing passes through, while
            ' any other type raises InvalidCastException.
            Return DirectCast(Getter("EventCode"), ICode)
		End Get
		Set
            Setter("EventCode", Value)
		End Set
	End Property

	<Global.System.ComponentModel.Description("EventCode")>
	Public Property EventCodeString() As String
		Get
			' Uses the two-argument Getter overload with True to read this code column as a string
			' rather than as the ICode object.
			Return CStr(Getter("EventCode", True))
		End Get
		Set 
			' Looks the text up in the list of the current EventCode and assigns the result
			' through the EventCode setter, so EventCode must already be non-Nothing before this
			' property is set.
			EventCode = EventCode.List(Value).ToCodeObject()
		End Set
	End Property

    <Global.System.ComponentModel.Description("EventSubcode")> 
	Public Overridable Property EventSubcode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.EventSubcode
		Get
            Return DirectCast(Getter("EventSubcode"), ICode)
		End Get
		Set
            Setter("EventSubcode", Value)
		End Set
	End Property

	<Global.System.ComponentModel.Description("EventSubcode")>
	Public Property EventSubcodeString() As String
		Get
			Return CStr(Getter("EventSubcode", True))
		End Get
		Set 
			' Same lookup as EventCodeString, against the list of the current EventSubcode, which
			' must be non-Nothing.
			EventSubcode = EventSubcode.List(Value).ToCodeObject()
		End Set
	End Property

    <Global.System.ComponentModel.Description("JobCode")> 
	Public Overridable Property JobCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.JobCode
		Get
            Return DirectCast(Getter("JobCode"), ICode)
		End Get
		Set
            Setter("JobCode", Value)
		End Set
	End Property

	<Global.System.ComponentModel.Description("JobCode")>
	Public Property JobCodeString() As String
		Get
			Return CStr(Getter("JobCode", True))
		End Get
		Set 
			' Same lookup against the current JobCode's list; JobCode must be set first.
			JobCode = JobCode.List(Value).ToCodeObject()
		End Set
	End Property

    <Global.System.ComponentModel.Description("MasterCustomerId")> 
	Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.MasterCustomerId
		Get
            Return CStr(Getter("MasterCustomerId"))
		End Get
		Set
            Setter("MasterCustomerId", Value)
		End Set
	End Property

    <Global.System.ComponentModel.Description("SubCustomerId")> 
	Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.SubCustomerId
		Get
            ' Uses CInt because SubCustomerId is an Integer, unlike the Long id columns above.
            Return CInt(Getter("SubCustomerId"))
		End Get
		Set
            Setter("SubCustomerId", Value)
		End Set
	End Property

    <Global.System.ComponentModel.Description("StartDate")> 
	Public Overridable Property StartDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.StartDate
		Get
            ' An unset value converts to Date's default value through CDate, not to an error.
            Return CDate(Getter("StartDate"))
		End Get
		Set
            Setter("StartDate", Value)
		End Set
	End Property

    <Global.System.ComponentModel.Description("EndDate")> 
	Public Overridable Property EndDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.EndDate
		Get
            Return CDate(Getter("EndDate"))
		End Get
		Set
            Setter("EndDate", Value)
		End Set
	End Property

    <Global.System.ComponentModel.Description("TotalHours")> 
	Public Overridable Property TotalHours() As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.TotalHours
		Get
            ' Nothing in this class derives TotalHours from StartDate and EndDate; the value is
            ' stored and read exactly as given.
            Return CDec(Getter("TotalHours"))
		End Get
		Set
            Setter("TotalHours", Value)
		End Set
	End Property

    ''' <summary>
    ''' No setter is declared for the audit columns, so callers cannot change them through this
    ''' class.
    ''' </summary>
    <Global.System.ComponentModel.Description("AddedBy")> 
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.AddedBy
		Get
            Return CStr(Getter("AddedBy"))
		End Get
	End Property

    <Global.System.ComponentModel.Description("AddedOn")> 
	Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.AddedOn
		Get
            Return CDate(Getter("AddedOn"))
		End Get
	End Property

    <Global.System.ComponentModel.Description("ChangedBy")> 
	Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.ChangedBy
		Get
            Return CStr(Getter("ChangedBy"))
		End Get
	End Property

    <Global.System.ComponentModel.Description("ChangedOn")> 
	Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.ChangedOn
		Get
            Return CDate(Getter("ChangedOn"))
		End Get
	End Property

    <Global.System.ComponentModel.Description("ConcurrencyId")> 
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked.ConcurrencyId
		Get
            ' Read-only like the audit columns; it is exposed but never set through this class.
            Return CLng(Getter("ConcurrencyId"))
		End Get
	End Property


    ''' <summary>
    ''' Builds the binding descriptors by asking the type cache for the properties of the type
    ''' mapped to the interface, filtered by a Bindable(True) attribute, then fixing their order by
    ''' the name list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection
        Dim attrs() As Global.System.Attribute
        Dim result As Global.System.ComponentModel.PropertyDescriptorCollection
        ' Dim props(17) gives 18 slots, indexes 0 to 17, one per interface column; adding a column
        ' means raising this bound and appending its name.
        Dim props(17) As String
        ' ReDim sizes attrs to a single element, which holds the Bindable filter set below.
        ReDim attrs(0)
        props(0) = "VolCustomerJobHoursId"
        props(1) = "VolCustomerJobAssignmentId"
        props(2) = "OrganizationId"
        props(3) = "OrganizationUnitId"
        props(4) = "VolEventId"
        ' Only the ICode names appear here; String companions such as EventCodeString are not in
        ' this ordering list.
        props(5) = "EventCode"
        props(6) = "EventSubcode"
        props(7) = "JobCode"
        props(8) = "MasterCustomerId"
        props(9) = "SubCustomerId"
        props(10) = "StartDate"
        props(11) = "EndDate"
        props(12) = "TotalHours"
        props(13) = "AddedBy"
        props(14) = "AddedOn"
        props(15) = "ChangedBy"
        props(16) = "ChangedOn"
        props(17) = "ConcurrencyId"
        attrs(0) = New Global.System.ComponentModel.BindableAttribute(True)
        ' The type comes from App.GetAPITypeForInterface, so the descriptors reflect whatever
        ' class is mapped to the interface, not necessarily this one.
        result = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked)), attrs)
        ' PropertyDescriptorCollection.Sort returns a new collection with the listed names first
        ' in the given order and any others after them alphabetically, so VolCustomerJobHoursId
        ' comes first and ConcurrencyId eighteenth.
        Return result.Sort(props)
    End Function

End Class
End Namespace
