' Holds one fund raising event detail as a serializable business object. Most properties read and
' write named values through the inherited Getter and Setter and convert each result with CLng,
' CStr, CDate, CBool, CDec or CType. A second group of properties is backed by Friend fields
' declared at the top of the class, so their get and set code never touches Getter or Setter. Each
' code-valued property has a String companion that reads Getter with a second True argument and
' writes by looking the text up in the current code's List. Six operations throw
' NotImplementedException here and are Overridable so a derived class can supply them. The shared
' PropertyDescriptors puts the bindable properties in a fixed display order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ApplicationInfo

Namespace FundRaisingInfo
#Region " FundRaisingEventDetail (Business Object)"

  ''' <summary>
  ''' Serializable, together with the constructor that takes SerializationInfo and StreamingContext,
  ''' lets the runtime serializer write and rebuild instances; Description is component-model
  ''' metadata that designers and property grids can show for the type.
  ''' </summary>
  <Serializable()> _
  <Description("Fund Raising Event Detail")> _
  Public Class FundRaisingEventDetail
    Inherits BusinessObject
    Implements IFundRaisingEventDetail

    ' Aggregate Properties.
    Friend _GtdBidPercent As Decimal
    ''' <summary>
    ''' Like the other Friend fields in this block, this value lives directly on the instance rather
    ''' than in the Getter/Setter store; numeric fields start at zero, so an unset property reads 0.
    ''' </summary>
    Friend _MinBidPercent As Decimal
    ''' <summary>
    ''' Exposed read-write through BidLines with no range check, so zero or negative counts are
    ''' accepted as given.
    ''' </summary>
    Friend _BidLines As Integer
    ''' <summary>
    ''' Initialised to String.Empty so TaxCategory1Code and TaxCategory2Code read as an empty string
    ''' rather than Nothing until assigned; the setters accept any string, Nothing included.
    ''' </summary>
    Friend _TaxCategory1Code As String = String.Empty
    Friend _TaxCategory2Code As String = String.Empty
    ''' <summary>
    ''' StartTime and CheckInTime are free-text strings kept apart from the StartDate and
    ''' CheckInDate DateTime values; nothing in this class combines them or checks their format.
    ''' </summary>
    Friend _StartTime As String = String.Empty
    Friend _CheckInTime As String = String.Empty
    ''' <summary>
    ''' Backs PostalCode, which is field-based even though City and State beside it go through the
    ''' Getter/Setter store.
    ''' </summary>
    Friend _PostalCode As String = String.Empty
    ''' <summary>
    ''' The ICodeList fields have no initialiser and their properties have no setter, so they read
    ''' Nothing until code in the same assembly assigns them through Friend access.
    ''' </summary>
    Friend _Tax1CategoryCodeList As ICodeList
    Friend _Tax2CategoryCodeList As ICodeList
    ''' <summary>
    ''' Exposed read-only through NumofRegistrants; it is not counted from EventRegistrants in this
    ''' class, so it stays at zero unless assembly code sets it.
    ''' </summary>
    Friend _NumofRegistrants As Long
    Friend _EventCodeCodeList As ICodeList
    ''' <summary>
    ''' Backs the read-only DistancMeasure string, which is stored separately from the Decimal
    ''' Distance value held through Getter and Setter.
    ''' </summary>
    Friend _DistancMeasure As String = String.Empty
    Friend _AssoicatedMapCategoryCodeList As ICodeList
    ''' <summary>
    ''' These two Long fields back the read-only IndividualForecastId and PreviousWalkId; both start
    ''' at zero and this class does not tie them to EventForecasts or
    ''' PreviousFundRaisingEventDetailId.
    ''' </summary>
    Friend _IndividualForecastID As Long
    Friend _PreviousWalkID As Long

    ''' <summary>
    ''' Three product collections kept apart from the EventProducts value returned by Getter; this
    ''' class never fills them, so each reads Nothing until assigned through Friend access.
    ''' </summary>
    Friend _TextboxTypeEventProducts As IFundRaisingEventProducts
    Friend _CheckboxTypeEventProducts As IFundRaisingEventProducts
    Friend _OtherEventProducts As IFundRaisingEventProducts
    ''' <summary>
    ''' Shared by reference through NullifyCommitteeIdInTask: the property returns and stores this
    ''' same ArrayList object, so changes made through any caller's reference are seen here.
    ''' </summary>
    Friend _NullifyCommitteeIdInTask As ArrayList

#Region " Constructors "

    ''' <summary>
    ''' Leaves all setup to the parameterless BusinessObject constructor.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Ties the object to its owning collection with no backing row, passing Nothing as the row
    ''' argument of the two-argument base constructor.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Passes both the owning collection and an existing DataRow to BusinessObject, which decides
    ''' how the row's values are used.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema instead of a container or row.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Constructor the runtime serializer calls to rebuild the object; it forwards info and context
    ''' to BusinessObject and itself restores none of the Friend fields declared in this class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " IEntityObject "

    ''' <summary>
    ''' Reports the collection type that holds these objects, given fully qualified as
    ''' FundRaisingEventDetails in the Generated namespace.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventDetails)
      End Get
    End Property

    ''' <summary>
    ''' Stored properties follow one pattern: the getter converts what Getter returns for a literal
    ''' name, and the setter hands the value to Setter under the same literal, so renaming a
    ''' property means keeping its string in step or the value goes to a different name.
    ''' </summary>
    Public Overridable Property FundRaisingEventDetailId() As Long Implements IFundRaisingEventDetail.FundRaisingEventDetailId
      Get
        Return CLng(Getter("FundRaisingEventDetailId"))
      End Get
      Set(value As Long)
        Setter("FundRaisingEventDetailId", value)
      End Set
    End Property
    ''' <summary>
    ''' Holds the id of the owning master event; EventMaster further down reads its own Getter name,
    ''' and this setter does not change what EventMaster returns in this class.
    ''' </summary>
    Public Overridable Property FundRaisingEventMasterId() As Long Implements IFundRaisingEventDetail.FundRaisingEventMasterId
      Get
        Return CLng(Getter("FundRaisingEventMasterId"))
      End Get
      Set(value As Long)
        Setter("FundRaisingEventMasterId", value)
      End Set
    End Property
    ''' <summary>
    ''' If Getter returns Nothing, CStr yields Nothing, so callers can get Nothing rather than an
    ''' empty string for text properties.
    ''' </summary>
    Public Overridable Property EventName() As String Implements IFundRaisingEventDetail.EventName
      Get
        Return CStr(Getter("EventName"))
      End Get
      Set(value As String)
        Setter("EventName", value)
      End Set
    End Property
    ''' <summary>
    ''' Code-valued properties hold an ICode object; CType passes Nothing through and raises
    ''' InvalidCastException for an object that does not implement ICode.
    ''' </summary>
    Public Overridable Property EventTypeCode() As ICode Implements IFundRaisingEventDetail.EventTypeCode
      Get
        Return CType(Getter("EventTypeCode"), ICode)
      End Get
      Set(value As ICode)
        Setter("EventTypeCode", value)
      End Set
    End Property
    ''' <summary>
    ''' Not Overridable, unlike EventTypeCode. The getter reads the same name with a second True
    ''' argument and converts it with CStr. The setter reads the current EventTypeCode, takes its
    ''' List, looks up the given text and assigns the resulting code object through the ICode
    ''' setter. A current code of Nothing therefore makes the List access raise
    ''' NullReferenceException.
    ''' </summary>
    Public Property EventTypeCodeString() As String Implements IFundRaisingEventDetail.EventTypeCodeString
      Get
        Return CStr(Getter("EventTypeCode", True))
      End Get
      Set(value As String)
        Me.EventTypeCode = EventTypeCode.List(value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' Setting the status code leaves EventStatusDate untouched; the two are independent stored
    ''' values.
    ''' </summary>
    Public Overridable Property EventStatusCode() As ICode Implements IFundRaisingEventDetail.EventStatusCode
      Get
        Return CType(Getter("EventStatusCode"), ICode)
      End Get
      Set(value As ICode)
        Setter("EventStatusCode", value)
      End Set
    End Property
    ''' <summary>
    ''' Uses the same lookup as EventTypeCodeString, against the List of the status code currently
    ''' stored.
    ''' </summary>
    Public Property EventStatusCodeString() As String Implements IFundRaisingEventDetail.EventStatusCodeString
      Get
        Return CStr(Getter("EventStatusCode", True))
      End Get
      Set(value As String)
        Me.EventStatusCode = EventStatusCode.List(value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' CDate converts the stored value back to a DateTime and raises InvalidCastException for
    ''' values it cannot convert.
    ''' </summary>
    Public Overridable Property EventStatusDate() As DateTime Implements IFundRaisingEventDetail.EventStatusDate
      Get
        Return CDate(Getter("EventStatusDate"))
      End Get
      Set(value As DateTime)
        Setter("EventStatusDate", value)
      End Set
    End Property
    ''' <summary>
    ''' A plain Integer position; nothing here keeps it unique among sibling details.
    ''' </summary>
    Public Overridable Property SortOrder() As Integer Implements IFundRaisingEventDetail.SortOrder
      Get
        Return CInt(Getter("SortOrder"))
      End Get
      Set(value As Integer)
        Setter("SortOrder", value)
      End Set
    End Property
    Public Overridable Property EventDescription() As String Implements IFundRaisingEventDetail.EventDescription
      Get
        Return CStr(Getter("EventDescription"))
      End Get
      Set(value As String)
        Setter("EventDescription", value)
      End Set
    End Property
    Public Overridable Property AlternateDescription() As String Implements IFundRaisingEventDetail.AlternateDescription
      Get
        Return CStr(Getter("AlternateDescription"))
      End Get
      Set(value As String)
        Setter("AlternateDescription", value)
      End Set
    End Property
    ''' <summary>
    ''' LocationMasterCustomerId and LocationSubCustomerId are two separate stored values, and
    ''' LocationCustomer further down is read under its own Getter name.
    ''' </summary>
    Public Overridable Property LocationMasterCustomerId() As String Implements IFundRaisingEventDetail.LocationMasterCustomerId
      Get
        Return CStr(Getter("LocationMasterCustomerId"))
      End Get
      Set(value As String)
        Setter("LocationMasterCustomerId", value)
      End Set
    End Property

    ''' <summary>
    ''' Integer half of the location id pair, converted with CInt.
    ''' </summary>
    Public Overridable Property LocationSubCustomerId() As Integer Implements IFundRaisingEventDetail.LocationSubCustomerId
      Get
        Return CInt(Getter("LocationSubCustomerId"))
      End Get
      Set(value As Integer)
        Setter("LocationSubCustomerId", value)
      End Set
    End Property
    ''' <summary>
    ''' StartDate and EndDate are stored independently; no check here keeps EndDate on or after
    ''' StartDate.
    ''' </summary>
    Public Overridable Property StartDate() As DateTime Implements IFundRaisingEventDetail.StartDate
      Get
        Return CDate(Getter("StartDate"))
      End Get
      Set(value As DateTime)
        Setter("StartDate", value)
      End Set
    End Property
    Public Overridable Property EndDate() As DateTime Implements IFundRaisingEventDetail.EndDate
      Get
        Return CDate(Getter("EndDate"))
      End Get
      Set(value As DateTime)
        Setter("EndDate", value)
      End Set
    End Property

    ''' <summary>
    ''' The season code follows the same ICode pattern as EventTypeCode.
    ''' </summary>
    Public Overridable Property EventSeasonCode() As ICode Implements IFundRaisingEventDetail.EventSeasonCode
      Get
        Return CType(Getter("EventSeasonCode"), ICode)
      End Get
      Set(value As ICode)
        Setter("EventSeasonCode", value)
      End Set
    End Property
    ''' <summary>
    ''' Looks the text up in the current season code's List, so it needs a season code to be stored
    ''' first.
    ''' </summary>
    Public Property EventSeasonCodeString() As String Implements IFundRaisingEventDetail.EventSeasonCodeString
      Get
        Return CStr(Getter("EventSeasonCode", True))
      End Get
      Set(value As String)
        Me.EventSeasonCode = EventSeasonCode.List(value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' Stored as a String, so leading zeros or letters in a project number are kept as given.
    ''' </summary>
    Public Overridable Property ProjectNumber() As String Implements IFundRaisingEventDetail.ProjectNumber
      Get
        Return CStr(Getter("ProjectNumber"))
      End Get
      Set(value As String)
        Setter("ProjectNumber", value)
      End Set
    End Property
    ''' <summary>
    ''' An Integer, whereas CapacityTotal and CapacityOther further down are Long; none of them is
    ''' compared with NumofRegistrants in this class.
    ''' </summary>
    Public Overridable Property RegistrantCapacity() As Integer Implements IFundRaisingEventDetail.RegistrantCapacity
      Get
        Return CInt(Getter("RegistrantCapacity"))
      End Get
      Set(value As Integer)
        Setter("RegistrantCapacity", value)
      End Set
    End Property

    ''' <summary>
    ''' The appeal code follows the same ICode pattern as the other code properties.
    ''' </summary>
    Public Overridable Property AppealCode() As ICode Implements IFundRaisingEventDetail.AppealCode
      Get
        Return CType(Getter("AppealCode"), ICode)
      End Get
      Set(value As ICode)
        Setter("AppealCode", value)
      End Set
    End Property
    ''' <summary>
    ''' Same lookup as the other String companions, against the current appeal code's List.
    ''' </summary>
    Public Property AppealCodeString() As String Implements IFundRaisingEventDetail.AppealCodeString
      Get
        Return CStr(Getter("AppealCode", True))
      End Get
      Set(value As String)
        Me.AppealCode = AppealCode.List(value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' CBool turns the stored value back into a Boolean; it also accepts numbers and the strings
    ''' True or False, and raises InvalidCastException for other text.
    ''' </summary>
    Public Overridable Property RequiresRegistrationFlag() As Boolean Implements IFundRaisingEventDetail.RequiresRegistrationFlag
      Get
        Return CBool(Getter("RequiresRegistrationFlag"))
      End Get
      Set(value As Boolean)
        Setter("RequiresRegistrationFlag", value)
      End Set
    End Property
    ''' <summary>
    ''' Stored independently of RequiresRegistrationFlag and StartDate, with no check that the
    ''' cutoff comes before the event.
    ''' </summary>
    Public Overridable Property RegistrationCutoffDate() As DateTime Implements IFundRaisingEventDetail.RegistrationCutoffDate
      Get
        Return CDate(Getter("RegistrationCutoffDate"))
      End Get
      Set(value As DateTime)
        Setter("RegistrationCutoffDate", value)
      End Set
    End Property


    ''' <summary>
    ''' Date part of check-in; the time of day is kept separately as the CheckInTime string.
    ''' </summary>
    Public Overridable Property CheckInDate() As DateTime Implements IFundRaisingEventDetail.CheckInDate
      Get
        Return CDate(Getter("CheckInDate"))
      End Get
      Set(value As DateTime)
        Setter("CheckInDate", value)
      End Set
    End Property
    ''' <summary>
    ''' City, Venue and State are plain stored strings; CityInfo further down is a separate Getter
    ''' value that this class does not fill from them.
    ''' </summary>
    Public Overridable Property City() As String Implements IFundRaisingEventDetail.City
      Get
        Return CStr(Getter("City"))
      End Get
      Set(value As String)
        Setter("City", value)
      End Set
    End Property
    Public Overridable Property Venue() As String Implements IFundRaisingEventDetail.Venue
      Get
        Return CStr(Getter("Venue"))
      End Get
      Set(value As String)
        Setter("Venue", value)
      End Set
    End Property
    Public Overridable Property State() As String Implements IFundRaisingEventDetail.State
      Get
        Return CStr(Getter("State"))
      End Get
      Set(value As String)
        Setter("State", value)
      End Set
    End Property
    ''' <summary>
    ''' A Decimal with no unit of its own; the unit text, if any, is the separate DistancMeasure
    ''' field.
    ''' </summary>
    Public Overridable Property Distance() As Decimal Implements IFundRaisingEventDetail.Distance
      Get
        Return CDec(Getter("Distance"))
      End Get
      Set(value As Decimal)
        Setter("Distance", value)
      End Set
    End Property
    ''' <summary>
    ''' Free text converted with CStr.
    ''' </summary>
    Public Overridable Property Comments() As String Implements IFundRaisingEventDetail.Comments
      Get
        Return CStr(Getter("Comments"))
      End Get
      Set(value As String)
        Setter("Comments", value)
      End Set
    End Property
    ''' <summary>
    ''' AddedBy through ConcurrencyId have getters only, so code using this class cannot assign
    ''' these stored audit values through it.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingEventDetail.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get
    End Property
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IFundRaisingEventDetail.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property
    Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingEventDetail.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IFundRaisingEventDetail.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property
    ''' <summary>
    ''' Read as a Long; this class neither compares nor increments it.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingEventDetail.ConcurrencyId
      Get
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property
    ''' <summary>
    ''' Child collections are obtained by casting whatever Getter returns for the name; this class
    ''' does not create or cache them.
    ''' </summary>
    Public Overridable ReadOnly Property EventCommittees() As IFundRaisingEventCommittees Implements IFundRaisingEventDetail.EventCommittees
      Get
        Return CType(Getter("EventCommittees"), IFundRaisingEventCommittees)
      End Get
    End Property
    ''' <summary>
    ''' Cast to IFundRaisingEventBudgets, so a stored object of another type raises
    ''' InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property EventBudgets() As IFundRaisingEventBudgets Implements IFundRaisingEventDetail.EventBudgets
      Get
        Return CType(Getter("EventBudgets"), IFundRaisingEventBudgets)
      End Get
    End Property
    Public Overridable ReadOnly Property AuctionItemDefaults() As IFundRaisingAuctionItemDefaults Implements IFundRaisingEventDetail.AuctionItemDefaults
      Get
        Return CType(Getter("AuctionItemDefaults"), IFundRaisingAuctionItemDefaults)
      End Get
    End Property
    ''' <summary>
    ''' Returns a single view object, unlike the AuctionItemDefaults collection above.
    ''' </summary>
    Public Overridable ReadOnly Property DefaultAuctionItemDefault() As IFundRaisingDefaultAuctionItemDefaultView Implements IFundRaisingEventDetail.DefaultAuctionItemDefault
      Get
        Return CType(Getter("DefaultAuctionItemDefault"), IFundRaisingDefaultAuctionItemDefaultView)
      End Get
    End Property

    ''' <summary>
    ''' Another Getter-backed collection with no setter.
    ''' </summary>
    Public Overridable ReadOnly Property ProductMaps() As IFundRaisingEventProductMaps Implements IFundRaisingEventDetail.ProductMaps
      Get
        Return CType(Getter("ProductMaps"), IFundRaisingEventProductMaps)
      End Get
    End Property
    ''' <summary>
    ''' Cast to the customer interface from the CustomerInfo namespace.
    ''' </summary>
    Public Overridable ReadOnly Property LocationCustomer() As ICustomer Implements IFundRaisingEventDetail.LocationCustomer
      Get
        Return CType(Getter("LocationCustomer"), ICustomer)
      End Get
    End Property

    ''' <summary>
    ''' GtdBidPercent and MinBidPercent never call Setter, so their values stay only in the Friend
    ''' fields; there is no range check, so negative values, values above 100 or a minimum above the
    ''' guaranteed percent are all accepted.
    ''' </summary>
    Public Overridable Property GtdBidPercent() As Decimal Implements IFundRaisingEventDetail.GtdBidPercent
      Get
        Return _GtdBidPercent
      End Get
      Set(value As Decimal)
        _GtdBidPercent = value
      End Set
    End Property
    Public Overridable Property MinBidPercent() As Decimal Implements IFundRaisingEventDetail.MinBidPercent
      Get
        Return _MinBidPercent
      End Get
      Set(value As Decimal)
        _MinBidPercent = value
      End Set
    End Property
    ''' <summary>
    ''' Field-backed like the percents above, with any Integer accepted.
    ''' </summary>
    Public Overridable Property BidLines() As Integer Implements IFundRaisingEventDetail.BidLines
      Get
        Return _BidLines
      End Get
      Set(value As Integer)
        _BidLines = value
      End Set
    End Property
    ''' <summary>
    ''' Tax category codes are plain strings, while Tax1CategoryCodeList and Tax2CategoryCodeList
    ''' hold lists; the setters do not check a value against those lists.
    ''' </summary>
    Public Overridable Property TaxCategory1Code() As String Implements IFundRaisingEventDetail.TaxCategory1Code
      Get
        Return _TaxCategory1Code
      End Get
      Set(value As String)
        _TaxCategory1Code = value
      End Set
    End Property
    Public Overridable Property TaxCategory2Code() As String Implements IFundRaisingEventDetail.TaxCategory2Code
      Get
        Return _TaxCategory2Code
      End Get
      Set(value As String)
        _TaxCategory2Code = value
      End Set
    End Property
    ''' <summary>
    ''' Getter-backed collection; RelatedCustomerView further down is read under a different name
    ''' and type.
    ''' </summary>
    Public Overridable ReadOnly Property EventRelatedCustomers() As IFundRaisingEventRelatedCustomers Implements IFundRaisingEventDetail.EventRelatedCustomers
      Get
        Return CType(Getter("EventRelatedCustomers"), IFundRaisingEventRelatedCustomers)
      End Get
    End Property
    ''' <summary>
    ''' Returns the field directly, String.Empty until assigned.
    ''' </summary>
    Public Overridable Property StartTime() As String Implements IFundRaisingEventDetail.StartTime
      Get
        Return _StartTime
      End Get
      Set(value As String)
        _StartTime = value
      End Set
    End Property
    Public Overridable Property CheckInTime() As String Implements IFundRaisingEventDetail.CheckInTime
      Get
        Return _CheckInTime
      End Get
      Set(value As String)
        _CheckInTime = value
      End Set
    End Property
    ''' <summary>
    ''' A single stored String; GetAuctionTypesDataSet below throws in this class rather than
    ''' building a DataSet from it.
    ''' </summary>
    Public Overridable Property AuctionTypes() As String Implements IFundRaisingEventDetail.AuctionTypes
      Get
        Return CStr(Getter("AuctionTypes"))
      End Get
      Set(value As String)
        Setter("AuctionTypes", value)
      End Set
    End Property
    ''' <summary>
    ''' Stored Boolean converted with CBool, independent of the StartDate and StartTime values.
    ''' </summary>
    Public Overridable Property TBDFlag() As Boolean Implements IFundRaisingEventDetail.TBDFlag
      Get
        Return CBool(Getter("TBDFlag"))
      End Get
      Set(value As Boolean)
        Setter("TBDFlag", value)
      End Set
    End Property
    Public Overridable Property VolunteersEventFlag() As Boolean Implements IFundRaisingEventDetail.VolunteersEventFlag
      Get
        Return CBool(Getter("VolunteersEventFlag"))
      End Get
      Set(value As Boolean)
        Setter("VolunteersEventFlag", value)
      End Set
    End Property

    ''' <summary>
    ''' The country code follows the same ICode pattern as the other code properties.
    ''' </summary>
    Public Overridable Property CountryCode() As ICode Implements IFundRaisingEventDetail.CountryCode
      Get
        Return CType(Getter("CountryCode"), ICode)
      End Get
      Set(value As ICode)
        Setter("CountryCode", value)
      End Set
    End Property
    ''' <summary>
    ''' Looks the text up in the current country code's List, so a country code must already be
    ''' stored.
    ''' </summary>
    Public Property CountryCodeString() As String Implements IFundRaisingEventDetail.CountryCodeString
      Get
        Return CStr(Getter("CountryCode", True))
      End Get
      Set(value As String)
        Me.CountryCode = CountryCode.List(value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' A view list read under its own Getter name, distinct from the EventRelatedCustomers
    ''' collection.
    ''' </summary>
    Public Overridable ReadOnly Property RelatedCustomerView() As IFundRaisingEventRelatedCustomerViewList Implements IFundRaisingEventDetail.RelatedCustomerView
      Get
        Return CType(Getter("RelatedCustomerView"), IFundRaisingEventRelatedCustomerViewList)
      End Get
    End Property
    ''' <summary>
    ''' Field-backed, so setting it does not go through Setter as City and State do.
    ''' </summary>
    Public Overridable Property PostalCode() As String Implements IFundRaisingEventDetail.PostalCode
      Get
        Return _PostalCode
      End Get
      Set(value As String)
        _PostalCode = value
      End Set
    End Property

    ''' <summary>
    ''' Stored Boolean converted with CBool.
    ''' </summary>
    Public Overridable Property ActiveFlag() As Boolean Implements IFundRaisingEventDetail.ActiveFlag
      Get
        Return CBool(Getter("ActiveFlag"))
      End Get
      Set(value As Boolean)
        Setter("ActiveFlag", value)
      End Set
    End Property
    ''' <summary>
    ''' Getter only over a Friend field: outside the assembly this list can be read but not
    ''' replaced.
    ''' </summary>
    Public Overridable ReadOnly Property Tax1CategoryCodeList() As ICodeList Implements IFundRaisingEventDetail.Tax1CategoryCodeList
      Get
        Return _Tax1CategoryCodeList
      End Get
    End Property
    Public Overridable ReadOnly Property Tax2CategoryCodeList() As ICodeList Implements IFundRaisingEventDetail.Tax2CategoryCodeList
      Get
        Return _Tax2CategoryCodeList
      End Get
    End Property

    ''' <summary>
    ''' Getter-backed postal code information, separate from the PostalCode field.
    ''' </summary>
    Public Overridable ReadOnly Property CityInfo() As IApplicationPostalCodes Implements IFundRaisingEventDetail.CityInfo
      Get
        Return CType(Getter("CityInfo"), IApplicationPostalCodes)
      End Get
    End Property

    ''' <summary>
    ''' The fiscal year code follows the same ICode pattern as the other code properties.
    ''' </summary>
    Public Overridable Property FiscalYearCode() As ICode Implements IFundRaisingEventDetail.FiscalYearCode
      Get
        Return CType(Getter("FiscalYearCode"), ICode)
      End Get
      Set(value As ICode)
        Setter("FiscalYearCode", value)
      End Set
    End Property
    ''' <summary>
    ''' Same lookup as the other String companions, against the current fiscal year code's List.
    ''' </summary>
    Public Property FiscalYearCodeString() As String Implements IFundRaisingEventDetail.FiscalYearCodeString
      Get
        Return CStr(Getter("FiscalYearCode", True))
      End Get
      Set(value As String)
        Me.FiscalYearCode = FiscalYearCode.List(value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' Returns the Friend field, not a count of EventRegistrants, so the two can differ.
    ''' </summary>
    Public Overridable ReadOnly Property NumofRegistrants() As Long Implements IFundRaisingEventDetail.NumofRegistrants
      Get
        Return _NumofRegistrants
      End Get
    End Property
    ''' <summary>
    ''' EventTeamCaptains below shares this IFundRaisingEventRegistrants type but is read under a
    ''' different Getter name.
    ''' </summary>
    Public Overridable ReadOnly Property EventRegistrants() As IFundRaisingEventRegistrants Implements IFundRaisingEventDetail.EventRegistrants
      Get
        Return CType(Getter("EventRegistrants"), IFundRaisingEventRegistrants)
      End Get
    End Property
    Public Overridable ReadOnly Property EventProgressReports() As IFundRaisingEventProgressReports Implements IFundRaisingEventDetail.EventProgressReports
      Get
        Return CType(Getter("EventProgressReports"), IFundRaisingEventProgressReports)
      End Get
    End Property

    ''' <summary>
    ''' Field-backed code list, Nothing until assigned within the assembly.
    ''' </summary>
    Public Overridable ReadOnly Property EventCodeCodeList() As ICodeList Implements IFundRaisingEventDetail.EventCodeCodeList
      Get
        Return _EventCodeCodeList
      End Get
    End Property
    ''' <summary>
    ''' Getter-backed master object, separate from the FundRaisingEventMasterId number.
    ''' </summary>
    Public Overridable ReadOnly Property EventMaster() As IFundRaisingEventMaster Implements IFundRaisingEventDetail.EventMaster
      Get
        Return CType(Getter("EventMaster"), IFundRaisingEventMaster)
      End Get
    End Property

    ''' <summary>
    ''' Getter-backed collection with no setter.
    ''' </summary>
    Public Overridable ReadOnly Property FundEventTeamLinks() As IFundRaisingEventTeamLinks Implements IFundRaisingEventDetail.FundEventTeamLinks
      Get
        Return CType(Getter("FundEventTeamLinks"), IFundRaisingEventTeamLinks)
      End Get
    End Property
    ''' <summary>
    ''' EventForecasts and EventCompanyForecasts share the IFundRaisingEventForecasts type but come
    ''' from two different Getter names.
    ''' </summary>
    Public Overridable ReadOnly Property EventForecasts() As IFundRaisingEventForecasts Implements IFundRaisingEventDetail.EventForecasts
      Get
        Return CType(Getter("EventForecasts"), IFundRaisingEventForecasts)
      End Get
    End Property
    Public Overridable ReadOnly Property EventTeamCaptains() As IFundRaisingEventRegistrants Implements IFundRaisingEventDetail.EventTeamCaptains
      Get
        Return CType(Getter("EventTeamCaptains"), IFundRaisingEventRegistrants)
      End Get
    End Property

    ''' <summary>
    ''' Getter-backed task collection; NullifyCommitteeIdInTask further down is a separate list that
    ''' this class does not apply to it.
    ''' </summary>
    Public Overridable ReadOnly Property Tasks() As IFundRaisingEventTasks Implements IFundRaisingEventDetail.Tasks
      Get
        Return CType(Getter("Tasks"), IFundRaisingEventTasks)
      End Get
    End Property
    Public Overridable ReadOnly Property Procurements() As IFundRaisingProcurements Implements IFundRaisingEventDetail.Procurements
      Get
        Return CType(Getter("Procurements"), IFundRaisingProcurements)
      End Get
    End Property
    ''' <summary>
    ''' Returns the Friend field, String.Empty until assigned.
    ''' </summary>
    Public Overridable ReadOnly Property DistancMeasure() As String Implements IFundRaisingEventDetail.DistancMeasure
      Get
        Return _DistancMeasure
      End Get
    End Property

    Public Overridable ReadOnly Property AssoicatedMapCategoryCodeList() As ICodeList Implements IFundRaisingEventDetail.AssoicatedMapCategoryCodeList
      Get
        Return _AssoicatedMapCategoryCodeList
      End Get
    End Property
    ''' <summary>
    ''' Same type as EventForecasts, read under its own name.
    ''' </summary>
    Public Overridable ReadOnly Property EventCompanyForecasts() As IFundRaisingEventForecasts Implements IFundRaisingEventDetail.EventCompanyForecasts
      Get
        Return CType(Getter("EventCompanyForecasts"), IFundRaisingEventForecasts)
      End Get
    End Property
    ''' <summary>
    ''' A view list, read under a name different from EventCompanyForecasts.
    ''' </summary>
    Public Overridable ReadOnly Property FundRaisingEventCompanyForecastList() As IFundRaisingEventCompanyForecastViewList Implements IFundRaisingEventDetail.FundRaisingEventCompanyForecastList
      Get
        Return CType(Getter("FundRaisingEventCompanyForecastList"), IFundRaisingEventCompanyForecastViewList)
      End Get
    End Property

    ''' <summary>
    ''' Returns the Friend field, zero until assigned.
    ''' </summary>
    Public Overridable ReadOnly Property IndividualForecastId() As Long Implements IFundRaisingEventDetail.IndividualForecastId
      Get
        Return _IndividualForecastID
      End Get
    End Property
    Public Overridable ReadOnly Property FundEventPrizeDetails() As IFundRaisingEventPrizes Implements IFundRaisingEventDetail.FundEventPrizeDetails
      Get
        Return CType(Getter("FundEventPrizeDetails"), IFundRaisingEventPrizes)
      End Get
    End Property
    ''' <summary>
    ''' Getter-backed detail collection with no setter.
    ''' </summary>
    Public Overridable ReadOnly Property EventInviteListDetail() As IFundRaisingEventInviteListDetails Implements IFundRaisingEventDetail.EventInviteListDetail
      Get
        Return CType(Getter("EventInviteListDetail"), IFundRaisingEventInviteListDetails)
      End Get
    End Property
    ''' <summary>
    ''' InvitedWalkers, RSVPWalkers and Attendees share IFundRaisingEventInvitations but each reads
    ''' its own Getter name.
    ''' </summary>
    Public Overridable ReadOnly Property InvitedWalkers() As IFundRaisingEventInvitations Implements IFundRaisingEventDetail.InvitedWalkers
      Get
        Return CType(Getter("InvitedWalkers"), IFundRaisingEventInvitations)
      End Get
    End Property
    Public Overridable ReadOnly Property RSVPWalkers() As IFundRaisingEventInvitations Implements IFundRaisingEventDetail.RSVPWalkers
      Get
        Return CType(Getter("RSVPWalkers"), IFundRaisingEventInvitations)
      End Get
    End Property
    Public Overridable ReadOnly Property Attendees() As IFundRaisingEventInvitations Implements IFundRaisingEventDetail.Attendees
      Get
        Return CType(Getter("Attendees"), IFundRaisingEventInvitations)
      End Get
    End Property

    ''' <summary>
    ''' Field-backed Long, zero until assigned, unrelated in this class to
    ''' PreviousFundRaisingEventDetailId.
    ''' </summary>
    Public Overridable ReadOnly Property PreviousWalkId() As Long Implements IFundRaisingEventDetail.PreviousWalkId
      Get
        Return _PreviousWalkID
      End Get
    End Property
    ''' <summary>
    ''' Stored String; LocationCustomer is not consulted when it is read or set.
    ''' </summary>
    Public Overridable Property LocationName() As String Implements IFundRaisingEventDetail.LocationName
      Get
        Return CStr(Getter("LocationName"))
      End Get
      Set(value As String)
        Setter("LocationName", value)
      End Set
    End Property
    ''' <summary>
    ''' EventProducts comes from Getter, while the three typed product properties below return
    ''' Friend fields; this class does not split EventProducts into them.
    ''' </summary>
    Public Overridable ReadOnly Property EventProducts() As IFundRaisingEventProducts Implements IFundRaisingEventDetail.EventProducts
      Get
        Return CType(Getter("EventProducts"), IFundRaisingEventProducts)
      End Get
    End Property


    ''' <summary>
    ''' Returns the Friend field, Nothing until assigned.
    ''' </summary>
    Public Overridable ReadOnly Property TextboxTypeEventProducts() As IFundRaisingEventProducts Implements IFundRaisingEventDetail.TextboxTypeEventProducts
      Get
        Return _TextboxTypeEventProducts
      End Get
    End Property
    Public Overridable ReadOnly Property CheckboxTypeEventProducts() As IFundRaisingEventProducts Implements IFundRaisingEventDetail.CheckboxTypeEventProducts
      Get
        Return _CheckboxTypeEventProducts
      End Get
    End Property

    Public Overridable ReadOnly Property OtherEventProducts() As IFundRaisingEventProducts Implements IFundRaisingEventDetail.OtherEventProducts
      Get
        Return _OtherEventProducts
      End Get
    End Property

    ''' <summary>
    ''' MakeDefaultForWalk and the five members after it always throw NotImplementedException in
    ''' this class; being Overridable lets a derived class provide the body.
    ''' </summary>
    Public Overridable Sub MakeDefaultForWalk(ByVal Type As String) Implements IFundRaisingEventDetail.MakeDefaultForWalk
      ' This declaration is a marker used to identify a replaceable part of this template.
      Throw New NotImplementedException(" MakeDefaultForWalk is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
    ''' <summary>
    ''' Always throws here, so any call that resolves to this class's own implementation fails.
    ''' </summary>
    Public Overridable Sub UpdateEventMasterForWalk() Implements IFundRaisingEventDetail.UpdateEventMasterForWalk
      ' This declaration is a marker used to identify a replaceable part of this template.
      Throw New NotImplementedException(" UpdateEventMasterForWalk is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
    ''' <summary>
    ''' Callers that reach this implementation get an exception, not an empty DataSet.
    ''' </summary>
    Public Overridable Function GetAuctionTypesDataSet() As DataSet Implements IFundRaisingEventDetail.GetAuctionTypesDataSet
      ' This declaration is a marker used to identify a replaceable part of this template.
      Throw New NotImplementedException(" GetAuctionTypesDataSet is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    ''' <summary>
    ''' Throws before the SubEventID argument is used.
    ''' </summary>
    Public Overridable Function DeleteSubEvent(ByVal SubEventID As System.Int64) As Boolean Implements IFundRaisingEventDetail.DeleteSubEvent
      ' This declaration is a marker used to identify a replaceable part of this template.
      Throw New NotImplementedException(" DeleteSubEvent is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    ''' <summary>
    ''' TeamIDs is a single String; this implementation throws without reading it.
    ''' </summary>
    Public Overridable Function AssignTeamToEvent(ByVal TeamIDs As System.String) As Boolean Implements IFundRaisingEventDetail.AssignTeamToEvent
      ' This declaration is a marker used to identify a replaceable part of this template.
      Throw New NotImplementedException(" AssignTeamToEvent is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    ''' <summary>
    ''' Throws; ProductMaps is not touched.
    ''' </summary>
    Public Overridable Sub AddDefaultMaps() Implements IFundRaisingEventDetail.AddDefaultMaps
      ' This declaration is a marker used to identify a replaceable part of this template.
      Throw New NotImplementedException(" AddDefaultMaps is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ' This function removes base class properties that should not be exposed as general properties
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      ' Get collection of bindable properties for this and sort in order of declaration
      Dim properties As PropertyDescriptorCollection = _
        App.TypeCache.GetProperties( _
          App.GetAPITypeForInterface(GetType(IFundRaisingEventDetail)), _
          New Attribute() {New System.ComponentModel.BindableAttribute(True)})

      ' PropertyDescriptorCollection.Sort with a name array puts the named properties first in the
      ' array's order and the rest after them alphabetically. Properties come from the type App
      ' maps IFundRaisingEventDetail to. For example, if the bindable set held EventName and
      ' GtdBidPercent, EventName would come first because it is listed, and GtdBidPercent would
      ' follow NationalFlag in alphabetical order.
      Return properties.Sort(New String() { _
     "FundRaisingEventDetailId", _
     "FundRaisingEventMasterId", _
     "EventName", _
     "EventTypeCode", _
     "EventStatusCode", _
     "EventStatusDate", _
     "SortOrder", _
     "EventDescription", _
     "AlternateDescription", _
     "LocationMasterCustomerId", _
     "LocationSubCustomerId", _
     "StartDate", _
     "EndDate", _
     "EventSeasonCode", _
     "ProjectNumber", _
     "RegistrantCapacity", _
     "AppealCode", _
     "RequiresRegistrationFlag", _
     "RegistrationCutoffDate", _
     "CheckInDate", _
     "City", _
     "Venue", _
     "State", _
     "Distance", _
     "Comments", _
     "AddedBy", _
     "AddedOn", _
     "ChangedBy", _
     "ChangedOn", _
     "ConcurrencyId", _
     "AuctionTypes", _
     "TBDFlag", _
     "VolunteersEventFlag", _
     "CountryCode", _
     "ActiveFlag", _
     "FiscalYearCode", _
     "LocationName", _
     "RequiredEventFlag", _
     "ChairMasterCustomerId", _
     "ChairSubCustomerId", _
     "EventTypeSubcode", _
     "TaxableFlag", _
     "SpecialTaxableFlag", _
     "PreviousFundRaisingEventMasterId", _
     "PreviousFundRaisingEventDetailId", _
     "CapacityTotal", _
     "CapacityOther", _
     "NationalFlag"})

    End Function


    ''' <summary>
    ''' The properties from here to NationalFlag use the same Getter/Setter pattern and are all
    ''' named in the PropertyDescriptors order above.
    ''' </summary>
    Public Overridable Property RequiredEventFlag() As Boolean Implements IFundRaisingEventDetail.RequiredEventFlag
      Get
        Return CBool(Getter("RequiredEventFlag"))
      End Get
      Set(value As Boolean)
        Setter("RequiredEventFlag", value)
      End Set
    End Property
    ''' <summary>
    ''' ChairMasterCustomerId and ChairSubCustomerId are two separate stored values, like the
    ''' location id pair.
    ''' </summary>
    Public Overridable Property ChairMasterCustomerId() As String Implements IFundRaisingEventDetail.ChairMasterCustomerId
      Get
        Return CStr(Getter("ChairMasterCustomerId"))
      End Get
      Set(value As String)
        Setter("ChairMasterCustomerId", value)
      End Set
    End Property
    ''' <summary>
    ''' Integer half of the chair id pair, converted with CInt.
    ''' </summary>
    Public Overridable Property ChairSubCustomerId() As Integer Implements IFundRaisingEventDetail.ChairSubCustomerId
      Get
        Return CInt(Getter("ChairSubCustomerId"))
      End Get
      Set(value As Integer)
        Setter("ChairSubCustomerId", value)
      End Set
    End Property


    ''' <summary>
    ''' A code separate from EventTypeCode; setting one does not change the other in this class.
    ''' </summary>
    Public Overridable Property EventTypeSubcode() As ICode Implements IFundRaisingEventDetail.EventTypeSubcode
      Get
        Return CType(Getter("EventTypeSubcode"), ICode)
      End Get
      Set(value As ICode)
        Setter("EventTypeSubcode", value)
      End Set
    End Property
    ''' <summary>
    ''' Looks the text up in the List of the current EventTypeSubcode, not EventTypeCode, and needs
    ''' a subcode to be stored first.
    ''' </summary>
    Public Property EventTypeSubcodeString() As String Implements IFundRaisingEventDetail.EventTypeSubcodeString
      Get
        Return CStr(Getter("EventTypeSubcode", True))
      End Get
      Set(value As String)
        Me.EventTypeSubcode = EventTypeSubcode.List(value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' TaxableFlag and SpecialTaxableFlag are independent stored Booleans, not checked against the
    ''' tax category codes.
    ''' </summary>
    Public Overridable Property TaxableFlag() As Boolean Implements IFundRaisingEventDetail.TaxableFlag
      Get
        Return CBool(Getter("TaxableFlag"))
      End Get
      Set(value As Boolean)
        Setter("TaxableFlag", value)
      End Set
    End Property
    ''' <summary>
    ''' Stored Boolean converted with CBool.
    ''' </summary>
    Public Overridable Property SpecialTaxableFlag() As Boolean Implements IFundRaisingEventDetail.SpecialTaxableFlag
      Get
        Return CBool(Getter("SpecialTaxableFlag"))
      End Get
      Set(value As Boolean)
        Setter("SpecialTaxableFlag", value)
      End Set
    End Property
    ''' <summary>
    ''' PreviousFundRaisingEventMasterId and PreviousFundRaisingEventDetailId are stored Long
    ''' values, separate from the field-backed PreviousWalkId.
    ''' </summary>
    Public Overridable Property PreviousFundRaisingEventMasterId() As Long Implements IFundRaisingEventDetail.PreviousFundRaisingEventMasterId
      Get
        Return CLng(Getter("PreviousFundRaisingEventMasterId"))
      End Get
      Set(value As Long)
        Setter("PreviousFundRaisingEventMasterId", value)
      End Set
    End Property
    ''' <summary>
    ''' Stored Long converted with CLng.
    ''' </summary>
    Public Overridable Property PreviousFundRaisingEventDetailId() As Long Implements IFundRaisingEventDetail.PreviousFundRaisingEventDetailId
      Get
        Return CLng(Getter("PreviousFundRaisingEventDetailId"))
      End Get
      Set(value As Long)
        Setter("PreviousFundRaisingEventDetailId", value)
      End Set
    End Property
    ''' <summary>
    ''' CapacityTotal and CapacityOther are stored Long values; nothing here checks that
    ''' CapacityOther stays within CapacityTotal.
    ''' </summary>
    Public Overridable Property CapacityTotal() As Long Implements IFundRaisingEventDetail.CapacityTotal
      Get
        Return CLng(Getter("CapacityTotal"))
      End Get
      Set(value As Long)
        Setter("CapacityTotal", value)
      End Set
    End Property
    ''' <summary>
    ''' Stored Long converted with CLng.
    ''' </summary>
    Public Overridable Property CapacityOther() As Long Implements IFundRaisingEventDetail.CapacityOther
      Get
        Return CLng(Getter("CapacityOther"))
      End Get
      Set(value As Long)
        Setter("CapacityOther", value)
      End Set
    End Property
    ''' <summary>
    ''' NationalFlag is the last name in the PropertyDescriptors order.
    ''' </summary>
    Public Overridable Property NationalFlag() As Boolean Implements IFundRaisingEventDetail.NationalFlag
      Get
        Return CBool(Getter("NationalFlag"))
      End Get
      Set(value As Boolean)
        Setter("NationalFlag", value)
      End Set
    End Property


    ''' <summary>
    ''' Returns the field itself, Nothing until set. The setter swaps the reference without copying.
    ''' This class never reads the list's contents.
    ''' </summary>
    Public Overridable Property NullifyCommitteeIdInTask() As ArrayList Implements IFundRaisingEventDetail.NullifyCommitteeIdInTask
      Get
        Return _NullifyCommitteeIdInTask
      End Get
      Set(value As ArrayList)
        _NullifyCommitteeIdInTask = value
      End Set
    End Property


#End Region

  End Class ' FundRaisingEventDetail 

#End Region ' FundRaisingEventDetail Business Object 

End Namespace ' CALNENIX.API.Generated.FundRaisingInfo
