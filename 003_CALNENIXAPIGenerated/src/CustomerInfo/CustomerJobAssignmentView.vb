' Exposes one customer job assignment view as a read-mostly business object: each property calls
' the inherited Getter with a fixed key string, and only JobAssignmentComments also writes back
' through Setter. Coded values come in pairs, an ICode property and a String twin that calls
' Getter on the same key with a second argument of True. The constructors hand a container, a data
' row, a schema or serialization state straight to BusinessObject. The shared PropertyDescriptors
' function collects the bindable properties of the API type registered for the interface and
' orders them by a fixed name list.
Option Strict Off
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.ComponentModel

Namespace CustomerInfo

    ''' <summary>
    ''' Customer Job Assignment View
    ''' </summary>	
    <DescriptionAttribute("Customer Job Assignment View"), Serializable()>
    Public Class CustomerJobAssignmentView
        Inherits BusinessObject
        Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView


        ''' <summary>
        ''' Returns the Type object for CustomerJobAssignmentViewList in the Generated namespace,
        ''' not an instance, as this class's override of the base container type; it must name the
        ''' list class that matches this view.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Global.System.Type
            Get
                Return GetType(CALNENIX.API.Generated.CustomerInfo.CustomerJobAssignmentViewList)
            End Get
        End Property


        ''' <summary>
        ''' Adds nothing of its own, so all set-up comes from the base class's parameterless
        ''' constructor.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Attaches the object to a container without a data row by passing Nothing as the row
        ''' argument to the base constructor.
        ''' </summary>
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the object to a DataRow inside its container; the property getters below read
        ''' through the base class rather than touching the row directly.
        ''' </summary>
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container or row passed here.
        ''' </summary>
        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' Standard deserialization constructor signature for a Serializable type; both arguments
        ''' go to the base unchanged, so any restored state is handled there.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub


#Region "Properties"

        ''' <summary>
        ''' Under Option Strict Off, Getter's result is converted implicitly to each property's
        ''' declared type, so a value that cannot convert, for example to Long here, fails at run
        ''' time rather than at compile time.
        ''' </summary>
        Public Overridable ReadOnly Property VolCustomerJobAssignmentId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.VolCustomerJobAssignmentId
            Get
                Return Getter("VolCustomerJobAssignmentId")
            End Get
        End Property

        Public Overridable ReadOnly Property EventCode() As Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.EventCode
            Get
                Return Getter("EventCode")
            End Get
        End Property

        ''' <summary>
        ''' Reads the same EventCode key as the property above but passes True and returns a String
        ''' instead of an ICode; every *CodeString twin follows this pattern and, unlike its ICode
        ''' partner, is not Overridable.
        ''' </summary>
        Public ReadOnly Property EventCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.EventCodeString
            Get
                Return Getter("EventCode", True)
            End Get
        End Property

        Public Overridable ReadOnly Property JobCode() As Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.JobCode
            Get
                Return Getter("JobCode")
            End Get
        End Property

        Public ReadOnly Property JobCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.JobCodeString
            Get
                Return Getter("JobCode", True)
            End Get
        End Property

        Public Overridable ReadOnly Property JobCategoryCode() As Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.JobCategoryCode
            Get
                Return Getter("JobCategoryCode")
            End Get
        End Property

        Public ReadOnly Property JobCategoryCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.JobCategoryCodeString
            Get
                Return Getter("JobCategoryCode", True)
            End Get
        End Property

        Public Overridable ReadOnly Property JobLocation() As String Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.JobLocation
            Get
                Return Getter("JobLocation")
            End Get
        End Property

        Public Overridable ReadOnly Property AssignmentStatusCode() As Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.AssignmentStatusCode
            Get
                Return Getter("AssignmentStatusCode")
            End Get
        End Property

        Public ReadOnly Property AssignmentStatusCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.AssignmentStatusCodeString
            Get
                Return Getter("AssignmentStatusCode", True)
            End Get
        End Property

        ''' <summary>
        ''' Date is a value type, so the result of Getter is converted to Date on return; a value
        ''' that will not convert throws at run time instead of giving Nothing.
        ''' </summary>
        Public Overridable ReadOnly Property JobStartDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.JobStartDate
            Get
                Return Getter("JobStartDate")
            End Get
        End Property

        Public Overridable ReadOnly Property JobEndDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.JobEndDate
            Get
                Return Getter("JobEndDate")
            End Get
        End Property

        Public Overridable ReadOnly Property EventDescription() As String Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.EventDescription
            Get
                Return Getter("EventDescription")
            End Get
        End Property

        Public Overridable ReadOnly Property AssignmentStatusDescription() As String Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.AssignmentStatusDescription
            Get
                Return Getter("AssignmentStatusDescription")
            End Get
        End Property

        Public Overridable ReadOnly Property JobDescription() As String Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.JobDescription
            Get
                Return Getter("JobDescription")
            End Get
        End Property

        ''' <summary>
        ''' The seven day flags from Monday to Sunday are independent Boolean reads; no check here
        ''' ties them to each other or to the start and end dates.
        ''' </summary>
        Public Overridable ReadOnly Property MondayFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.MondayFlag
            Get
                Return Getter("MondayFlag")
            End Get
        End Property

        Public Overridable ReadOnly Property TuesdayFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.TuesdayFlag
            Get
                Return Getter("TuesdayFlag")
            End Get
        End Property

        Public Overridable ReadOnly Property WednesdayFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.WednesdayFlag
            Get
                Return Getter("WednesdayFlag")
            End Get
        End Property

        Public Overridable ReadOnly Property ThursdayFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.ThursdayFlag
            Get
                Return Getter("ThursdayFlag")
            End Get
        End Property

        Public Overridable ReadOnly Property FridayFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.FridayFlag
            Get
                Return Getter("FridayFlag")
            End Get
        End Property

        Public Overridable ReadOnly Property SaturdayFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.SaturdayFlag
            Get
                Return Getter("SaturdayFlag")
            End Get
        End Property

        Public Overridable ReadOnly Property SundayFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.SundayFlag
            Get
                Return Getter("SundayFlag")
            End Get
        End Property

        ''' <summary>
        ''' Returned as Decimal with no range check in this class, so any limits on the percentage
        ''' depend on the value Getter supplies.
        ''' </summary>
        Public Overridable ReadOnly Property FulfillingJobPercentage() As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.FulfillingJobPercentage
            Get
                Return Getter("FulfillingJobPercentage")
            End Get
        End Property

        Public Overridable ReadOnly Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.MasterCustomerId
            Get
                Return Getter("MasterCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.SubCustomerId
            Get
                Return Getter("SubCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property VolEventId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.VolEventId
            Get
                Return Getter("VolEventId")
            End Get
        End Property

        Public Overridable ReadOnly Property VolunteerLevelCode() As Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.VolunteerLevelCode
            Get
                Return Getter("VolunteerLevelCode")
            End Get
        End Property

        Public ReadOnly Property VolunteerLevelCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.VolunteerLevelCodeString
            Get
                Return Getter("VolunteerLevelCode", True)
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.OrganizationId
            Get
                Return Getter("OrganizationId")
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
        End Property

        ''' <summary>
        ''' The only property with a Set accessor; it passes the new value to Setter under the same
        ''' key the Get accessor reads, so every other interface member is read-only on this class.
        ''' </summary>
        Public Overridable Property JobAssignmentComments() As String Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.JobAssignmentComments
            Get
                Return Getter("JobAssignmentComments")
            End Get
            Set(ByVal Value As String)
                Setter("JobAssignmentComments", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property VolunteerEventJobId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView.VolunteerEventJobId
            Get
                Return Getter("VolunteerEventJobId")
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Shared and Shadows, so it hides any base member of the same name: a caller gets this
        ''' ordered list only when calling through CustomerJobAssignmentView, not through
        ''' BusinessObject.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim Attributes() As Attribute
            Dim result As PropertyDescriptorCollection
            ' An upper bound of 26 gives 27 slots, indexes 0 to 26, one for each property except
            ' the *CodeString twins; adding a property to the fixed order means raising the bound
            ' and filling the new slot.
            Dim SortList(26) As String
            ' A one-element array holding the single attribute filter assigned below.
            Attributes = New Attribute(0) {}

            SortList(0) = "VolCustomerJobAssignmentId"
            SortList(1) = "EventCode"
            SortList(2) = "JobCode"
            SortList(3) = "JobCategoryCode"
            SortList(4) = "JobLocation"
            SortList(5) = "AssignmentStatusCode"
            SortList(6) = "JobStartDate"
            SortList(7) = "JobEndDate"
            SortList(8) = "EventDescription"
            SortList(9) = "AssignmentStatusDescription"
            SortList(10) = "JobDescription"
            SortList(11) = "MondayFlag"
            SortList(12) = "TuesdayFlag"
            SortList(13) = "WednesdayFlag"
            SortList(14) = "ThursdayFlag"
            SortList(15) = "FridayFlag"
            SortList(16) = "SaturdayFlag"
            SortList(17) = "SundayFlag"
            SortList(18) = "FulfillingJobPercentage"
            SortList(19) = "MasterCustomerId"
            SortList(20) = "SubCustomerId"
            SortList(21) = "VolEventId"
            SortList(22) = "VolunteerLevelCode"
            SortList(23) = "OrganizationId"
            SortList(24) = "OrganizationUnitId"
            SortList(25) = "JobAssignmentComments"
            SortList(26) = "VolunteerEventJobId"

            ' The filter handed to GetProperties, so the lookup is asked only for properties
            ' marked Bindable(True).
            Attributes(0) = New BindableAttribute(True)

            ' Resolves the API type that App maps to the interface instead of using this class's
            ' own type, so the descriptors describe whatever type is registered for
            ' ICustomerJobAssignmentView.
            result = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView)), Attributes)

            ' PropertyDescriptorCollection.Sort with a name array returns a new collection with
            ' the listed properties first in list order and any others after them alphabetically.
            ' For example, JobStartDate at index 6 comes before EventDescription at index 8,
            ' though alphabetically it would follow it.
            Return result.Sort(SortList)
        End Function
    End Class

End Namespace
