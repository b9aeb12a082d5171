' Represents one volunteer event as a BusinessObject that keeps no fields of its own: every
' property passes its own name to the base class's Getter or Setter and converts the stored value
' to the type IVolunteerEvent declares. Each coded value appears twice, as an ICode property and
' as a string companion that reads through Getter with a second True argument and writes by
' looking the string up in the current code's List and assigning the resulting code object back
' through the ICode property. Audit columns, the concurrency id and the linked customer, product
' and job objects have getters only. The shared PropertyDescriptors function returns this type's
' property descriptors in a fixed order.
Imports CALNENIX.API.VolunteerInfo
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace VolunteerInfo

    ''' <summary>
    ''' The Description attribute gives component-model tooling a display name for the type, and
    ''' Serializable lets the runtime serialize it, together with the serialization constructor
    ''' further down.
    ''' </summary>
    <Serializable(), Description("Volunteer Event")>
    Public Class VolunteerEvent
        Inherits BusinessObject
        Implements IVolunteerEvent

        ''' <summary>
        ''' No MyBase.New call is written, so Visual Basic implicitly runs the base class's
        ''' parameterless constructor; nothing is bound to a container, row or schema here.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Passing Nothing as the row attaches the object to its collection without any existing
        ''' row data.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the object to both its collection and an existing DataRow, which is the form used
        ''' when wrapping data already loaded.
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
        ''' Has the signature the runtime's formatter calls when rebuilding an ISerializable object,
        ''' and hands the stored state straight to the base class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Names VolunteerEvents as the container type for this object, overriding the base member
        ''' so the base class gets this type rather than one of its own.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(VolunteerEvents)
            End Get
        End Property


        ''' <summary>
        ''' Every read-write property below follows this shape: the getter passes the property's own
        ''' name to Getter and converts the result, and the setter passes that same name with the
        ''' value to Setter. With CLng a Nothing result becomes 0, while a value CLng cannot
        ''' convert, such as DBNull, throws InvalidCastException.
        ''' </summary>
        Public Overridable Property VolunteerEventId() As Long Implements IVolunteerEvent.VolunteerEventId
            Get
                Return CLng(Getter("VolunteerEventId"))
            End Get
            Set(ByVal Value As Long)
                Setter("VolunteerEventId", Value)
            End Set
        End Property

        ''' <summary>
        ''' CStr leaves a Nothing result as Nothing rather than an empty string, so callers should
        ''' check for Nothing.
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements IVolunteerEvent.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements IVolunteerEvent.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' DirectCast does no conversion: Nothing passes through as Nothing, and an object that
        ''' does not implement ICode throws InvalidCastException.
        ''' </summary>
        Public Overridable Property DepartmentCode() As ICode Implements IVolunteerEvent.DepartmentCode
            Get
                Return DirectCast(Getter("DepartmentCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("DepartmentCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Unlike the ICode property, this companion is not Overridable. Its setter reads
        ''' DepartmentCode to reach List and then assigns through DepartmentCode, so an override of
        ''' DepartmentCode affects writes here; its getter calls Getter directly and bypasses any
        ''' such override.
        ''' </summary>
        Public Property DepartmentCodeString() As String Implements IVolunteerEvent.DepartmentCodeString
            Get
                ' will either return the correct string value or throw an exception
                Return CStr(Getter("DepartmentCode", True))
            End Get
            Set(ByVal Value As String)
                ' will either set the correct string value or throw an exception
                DepartmentCode = DepartmentCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Stored and returned as given; this class sets no length or content limit.
        ''' </summary>
        Public Overridable Property EventDescription() As String Implements IVolunteerEvent.EventDescription
            Get
                Return CStr(Getter("EventDescription"))
            End Get
            Set(ByVal Value As String)
                Setter("EventDescription", Value)
            End Set
        End Property

        ''' <summary>
        ''' CDate turns a Nothing result into Date's default value (Date.MinValue) instead of
        ''' throwing, so an unset start date reads as that minimum.
        ''' </summary>
        Public Overridable Property EventStartDate() As Date Implements IVolunteerEvent.EventStartDate
            Get
                Return CDate(Getter("EventStartDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("EventStartDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Nothing here compares this value with EventStartDate, so an end date earlier than the
        ''' start reaches Setter unchanged.
        ''' </summary>
        Public Overridable Property EventEndDate() As Date Implements IVolunteerEvent.EventEndDate
            Get
                Return CDate(Getter("EventEndDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("EventEndDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Stores the status as an ICode; EventStatusCodeString below gives the same value in
        ''' string form.
        ''' </summary>
        Public Overridable Property EventStatusCode() As ICode Implements IVolunteerEvent.EventStatusCode
            Get
                Return DirectCast(Getter("EventStatusCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("EventStatusCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Works like DepartmentCodeString: the setter calls the EventStatusCode getter for its
        ''' List, then assigns the converted code object back through the EventStatusCode setter.
        ''' </summary>
        Public Property EventStatusCodeString() As String Implements IVolunteerEvent.EventStatusCodeString
            Get
                ' will either return the correct string value or throw an exception
                Return CStr(Getter("EventStatusCode", True))
            End Get
            Set(ByVal Value As String)
                ' will either set the correct string value or throw an exception
                EventStatusCode = EventStatusCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Same ICode storage as the other coded properties, keyed by its own name.
        ''' </summary>
        Public Overridable Property EventCategoryCode() As ICode Implements IVolunteerEvent.EventCategoryCode
            Get
                Return DirectCast(Getter("EventCategoryCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("EventCategoryCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' String companion of EventCategoryCode; writes go through that property's getter and then
        ''' its setter, in that order.
        ''' </summary>
        Public Property EventCategoryCodeString() As String Implements IVolunteerEvent.EventCategoryCodeString
            Get
                ' will either return the correct string value or throw an exception
                Return CStr(Getter("EventCategoryCode", True))
            End Get
            Set(ByVal Value As String)
                ' will either set the correct string value or throw an exception
                EventCategoryCode = EventCategoryCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Holds the primary contact as a master/sub customer pair; this class does not keep it in
        ''' step with PrimaryContactInfo.
        ''' </summary>
        Public Overridable Property PrimaryContactMasterCustomer() As String Implements IVolunteerEvent.PrimaryContactMasterCustomer
            Get
                Return CStr(Getter("PrimaryContactMasterCustomer"))
            End Get
            Set(ByVal Value As String)
                Setter("PrimaryContactMasterCustomer", Value)
            End Set
        End Property

        ''' <summary>
        ''' CInt turns a Nothing result into 0 and throws OverflowException for a stored number
        ''' outside Integer's range, such as 3,000,000,000.
        ''' </summary>
        Public Overridable Property PrimaryContactSubCustomer() As Integer Implements IVolunteerEvent.PrimaryContactSubCustomer
            Get
                Return CInt(Getter("PrimaryContactSubCustomer"))
            End Get
            Set(ByVal Value As Integer)
                Setter("PrimaryContactSubCustomer", Value)
            End Set
        End Property

        ''' <summary>
        ''' EventLocation, EventLocationAddr and EventCity are independent strings; none is filled
        ''' in from another here.
        ''' </summary>
        Public Overridable Property EventLocation() As String Implements IVolunteerEvent.EventLocation
            Get
                Return CStr(Getter("EventLocation"))
            End Get
            Set(ByVal Value As String)
                Setter("EventLocation", Value)
            End Set
        End Property

        Public Overridable Property EventLocationAddr() As String Implements IVolunteerEvent.EventLocationAddr
            Get
                Return CStr(Getter("EventLocationAddr"))
            End Get
            Set(ByVal Value As String)
                Setter("EventLocationAddr", Value)
            End Set
        End Property

        Public Overridable Property EventCity() As String Implements IVolunteerEvent.EventCity
            Get
                Return CStr(Getter("EventCity"))
            End Get
            Set(ByVal Value As String)
                Setter("EventCity", Value)
            End Set
        End Property

        ''' <summary>
        ''' Free text passed to Setter unchanged.
        ''' </summary>
        Public Overridable Property EventPurpose() As String Implements IVolunteerEvent.EventPurpose
            Get
                Return CStr(Getter("EventPurpose"))
            End Get
            Set(ByVal Value As String)
                Setter("EventPurpose", Value)
            End Set
        End Property

        ''' <summary>
        ''' No range check happens here, so a value of 0 or a negative count such as -5 is passed to
        ''' Setter as is.
        ''' </summary>
        Public Overridable Property VolunteerQuantity() As Long Implements IVolunteerEvent.VolunteerQuantity
            Get
                Return CLng(Getter("VolunteerQuantity"))
            End Get
            Set(ByVal Value As Long)
                Setter("VolunteerQuantity", Value)
            End Set
        End Property

        ''' <summary>
        ''' Stores the creation source as an ICode, alongside its string companion below.
        ''' </summary>
        Public Overridable Property EventCreationSourceCode() As ICode Implements IVolunteerEvent.EventCreationSourceCode
            Get
                Return DirectCast(Getter("EventCreationSourceCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("EventCreationSourceCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' String companion of EventCreationSourceCode; an unknown string has the outcome the
        ''' existing comment names.
        ''' </summary>
        Public Property EventCreationSourceCodeString() As String Implements IVolunteerEvent.EventCreationSourceCodeString
            Get
                ' will either return the correct string value or throw an exception
                Return CStr(Getter("EventCreationSourceCode", True))
            End Get
            Set(ByVal Value As String)
                ' will either set the correct string value or throw an exception
                EventCreationSourceCode = EventCreationSourceCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Committee counterpart of the primary contact pair, paired with
        ''' EventCommitteeSubCustomer; EventCommitteeInfo is read under a separate key.
        ''' </summary>
        Public Overridable Property EventCommitteeMasterCustomer() As String Implements IVolunteerEvent.EventCommitteeMasterCustomer
            Get
                Return CStr(Getter("EventCommitteeMasterCustomer"))
            End Get
            Set(ByVal Value As String)
                Setter("EventCommitteeMasterCustomer", Value)
            End Set
        End Property

        ''' <summary>
        ''' Same CInt rule as PrimaryContactSubCustomer: Nothing reads as 0.
        ''' </summary>
        Public Overridable Property EventCommitteeSubCustomer() As Integer Implements IVolunteerEvent.EventCommitteeSubCustomer
            Get
                Return CInt(Getter("EventCommitteeSubCustomer"))
            End Get
            Set(ByVal Value As Integer)
                Setter("EventCommitteeSubCustomer", Value)
            End Set
        End Property

        ''' <summary>
        ''' EventProductId, EventParentProduct and EventProductCode are stored separately from the
        ''' EventProductInfo object further down.
        ''' </summary>
        Public Overridable Property EventProductId() As Long Implements IVolunteerEvent.EventProductId
            Get
                Return CLng(Getter("EventProductId"))
            End Get
            Set(ByVal Value As Long)
                Setter("EventProductId", Value)
            End Set
        End Property

        Public Overridable Property EventParentProduct() As String Implements IVolunteerEvent.EventParentProduct
            Get
                Return CStr(Getter("EventParentProduct"))
            End Get
            Set(ByVal Value As String)
                Setter("EventParentProduct", Value)
            End Set
        End Property

        Public Overridable Property EventProductCode() As String Implements IVolunteerEvent.EventProductCode
            Get
                Return CStr(Getter("EventProductCode"))
            End Get
            Set(ByVal Value As String)
                Setter("EventProductCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' CBool turns a Nothing result into False, so an unset flag reads as not published.
        ''' </summary>
        Public Overridable Property PublishToWebFlag() As Boolean Implements IVolunteerEvent.PublishToWebFlag
            Get
                Return CBool(Getter("PublishToWebFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("PublishToWebFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Same CBool rule: Nothing reads as False.
        ''' </summary>
        Public Overridable Property IncludeInCalendarFlag() As Boolean Implements IVolunteerEvent.IncludeInCalendarFlag
            Get
                Return CBool(Getter("IncludeInCalendarFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("IncludeInCalendarFlag", Value)
            End Set
        End Property

        Public Overridable Property Comments() As String Implements IVolunteerEvent.Comments
            Get
                Return CStr(Getter("Comments"))
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy and ChangedOn have getters only, so code using
        ''' IVolunteerEvent cannot assign them; they return whatever Getter holds under each name.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IVolunteerEvent.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        ''' <summary>
        ''' An unset value reads as Date.MinValue through CDate.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As Date Implements IVolunteerEvent.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IVolunteerEvent.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements IVolunteerEvent.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' Read-only like the audit fields; a Nothing result reads as 0.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IVolunteerEvent.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        ''' <summary>
        ''' Returns a linked customer object cast to ICustomer; Nothing passes through, and an
        ''' object of another type throws InvalidCastException.
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryContactInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements IVolunteerEvent.PrimaryContactInfo
            Get
                Return DirectCast(Getter("PrimaryContactInfo"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        ''' <summary>
        ''' Committee counterpart of PrimaryContactInfo, read under its own key.
        ''' </summary>
        Public Overridable ReadOnly Property EventCommitteeInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements IVolunteerEvent.EventCommitteeInfo
            Get
                Return DirectCast(Getter("EventCommitteeInfo"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        ''' <summary>
        ''' Returns the event's jobs as an IVolunteerEventJobs collection; only a getter is
        ''' declared, so the collection reference itself cannot be replaced through this property.
        ''' </summary>
        Public Overridable ReadOnly Property VolEventJobs() As IVolunteerEventJobs Implements IVolunteerEvent.VolEventJobs
            Get
                Return DirectCast(Getter("VolEventJobs"), IVolunteerEventJobs)
            End Get
        End Property

        ''' <summary>
        ''' EventCode and EventSubcode are plain strings, unlike the ICode-backed codes in this
        ''' class.
        ''' </summary>
        Public Overridable Property EventCode() As String Implements IVolunteerEvent.EventCode
            Get
                Return CStr(Getter("EventCode"))
            End Get
            Set(ByVal Value As String)
                Setter("EventCode", Value)
            End Set
        End Property

        Public Overridable Property EventSubcode() As String Implements IVolunteerEvent.EventSubcode
            Get
                Return CStr(Getter("EventSubcode"))
            End Get
            Set(ByVal Value As String)
                Setter("EventSubcode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Linked product object, cast to IProduct; read-only here.
        ''' </summary>
        Public Overridable ReadOnly Property EventProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements IVolunteerEvent.EventProductInfo
            Get
                Return DirectCast(Getter("EventProductInfo"), CALNENIX.API.ProductInfo.IProduct)
            End Get
        End Property

        ''' <summary>
        ''' Country and state codes each follow the ICode-plus-string pattern.
        ''' </summary>
        Public Overridable Property EventCountryCode() As ICode Implements IVolunteerEvent.EventCountryCode
            Get
                Return DirectCast(Getter("EventCountryCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("EventCountryCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Setter reads EventCountryCode for its List, then assigns back through the
        ''' EventCountryCode setter.
        ''' </summary>
        Public Property EventCountryCodeString() As String Implements IVolunteerEvent.EventCountryCodeString
            Get
                ' will either return the correct string value or throw an exception
                Return CStr(Getter("EventCountryCode", True))
            End Get
            Set(ByVal Value As String)
                ' will either set the correct string value or throw an exception
                EventCountryCode = EventCountryCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property EventStateCode() As ICode Implements IVolunteerEvent.EventStateCode
            Get
                Return DirectCast(Getter("EventStateCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("EventStateCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Same lookup-then-assign order as the other string companions, applied to EventStateCode.
        ''' </summary>
        Public Property EventStateCodeString() As String Implements IVolunteerEvent.EventStateCodeString
            Get
                ' will either return the correct string value or throw an exception
                Return CStr(Getter("EventStateCode", True))
            End Get
            Set(ByVal Value As String)
                ' will either set the correct string value or throw an exception
                EventStateCode = EventStateCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Plain string stored under its own name.
        ''' </summary>
        Public Overridable Property AbstractCallCode() As String Implements IVolunteerEvent.AbstractCallCode
            Get
                Return CStr(Getter("AbstractCallCode"))
            End Get
            Set(ByVal Value As String)
                Setter("AbstractCallCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' This implementation always throws NotImplementedException and never returns True or
        ''' False; the message directs callers to the base layer method.
        ''' </summary>
        Public Overridable Function DeleteEvent() As Boolean Implements IVolunteerEvent.DeleteEvent
            Throw New NotImplementedException(" DeleteEvent is not implemeted in the generated layer.  Please use the base layer method.")
        End Function


        ''' <summary>
        ''' Shared and declared Overloads, so it is called on the type, not an instance, and builds
        ''' a new ordered collection on every call.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' A Visual Basic bound of 34 gives 35 slots, indices 0 through 34, one per name below;
            ' adding a 36th name needs the bound raised to 35 or the assignment throws
            ' IndexOutOfRangeException.
            Dim newOrder(34) As String
            Dim attributes(0) As Attribute
            attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Resolves the type App maps to IVolunteerEvent and fetches its properties through
            ' App.TypeCache, passing a single Bindable(True) attribute.
            Dim props As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IVolunteerEvent)), attributes)
            ' Only scalar and ICode members are named; the string companions and the object-valued
            ' members such as PrimaryContactInfo, EventCommitteeInfo, VolEventJobs and
            ' EventProductInfo are absent.
            newOrder(0) = "VolunteerEventId"
            newOrder(1) = "OrganizationId"
            newOrder(2) = "OrganizationUnitId"
            newOrder(3) = "DepartmentCode"
            newOrder(4) = "EventDescription"
            newOrder(5) = "EventStartDate"
            newOrder(6) = "EventEndDate"
            newOrder(7) = "EventStatusCode"
            newOrder(8) = "EventCategoryCode"
            newOrder(9) = "PrimaryContactMasterCustomer"
            newOrder(10) = "PrimaryContactSubCustomer"
            newOrder(11) = "EventLocation"
            newOrder(12) = "EventLocationAddr"
            newOrder(13) = "EventCity"
            newOrder(14) = "EventPurpose"
            newOrder(15) = "VolunteerQuantity"
            newOrder(16) = "EventCreationSourceCode"
            newOrder(17) = "EventCommitteeMasterCustomer"
            newOrder(18) = "EventCommitteeSubCustomer"
            newOrder(19) = "EventProductId"
            newOrder(20) = "EventParentProduct"
            newOrder(21) = "EventProductCode"
            newOrder(22) = "PublishToWebFlag"
            newOrder(23) = "IncludeInCalendarFlag"
            newOrder(24) = "Comments"
            newOrder(25) = "AddedBy"
            newOrder(26) = "AddedOn"
            newOrder(27) = "ChangedBy"
            newOrder(28) = "ChangedOn"
            newOrder(29) = "ConcurrencyId"
            newOrder(30) = "EventCode"
            newOrder(31) = "EventSubcode"
            newOrder(32) = "EventCountryCode"
            newOrder(33) = "EventStateCode"
            newOrder(34) = "AbstractCallCode"

            ' PropertyDescriptorCollection.Sort returns a new collection that puts the named
            ' properties first in array order, followed by the rest in the collection's default
            ' order; props itself is left unchanged.
            Return props.Sort(newOrder)
        End Function

    End Class

End Namespace
