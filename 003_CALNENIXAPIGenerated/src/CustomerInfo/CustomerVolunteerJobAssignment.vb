' Represents one volunteer job assignment for a customer: its identifiers, assignment status and
' date, schedule, weekday flags, attendance and performance scores, comments and audit fields,
' plus linked job, event and customer objects. Most values live in the BusinessObject base and are
' reached through Getter and Setter by string key. Three code properties have string companions
' whose setters turn text into a code object and store it through the code property itself. The
' shared PropertyDescriptors function lists the bindable properties in a fixed order, and the
' constructors and ContainerType hand the row, schema and collection wiring to the base class.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace CustomerInfo

    ''' <summary>
    ''' Each property reads and writes through the BusinessObject Getter and Setter using a string
    ''' key, after a Getter call under the same name. Renaming a property therefore means renaming
    ''' its key in both accessors and its entry in the PropertyDescriptors sort order.
    ''' </summary>
    <Serializable, Description("Customer Volunteer Job Assignment")> _
    Public Class CustomerVolunteerJobAssignment : Inherits BusinessObject : Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment

#Region "Properties"

        ''' <summary>
        ''' Whatever Getter returns has to convert to Long when it is returned. A value that cannot
        ''' convert fails at that Return rather than being passed on.
        ''' </summary>
        Public Overridable Property VolCustomerJobAssignmentId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.VolCustomerJobAssignmentId
            Get
                ' The result of this first call is thrown away; only the value from the second
                ' Getter call below reaches the caller.
                Getter("VolCustomerJobAssignmentId")
                Return Getter("VolCustomerJobAssignmentId")
            End Get
            Set(ByVal Value As Long)
                Getter("VolCustomerJobAssignmentId")
                Setter("VolCustomerJobAssignmentId", Value)
            End Set
        End Property

        ''' <summary>
        ''' OrganizationId and OrganizationUnitId are plain strings stored under their own keys;
        ''' nothing here checks that they match any organization.
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.OrganizationId
            Get
                Getter("OrganizationId")
                Return Getter("OrganizationId")
            End Get
            Set(ByVal Value As String)
                Getter("OrganizationId")
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.OrganizationUnitId
            Get
                Getter("OrganizationUnitId")
                Return Getter("OrganizationUnitId")
            End Get
            Set(ByVal Value As String)
                Getter("OrganizationUnitId")
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' VolEventId is kept as its own Long key. Nothing in this class keeps it in step with the
        ''' EventInfo object returned further down.
        ''' </summary>
        Public Overridable Property VolEventId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.VolEventId
            Get
                Getter("VolEventId")
                Return Getter("VolEventId")
            End Get
            Set(ByVal Value As Long)
                Getter("VolEventId")
                Setter("VolEventId", Value)
            End Set
        End Property

        ''' <summary>
        ''' MasterCustomerId and SubCustomerId together identify the customer. They are set
        ''' independently, so changing one does not touch the other or the CustomerInfo object.
        ''' </summary>
        Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.MasterCustomerId
            Get
                Getter("MasterCustomerId")
                Return Getter("MasterCustomerId")
            End Get
            Set(ByVal Value As String)
                Getter("MasterCustomerId")
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.SubCustomerId
            Get
                Getter("SubCustomerId")
                Return Getter("SubCustomerId")
            End Get
            Set(ByVal Value As Integer)
                Getter("SubCustomerId")
                Setter("SubCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' This is the code object itself. AssignmentStatusCodeString writes through this property,
        ''' so an override of it also runs when the string form is set.
        ''' </summary>
        Public Overridable Property AssignmentStatusCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.AssignmentStatusCode
            Get
                Getter("AssignmentStatusCode")
                Return Getter("AssignmentStatusCode")
            End Get
            Set(ByVal Value As ICode)
                Getter("AssignmentStatusCode")
                Setter("AssignmentStatusCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' This property is not Overridable, unlike the code property it wraps. A subclass can
        ''' change how the code object is stored but not how text is mapped to it.
        ''' </summary>
        Public Property AssignmentStatusCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.AssignmentStatusCodeString
            Get
                Getter("AssignmentStatusCodeString")
                ' The getter never reads the AssignmentStatusCodeString key that the setter
                ' writes. It asks Getter for the AssignmentStatusCode key with a second argument
                ' of True, so the string it returns is whatever Getter makes from the stored code,
                ' not the last text assigned.
                Return Getter("AssignmentStatusCode", (True))
            End Get
            Set(ByVal Value As String)
                Getter("AssignmentStatusCodeString")
                ' The raw text is stored first under its own key, before the code object is
                ' changed. If the lookup on the next lines throws, the string key already holds
                ' the new text.
                Setter("AssignmentStatusCodeString", Value)
                ' Both Nothing and "" take the Else branch and clear the code. Any other text,
                ' including whitespace, goes to the lookup.
                If Not String.IsNullOrEmpty(Value) Then
                    ' The text is looked up through List on the current code object, and the match
                    ' is turned into a code object with ToCodeObject. Assigning it goes through
                    ' the AssignmentStatusCode setter, so the code key is stored with its usual
                    ' Getter-then-Setter pair.
                    AssignmentStatusCode = AssignmentStatusCode.List(Value).ToCodeObject
                Else
                    ' An empty string clears the code object instead of looking up an empty value.
                    AssignmentStatusCode = Nothing
                End If
            End Set
        End Property

        ''' <summary>
        ''' Friend field, so only code in this assembly can fill it. It starts as String.Empty, so
        ''' the property returns "" rather than Nothing until something assigns it.
        ''' </summary>
        Friend _AssignmentStatusDateString As String = String.Empty
        Public Overridable ReadOnly Property AssignmentStatusDateString() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.AssignmentStatusDateString
            Get
                Getter("AssignmentStatusDateString")
                ' The value comes from the field, not from Getter. The Getter call above is made
                ' only for its side effect, and its result is ignored.
                Return _AssignmentStatusDateString
            End Get
        End Property

        ''' <summary>
        ''' The DateTime status date is stored under its own key. Setting it does not refresh
        ''' _AssignmentStatusDateString, which is kept separately.
        ''' </summary>
        Public Overridable Property AssignmentStatusDate() As DateTime Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.AssignmentStatusDate
            Get
                Getter("AssignmentStatusDate")
                Return Getter("AssignmentStatusDate")
            End Get
            Set(ByVal Value As DateTime)
                Getter("AssignmentStatusDate")
                Setter("AssignmentStatusDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Decimal percentage stored as given; this class applies no range check, so values outside
        ''' 0 to 100 are stored unchanged.
        ''' </summary>
        Public Overridable Property FulfillingJobPercentage() As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.FulfillingJobPercentage
            Get
                Getter("FulfillingJobPercentage")
                Return Getter("FulfillingJobPercentage")
            End Get
            Set(ByVal Value As Decimal)
                Getter("FulfillingJobPercentage")
                Setter("FulfillingJobPercentage", Value)
            End Set
        End Property

        Public Overridable Property JobScheduleId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.JobScheduleId
            Get
                Getter("JobScheduleId")
                Return Getter("JobScheduleId")
            End Get
            Set(ByVal Value As Long)
                Getter("JobScheduleId")
                Setter("JobScheduleId", Value)
            End Set
        End Property

        ''' <summary>
        ''' JobAssignmentComments and EvaluationComments are separate free-text keys. They are
        ''' stored as given, with no length limit applied here.
        ''' </summary>
        Public Overridable Property JobAssignmentComments() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.JobAssignmentComments
            Get
                Getter("JobAssignmentComments")
                Return Getter("JobAssignmentComments")
            End Get
            Set(ByVal Value As String)
                Getter("JobAssignmentComments")
                Setter("JobAssignmentComments", Value)
            End Set
        End Property

        ''' <summary>
        ''' AttendanceScoreCode is the stored code object; AttendanceScoreCodeString below writes
        ''' through it.
        ''' </summary>
        Public Overridable Property AttendanceScoreCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.AttendanceScoreCode
            Get
                Getter("AttendanceScoreCode")
                Return Getter("AttendanceScoreCode")
            End Get
            Set(ByVal Value As ICode)
                Getter("AttendanceScoreCode")
                Setter("AttendanceScoreCode", Value)
            End Set
        End Property

        Public Property AttendanceScoreCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.AttendanceScoreCodeString
            Get
                Getter("AttendanceScoreCodeString")
                ' As with the assignment status, the returned text is produced from the
                ' AttendanceScoreCode key with True as the second argument. It is not read back
                ' from the string key.
                Return Getter("AttendanceScoreCode", (True))
            End Get
            Set(ByVal Value As String)
                Getter("AttendanceScoreCodeString")
                Setter("AttendanceScoreCodeString", Value)
                ' Nothing or "" clears AttendanceScoreCode. Any other text is looked up through
                ' the current code object's List, converted with ToCodeObject, and stored through
                ' the code property's own setter.
                If Not String.IsNullOrEmpty(Value) Then
                    AttendanceScoreCode = AttendanceScoreCode.List(Value).ToCodeObject
                Else
                    AttendanceScoreCode = Nothing
                End If
            End Set
        End Property

        ''' <summary>
        ''' JobPerformanceScoreCode follows the same pairing as the other two codes: this property
        ''' holds the object, and the String property sets it from text.
        ''' </summary>
        Public Overridable Property JobPerformanceScoreCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.JobPerformanceScoreCode
            Get
                Getter("JobPerformanceScoreCode")
                Return Getter("JobPerformanceScoreCode")
            End Get
            Set(ByVal Value As ICode)
                Getter("JobPerformanceScoreCode")
                Setter("JobPerformanceScoreCode", Value)
            End Set
        End Property

        Public Property JobPerformanceScoreCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.JobPerformanceScoreCodeString
            Get
                Getter("JobPerformanceScoreCodeString")
                ' This read ignores the JobPerformanceScoreCodeString key and derives the text
                ' from the JobPerformanceScoreCode key.
                Return Getter("JobPerformanceScoreCode", (True))
            End Get
            Set(ByVal Value As String)
                Getter("JobPerformanceScoreCodeString")
                Setter("JobPerformanceScoreCodeString", Value)
                ' For example, "" clears JobPerformanceScoreCode to Nothing. A non-empty value is
                ' looked up through List and stored as a code object, after the raw text has been
                ' saved under the string key.
                If Not String.IsNullOrEmpty(Value) Then
                    JobPerformanceScoreCode = JobPerformanceScoreCode.List(Value).ToCodeObject
                Else
                    JobPerformanceScoreCode = Nothing
                End If
            End Set
        End Property

        Public Overridable Property EvaluationComments() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.EvaluationComments
            Get
                Getter("EvaluationComments")
                Return Getter("EvaluationComments")
            End Get
            Set(ByVal Value As String)
                Getter("EvaluationComments")
                Setter("EvaluationComments", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setters. Code outside
        ''' the base class cannot assign them through this type.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.AddedBy
            Get
                Getter("AddedBy")
                Return Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.AddedOn
            Get
                Getter("AddedOn")
                Return Getter("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.ChangedBy
            Get
                Getter("ChangedBy")
                Return Getter("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.ChangedOn
            Get
                Getter("ChangedOn")
                Return Getter("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' ConcurrencyId is read-only and is returned through Getter like the audit fields above.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.ConcurrencyId
            Get
                Getter("ConcurrencyId")
                Return Getter("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' JobInfo, EventInfo and CustomerInfo return related objects through Getter. They are
        ''' read-only here, so the link is changed by setting the id or code properties instead.
        ''' </summary>
        Public Overridable ReadOnly Property JobInfo() As CALNENIX.API.VolunteerInfo.IVolunteerEventJob Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.JobInfo
            Get
                Getter("JobInfo")
                Return Getter("JobInfo")
            End Get
        End Property

        ''' <summary>
        ''' JobCode is a settable string that sits beside the read-only JobInfo object. Setting it
        ''' does not reassign JobInfo in this class.
        ''' </summary>
        Public Overridable Property JobCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.JobCode
            Get
                Getter("JobCode")
                Return Getter("JobCode")
            End Get
            Set(ByVal Value As String)
                Getter("JobCode")
                Setter("JobCode", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property EventInfo() As CALNENIX.API.VolunteerInfo.IVolunteerEvent Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.EventInfo
            Get
                Getter("EventInfo")
                Return Getter("EventInfo")
            End Get
        End Property

        ''' <summary>
        ''' The seven weekday flags are independent Boolean keys. Any mix, including all False, can
        ''' be stored.
        ''' </summary>
        Public Overridable Property MondayFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.MondayFlag
            Get
                Getter("MondayFlag")
                Return Getter("MondayFlag")
            End Get
            Set(ByVal Value As Boolean)
                Getter("MondayFlag")
                Setter("MondayFlag", Value)
            End Set
        End Property

        Public Overridable Property TuesdayFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.TuesdayFlag
            Get
                Getter("TuesdayFlag")
                Return Getter("TuesdayFlag")
            End Get
            Set(ByVal Value As Boolean)
                Getter("TuesdayFlag")
                Setter("TuesdayFlag", Value)
            End Set
        End Property

        Public Overridable Property WednesdayFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.WednesdayFlag
            Get
                Getter("WednesdayFlag")
                Return Getter("WednesdayFlag")
            End Get
            Set(ByVal Value As Boolean)
                Getter("WednesdayFlag")
                Setter("WednesdayFlag", Value)
            End Set
        End Property

        Public Overridable Property ThursdayFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.ThursdayFlag
            Get
                Getter("ThursdayFlag")
                Return Getter("ThursdayFlag")
            End Get
            Set(ByVal Value As Boolean)
                Getter("ThursdayFlag")
                Setter("ThursdayFlag", Value)
            End Set
        End Property

        Public Overridable Property FridayFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.FridayFlag
            Get
                Getter("FridayFlag")
                Return Getter("FridayFlag")
            End Get
            Set(ByVal Value As Boolean)
                Getter("FridayFlag")
                Setter("FridayFlag", Value)
            End Set
        End Property

        Public Overridable Property SaturdayFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.SaturdayFlag
            Get
                Getter("SaturdayFlag")
                Return Getter("SaturdayFlag")
            End Get
            Set(ByVal Value As Boolean)
                Getter("SaturdayFlag")
                Setter("SaturdayFlag", Value)
            End Set
        End Property

        Public Overridable Property SundayFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.SundayFlag
            Get
                Getter("SundayFlag")
                Return Getter("SundayFlag")
            End Get
            Set(ByVal Value As Boolean)
                Getter("SundayFlag")
                Setter("SundayFlag", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.CustomerInfo
            Get
                Getter("CustomerInfo")
                Return Getter("CustomerInfo")
            End Get
        End Property
        ''' <summary>
        ''' Same pattern as _AssignmentStatusDateString: a Friend field that defaults to
        ''' String.Empty and backs a read-only property.
        ''' </summary>
        Friend _CustomerLabelName As String = String.Empty
        Public Overridable ReadOnly Property CustomerLabelName() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.CustomerLabelName
            Get
                Getter("CustomerLabelName")
                ' The value comes from the field; the Getter call above does not supply it.
                Return _CustomerLabelName
            End Get
        End Property

        ''' <summary>
        ''' VolunteerEventJobId is stored separately from JobCode and JobInfo, and nothing here
        ''' keeps the three consistent.
        ''' </summary>
        Public Overridable Property VolunteerEventJobId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.VolunteerEventJobId
            Get
                Getter("VolunteerEventJobId")
                Return Getter("VolunteerEventJobId")
            End Get
            Set(ByVal Value As Long)
                Getter("VolunteerEventJobId")
                Setter("VolunteerEventJobId", Value)
            End Set
        End Property

        ''' <summary>
        ''' EmployerMasterCustomerId and EmployerSubCustomerId are read-only pairs of key values
        ''' returned through Getter.
        ''' </summary>
        Public Overridable ReadOnly Property EmployerMasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.EmployerMasterCustomerId
            Get
                Getter("EmployerMasterCustomerId")
                Return Getter("EmployerMasterCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property EmployerSubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment.EmployerSubCustomerId
            Get
                Getter("EmployerSubCustomerId")
                Return Getter("EmployerSubCustomerId")
            End Get
        End Property

#End Region

#Region " PropertyDescriptors "
        ''' <summary>
        ''' Shared, so no instance is needed. It gives binding code a stable column order for the
        ''' interface's bindable properties.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim Descriptors As PropertyDescriptorCollection
            ' In VB, Sorts(29) declares upper bound 29, so the array holds 30 names, indexes 00 to
            ' 29.
            Dim Sorts(29) As String
            ' One-element array holding the single attribute filter applied below.
            Dim Attr(0) As Attribute
            Sorts(00) = "VolCustomerJobAssignmentId"
            Sorts(01) = "OrganizationId"
            Sorts(02) = "OrganizationUnitId"
            Sorts(03) = "VolEventId"
            Sorts(04) = "MasterCustomerId"
            Sorts(05) = "SubCustomerId"
            ' The string companions, the related-object properties (JobInfo, EventInfo,
            ' CustomerInfo) and the two field-backed strings are not named in this list. Any of
            ' them that pass the Bindable filter are placed after the 30 listed names.
            Sorts(06) = "AssignmentStatusCode"
            Sorts(07) = "AssignmentStatusDate"
            Sorts(08) = "FulfillingJobPercentage"
            Sorts(09) = "JobScheduleId"
            Sorts(10) = "JobAssignmentComments"
            Sorts(11) = "AttendanceScoreCode"
            Sorts(12) = "JobPerformanceScoreCode"
            Sorts(13) = "EvaluationComments"
            Sorts(14) = "AddedBy"
            Sorts(15) = "AddedOn"
            Sorts(16) = "ChangedBy"
            Sorts(17) = "ChangedOn"
            Sorts(18) = "ConcurrencyId"
            Sorts(19) = "JobCode"
            Sorts(20) = "MondayFlag"
            Sorts(21) = "TuesdayFlag"
            Sorts(22) = "WednesdayFlag"
            Sorts(23) = "ThursdayFlag"
            Sorts(24) = "FridayFlag"
            Sorts(25) = "SaturdayFlag"
            Sorts(26) = "SundayFlag"
            Sorts(27) = "VolunteerEventJobId"
            Sorts(28) = "EmployerMasterCustomerId"
            Sorts(29) = "EmployerSubCustomerId"
            ' Only properties marked Bindable(True) are returned, per the attribute filter passed
            ' to GetProperties.
            Attr(0) = New BindableAttribute(True)
            ' The type comes from Global.App.GetAPITypeForInterface for the interface rather than
            ' from GetType of this class. The descriptors therefore describe whatever type that
            ' call returns.
            Descriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerJobAssignment)), Attr)
            ' PropertyDescriptorCollection.Sort(String()) puts the listed names first, in this
            ' order, and the remaining properties after them by the default sort. Names not
            ' present in the collection are skipped.
            Return Descriptors.Sort(Sorts)
        End Function
#End Region

#Region "Constructors"

        ''' <summary>
        ''' Parameterless constructor, which also serves code that needs a public no-argument
        ''' constructor; setup is left to the base.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates an item attached to a container but with no data row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' A typed Nothing picks the base overload that takes a DataRow. A bare Nothing could
            ' match more than one base constructor.
            MyBase.New(Container, CType(Nothing, DataRow))
        End Sub

        ''' <summary>
        ''' Wraps an existing DataRow inside the given container; values are then read through
        ''' Getter.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container or row.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Serialization constructor. It passes the SerializationInfo and StreamingContext to the
        ''' base, so restoring state from a stream is handled by the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Names CustomerVolunteerJobAssignments as the collection type that goes with this
                ' item type.
                Return GetType(CustomerVolunteerJobAssignments)
            End Get
        End Property

#End Region

    End Class
End Namespace
