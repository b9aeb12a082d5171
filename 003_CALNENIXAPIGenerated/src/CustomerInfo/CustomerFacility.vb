' Represents one customer facility record as a business object. Most properties read and write
' named fields through the inherited Getter and Setter, then convert the result with CStr, CInt,
' CDate, CBool or CType. Related collections and customers are exposed as read-only properties
' that are fetched the same way. A few scheduling values are kept in ordinary fields on the
' instance rather than going through Getter and Setter. The shared PropertyDescriptors function
' returns the bindable properties in a fixed display order for data binding.
Namespace CustomerInfo
<Serializable()> <ComponentModel.Description("Customer Facility")> Public CLASS CustomerFacility
    inherits CALNENIX.API.Core.BusinessObject
    implements CALNENIX.API.CustomerInfo.ICustomerFacility
	''' <summary>
	''' These four fields are never passed to Getter or Setter, so nothing in this class ties them
	''' to the underlying data row. Until they are assigned, the dates hold Date's default value and
	''' the list is Nothing.
	''' </summary>
	Friend _ScheduleStartDateFilter as Date
	Friend _ScheduleDataFetchedFromDate as Date
	Friend _ScheduleDataFetchedTillDate as Date
	Friend _ScheduleRoomsList as List(Of String)
    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    Public Sub New()
        ' The base class is given nothing to work from, so any container, row or schema has to
        ' come from later calls on the base class.
        MyBase.new
    End Sub
    ''' <summary>
    ''' Create a new transient instance of the business object.
    ''' </summary>		
    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Passes Nothing as the row, which makes the instance transient, as the summary says,
        ' rather than bound to stored data.
        MyBase.New(Container, Nothing)
    End Sub
    ''' <summary>
    ''' Creates an instance of the business object over an existing data row.
    ''' </summary>				
    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
        ' Wraps an existing DataRow, so the column-backed properties below read and write that
        ' row's values through Getter and Setter.
        MyBase.New(Container, Row)
    End Sub
    ''' <summary>
    ''' Supporting constructor with distinct signature 
    ''' </summary>		
    Public Sub New(Schema as CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Supporting serialization constructor 
    ''' </summary>				
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        ' This constructor is the one .NET serialization calls for a Serializable type with custom
        ' data. It forwards everything to the base class, and this class adds no state of its own
        ' here.
        MyBase.New(info,context)
    End Sub
    ''' <summary>
    ''' Returns the type of the container class for this instance. All collections 
    ''' that are used by a business object to hold itself must implement the <see cref="BusinessObjectCollection"/> 
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType as System.Type
        Get
            ' Names CustomerFacilities as the collection type that holds instances of this class.
            Return GetType(CustomerFacilities)
        End Get
    End Property
	''' <summary>
	''' Every column-backed property passes its field name as a string literal. If a column or
	''' schema member is renamed, that string must change too, because a mismatch shows up only at
	''' run time.
	''' </summary>
	Public Overridable Property FacilityMasterCustomer as String Implements CALNENIX.API.CustomerInfo.ICustomerFacility.FacilityMasterCustomer
	    Get
	        Return CStr(Getter("FacilityMasterCustomer"))
        End Get
        Set (value as String)
            Setter("FacilityMasterCustomer", value)
        End Set         
     End Property


	Public Overridable Property FacilitySubCustomer as Integer Implements CALNENIX.API.CustomerInfo.ICustomerFacility.FacilitySubCustomer
	    Get
	        ' CInt converts whatever Getter returns. If Getter returns Nothing, the result is 0.
	        ' If it returns a value that cannot be converted, an InvalidCastException is thrown.
	        Return CInt(Getter("FacilitySubCustomer"))
        End Get
        Set (value as Integer)
            Setter("FacilitySubCustomer", value)
        End Set         
     End Property


	Public Overridable Property FacilityTypeCode as CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerFacility.FacilityTypeCode
	    Get
	        ' The type code is stored as an ICode object rather than as text.
	        ' FacilityTypeCodeString below gives a string view of the same field.
	        Return CType(Getter("FacilityTypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set (value as CALNENIX.API.Core.ICode)
            Setter("FacilityTypeCode", value)
        End Set         
     End Property

    Public Property FacilityTypeCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomerFacility.FacilityTypeCodeString
        Get
            ' Reads the same FacilityTypeCode field as the typed property, using the Getter
            ' overload that takes True, and converts that result with CStr.
            Return CStr(Getter("FacilityTypeCode", true))
        End Get
        Set(value As String)
            ' Resolves the text through the List reached from the current FacilityTypeCode, turns
            ' the match into a code object with ToCodeObject, and assigns it through the typed
            ' property. This way Setter always receives an ICode, never the raw string.
            FacilityTypeCode = FacilityTypeCode.List(value).ToCodeObject
        End Set
    End Property

	Public Overridable Property ContactMasterCustomer as String Implements CALNENIX.API.CustomerInfo.ICustomerFacility.ContactMasterCustomer
	    Get
	        Return CStr(Getter("ContactMasterCustomer"))
        End Get
        Set (value as String)
            Setter("ContactMasterCustomer", value)
        End Set         
     End Property


	Public Overridable Property ContactSubCustomer as Integer Implements CALNENIX.API.CustomerInfo.ICustomerFacility.ContactSubCustomer
	    Get
	        Return CInt(Getter("ContactSubCustomer"))
        End Get
        Set (value as Integer)
            Setter("ContactSubCustomer", value)
        End Set         
     End Property


	Public Overridable Property ConferenceRooms as Integer Implements CALNENIX.API.CustomerInfo.ICustomerFacility.ConferenceRooms
	    Get
	        Return CInt(Getter("ConferenceRooms"))
        End Get
        Set (value as Integer)
            Setter("ConferenceRooms", value)
        End Set         
     End Property


	Public Overridable Property HotelRooms as Integer Implements CALNENIX.API.CustomerInfo.ICustomerFacility.HotelRooms
	    Get
	        Return CInt(Getter("HotelRooms"))
        End Get
        Set (value as Integer)
            Setter("HotelRooms", value)
        End Set         
     End Property


	''' <summary>
	''' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn have no setters in this class, so
	''' their values can only come from the underlying data.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy as String Implements CALNENIX.API.CustomerInfo.ICustomerFacility.AddedBy
	    Get
	        Return CStr(Getter("AddedBy"))
        End Get         
     End Property


	Public Overridable ReadOnly Property AddedOn as Date Implements CALNENIX.API.CustomerInfo.ICustomerFacility.AddedOn
	    Get
	        Return CDate(Getter("AddedOn"))
        End Get         
     End Property


	Public Overridable ReadOnly Property ChangedBy as String Implements CALNENIX.API.CustomerInfo.ICustomerFacility.ChangedBy
	    Get
	        Return CStr(Getter("ChangedBy"))
        End Get         
     End Property


	Public Overridable ReadOnly Property ChangedOn as Date Implements CALNENIX.API.CustomerInfo.ICustomerFacility.ChangedOn
	    Get
	        Return CDate(Getter("ChangedOn"))
        End Get         
     End Property


	''' <summary>
	''' ConcurrencyId is read-only and converted with CLng, so it can be compared as a whole number
	''' by code that checks whether a row has changed.
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId as Long Implements CALNENIX.API.CustomerInfo.ICustomerFacility.ConcurrencyId
	    Get
	        Return CLng(Getter("ConcurrencyId"))
        End Get         
     End Property

	''' <summary>
	''' Each related collection is fetched by name and cast with CType. If Getter returns an object
	''' that does not implement the interface, the cast throws InvalidCastException.
	''' </summary>
	Public Overridable ReadOnly Property FacilityProductFacilities as CALNENIX.API.FacilityInfo.IFacilityProductFacilities Implements CALNENIX.API.CustomerInfo.ICustomerFacility.FacilityProductFacilities
	    Get
	        Return CType(Getter("FacilityProductFacilities"), CALNENIX.API.FacilityInfo.IFacilityProductFacilities)
        End Get         
    End Property

	Public Overridable ReadOnly Property MeetingFacilityRooms as CALNENIX.API.MeetingInfo.IMeetingFacilityRooms Implements CALNENIX.API.CustomerInfo.ICustomerFacility.MeetingFacilityRooms
	    Get
	        Return CType(Getter("MeetingFacilityRooms"), CALNENIX.API.MeetingInfo.IMeetingFacilityRooms)
        End Get         
    End Property

	Public Overridable ReadOnly Property ExhibitionProductLocations as CALNENIX.API.ExhibitionInfo.IExhibitionProductLocations Implements CALNENIX.API.CustomerInfo.ICustomerFacility.ExhibitionProductLocations
	    Get
	        Return CType(Getter("ExhibitionProductLocations"), CALNENIX.API.ExhibitionInfo.IExhibitionProductLocations)
        End Get         
    End Property


	Public Overridable Property InternalSchedulingFlag as Boolean Implements CALNENIX.API.CustomerInfo.ICustomerFacility.InternalSchedulingFlag
	    Get
	        Return CBool(Getter("InternalSchedulingFlag"))
        End Get
        Set (value as Boolean)
            Setter("InternalSchedulingFlag", value)
        End Set         
     End Property

	Public Overridable ReadOnly Property HotelRoomTypes as CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomTypes Implements CALNENIX.API.CustomerInfo.ICustomerFacility.HotelRoomTypes
	    Get
	        Return CType(Getter("HotelRoomTypes"), CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomTypes)
        End Get         
    End Property

	Public Overridable ReadOnly Property HotelBlockingMasters as CALNENIX.API.MiscellaneousInfo.IHotelBlockingMasters Implements CALNENIX.API.CustomerInfo.ICustomerFacility.HotelBlockingMasters
	    Get
	        Return CType(Getter("HotelBlockingMasters"), CALNENIX.API.MiscellaneousInfo.IHotelBlockingMasters)
        End Get         
    End Property

	''' <summary>
	''' ContactInfo and FacilityInfo both return an ICustomer, but they are read under different
	''' field names and so can refer to different customers.
	''' </summary>
	Public Overridable ReadOnly Property ContactInfo as CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerFacility.ContactInfo
	    Get
	        Return CType(Getter("ContactInfo"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get         
     End Property

	Public Overridable ReadOnly Property FacilityInfo as CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerFacility.FacilityInfo
	    Get
	        Return CType(Getter("FacilityInfo"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get         
     End Property


	''' <summary>
	''' The effective begin and end dates are set independently, and this class does not check that
	''' the begin date comes before the end date.
	''' </summary>
	Public Overridable Property EffectiveBeginDate as Date Implements CALNENIX.API.CustomerInfo.ICustomerFacility.EffectiveBeginDate
	    Get
	        Return CDate(Getter("EffectiveBeginDate"))
        End Get
        Set (value as Date)
            Setter("EffectiveBeginDate", value)
        End Set         
     End Property


	Public Overridable Property EffectiveEndDate as Date Implements CALNENIX.API.CustomerInfo.ICustomerFacility.EffectiveEndDate
	    Get
	        Return CDate(Getter("EffectiveEndDate"))
        End Get
        Set (value as Date)
            Setter("EffectiveEndDate", value)
        End Set         
     End Property


	''' <summary>
	''' ActiveFlag has no setter, so the EffectiveBeginDate and EffectiveEndDate setters above do
	''' not change it from this class.
	''' </summary>
	Public Overridable ReadOnly Property ActiveFlag as Boolean Implements CALNENIX.API.CustomerInfo.ICustomerFacility.ActiveFlag
	    Get
	        Return CBool(Getter("ActiveFlag"))
        End Get         
     End Property

	Public Overridable ReadOnly Property FacilityAddressDetail as CALNENIX.API.CustomerInfo.ICustomerAddressDetails Implements CALNENIX.API.CustomerInfo.ICustomerFacility.FacilityAddressDetail
	    Get
	        Return CType(Getter("FacilityAddressDetail"), CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
        End Get         
    End Property

	Public Overridable ReadOnly Property CustomerFacilitySearchView as CALNENIX.API.CustomerInfo.ICustomerFacilitySearchViewList Implements CALNENIX.API.CustomerInfo.ICustomerFacility.CustomerFacilitySearchView
	    Get
	        Return CType(Getter("CustomerFacilitySearchView"), CALNENIX.API.CustomerInfo.ICustomerFacilitySearchViewList)
        End Get         
    End Property

	Public Overridable ReadOnly Property MeetingRoomScheduleMasters as CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters Implements CALNENIX.API.CustomerInfo.ICustomerFacility.MeetingRoomScheduleMasters
	    Get
	        Return CType(Getter("MeetingRoomScheduleMasters"), CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters)
        End Get         
    End Property

	''' <summary>
	''' This property and the two after it only read and write the Friend fields declared at the
	''' top. Setting them does not mark the object as changed through Setter.
	''' </summary>
	Public Overridable Property ScheduleStartDateFilter as Date Implements CALNENIX.API.CustomerInfo.ICustomerFacility.ScheduleStartDateFilter
	    Get
	        Return _ScheduleStartDateFilter
        End Get
        Set (value as Date)
            _ScheduleStartDateFilter = value
        End Set         
     End Property

	Public Overridable Property ScheduleDataFetchedFromDate as Date Implements CALNENIX.API.CustomerInfo.ICustomerFacility.ScheduleDataFetchedFromDate
	    Get
	        Return _ScheduleDataFetchedFromDate
        End Get
        Set (value as Date)
            _ScheduleDataFetchedFromDate = value
        End Set         
     End Property

	''' <summary>
	''' The fetched-from and fetched-till dates are stored separately, with no check on their order.
	''' Code that reads them as a range should check that order itself.
	''' </summary>
	Public Overridable Property ScheduleDataFetchedTillDate as Date Implements CALNENIX.API.CustomerInfo.ICustomerFacility.ScheduleDataFetchedTillDate
	    Get
	        Return _ScheduleDataFetchedTillDate
        End Get
        Set (value as Date)
            _ScheduleDataFetchedTillDate = value
        End Set         
     End Property


	Public Overridable Property RentalFacilityFlag as Boolean Implements CALNENIX.API.CustomerInfo.ICustomerFacility.RentalFacilityFlag
	    Get
	        Return CBool(Getter("RentalFacilityFlag"))
        End Get
        Set (value as Boolean)
            Setter("RentalFacilityFlag", value)
        End Set         
     End Property


	''' <summary>
	''' The getter returns the same List reference that was assigned, not a copy. Changes a caller
	''' makes to the list afterwards are seen through this property.
	''' </summary>
	Public Overridable Property ScheduleRoomsList as List(Of String) Implements CALNENIX.API.CustomerInfo.ICustomerFacility.ScheduleRoomsList
	    Get
	        Return _ScheduleRoomsList
        End Get
        Set (value as List(Of String))
            _ScheduleRoomsList = value
        End Set         
     End Property


#Region "Property Descriptors"
	''' <summary>
	''' Because the function is Shared and Shadows, it hides the base class version only when called
	''' through this type's name. A call made through the base type runs the base version instead.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() as ComponentModel.PropertyDescriptorCollection
	    ' Only properties marked Bindable(True) are returned, so properties without that attribute
	    ' are left out of the descriptors.
	    Dim attributes As Attribute() = {New System.ComponentModel.BindableAttribute(True)}
	    Dim props as ComponentModel.PropertyDescriptorCollection
        ' Finds the API type registered for ICustomerFacility and reads that type's properties
        ' through the type cache, filtered by the Bindable attribute above.
        props = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerFacility)),attributes)
	    ' Lists 17 names in display order. PropertyDescriptorCollection.Sort puts these first in
	    ' the given order and places the remaining properties after them in alphabetical order.
	    ' The collection and scheduling properties are not named, so they appear after
	    ' RentalFacilityFlag.
	    Dim SortOrder as String() = {"FacilityMasterCustomer","FacilitySubCustomer","FacilityTypeCode","ContactMasterCustomer","ContactSubCustomer","ConferenceRooms","HotelRooms","AddedBy","AddedOn","ChangedBy","ChangedOn","ConcurrencyId","InternalSchedulingFlag","EffectiveBeginDate","EffectiveEndDate","ActiveFlag","RentalFacilityFlag"}
		' Sort returns a new collection, so the descriptors returned by the type cache are left in
		' their original order.
		Return props.Sort(SortOrder)
	End Function
#End Region
End Class
End Namespace
