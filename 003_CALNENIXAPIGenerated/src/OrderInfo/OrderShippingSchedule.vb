' Holds one order shipping schedule record as a business object; it keeps no fields of its own,
' and each property reads or writes a named value through the base class's Getter and Setter. The
' constructors pass a container, a DataRow, a schema or serialization data to the base class,
' which owns the storage. Each of the three code-typed values is exposed twice: as an ICode
' object, and as a string form that reads the same name with Getter's extra True argument and
' writes by looking the string up through the code's List. The audit fields, ConcurrencyId and
' ActiveFlag have no setters, so they only reflect stored data. PropertyDescriptors gives
' data-binding callers the bindable properties in a fixed column order.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
    ''' <summary>
    ''' Serializable goes together with the SerializationInfo constructor below, which the runtime
    ''' calls during deserialization so the base class can restore its stored values.
    ''' </summary>
    <Serializable()>
    <System.ComponentModel.Description("Order Shipping Schedule")>
    Public Class OrderShippingSchedule
        Inherits BusinessObject
        Implements IOrderShippingSchedule

#Region "Initialization"

        Public Sub New()
        End Sub

        Public Sub New(Container As IBusinessObjectCollection)
            ' The cast to DataRow makes Nothing pick the base overload that takes a container and
            ' a row, so the object joins the collection with no row yet.
            MyBase.New(Container, CType(Nothing, DataRow))
        End Sub

        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' This is the deserialization entry point, and all the state is rebuilt in the base class;
        ''' removing it would break deserializing this type.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Properties"

        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' The base class is told that instances of this type belong in an
                ' OrderShippingSchedules collection.
                Return GetType(OrderShippingSchedules)
            End Get
        End Property

        Public Overridable Property OrganizationId As String Implements IOrderShippingSchedule.OrganizationId
            Get
                ' Getter returns Object, so each getter converts the value with CStr, CDec, CDate,
                ' CBool or CLng; when Getter yields Nothing, CDec gives 0, CDate gives Date's
                ' default and CBool gives False.
                Return CStr(Getter(NameOf(OrganizationId)))
            End Get
            Set(ByVal Value As String)
                Setter(NameOf(OrganizationId), Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId As String Implements IOrderShippingSchedule.OrganizationUnitId
            Get
                Return CStr(Getter(NameOf(OrganizationUnitId)))
            End Get
            Set(ByVal Value As String)
                Setter(NameOf(OrganizationUnitId), Value)
            End Set
        End Property

        Public Overridable Property ShipViaCode As ICode Implements IOrderShippingSchedule.ShipViaCode
            Get
                Return CType(Getter(NameOf(ShipViaCode)), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter(NameOf(ShipViaCode), Value)
            End Set
        End Property


        Public Property ShipViaCodeString As String Implements IOrderShippingSchedule.ShipViaCodeString
            Get
                ' This reads the stored ShipViaCode value rather than a field of its own, with
                ' Getter's second argument set to True, and converts the result to a string.
                Return CStr(Getter(NameOf(ShipViaCode), True))
            End Get
            Set(ByVal Value As String)
                ' The string is resolved through the List of the ICode currently held in
                ' ShipViaCode, and the resulting code object is stored through the ICode property,
                ' so a code must already be present for this lookup to run.
                Me.ShipViaCode = ShipViaCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property EffectiveBeginDate As Date Implements IOrderShippingSchedule.EffectiveBeginDate
            Get
                Return CDate(Getter(NameOf(EffectiveBeginDate)))
            End Get
            Set(ByVal Value As Date)
                Setter(NameOf(EffectiveBeginDate), Value)
            End Set
        End Property

        Public Overridable Property LowLimit As Decimal Implements IOrderShippingSchedule.LowLimit
            Get
                ' LowLimit and HighLimit are stored independently, and nothing in this class
                ' checks how they relate to each other.
                Return CDec(Getter(NameOf(LowLimit)))
            End Get
            Set(ByVal Value As Decimal)
                Setter(NameOf(LowLimit), Value)
            End Set
        End Property

        Public Overridable Property EffectiveEndDate As Date Implements IOrderShippingSchedule.EffectiveEndDate
            Get
                Return CDate(Getter(NameOf(EffectiveEndDate)))
            End Get
            Set(ByVal Value As Date)
                Setter(NameOf(EffectiveEndDate), Value)
            End Set
        End Property

        Public Overridable Property BaseOrderShipAmount As Decimal Implements IOrderShippingSchedule.BaseOrderShipAmount
            Get
                Return CDec(Getter(NameOf(BaseOrderShipAmount)))
            End Get
            Set(ByVal Value As Decimal)
                Setter(NameOf(BaseOrderShipAmount), Value)
            End Set
        End Property

        Public Overridable Property HighLimit As Decimal Implements IOrderShippingSchedule.HighLimit
            Get
                Return CDec(Getter(NameOf(HighLimit)))
            End Get
            Set(ByVal Value As Decimal)
                Setter(NameOf(HighLimit), Value)
            End Set
        End Property

        Public Overridable Property FixedPercentCode As ICode Implements IOrderShippingSchedule.FixedPercentCode
            Get
                Return CType(Getter(NameOf(FixedPercentCode)), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter(NameOf(FixedPercentCode), Value)
            End Set
        End Property


        Public Property FixedPercentCodeString As String Implements IOrderShippingSchedule.FixedPercentCodeString
            Get
                ' This works the same way as ShipViaCodeString, but it reads and writes the
                ' FixedPercentCode value.
                Return CStr(Getter(NameOf(FixedPercentCode), True))
            End Get
            Set(ByVal Value As String)
                Me.FixedPercentCode = FixedPercentCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property AmountOrPercent As Decimal Implements IOrderShippingSchedule.AmountOrPercent
            Get
                Return CDec(Getter(NameOf(AmountOrPercent)))
            End Get
            Set(ByVal Value As Decimal)
                Setter(NameOf(AmountOrPercent), Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy and ChangedOn have no setters here, so their values can come
        ''' only from data already held by the base class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IOrderShippingSchedule.AddedBy
            Get
                Return CStr(Getter(NameOf(AddedBy)))
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements IOrderShippingSchedule.AddedOn
            Get
                Return CDate(Getter(NameOf(AddedOn)))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements IOrderShippingSchedule.ChangedBy
            Get
                Return CStr(Getter(NameOf(ChangedBy)))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements IOrderShippingSchedule.ChangedOn
            Get
                Return CDate(Getter(NameOf(ChangedOn)))
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId As System.Int64 Implements IOrderShippingSchedule.ConcurrencyId
            Get
                ' ConcurrencyId is read-only and converted with CLng into a 64-bit value.
                Return CLng(Getter(NameOf(ConcurrencyId)))
            End Get
        End Property

        Public Overridable Property CountryCode As ICode Implements IOrderShippingSchedule.CountryCode
            Get
                Return CType(Getter(NameOf(CountryCode)), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter(NameOf(CountryCode), Value)
            End Set
        End Property


        Public Property CountryCodeString As String Implements IOrderShippingSchedule.CountryCodeString
            Get
                Return CStr(Getter(NameOf(CountryCode), True))
            End Get
            Set(ByVal Value As String)
                ' The same List lookup applies here, so CountryCodeString can be set only when a
                ' CountryCode object is already present.
                Me.CountryCode = CountryCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property ScheduleByWeight As Boolean Implements IOrderShippingSchedule.ScheduleByWeight
            Get
                Return CBool(Getter(NameOf(ScheduleByWeight)))
            End Get
            Set(ByVal Value As Boolean)
                Setter(NameOf(ScheduleByWeight), Value)
            End Set
        End Property

        Public Overridable ReadOnly Property ActiveFlag As Boolean Implements IOrderShippingSchedule.ActiveFlag
            Get
                ' ActiveFlag has no setter here, so callers cannot change it through this class.
                Return CBool(Getter(NameOf(ActiveFlag)))
            End Get
        End Property

        ''' <summary>
        ''' Shared, so callers can get column descriptors without an instance; it filters the
        ''' properties of the type that App resolves for IOrderShippingSchedule, then orders them by
        ''' a fixed name list.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim Result As System.ComponentModel.PropertyDescriptorCollection
            ' VB array bounds are upper indexes, so (17) gives 18 slots, one for each name
            ' assigned below; adding a property name means raising this bound.
            Dim ParameterTypes(17) As String
            ' One slot holds the single attribute filter used in the lookup.
            Dim Attributes(0) As System.Attribute
            ' The string forms such as ShipViaCodeString are not in this list, so after sorting
            ' they come after the listed names.
            ParameterTypes(0) = "OrganizationId"
            ParameterTypes(1) = "OrganizationUnitId"
            ParameterTypes(2) = "ShipViaCode"
            ParameterTypes(3) = "EffectiveBeginDate"
            ParameterTypes(4) = "LowLimit"
            ParameterTypes(5) = "EffectiveEndDate"
            ParameterTypes(6) = "BaseOrderShipAmount"
            ParameterTypes(7) = "HighLimit"
            ParameterTypes(8) = "FixedPercentCode"
            ParameterTypes(9) = "AmountOrPercent"
            ParameterTypes(10) = "AddedBy"
            ParameterTypes(11) = "AddedOn"
            ParameterTypes(12) = "ChangedBy"
            ParameterTypes(13) = "ChangedOn"
            ParameterTypes(14) = "ConcurrencyId"
            ParameterTypes(15) = "CountryCode"
            ParameterTypes(16) = "ScheduleByWeight"
            ParameterTypes(17) = "ActiveFlag"
            ' BindableAttribute(True) is the only filter passed to the cached property lookup.
            Attributes(0) = New ComponentModel.BindableAttribute(True)
            ' The descriptors come from the API type registered for the interface, not from
            ' GetType(OrderShippingSchedule), so that registered type supplies the property set.
            Result = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IOrderShippingSchedule)), Attributes)
            ' PropertyDescriptorCollection.Sort returns a new collection with the listed names
            ' first, in array order, so index 0 is OrganizationId and index 17 is ActiveFlag.
            Return Result.Sort(ParameterTypes)
        End Function

#End Region

    End Class

End Namespace
