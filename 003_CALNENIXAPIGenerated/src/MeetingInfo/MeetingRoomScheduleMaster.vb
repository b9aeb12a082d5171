Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FacilityInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.OrderInfo

Namespace MeetingInfo
''' <summary>
''' Business object for one meeting room reservation. Values kept by name go through Getter and
''' Setter. Room details, amounts and flags live in Friend fields that other code in the assembly
''' fills. The reservation and order methods throw here and must be overridden.
''' </summary>
<Serializable(), Description("Meeting Room Schedule Master")>
Public Class MeetingRoomScheduleMaster
    Inherits BusinessObject
    Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster

    ''' <summary>
    ''' The fields below hold values that are never read or written through Getter and Setter. They
    ''' are Friend so that other code in the assembly can fill them. Nothing in this class assigns
    ''' the ones behind read-only properties, so those properties return whatever that other code
    ''' last stored.
    ''' </summary>
    Friend _IsRoomAssignmentValid As Boolean
    ''' <summary>
    ''' The string fields start as String.Empty, so their properties return an empty string rather
    ''' than Nothing until other code assigns them.
    ''' </summary>
    Friend _FacilityLabelName As String = String.Empty
    Friend _ConfigurationCodeDescription As String = String.Empty
    Friend _RoomLength As Decimal
    Friend _RoomWidth As Decimal
    Friend _RoomCapacity As Long
    Friend _RoomCost As Decimal
    ''' <summary>
    ''' This field, the schedule details, the order details and both paid lists start as Nothing.
    ''' Their properties return Nothing until filled, so callers must check before use.
    ''' </summary>
    Friend _CostInfo As CALNENIX.API.MeetingInfo.IMeetingRoomCost
    Friend _AllScheduleDetails As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails
    Friend _ProductShortName As String = String.Empty
    Friend _RoomName As String = String.Empty
    ''' <summary>
    ''' This is a stored number that callers assign. It is not the value returned by GetHashCode,
    ''' and nothing in this class computes it.
    ''' </summary>
    Friend _HashCode As Integer
    ''' <summary>
    ''' These start at DateTime.MinValue until assigned. They are separate from the stored StartDate
    ''' and EndDate, and setting one pair leaves the other pair unchanged.
    ''' </summary>
    Friend _EffectiveStartDate As DateTime
    Friend _EffectiveEndDate As DateTime
    Friend _PlaceOnHold As Boolean
    Friend _IsOptionProductAvailable As Boolean
    Friend _IsFoodServiceProductAvailable As Boolean
    Friend _PaidFoodServicesList As ICodeList
    Friend _PaidOptionsList As ICodeList
    Friend _ReservationDescription As String = String.Empty
    Friend _InternalReservationFlag As Boolean
    Friend _LinkToOrder As String = String.Empty
    Friend _ReservationOrderDetails As CALNENIX.API.OrderInfo.IOrderDetails
    Friend _ReservationOtherFees As Decimal
    Friend _ReservationTaxAmount As Decimal
    Friend _ReservationCouponAmount As Decimal
    Friend _ReservationDiscountAmount As Decimal
    Friend _ReservationCancellationAmount As Decimal
    Friend _ReservationTotalAmount As Decimal
    Friend _ReservationPaidAmount As Decimal
    Friend _ReservationBalanceAmount As Decimal
    Friend _IsPricingOnly As Boolean
    Friend _ReservationConsolidatedTotalAmount As Decimal
    Friend _ReservationOtherFeesUnitPrice As Decimal
    Friend _ReservationUnitPrice As Decimal

#Region " Constructors "

    '''<summary>
    ''' Creates a fresh, empty object.
    ''' </summary>
    Public Sub New()
        Call MyBase.New()
    End Sub

    '''<summary>
    ''' Creates a fresh object belonging to a container.
    ''' </summary>
    '''<param name="Container"></param>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' The cast fixes which base constructor is called, the one taking a container and a
        ' DataRow. Passing no row leaves the object empty but attached to the container.
        Call MyBase.New(Container, CType(Nothing, DataRow))
    End Sub

    '''<summary>
    ''' Creates an object populated from the content of a row from a datatable.
    ''' </summary>
    '''<param name="Container"></param>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        Call MyBase.New(Container, Row)
    End Sub

    '''<summary>
    ''' Creates a fresh object of a particular Schema.  
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        Call MyBase.New(Schema)
    End Sub

#Region "Serializer Constructor"

    '''<summary>
    ''' Used to Deserialize the class.  Should never be called directly in code.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        ' Binary deserialization finds this constructor by its signature, so it is needed even
        ' though no code calls it directly. The body only delegates, so restoring state is left
        ' entirely to the base constructor.
        MyBase.New(info, context)
    End Sub

#End Region

#End Region

    '''<summary>
    ''' Describes the type of container used to store objects of this type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' This must name the collection class that holds these objects. Keep it in step if
            ' that class is renamed or replaced.
            Return GetType(MeetingRoomScheduleMasters)
        End Get
    End Property

#Region " Properties "

    '''<summary>
    ''' Gets/sets the value of the FacilityMasterCustomer property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property FacilityMasterCustomer As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.FacilityMasterCustomer
        Get
            ' Getter and Setter take the field name as a string the compiler never checks. It must
            ' match the stored field's name exactly. For bindable properties it must also match
            ' the name listed in PropertyDescriptors, or the column ordering there will not apply.
            Return CType(Me.Getter("FacilityMasterCustomer"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("FacilityMasterCustomer", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the FacilitySubCustomer property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property FacilitySubCustomer As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.FacilitySubCustomer
        Get
            Return CType(Me.Getter("FacilitySubCustomer"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("FacilitySubCustomer", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the StartDate property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property StartDate As DateTime Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.StartDate
        Get
            Return CType(Me.Getter("StartDate"), DateTime)
        End Get
        Set(ByVal Value As DateTime)
            Me.Setter("StartDate", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the EndDate property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property EndDate As DateTime Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.EndDate
        Get
            Return CType(Me.Getter("EndDate"), DateTime)
        End Get
        Set(ByVal Value As DateTime)
            Me.Setter("EndDate", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the ProductId property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property ProductId As Long Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ProductId
        Get
            Return CType(Me.Getter("ProductId"), Long)
        End Get
        Set(ByVal Value As Long)
            Me.Setter("ProductId", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the SetupTime property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property SetupTime As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.SetupTime
        Get
            Return CType(Me.Getter("SetupTime"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("SetupTime", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the BreakdownTime property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property BreakdownTime As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.BreakdownTime
        Get
            Return CType(Me.Getter("BreakdownTime"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("BreakdownTime", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets the value of the AddedBy property.
    ''' </summary>
    <Bindable(False)>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.AddedBy
        Get
            Return CType(Me.Getter("AddedBy"), String)
        End Get
    End Property


    '''<summary>
    ''' Gets the value of the AddedOn property.
    ''' </summary>
    <Bindable(False)>
    Public Overridable ReadOnly Property AddedOn As DateTime Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.AddedOn
        Get
            Return CType(Me.Getter("AddedOn"), DateTime)
        End Get
    End Property


    '''<summary>
    ''' Gets the value of the ChangedBy property.
    ''' </summary>
    <Bindable(False)>
    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ChangedBy
        Get
            Return CType(Me.Getter("ChangedBy"), String)
        End Get
    End Property


    '''<summary>
    ''' Gets the value of the ChangedOn property.
    ''' </summary>
    <Bindable(False)>
    Public Overridable ReadOnly Property ChangedOn As DateTime Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ChangedOn
        Get
            Return CType(Me.Getter("ChangedOn"), DateTime)
        End Get
    End Property


    '''<summary>
    ''' Gets the value of the ConcurrencyId property.
    ''' </summary>
    <Bindable(False)>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ConcurrencyId
        Get
            Return CType(Me.Getter("ConcurrencyId"), Long)
        End Get
    End Property


    '''<summary>
    ''' Gets/sets the value of the OrderNumber property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property OrderNumber As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.OrderNumber
        Get
            Return CType(Me.Getter("OrderNumber"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("OrderNumber", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the OrderLineNumber property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property OrderLineNumber As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.OrderLineNumber
        Get
            Return CType(Me.Getter("OrderLineNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("OrderLineNumber", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the ContactPhone property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property ContactPhone As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ContactPhone
        Get
            Return CType(Me.Getter("ContactPhone"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("ContactPhone", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the Comments property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property Comments As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.Comments
        Get
            Return CType(Me.Getter("Comments"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("Comments", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the RequirementsText property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property RequirementsText As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.RequirementsText
        Get
            Return CType(Me.Getter("RequirementsText"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("RequirementsText", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the PrimaryContact property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property PrimaryContact As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.PrimaryContact
        Get
            Return CType(Me.Getter("PrimaryContact"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("PrimaryContact", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the Description property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property Description As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.Description
        Get
            Return CType(Me.Getter("Description"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("Description", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the ExpectedAttendance property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property ExpectedAttendance As Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ExpectedAttendance
        Get
            Return CType(Me.Getter("ExpectedAttendance"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Me.Setter("ExpectedAttendance", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the MeetingScheduleParameterId property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property MeetingScheduleParameterId As Long Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.MeetingScheduleParameterId
        Get
            Return CType(Me.Getter("MeetingScheduleParameterId"), Long)
        End Get
        Set(ByVal Value As Long)
            Me.Setter("MeetingScheduleParameterId", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the ReservationId property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property ReservationId As Long Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ReservationId
        Get
            Return CType(Me.Getter("ReservationId"), Long)
        End Get
        Set(ByVal Value As Long)
            Me.Setter("ReservationId", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the MultiDayEventFlag property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property MultiDayEventFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.MultiDayEventFlag
        Get
            Return CType(Me.Getter("MultiDayEventFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("MultiDayEventFlag", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the ContactEmail property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property ContactEmail As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ContactEmail
        Get
            Return CType(Me.Getter("ContactEmail"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("ContactEmail", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets whether or not the current room assignment is valid.
    ''' </summary>
    <Bindable(False)>
    Public Overridable ReadOnly Property IsRoomAssignmentValid As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.IsRoomAssignmentValid
        Get
            Return _IsRoomAssignmentValid
        End Get
    End Property


    '''<summary>
    ''' Gets an instance of the ProductInfo property.
    ''' </summary>
    <Bindable(False)>
    Public Overridable ReadOnly Property ProductInfo As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ProductInfo
        Get
            Return CType(Me.Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
        End Get
    End Property


    '''<summary>
    ''' Gets/sets the value of the ScheduleSourceCode property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property ScheduleSourceCode As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ScheduleSourceCode
        Get
            Return CType(Me.Getter("ScheduleSourceCode"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("ScheduleSourceCode", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets the user specified facility name.
    ''' </summary>
    <Bindable(False)>
    Public Overridable ReadOnly Property FacilityLabelName As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.FacilityLabelName
        Get
            Return _FacilityLabelName
        End Get
    End Property


    '''<summary>
    ''' Gets the description of the configuration code
    ''' </summary>
    <Bindable(False)>
    Public Overridable ReadOnly Property ConfigurationCodeDescription As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ConfigurationCodeDescription
        Get
            Return _ConfigurationCodeDescription
        End Get
    End Property


    '''<summary>
    ''' Gets the length of the selected room.
    ''' </summary>
    <Bindable(False)>
    Public Overridable ReadOnly Property RoomLength As Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.RoomLength
        Get
            Return _RoomLength
        End Get
    End Property


    '''<summary>
    ''' Gets the width of the selected room.
    ''' </summary>
    <Bindable(False)>
    Public Overridable ReadOnly Property RoomWidth As Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.RoomWidth
        Get
            Return _RoomWidth
        End Get
    End Property


    '''<summary>
    ''' Gets the capacity of the selected room.
    ''' </summary>
    <Bindable(False)>
    Public Overridable ReadOnly Property RoomCapacity As Long Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.RoomCapacity
        Get
            Return _RoomCapacity
        End Get
    End Property


    '''<summary>
    ''' Gets the cost of the Room
    ''' </summary>
    <Bindable(False)>
    Public Overridable ReadOnly Property RoomCost As Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.RoomCost
        Get
            Return _RoomCost
        End Get
    End Property


    Public Overridable ReadOnly Property FacilityInfo As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.FacilityInfo
        Get
            Return CType(Me.Getter("FacilityInfo"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property


    Public Overridable ReadOnly Property CapacityInfo As CALNENIX.API.MeetingInfo.IMeetingRoomCapacity Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.CapacityInfo
        Get
            Return CType(Me.Getter("CapacityInfo"), CALNENIX.API.MeetingInfo.IMeetingRoomCapacity)
        End Get
    End Property


    Public Overridable ReadOnly Property CostInfo As CALNENIX.API.MeetingInfo.IMeetingRoomCost Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.CostInfo
        Get
            Return _CostInfo
        End Get
    End Property


    ''' <summary>
    ''' FacilityScheduleDetails is read through Getter, but this property is a plain field. Any
    ''' caller can replace it, including with Nothing, and the value starts as Nothing.
    ''' </summary>
    Public Overridable Property AllScheduleDetails As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.AllScheduleDetails
        Get
            Return _AllScheduleDetails
        End Get
        Set(ByVal Value As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails)
            _AllScheduleDetails = Value
        End Set
    End Property


    '''<summary>
    ''' Gets the product short name.
    ''' </summary>
    <Bindable(False)>
    Public Overridable ReadOnly Property ProductShortName As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ProductShortName
        Get
            Return _ProductShortName
        End Get
    End Property


    '''<summary>
    ''' Gets the room name.
    ''' </summary>
    <Bindable(False)>
    Public Overridable ReadOnly Property RoomName As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.RoomName
        Get
            Return _RoomName
        End Get
    End Property


    '''<summary>
    ''' Gets the list of capacities.
    ''' </summary>
    <Bindable(False)>
    Public Overridable ReadOnly Property CapacityList As CALNENIX.API.MeetingInfo.IMeetingRoomCapacities Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.CapacityList
        Get
            Return CType(Me.Getter("CapacityList"), CALNENIX.API.MeetingInfo.IMeetingRoomCapacities)
        End Get
    End Property


    '''<summary>
    ''' Gets the selected facility Schedule Details.
    ''' </summary>
    <Bindable(False)>
    Public Overridable ReadOnly Property FacilityScheduleDetails As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.FacilityScheduleDetails
        Get
            Return CType(Me.Getter("FacilityScheduleDetails"), CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails)
        End Get
    End Property


    ''' <summary>
    ''' Gets/Sets the HashCode.
    ''' </summary>
    ''' <value>The hash code.</value>
    ''' <returns>The hash code.</returns>
    Public Overridable Property HashCode As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.HashCode
        Get
            Return _HashCode
        End Get
        Set(ByVal Value As Integer)
            _HashCode = Value
        End Set
    End Property


    Public Overridable ReadOnly Property Room As CALNENIX.API.MeetingInfo.IMeetingFacilityRoom Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.Room
        Get
            Return CType(Me.Getter("Room"), CALNENIX.API.MeetingInfo.IMeetingFacilityRoom)
        End Get
    End Property


    Public Overridable Property FacilityRoomID As ICode Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.FacilityRoomID
        Get
            Return CType(Me.Getter("FacilityRoomID"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Me.Setter("FacilityRoomID", Value)
        End Set
    End Property
    Public Property FacilityRoomIDString As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.FacilityRoomIDString
        Get
            ' This call differs from the ICode getter above only by the extra True argument to
            ' Getter. The result is returned without an explicit conversion to String.
            Return Me.Getter("FacilityRoomID", True)
        End Get
        Set(ByVal Value As String)
            ' The new code is looked up through the List of the current FacilityRoomID, so
            ' FacilityRoomID must already return an object before this setter is used. The string
            ' must be one of that list's codes.
            Me.FacilityRoomID = Me.FacilityRoomID.List(Value).ToCodeObject()
        End Set
    End Property


    Public Overridable Property ConfigurationCode As ICode Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ConfigurationCode
        Get
            Return CType(Me.Getter("ConfigurationCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Me.Setter("ConfigurationCode", Value)
        End Set
    End Property
    Public Property ConfigurationCodeString As String
        Get
            Return Me.Getter("ConfigurationCode", True)
        End Get
        Set(ByVal Value As String)
            ' The new code is looked up through the List of the current ConfigurationCode, so
            ' ConfigurationCode must already return an object before this setter is used.
            Me.ConfigurationCode = Me.ConfigurationCode.List(Value).ToCodeObject()
        End Set
    End Property


    Public Overridable ReadOnly Property MeetingProduct As CALNENIX.API.MeetingInfo.IMeetingProduct Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.MeetingProduct
        Get
            Return CType(Me.Getter("MeetingProduct"), CALNENIX.API.MeetingInfo.IMeetingProduct)
        End Get
    End Property


    ''' <summary>
    ''' The Getter result is returned without CType, so the conversion to Long is left to the
    ''' language's implicit conversion rules.
    ''' </summary>
    Public Overridable Property MeetingRoomScheduleMasterId As Long Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.MeetingRoomScheduleMasterId
        Get
            Return Me.Getter("MeetingRoomScheduleMasterId")
        End Get
        Set(ByVal Value As Long)
            Me.Setter("MeetingRoomScheduleMasterId", Value)
        End Set
    End Property


    ''' <summary>
    ''' This is a plain field with no link to StartDate. Assigning it changes nothing that Getter
    ''' returns.
    ''' </summary>
    Public Overridable Property EffectiveStartDate As DateTime Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.EffectiveStartDate
        Get
            Return _EffectiveStartDate
        End Get
        Set(ByVal Value As DateTime)
            _EffectiveStartDate = Value
        End Set
    End Property


    Public Overridable Property EffectiveEndDate As DateTime Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.EffectiveEndDate
        Get
            Return _EffectiveEndDate
        End Get
        Set(ByVal Value As DateTime)
            _EffectiveEndDate = Value
        End Set
    End Property


    Public Overridable ReadOnly Property FoodServices As CALNENIX.API.FacilityInfo.IFacilityRoomScheduleFoods Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.FoodServices
        Get
            Return CType(Me.Getter("FoodServices"), CALNENIX.API.FacilityInfo.IFacilityRoomScheduleFoods)
        End Get
    End Property


    Public Overridable ReadOnly Property Options As CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOptions Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.Options
        Get
            Return CType(Me.Getter("Options"), CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOptions)
        End Get
    End Property


    Public Overridable ReadOnly Property OrderDetailReservation As CALNENIX.API.OrderInfo.IOrderDetail Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.OrderDetailReservation
        Get
            Return CType(Me.Getter("OrderDetailReservation"), CALNENIX.API.OrderInfo.IOrderDetail)
        End Get
    End Property


    '''<summary>
    ''' Gets/sets the value of the BillMasterCustomerId property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property BillMasterCustomerId As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.BillMasterCustomerId
        Get
            Return CType(Me.Getter("BillMasterCustomerId"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("BillMasterCustomerId", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the BillSubCustomerId property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property BillSubCustomerId As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.BillSubCustomerId
        Get
            Return CType(Me.Getter("BillSubCustomerId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("BillSubCustomerId", Value)
        End Set
    End Property


    Public Overridable Property ReservationStatusCode As ICode Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ReservationStatusCode
        Get
            Return CType(Me.Getter("ReservationStatusCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Me.Setter("ReservationStatusCode", Value)
        End Set
    End Property
    Public Property ReservationStatusCodeString As String
        Get
            Return Me.Getter("ReservationStatusCode", True)
        End Get
        Set(ByVal Value As String)
            ' The new code is looked up through the List of the current ReservationStatusCode, so
            ' ReservationStatusCode must already return an object before this setter is used.
            Me.ReservationStatusCode = Me.ReservationStatusCode.List(Value).ToCodeObject()
        End Set
    End Property


    ''' <summary>
    ''' PlaceOnHold, InternalReservationFlag, LinkToOrder and IsPricingOnly can be set, but they
    ''' only write a field. A change to them never passes through Setter.
    ''' </summary>
    Public Overridable Property PlaceOnHold As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.PlaceOnHold
        Get
            Return _PlaceOnHold
        End Get
        Set(ByVal Value As Boolean)
            _PlaceOnHold = Value
        End Set
    End Property


    ''' <summary>
    ''' Both availability flags read False until other code in the assembly sets them.
    ''' </summary>
    Public Overridable ReadOnly Property IsOptionProductAvailable As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.IsOptionProductAvailable
        Get
            Return _IsOptionProductAvailable
        End Get
    End Property


    Public Overridable ReadOnly Property IsFoodServiceProductAvailable As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.IsFoodServiceProductAvailable
        Get
            Return _IsFoodServiceProductAvailable
        End Get
    End Property


    Public Overridable ReadOnly Property PaidFoodServicesList As ICodeList Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.PaidFoodServicesList
        Get
            Return _PaidFoodServicesList
        End Get
    End Property


    Public Overridable ReadOnly Property PaidOptionsList As ICodeList Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.PaidOptionsList
        Get
            Return _PaidOptionsList
        End Get
    End Property


    Public Overridable ReadOnly Property ReservationDescription As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ReservationDescription
        Get
            Return _ReservationDescription
        End Get
    End Property


    '''<summary>
    ''' Gets/sets the value of the PrimaryContactCustomerID property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property PrimaryContactCustomerID As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.PrimaryContactCustomerID
        Get
            Return CType(Me.Getter("PrimaryContactCustomerID"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("PrimaryContactCustomerID", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the PrimaryContactSubCustomer property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property PrimaryContactSubCustomer As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.PrimaryContactSubCustomer
        Get
            Return CType(Me.Getter("PrimaryContactSubCustomer"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("PrimaryContactSubCustomer", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the OrganizationId property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property OrganizationId As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.OrganizationId
        Get
            Return CType(Me.Getter("OrganizationId"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("OrganizationId", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the OrganizationUnitId property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.OrganizationUnitId
        Get
            Return CType(Me.Getter("OrganizationUnitId"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("OrganizationUnitId", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the ShipMasterCustomerId property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property ShipMasterCustomerId As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ShipMasterCustomerId
        Get
            Return CType(Me.Getter("ShipMasterCustomerId"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("ShipMasterCustomerId", Value)
        End Set
    End Property


    '''<summary>
    ''' Gets/sets the value of the ShipSubCustomerId property.
    ''' </summary>
    <Bindable(True)>
    Public Overridable Property ShipSubCustomerId As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ShipSubCustomerId
        Get
            Return CType(Me.Getter("ShipSubCustomerId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("ShipSubCustomerId", Value)
        End Set
    End Property


    Public Overridable Property InternalReservationFlag As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.InternalReservationFlag
        Get
            Return _InternalReservationFlag
        End Get
        Set(ByVal Value As Boolean)
            _InternalReservationFlag = Value
        End Set
    End Property


    Public Overridable ReadOnly Property BillCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.BillCustomer
        Get
            Return CType(Me.Getter("BillCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property


    Public Overridable ReadOnly Property ShipCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ShipCustomer
        Get
            Return CType(Me.Getter("ShipCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property


    Public Overridable ReadOnly Property ContactCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ContactCustomer
        Get
            Return CType(Me.Getter("ContactCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property


    Public Overridable ReadOnly Property MeetingRoomScheduleSearchView As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.MeetingRoomScheduleSearchView
        Get
            Return CType(Me.Getter("MeetingRoomScheduleSearchView"), CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView)
        End Get
    End Property


    Public Overridable Property LinkToOrder As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.LinkToOrder
        Get
            Return _LinkToOrder
        End Get
        Set(ByVal Value As String)
            _LinkToOrder = Value
        End Set
    End Property


    Public Overridable ReadOnly Property OrderMasters As CALNENIX.API.OrderInfo.IOrderMasters Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.OrderMasters
        Get
            Return CType(Me.Getter("OrderMasters"), CALNENIX.API.OrderInfo.IOrderMasters)
        End Get
    End Property


    Public Overridable ReadOnly Property OptionOrderDetails As CALNENIX.API.OrderInfo.IOrderDetails Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.OptionOrderDetails
        Get
            Return CType(Me.Getter("OptionOrderDetails"), CALNENIX.API.OrderInfo.IOrderDetails)
        End Get
    End Property


    ''' <summary>
    ''' This property is field-backed, unlike OptionOrderDetails, which is read through Getter.
    ''' </summary>
    Public Overridable ReadOnly Property ReservationOrderDetails As CALNENIX.API.OrderInfo.IOrderDetails Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ReservationOrderDetails
        Get
            Return _ReservationOrderDetails
        End Get
    End Property


    ''' <summary>
    ''' The reservation amounts from here down are field values only. This class never computes them
    ''' and never keeps them consistent with each other, so each reads as zero until other code
    ''' assigns it.
    ''' </summary>
    Public Overridable ReadOnly Property ReservationOtherFees As Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ReservationOtherFees
        Get
            Return _ReservationOtherFees
        End Get
    End Property


    Public Overridable ReadOnly Property ReservationTaxAmount As Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ReservationTaxAmount
        Get
            Return _ReservationTaxAmount
        End Get
    End Property


    Public Overridable ReadOnly Property ReservationCouponAmount As Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ReservationCouponAmount
        Get
            Return _ReservationCouponAmount
        End Get
    End Property


    Public Overridable ReadOnly Property ReservationDiscountAmount As Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ReservationDiscountAmount
        Get
            Return _ReservationDiscountAmount
        End Get
    End Property


    Public Overridable ReadOnly Property ReservationCancellationAmount As Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ReservationCancellationAmount
        Get
            Return _ReservationCancellationAmount
        End Get
    End Property


    Public Overridable ReadOnly Property ReservationTotalAmount As Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ReservationTotalAmount
        Get
            Return _ReservationTotalAmount
        End Get
    End Property


    Public Overridable ReadOnly Property ReservationPaidAmount As Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ReservationPaidAmount
        Get
            Return _ReservationPaidAmount
        End Get
    End Property


    Public Overridable ReadOnly Property ReservationBalanceAmount As Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ReservationBalanceAmount
        Get
            Return _ReservationBalanceAmount
        End Get
    End Property


    Public Overridable Property IsPricingOnly As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.IsPricingOnly
        Get
            Return _IsPricingOnly
        End Get
        Set(ByVal Value As Boolean)
            _IsPricingOnly = Value
        End Set
    End Property


    Public Overridable ReadOnly Property ReservationConsolidatedTotalAmount As Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ReservationConsolidatedTotalAmount
        Get
            Return _ReservationConsolidatedTotalAmount
        End Get
    End Property


    Public Overridable ReadOnly Property ReservationOtherFeesUnitPrice As Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ReservationOtherFeesUnitPrice
        Get
            Return _ReservationOtherFeesUnitPrice
        End Get
    End Property


    Public Overridable ReadOnly Property ReservationUnitPrice As Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.ReservationUnitPrice
        Get
            Return _ReservationUnitPrice
        End Get
    End Property


#End Region

#Region " Methods "

    ''' <summary>
    ''' These members exist to satisfy the interface. On an instance of this exact class every one
    ''' of them throws NotImplementedException. A derived type has to override each one before
    ''' callers can rely on it.
    ''' </summary>
    Public Overridable Function AddScheduleDetail(ByVal ProductId As Long) As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.AddScheduleDetail
        Throw New NotImplementedException(" AddScheduleDetail is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    Public Overridable Function RemoveScheduleDetail(ByVal HashCode As Integer) As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.RemoveScheduleDetail
        Throw New NotImplementedException(" RemoveScheduleDetail is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    Public Overridable Function RemoveScheduleDetail(ByVal FacilityRoomId As String, ByVal StartDate As Date) As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.RemoveScheduleDetail
        Throw New NotImplementedException(" RemoveScheduleDetail is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    Public Overridable Function CreateReservationOrder(ByVal ForReviewOnly As Boolean) As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.CreateReservationOrder
        Throw New NotImplementedException(" CreateReservationOrder is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    Public Overridable Function IsRevenueRecognized(ByVal NewStartDate As Date, ByVal NewEndDate As Date) As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.IsRevenueRecognized
        Throw New NotImplementedException(" IsRevenueRecognized is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    Public Overridable Function LinkReservationToExistingOrder(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer) As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.LinkReservationToExistingOrder
        Throw New NotImplementedException(" LinkReservationToExistingOrder is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    Public Overridable Function CreateOptionsOrderDetail(ByVal SubProductId As Long) As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.CreateOptionsOrderDetail
        Throw New NotImplementedException(" CreateOptionsOrderDetail is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    Public Overridable Function GetRoomReservationDescription() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster.GetRoomReservationDescription
        Throw New NotImplementedException(" GetRoomReservationDescription is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region

#Region "  Shared Property Descriptor Collection Method  "

    '''<summary>
    ''' Returns a vector of System.ComponentModel.PropertyDescriptor's describing the bindable
    ''' columns available for this type of business object.
    ''' </summary>
    '''<remarks>Implemented so that bindable properties can be bound to .Net standard
    ''' UI controls.</remarks>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' Only properties marked Bindable(True) are requested. The field-backed and related-record
        ' properties in this class are either marked Bindable(False) or carry no Bindable
        ' attribute at all.
        Dim attrs As Attribute() = New Attribute() {New BindableAttribute(True)}

        ' The descriptors come from the type the application returns for the interface, not from
        ' this class directly. The attributes on that type decide which properties pass the
        ' Bindable(True) filter.
        Dim myprops As System.ComponentModel.PropertyDescriptorCollection = _
            [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster)), attrs)

        ' This array only sets the column order and cannot add a property to the result. A new
        ' bindable property left out of the array still appears, after the listed ones in
        ' alphabetical order. Names such as AddedBy are marked Bindable(False), so their place
        ' here matters only if the filter above returns them.
        Dim names() As String = {"FacilityMasterCustomer", "FacilitySubCustomer", "StartDate", "EndDate", "ProductId", "SetupTime", _
            "BreakdownTime", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "OrderNumber", _
            "OrderLineNumber", "ContactPhone", "Comments", "RequirementsText", "PrimaryContact", "Description", _
            "ExpectedAttendance", "MeetingScheduleParameterId", "ReservationId", "MultiDayEventFlag", "ContactEmail", _
            "ScheduleSourceCode", "FacilityRoomID", "ConfigurationCode", "MeetingRoomScheduleMasterId", "BillMasterCustomerId", _
            "BillSubCustomerId", "ReservationStatusCode", "PrimaryContactCustomerID", "PrimaryContactSubCustomer", "OrganizationId", _
            "OrganizationUnitId", "ShipMasterCustomerId", "ShipSubCustomerId"}

        ' Sort puts the named descriptors first, in the order of the array. The rest follow in
        ' alphabetical order, and names with no matching descriptor are skipped. It returns a new
        ' collection and leaves myprops unchanged. For example, a set holding Comments, EndDate
        ' and StartDate comes out as StartDate, EndDate, Comments, because the array lists
        ' StartDate before EndDate and does not list Comments ahead of them.
        Return myprops.Sort(names)
    End Function

#End Region

End Class
End Namespace
