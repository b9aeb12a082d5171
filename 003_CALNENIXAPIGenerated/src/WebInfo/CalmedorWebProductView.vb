' Presents one product record for web pages as a typed object derived from BusinessObject. Most
' properties pass a fixed string key to Getter and convert the returned Object with CType. The
' read-write ones pass the same key to Setter, so this class only names fields and converts
' values, while Getter and Setter handle storage. A smaller group of prices, rate details, feature
' and promotion state and meeting times sits in Friend fields that never touch Getter or Setter;
' these keep their defaults until code in the same assembly assigns them. The shared
' PropertyDescriptors function builds the bindable property list for the type the application maps
' ICalmedorWebProductView to, ordered by a fixed list of key names. Because Option Strict is on,
' every conversion from Getter's Object result must be written out explicitly.
Option Explicit On
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core.SchemaUtils


Namespace WebInfo
    ''' <summary>
    ''' The Serializable and Description attributes are read by serialization and by designers or
    ''' property grids; neither changes how a property behaves. Every property other than the five
    ''' ...CodeString companions is Overridable or Overrides, so a subclass can replace one field's
    ''' accessor without touching the key-based plumbing the others share.
    ''' </summary>
    <System.Serializable(), System.ComponentModel.Description("Calmedor Web Product View")> Public Class CalmedorWebProductView
    Inherits BusinessObject
    Implements CALNENIX.API.WebInfo.ICalmedorWebProductView
#Region " Properties "
         ''' <summary>
         ''' The empty body still runs the base class's parameterless constructor implicitly. The
         ''' String.Empty initializers on the Friend string fields below run in this and every other
         ''' constructor, so none of those five fields starts as Nothing.
         ''' </summary>
         Public Sub New()

         End Sub

        ''' <summary>
        ''' Attaches the object to a collection with no data row. Nothing goes to the same
        ''' two-argument base constructor that the next overload feeds a real DataRow, and nothing
        ''' is checked or read here.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub 

        ''' <summary>
        ''' Both the owning collection and the DataRow go to the base unchanged. This class reads
        ''' nothing from the row at construction; its properties reach stored data only later, when
        ''' their accessors call Getter or Setter.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from an ISchema alone. This overload supplies no container and no row,
        ''' and it forwards the schema without inspecting it.
        ''' </summary>
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub


        ''' <summary>
        ''' Matches the (SerializationInfo, StreamingContext) signature that .NET serialization
        ''' calls when rebuilding an ISerializable object. It only forwards to the base. Nothing
        ''' here restores the Friend fields declared in this class, so after this constructor they
        ''' hold their defaults or String.Empty initializers unless the base sets them.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Tells the base which collection type holds these objects. It must stay in step with
        ''' CalmedorWebProductViewList.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(CalmedorWebProductViewList)
            End Get
        End Property

        Public Overridable ReadOnly Property ProductId As Long Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.ProductId
            Get
                ' CType from Object goes through the VB runtime conversion rather than a plain
                ' cast. A boxed Int32 42 comes back as 42L, Nothing comes back as 0, and a string
                ' such as "abc" raises InvalidCastException. The same pattern repeats through most
                ' of this class, with only the key and the target type changed.
                Return CType(Getter("ProductId"), System.Int64)
            End Get
        End Property

        Public Overridable ReadOnly Property Subsystem As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.Subsystem
            Get
                ' CType to String returns Nothing unchanged and turns other values into text, so a
                ' boxed 7 would come back as "7". String properties here can therefore yield
                ' Nothing, which callers must allow for before calling string methods on the
                ' result.
                Return CType(Getter("Subsystem"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ShortName As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.ShortName
            Get
                ' ShortName and LongName are separate keys read independently. Neither falls back
                ' to the other, so one may be Nothing while the other holds text.
                Return CType(Getter("ShortName"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property LongName As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.LongName
            Get
                Return CType(Getter("LongName"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ProductTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.ProductTypeCode
            Get
                ' For an interface type, CType is a reference conversion. Nothing passes through,
                ' the returned object is not copied, and an object that does not implement ICode
                ' raises InvalidCastException.
                Return CType(Getter("ProductTypeCode"), CALNENIX.API.Core.ICode)
            End Get
        End Property

        Public ReadOnly Property ProductTypeCodeString As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.ProductTypeCodeString
            Get
                ' Reads the same "ProductTypeCode" key as the ICode property above, but through
                ' the two-argument Getter with True, and then casts to String. The key therefore
                ' appears in both properties and in names(4), so renaming it means changing all
                ' three.
                Return CType(Getter("ProductTypeCode", True), System.String)
            End Get
        End Property

        Public Overridable ReadOnly Property MasterProductFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MasterProductFlag
            Get
                ' Boolean conversion from Object: Nothing yields False, a boxed Boolean passes
                ' through, numeric 0 gives False and any other number gives True, and the text
                ' "True" or "False" parses. A flag with no stored value therefore reads as False
                ' rather than failing.
                Return CType(Getter("MasterProductFlag"), System.Boolean)
            End Get
        End Property

        Public Overridable ReadOnly Property ProductClassCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.ProductClassCode
            Get
                ' Same ICode pattern as ProductTypeCode; the ICode here and the string companion
                ' below both come from one key.
                Return CType(Getter("ProductClassCode"), CALNENIX.API.Core.ICode)
            End Get
        End Property

        ''' <summary>
        ''' Unlike ProductTypeCodeString, this companion has no Implements clause. Code holding only
        ''' an ICalmedorWebProductView cannot reach it and needs a CalmedorWebProductView reference
        ''' instead. It is also absent from the names array used by PropertyDescriptors.
        ''' </summary>
        Public ReadOnly Property ProductClassCodeString As String
            Get
                Return CType(Getter("ProductClassCode", True), System.String)
            End Get
        End Property

        Public Overridable ReadOnly Property AvailableToOrdersFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.AvailableToOrdersFlag
            Get
                ' A plain read of one key. This class never combines AvailableToOrdersFlag with
                ' AvailableDate or ExpirationDate to decide whether ordering is open.
                Return CType(Getter("AvailableToOrdersFlag"), System.Boolean)
            End Get
        End Property

        Public Overridable ReadOnly Property AvailableDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.AvailableDate
            Get
                ' Conversion from Object to Date: Nothing becomes the default DateTime,
                ' Date.MinValue, so an unset date and a stored MinValue look the same to callers.
                ' A string that is not a date raises InvalidCastException.
                Return CType(Getter("AvailableDate"), System.DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property ExpirationDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.ExpirationDate
            Get
                ' No ordering between AvailableDate and ExpirationDate is checked here; each key
                ' is read on its own.
                Return CType(Getter("ExpirationDate"), System.DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property MembersOnlyFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MembersOnlyFlag
            Get
                ' MembersOnlyFlag, AddToCartFlag, EcommerceFlag and RequireLoginForPurchaseFlag
                ' are each read from their own key. No member here combines them into a purchase
                ' decision, so that rule is left to callers.
                Return CType(Getter("MembersOnlyFlag"), System.Boolean)
            End Get
        End Property

        Public Overridable ReadOnly Property AddToCartFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.AddToCartFlag
            Get
                Return CType(Getter("AddToCartFlag"), System.Boolean)
            End Get
        End Property

        Public Overridable ReadOnly Property EcommerceFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.EcommerceFlag
            Get
                Return CType(Getter("EcommerceFlag"), System.Boolean)
            End Get
        End Property

        Public Overridable ReadOnly Property EcommerceBeginDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.EcommerceBeginDate
            Get
                ' The EcommerceBeginDate and EcommerceEndDate pair, like the SpecialPromo and
                ' SpecialFeature pairs further down, are independent keys. Nothing in this class
                ' tests a date against its window or against the matching flag.
                Return CType(Getter("EcommerceBeginDate"), System.DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property EcommerceEndDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.EcommerceEndDate
            Get
                Return CType(Getter("EcommerceEndDate"), System.DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property SmallImageFileName As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SmallImageFileName
            Get
                ' SmallImageFileName and LargeImageFileName are returned exactly as Getter gives
                ' them. No path, folder or existence check is applied here.
                Return CType(Getter("SmallImageFileName"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property LargeImageFileName As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.LargeImageFileName
            Get
                Return CType(Getter("LargeImageFileName"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property SpecialPromoFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SpecialPromoFlag
            Get
                ' SpecialPromoFlag comes from its key; the IsPromotional property further down
                ' does not read it.
                Return CType(Getter("SpecialPromoFlag"), System.Boolean)
            End Get
        End Property

        Public Overridable ReadOnly Property SpecialFeatureFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SpecialFeatureFlag
            Get
                ' SpecialFeatureFlag comes from its key; IsFeatured further down returns its own
                ' Friend field instead of this value.
                Return CType(Getter("SpecialFeatureFlag"), System.Boolean)
            End Get
        End Property

        Public Overridable ReadOnly Property SpecialFeatureSort As Integer Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SpecialFeatureSort
            Get
                ' Int32 conversion is checked. A stored Int64 of 3000000000 exceeds Int32.MaxValue
                ' (2147483647) and raises OverflowException rather than wrapping, and a Double 2.5
                ' rounds to even, giving 2. Nothing gives 0, which is also a valid sort value, so
                ' an unset sort and a zero sort cannot be told apart.
                Return CType(Getter("SpecialFeatureSort"), System.Int32)
            End Get
        End Property

        Public Overridable ReadOnly Property GraphicOnlyFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.GraphicOnlyFlag
            Get
                Return CType(Getter("GraphicOnlyFlag"), System.Boolean)
            End Get
        End Property

        Public Overridable ReadOnly Property SpecialPromoSort As Integer Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SpecialPromoSort
            Get
                ' Uses the same Int32 conversion as SpecialFeatureSort, including
                ' OverflowException for stored values outside Int32's range.
                Return CType(Getter("SpecialPromoSort"), System.Int32)
            End Get
        End Property

        Public Overridable ReadOnly Property SpecialPromoBeginDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SpecialPromoBeginDate
            Get
                Return CType(Getter("SpecialPromoBeginDate"), System.DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property SpecialPromoEndDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SpecialPromoEndDate
            Get
                Return CType(Getter("SpecialPromoEndDate"), System.DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property SpecialFeatureBeginDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SpecialFeatureBeginDate
            Get
                Return CType(Getter("SpecialFeatureBeginDate"), System.DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property SpecialFeatureEndDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SpecialFeatureEndDate
            Get
                Return CType(Getter("SpecialFeatureEndDate"), System.DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property RequireLoginForPurchaseFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.RequireLoginForPurchaseFlag
            Get
                ' Read-only with no Set block, so this class offers no way to change the flag.
                Return CType(Getter("RequireLoginForPurchaseFlag"), System.Boolean)
            End Get
        End Property

        Public Overridable ReadOnly Property AllowBillmeFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.AllowBillmeFlag
            Get
                Return CType(Getter("AllowBillmeFlag"), System.Boolean)
            End Get
        End Property

        Public Overridable ReadOnly Property ProductStatusCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.ProductStatusCode
            Get
                Return CType(Getter("ProductStatusCode"), CALNENIX.API.Core.ICode)
            End Get
        End Property

        Public ReadOnly Property ProductStatusCodeString As String
            Get
                ' Like ProductClassCodeString, this companion lacks an Implements clause and is
                ' absent from the names array. It reads "ProductStatusCode" through the
                ' two-argument Getter with True.
                Return CType(Getter("ProductStatusCode", True), System.String)
            End Get
        End Property

        Public Overridable ReadOnly Property ProductStatusDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.ProductStatusDate
            Get
                ' Read from its own key; it is not derived from ProductStatusCode or kept in step
                ' with it.
                Return CType(Getter("ProductStatusDate"), System.DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationId As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.OrganizationId
            Get
                ' OrganizationId and OrganizationUnitId are strings read independently. This class
                ' does not check that the unit belongs to the organization.
                Return CType(Getter("OrganizationId"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationUnitId As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ParentProduct As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.ParentProduct
            Get
                ' ParentProduct comes back as a String while ProductId is a Long. Comparing a
                ' child's ParentProduct with another view's ProductId therefore needs an explicit
                ' conversion by the caller; with Option Strict on, a direct comparison does not
                ' compile.
                Return CType(Getter("ParentProduct"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ProductCode As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.ProductCode
            Get
                Return CType(Getter("ProductCode"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property WebLongDescription As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.WebLongDescription
            Get
                ' WebLongDescription and WebShortDescription are returned as Getter gives them. No
                ' HTML encoding or trimming happens here, so callers that render them pick their
                ' own encoding.
                Return CType(Getter("WebLongDescription"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property WebShortDescription As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.WebShortDescription
            Get
                Return CType(Getter("WebShortDescription"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property LanguageLong As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.LanguageLong
            Get
                ' LanguageLong and LanguageShort are separate keys, and neither is derived from
                ' the other.
                Return CType(Getter("LanguageLong"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property LanguageShort As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.LanguageShort
            Get
                Return CType(Getter("LanguageShort"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property SubProducts As CALNENIX.API.WebInfo.ICalmedorWebProductViewList Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SubProducts
            Get
                ' Returns a nested list of views through ICalmedorWebProductViewList. The CType is
                ' a reference conversion, so callers receive the same object Getter returns, or
                ' Nothing. An object of any other type raises InvalidCastException.
                Return CType(Getter("SubProducts"), CALNENIX.API.WebInfo.ICalmedorWebProductViewList)
            End Get
        End Property

        Public Overridable ReadOnly Property MeetingProducts As CALNENIX.API.MeetingInfo.IMeetingProducts Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingProducts
            Get
                ' MeetingProducts and RelatedCustomers follow the same reference-cast pattern with
                ' their own interface types. None of these collection properties appears in the
                ' names array.
                Return CType(Getter("MeetingProducts"), CALNENIX.API.MeetingInfo.IMeetingProducts)
            End Get
        End Property

        Public Overridable ReadOnly Property RelatedCustomers As CALNENIX.API.ProductInfo.IProductRelatedCustomers Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.RelatedCustomers
            Get
                Return CType(Getter("RelatedCustomers"), CALNENIX.API.ProductInfo.IProductRelatedCustomers)
            End Get
        End Property

        ''' <summary>
        ''' A backing field rather than a key. IsFeatured never calls Getter, so it ignores
        ''' SpecialFeatureFlag and the SpecialFeature dates and reports False until code in this
        ''' assembly assigns the Friend field.
        ''' </summary>
        Friend _IsFeatured As System.Boolean
        Public Overridable ReadOnly Property IsFeatured As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.IsFeatured
            Get
                Return _IsFeatured
            End Get
        End Property

        ''' <summary>
        ''' Same arrangement as _IsFeatured: IsPromotional reads only this field, not
        ''' SpecialPromoFlag, and stays False unless it is assigned from within the assembly.
        ''' </summary>
        Friend _IsPromotional As System.Boolean
        Public Overridable ReadOnly Property IsPromotional As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.IsPromotional
            Get
                Return _IsPromotional
            End Get
        End Property

        ''' <summary>
        ''' The first read-write property. Its getter and setter use the identical key, which is
        ''' what ties them to one stored field as far as this class is concerned, so both strings
        ''' and names(38) must stay in step. Nothing here validates Value; any check or change
        ''' tracking is whatever Setter does.
        ''' </summary>
        Public Overridable Property RenewableFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.RenewableFlag
            Get
                Return CType(Getter("RenewableFlag"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("RenewableFlag", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property AllowBackOrdersFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.AllowBackOrdersFlag
            Get
                Return CType(Getter("AllowBackOrdersFlag"), System.Boolean)
            End Get
        End Property

        Public Overridable Property MeetingEndDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingEndDate
            Get
                Return CType(Getter("MeetingEndDate"), System.DateTime)
            End Get
            Set (Value As Date)
                ' Nothing in this class compares MeetingEndDate with MeetingStartDate, so an end
                ' before the start is passed to Setter as given.
                Setter("MeetingEndDate", Value)
            End Set
        End Property

        Public Overridable Property EnforceMtgInventoryFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.EnforceMtgInventoryFlag
            Get
                Return CType(Getter("EnforceMtgInventoryFlag"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("EnforceMtgInventoryFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' FacilityMasterCustomerId is a String while FacilitySubCustomerId is an Integer. They are
        ''' separate keys, and the setters do not keep them consistent with each other, with
        ''' FacilityName or with FacilityAddress.
        ''' </summary>
        Public Overridable Property FacilityMasterCustomerId As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.FacilityMasterCustomerId
            Get
                Return CType(Getter("FacilityMasterCustomerId"), String)
            End Get
            Set (Value As String)
                Setter("FacilityMasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property FacilitySubCustomerId As Integer Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.FacilitySubCustomerId
            Get
                Return CType(Getter("FacilitySubCustomerId"), System.Int32)
            End Get
            Set (Value As Integer)
                ' The Integer Value goes to Setter as is. On the way back, the getter's Int32
                ' conversion raises OverflowException if the stored value lies outside Int32's
                ' range.
                Setter("FacilitySubCustomerId", Value)
            End Set
        End Property

        Public Overridable Property FacilityName As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.FacilityName
            Get
                Return CType(Getter("FacilityName"), String)
            End Get
            Set (Value As String)
                Setter("FacilityName", Value)
            End Set
        End Property

        ''' <summary>
        ''' InventoryFlag is written and read on its own key; changing it does not touch
        ''' TotalAvailableInventory or AllowBackOrdersFlag.
        ''' </summary>
        Public Overridable Property InventoryFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.InventoryFlag
            Get
                Return CType(Getter("InventoryFlag"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("InventoryFlag", Value)
            End Set
        End Property

        Public Overridable Property MeetingLastRegistrationDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingLastRegistrationDate
            Get
                Return CType(Getter("MeetingLastRegistrationDate"), System.DateTime)
            End Get
            Set (Value As Date)
                ' No check ties MeetingLastRegistrationDate to MeetingStartDate or MeetingEndDate;
                ' the setter forwards any Date.
                Setter("MeetingLastRegistrationDate", Value)
            End Set
        End Property

        Public Overridable Property MeetingLength As Integer Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingLength
            Get
                ' MeetingLength is an Integer with no unit handling here. It is neither computed
                ' from nor checked against the start and end dates.
                Return CType(Getter("MeetingLength"), System.Int32)
            End Get
            Set (Value As Integer)
                Setter("MeetingLength", Value)
            End Set
        End Property

        Public Overridable Property NextInvReceiptDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.NextInvReceiptDate
            Get
                Return CType(Getter("NextInvReceiptDate"), System.DateTime)
            End Get
            Set (Value As Date)
                Setter("NextInvReceiptDate", Value)
            End Set
        End Property

        Public Overridable Property MeetingSessionTrackCode As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingSessionTrackCode
            Get
                ' MeetingSessionTrackCode is a plain String key rather than an ICode, so unlike
                ' the coded fields it has no ...CodeString companion.
                Return CType(Getter("MeetingSessionTrackCode"), String)
            End Get
            Set (Value As String)
                Setter("MeetingSessionTrackCode", Value)
            End Set
        End Property

        Public Overridable Property MeetingStartDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingStartDate
            Get
                Return CType(Getter("MeetingStartDate"), System.DateTime)
            End Get
            Set (Value As Date)
                Setter("MeetingStartDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Setting TotalAvailableInventory touches only its own key. InventoryFlag,
        ''' AllowBackOrdersFlag and InventoryLimitedQuantityThreshold are not updated alongside it.
        ''' </summary>
        Public Overridable Property TotalAvailableInventory As Integer Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.TotalAvailableInventory
            Get
                Return CType(Getter("TotalAvailableInventory"), System.Int32)
            End Get
            Set (Value As Integer)
                Setter("TotalAvailableInventory", Value)
            End Set
        End Property

        Public Overridable Property InvUnitWeight As Decimal Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.InvUnitWeight
            Get
                ' Decimal conversion from Object: a boxed Double 1.25 becomes 1.25D and Nothing
                ' becomes 0. A Double beyond Decimal's range raises OverflowException.
                Return CType(Getter("InvUnitWeight"), System.Decimal)
            End Get
            Set (Value As Decimal)
                Setter("InvUnitWeight", Value)
            End Set
        End Property

        ''' <summary>
        ''' MeetingWaitListCapacity and MeetingWaitListRegistrations, like MeetingCapacity and
        ''' MeetingRegistrations below, are independent keys. No remaining count is computed here,
        ''' and no setter rejects registrations above capacity.
        ''' </summary>
        Public Overridable Property MeetingWaitListCapacity As Integer Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingWaitListCapacity
            Get
                Return CType(Getter("MeetingWaitListCapacity"), System.Int32)
            End Get
            Set (Value As Integer)
                Setter("MeetingWaitListCapacity", Value)
            End Set
        End Property

        Public Overridable Property MeetingWaitListRegistrations As Integer Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingWaitListRegistrations
            Get
                Return CType(Getter("MeetingWaitListRegistrations"), System.Int32)
            End Get
            Set (Value As Integer)
                Setter("MeetingWaitListRegistrations", Value)
            End Set
        End Property

        Public Overridable Property MeetingCapacity As Integer Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingCapacity
            Get
                Return CType(Getter("MeetingCapacity"), System.Int32)
            End Get
            Set (Value As Integer)
                Setter("MeetingCapacity", Value)
            End Set
        End Property

        Public Overridable Property MeetingRegistrations As Integer Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingRegistrations
            Get
                Return CType(Getter("MeetingRegistrations"), System.Int32)
            End Get
            Set (Value As Integer)
                Setter("MeetingRegistrations", Value)
            End Set
        End Property

        Public Overridable Property CurrencyLockCode As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.CurrencyLockCode
            Get
                ' CurrencyLockCode is stored text. It is not compared with YourPriceCurrencyCode,
                ' which lives in a Friend field further down.
                Return CType(Getter("CurrencyLockCode"), String)
            End Get
            Set (Value As String)
                Setter("CurrencyLockCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Not a key. MeetingStartTime returns only this field, which is TimeSpan.Zero by default,
        ''' and it is neither read from nor written to MeetingStartDate.
        ''' </summary>
        Friend _MeetingStartTime As System.TimeSpan
        Public Overridable ReadOnly Property MeetingStartTime As TimeSpan Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingStartTime
            Get
                Return _MeetingStartTime
            End Get
        End Property

        ''' <summary>
        ''' StartDate is a field separate from MeetingStartDate and EcommerceBeginDate. It defaults
        ''' to Date.MinValue and changes only when code in the same assembly assigns it.
        ''' </summary>
        Friend _StartDate As System.DateTime
        Public Overridable ReadOnly Property StartDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.StartDate
            Get
                Return _StartDate
            End Get
        End Property

        ''' <summary>
        ''' Same arrangement as _MeetingStartTime: TimeSpan.Zero until assigned, and unrelated to
        ''' MeetingEndDate.
        ''' </summary>
        Friend _MeetingEndTime As System.TimeSpan
        Public Overridable ReadOnly Property MeetingEndTime As TimeSpan Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingEndTime
            Get
                Return _MeetingEndTime
            End Get
        End Property

        Public Overridable ReadOnly Property MeetingSessionProductTracks As CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingSessionProductTracks
            Get
                ' A read-only collection under the reference-cast pattern, separate from the
                ' writable MeetingSessionTrackCode string.
                Return CType(Getter("MeetingSessionProductTracks"), CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks)
            End Get
        End Property

        Public Overridable Property UserDefinedField1 As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.UserDefinedField1
            Get
                ' UserDefinedField1 to UserDefinedField3 are three independent string keys, and
                ' nothing here constrains their content.
                Return CType(Getter("UserDefinedField1"), String)
            End Get
            Set (Value As String)
                Setter("UserDefinedField1", Value)
            End Set
        End Property

        Public Overridable Property UserDefinedField2 As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.UserDefinedField2
            Get
                Return CType(Getter("UserDefinedField2"), String)
            End Get
            Set (Value As String)
                Setter("UserDefinedField2", Value)
            End Set
        End Property

        Public Overridable Property UserDefinedField3 As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.UserDefinedField3
            Get
                Return CType(Getter("UserDefinedField3"), String)
            End Get
            Set (Value As String)
                Setter("UserDefinedField3", Value)
            End Set
        End Property

        Public Overridable Property MaximumTickets As Integer Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MaximumTickets
            Get
                ' MaximumTickets is not compared with MeetingCapacity or the registration counts;
                ' the setter forwards any Integer.
                Return CType(Getter("MaximumTickets"), System.Int32)
            End Get
            Set (Value As Integer)
                Setter("MaximumTickets", Value)
            End Set
        End Property

        Public Overridable Property AllowRecurringGiftFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.AllowRecurringGiftFlag
            Get
                Return CType(Getter("AllowRecurringGiftFlag"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("AllowRecurringGiftFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' The price family backed by Friend fields starts here. YourPrice's setter writes only
        ''' this field, so assigning it bypasses Setter and does not change YourComparisonPrice,
        ''' which is a key-based property further down.
        ''' </summary>
        Friend _YourPrice As System.Decimal
        Public Overridable Property YourPrice As Decimal Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.YourPrice
            Get
                Return _YourPrice
            End Get
            Set (Value As Decimal)
                _YourPrice = Value  
            End Set
        End Property

        ''' <summary>
        ''' The string fields in this group start as String.Empty, but the setters accept Nothing.
        ''' After an explicit assignment of Nothing, the getter returns Nothing.
        ''' </summary>
        Friend _YourPriceRateStructure As String = String.Empty
        Public Overridable Property YourPriceRateStructure As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.YourPriceRateStructure
            Get
                Return _YourPriceRateStructure
            End Get
            Set (Value As String)
                _YourPriceRateStructure = Value
            End Set
        End Property

        ''' <summary>
        ''' YourPriceRateCode and YourPriceRateCodeDescription are separate fields, so setting the
        ''' code leaves the description as it was.
        ''' </summary>
        Friend _YourPriceRateCode As String = String.Empty
        Public Overridable Property YourPriceRateCode As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.YourPriceRateCode
            Get
                Return _YourPriceRateCode
            End Get
            Set (Value As String)
                _YourPriceRateCode = Value 
            End Set
        End Property

        ''' <summary>
        ''' YourPriceCurrencyCode is not linked to the key-based CurrencyLockCode, and the two can
        ''' hold different values.
        ''' </summary>
        Friend _YourPriceCurrencyCode As String = String.Empty
        Public Overridable Property YourPriceCurrencyCode As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.YourPriceCurrencyCode
            Get
                Return _YourPriceCurrencyCode
            End Get
            Set (Value As String)
                _YourPriceCurrencyCode = Value 
            End Set
        End Property

        ''' <summary>
        ''' YourPriceScheduleId is held as text and is not checked or parsed here.
        ''' </summary>
        Friend _YourPriceScheduleId As String = String.Empty
        Public Overridable Property YourPriceScheduleId As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.YourPriceScheduleId
            Get
                Return _YourPriceScheduleId
            End Get
            Set (Value As String)
                _YourPriceScheduleId = Value
            End Set
        End Property

        ''' <summary>
        ''' YourPriceMaxBadges defaults to 0 and accepts any Integer, including negatives, because
        ''' the setter stores Value directly.
        ''' </summary>
        Friend _YourPriceMaxBadges As System.Int32
        Public Overridable Property YourPriceMaxBadges As Integer Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.YourPriceMaxBadges
            Get
                Return _YourPriceMaxBadges
            End Get
            Set (Value As Integer)
                _YourPriceMaxBadges = Value  
            End Set
        End Property

        ''' <summary>
        ''' ListPrice and ListPriceInBaseCurrency are separate fields, and no exchange rate is
        ''' applied here. Setting one leaves the other at its earlier value.
        ''' </summary>
        Friend _ListPrice As System.Decimal
        Public Overridable Property ListPrice As Decimal Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.ListPrice
            Get
                Return _ListPrice
            End Get
            Set (Value As Decimal)
                _ListPrice = Value  
            End Set
        End Property

        ''' <summary>
        ''' MemberPrice is 0 until assigned and has no link to MemberComparisonPrice or
        ''' MemberPriceInBaseCurrency.
        ''' </summary>
        Friend _MemberPrice As System.Decimal
        Public Overridable Property MemberPrice As Decimal Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MemberPrice
            Get
                Return _MemberPrice
            End Get
            Set (Value As Decimal)
                _MemberPrice = Value  
            End Set
        End Property

        ''' <summary>
        ''' Back to key-based storage. Unlike the price fields just above, PackageDiscountPercent
        ''' goes through Getter and Setter. Value is passed unchanged with no percentage scaling, so
        ''' whatever unit the caller uses reaches Setter as is.
        ''' </summary>
        Public Overridable Property PackageDiscountPercent As Decimal Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.PackageDiscountPercent
            Get
                Return CType(Getter("PackageDiscountPercent"), System.Decimal)
            End Get
            Set (Value As Decimal)
                Setter("PackageDiscountPercent", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property PackageSelectionTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.PackageSelectionTypeCode
            Get
                ' PackageSelectionTypeCode follows the ICode reference-cast pattern, and its
                ' string companion comes next.
                Return CType(Getter("PackageSelectionTypeCode"), CALNENIX.API.Core.ICode)
            End Get
        End Property

        ''' <summary>
        ''' Unlike ProductClassCodeString and ProductStatusCodeString, this companion belongs to the
        ''' interface through its Implements clause, but it is still absent from the names array.
        ''' </summary>
        Public ReadOnly Property PackageSelectionTypeCodeString As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.PackageSelectionTypeCodeString
            Get
                Return CType(Getter("PackageSelectionTypeCode", True), System.String)
            End Get
        End Property

        Friend _ListPriceInBaseCurrency As System.Decimal
        Public Overridable Property ListPriceInBaseCurrency As Decimal Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.ListPriceInBaseCurrency
            Get
                Return _ListPriceInBaseCurrency
            End Get
            Set (Value As Decimal)
                _ListPriceInBaseCurrency = Value  
            End Set
        End Property

        Friend _MemberPriceInBaseCurrency As System.Decimal
        Public Overridable Property MemberPriceInBaseCurrency As Decimal Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MemberPriceInBaseCurrency
            Get
                Return _MemberPriceInBaseCurrency
            End Get
            Set (Value As Decimal)
                _MemberPriceInBaseCurrency = Value  
            End Set
        End Property

        ''' <summary>
        ''' The three ...InBaseCurrency fields are set independently of their ListPrice, MemberPrice
        ''' and YourPrice counterparts, and none is computed from another.
        ''' </summary>
        Friend _YourPriceInBaseCurrency As System.Decimal
        Public Overridable Property YourPriceInBaseCurrency As Decimal Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.YourPriceInBaseCurrency
            Get
                Return _YourPriceInBaseCurrency
            End Get
            Set (Value As Decimal)
                _YourPriceInBaseCurrency = Value  
            End Set
        End Property

        Public Overridable ReadOnly Property AverageRating As Decimal Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.AverageRating
            Get
                ' AverageRating and RatingCount are separate keys. The average is not recalculated
                ' from the count, and a count of 0 does not force the average to 0.
                Return CType(Getter("AverageRating"), System.Decimal)
            End Get
        End Property

        Public Overridable ReadOnly Property RatingCount As Integer Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.RatingCount
            Get
                Return CType(Getter("RatingCount"), System.Int32)
            End Get
        End Property

        Public Overridable ReadOnly Property Alt1LargeImageFileName As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.Alt1LargeImageFileName
            Get
                ' The alternate image names are returned as Getter gives them. The alt text for
                ' each image sits in separate keys further down (Alt1ImageAltText,
                ' Alt2ImageAltText).
                Return CType(Getter("Alt1LargeImageFileName"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property Alt1SmallImageFileName As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.Alt1SmallImageFileName
            Get
                Return CType(Getter("Alt1SmallImageFileName"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property Alt2LargeImageFileName As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.Alt2LargeImageFileName
            Get
                Return CType(Getter("Alt2LargeImageFileName"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property Alt2SmallImageFileName As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.Alt2SmallImageFileName
            Get
                Return CType(Getter("Alt2SmallImageFileName"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property GroupSaleEndDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.GroupSaleEndDate
            Get
                ' GroupSaleEndDate is read-only and independent of the writable YourSaleEndDate,
                ' MemberSaleEndDate and ListSaleEndDate.
                Return CType(Getter("GroupSaleEndDate"), System.DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property DisplayGroupSalePriceFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.DisplayGroupSalePriceFlag
            Get
                Return CType(Getter("DisplayGroupSalePriceFlag"), System.Boolean)
            End Get
        End Property

        ''' <summary>
        ''' Comparison prices are key-based and writable, whereas ListPrice, MemberPrice and
        ''' YourPrice are Friend fields. The two families are not linked, so updating one does not
        ''' move the other.
        ''' </summary>
        Public Overridable Property ListComparisonPrice As Decimal Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.ListComparisonPrice
            Get
                Return CType(Getter("ListComparisonPrice"), System.Decimal)
            End Get
            Set (Value As Decimal)
                Setter("ListComparisonPrice", Value)
            End Set
        End Property

        Public Overridable Property MemberComparisonPrice As Decimal Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MemberComparisonPrice
            Get
                Return CType(Getter("MemberComparisonPrice"), System.Decimal)
            End Get
            Set (Value As Decimal)
                Setter("MemberComparisonPrice", Value)
            End Set
        End Property

        Public Overridable Property YourComparisonPrice As Decimal Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.YourComparisonPrice
            Get
                Return CType(Getter("YourComparisonPrice"), System.Decimal)
            End Get
            Set (Value As Decimal)
                Setter("YourComparisonPrice", Value)
            End Set
        End Property

        Public Overridable Property YourSaleEndDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.YourSaleEndDate
            Get
                ' YourSaleEndDate, MemberSaleEndDate and ListSaleEndDate pair with the comparison
                ' prices by name only. Nothing here compares them with the current time or with
                ' the group sale date.
                Return CType(Getter("YourSaleEndDate"), System.DateTime)
            End Get
            Set (Value As Date)
                Setter("YourSaleEndDate", Value)
            End Set
        End Property

        Public Overridable Property MemberSaleEndDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MemberSaleEndDate
            Get
                Return CType(Getter("MemberSaleEndDate"), System.DateTime)
            End Get
            Set (Value As Date)
                Setter("MemberSaleEndDate", Value)
            End Set
        End Property

        Public Overridable Property ListSaleEndDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.ListSaleEndDate
            Get
                Return CType(Getter("ListSaleEndDate"), System.DateTime)
            End Get
            Set (Value As Date)
                Setter("ListSaleEndDate", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property MinimumGroupListComparisonPrice As Decimal Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MinimumGroupListComparisonPrice
            Get
                ' The group minimum and maximum prices are read-only and read separately. No check
                ' confirms that a minimum is at or below its maximum.
                Return CType(Getter("MinimumGroupListComparisonPrice"), System.Decimal)
            End Get
        End Property

        Public Overridable ReadOnly Property MaximumGroupListComparisonPrice As Decimal Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MaximumGroupListComparisonPrice
            Get
                Return CType(Getter("MaximumGroupListComparisonPrice"), System.Decimal)
            End Get
        End Property

        Public Overridable ReadOnly Property MinimumGroupMemberComparisonPrice As Decimal Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MinimumGroupMemberComparisonPrice
            Get
                Return CType(Getter("MinimumGroupMemberComparisonPrice"), System.Decimal)
            End Get
        End Property

        Public Overridable ReadOnly Property MaximumGroupMemberComparisonPrice As Decimal Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MaximumGroupMemberComparisonPrice
            Get
                Return CType(Getter("MaximumGroupMemberComparisonPrice"), System.Decimal)
            End Get
        End Property

        Public Overridable ReadOnly Property WebShippingMessageCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.WebShippingMessageCode
            Get
                ' WebShippingMessageCode uses the ICode pattern, and its string companion reads
                ' the same key.
                Return CType(Getter("WebShippingMessageCode"), CALNENIX.API.Core.ICode)
            End Get
        End Property

        Public ReadOnly Property WebShippingMessageCodeString As String
            Get
                ' As with ProductStatusCodeString, this companion has no Implements clause and is
                ' absent from the names array.
                Return CType(Getter("WebShippingMessageCode", True), System.String)
            End Get
        End Property

        Public Overridable ReadOnly Property PreorderAvailableDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.PreorderAvailableDate
            Get
                ' PreorderAvailableDate and DCDPreorderAvailableDate, the latter at the end of the
                ' class, are separate keys that can hold different dates.
                Return CType(Getter("PreorderAvailableDate"), System.DateTime)
            End Get
        End Property

        Public Overridable Property MeetingLimitedSeatsThreshold As Integer Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingLimitedSeatsThreshold
            Get
                ' The threshold is stored as an Integer. This class does not compare it with
                ' MeetingCapacity minus MeetingRegistrations.
                Return CType(Getter("MeetingLimitedSeatsThreshold"), System.Int32)
            End Get
            Set (Value As Integer)
                Setter("MeetingLimitedSeatsThreshold", Value)
            End Set
        End Property

        Public Overridable Property InventoryLimitedQuantityThreshold As Integer Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.InventoryLimitedQuantityThreshold
            Get
                ' Likewise, InventoryLimitedQuantityThreshold is not compared with
                ' TotalAvailableInventory here.
                Return CType(Getter("InventoryLimitedQuantityThreshold"), System.Int32)
            End Get
            Set (Value As Integer)
                Setter("InventoryLimitedQuantityThreshold", Value)
            End Set
        End Property

        Public Overridable Property InventoryWebDisplayOutOfStockFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.InventoryWebDisplayOutOfStockFlag
            Get
                Return CType(Getter("InventoryWebDisplayOutOfStockFlag"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("InventoryWebDisplayOutOfStockFlag", Value)
            End Set
        End Property

        Public Overridable Property SubscriptionPrintEditionFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SubscriptionPrintEditionFlag
            Get
                ' The print and digital edition flags are independent, so both or neither may be
                ' set, and neither setter clears the other.
                Return CType(Getter("SubscriptionPrintEditionFlag"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("SubscriptionPrintEditionFlag", Value)
            End Set
        End Property

        Public Overridable Property SubscriptionDigitalEditionFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SubscriptionDigitalEditionFlag
            Get
                Return CType(Getter("SubscriptionDigitalEditionFlag"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("SubscriptionDigitalEditionFlag", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property SubscriptionFrequency As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SubscriptionFrequency
            Get
                ' SubscriptionFrequency is read-only text, unlike the two edition flags above,
                ' which are writable.
                Return CType(Getter("SubscriptionFrequency"), String)
            End Get
        End Property

        Public Overridable Property InventoryIsbn As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.InventoryIsbn
            Get
                ' InventoryIsbn and DigitalContentDeliveryIsbn are held as plain strings, with no
                ' format or check-digit validation here.
                Return CType(Getter("InventoryIsbn"), String)
            End Get
            Set (Value As String)
                Setter("InventoryIsbn", Value)
            End Set
        End Property

        Public Overridable Property DigitalContentDeliveryIsbn As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.DigitalContentDeliveryIsbn
            Get
                Return CType(Getter("DigitalContentDeliveryIsbn"), String)
            End Get
            Set (Value As String)
                Setter("DigitalContentDeliveryIsbn", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property Components As CALNENIX.API.ProductInfo.IProductComponents Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.Components
            Get
                ' Components uses the reference-cast pattern. HasComponents further down reads its
                ' own key instead of testing this collection, so the two can disagree if the
                ' stored values do.
                Return CType(Getter("Components"), CALNENIX.API.ProductInfo.IProductComponents)
            End Get
        End Property

        Public Overridable Property ShoppingCartTag As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.ShoppingCartTag
            Get
                Return CType(Getter("ShoppingCartTag"), String)
            End Get
            Set (Value As String)
                Setter("ShoppingCartTag", Value)
            End Set
        End Property

        Public Overridable Property AllowGroupPurchase As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.AllowGroupPurchase
            Get
                Return CType(Getter("AllowGroupPurchase"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("AllowGroupPurchase", Value)
            End Set
        End Property

        Public Overridable Property MeetingEventFormat As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingEventFormat
            Get
                Return CType(Getter("MeetingEventFormat"), String)
            End Get
            Set (Value As String)
                Setter("MeetingEventFormat", Value)
            End Set
        End Property

        Public Overridable Property MeetingLocation As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingLocation
            Get
                Return CType(Getter("MeetingLocation"), String)
            End Get
            Set (Value As String)
                Setter("MeetingLocation", Value)
            End Set
        End Property

        Public Overridable Property DisplayEmergencyContact As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.DisplayEmergencyContact
            Get
                Return CType(Getter("DisplayEmergencyContact"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("DisplayEmergencyContact", Value)
            End Set
        End Property

        Public Overridable Property DisplaySpecialNeedsControl As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.DisplaySpecialNeedsControl
            Get
                Return CType(Getter("DisplaySpecialNeedsControl"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("DisplaySpecialNeedsControl", Value)
            End Set
        End Property

        Public Overridable Property CreateSessionDetailPage As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.CreateSessionDetailPage
            Get
                Return CType(Getter("CreateSessionDetailPage"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("CreateSessionDetailPage", Value)
            End Set
        End Property

        Public Overridable Property Shippable As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.Shippable
            Get
                ' Shippable and EligibleForFreeShipping are separate keys, and setting one does
                ' not change the other.
                Return CType(Getter("Shippable"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("Shippable", Value)
            End Set
        End Property

        Public Overridable Property MeetingTimeZone As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingTimeZone
            Get
                ' MeetingTimeZone and TimeZoneId are two separate string keys, and neither is
                ' parsed into a time zone object here.
                Return CType(Getter("MeetingTimeZone"), String)
            End Get
            Set (Value As String)
                Setter("MeetingTimeZone", Value)
            End Set
        End Property

        Public Overridable Property AvailableAsDailyProduct As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.AvailableAsDailyProduct
            Get
                Return CType(Getter("AvailableAsDailyProduct"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("AvailableAsDailyProduct", Value)
            End Set
        End Property

        Public Overridable Property TimeZoneId As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.TimeZoneId
            Get
                Return CType(Getter("TimeZoneId"), String)
            End Get
            Set (Value As String)
                Setter("TimeZoneId", Value)
            End Set
        End Property

        Public Overridable Property MeetingBadgeConfigMasterId As Long Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.MeetingBadgeConfigMasterId
            Get
                ' Stored as Long. A boxed Int32 converts up without loss, while a Decimal with a
                ' fraction is rounded by the VB conversion, so 2.5 becomes 2.
                Return CType(Getter("MeetingBadgeConfigMasterId"), System.Int64)
            End Get
            Set (Value As Long)
                Setter("MeetingBadgeConfigMasterId", Value)
            End Set
        End Property

        Public Overridable Property DisplayBadgOnWebFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.DisplayBadgOnWebFlag
            Get
                ' The key, the property name and names(105) all use the spelling
                ' DisplayBadgOnWebFlag. The compiler does not check string keys, so a rename has
                ' to change all three together.
                Return CType(Getter("DisplayBadgOnWebFlag"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("DisplayBadgOnWebFlag", Value)
            End Set
        End Property

        Public Overridable Property BadgeFormat As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.BadgeFormat
            Get
                Return CType(Getter("BadgeFormat"), String)
            End Get
            Set (Value As String)
                Setter("BadgeFormat", Value)
            End Set
        End Property

        Public Overridable Property SessionRoom As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SessionRoom
            Get
                Return CType(Getter("SessionRoom"), String)
            End Get
            Set (Value As String)
                Setter("SessionRoom", Value)
            End Set
        End Property

        Public Overridable Property TwitterHashtag As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.TwitterHashtag
            Get
                ' TwitterHashtag is passed through as text, and no leading '#' is added or removed
                ' here.
                Return CType(Getter("TwitterHashtag"), String)
            End Get
            Set (Value As String)
                Setter("TwitterHashtag", Value)
            End Set
        End Property

        Public Overridable Property AvailableForDailyRatesFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.AvailableForDailyRatesFlag
            Get
                Return CType(Getter("AvailableForDailyRatesFlag"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("AvailableForDailyRatesFlag", Value)
            End Set
        End Property

        Public Overridable Property QuestionnaireTitle As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.QuestionnaireTitle
            Get
                Return CType(Getter("QuestionnaireTitle"), String)
            End Get
            Set (Value As String)
                Setter("QuestionnaireTitle", Value)
            End Set
        End Property

        Public Overridable Property IsSimpleMeeting As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.IsSimpleMeeting
            Get
                ' IsSimpleMeeting is a stored flag and is not computed from MeetingLength or from
                ' the session collections.
                Return CType(Getter("IsSimpleMeeting"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("IsSimpleMeeting", Value)
            End Set
        End Property

        Public Overridable Property RepeatedEventID As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.RepeatedEventID
            Get
                Return CType(Getter("RepeatedEventID"), String)
            End Get
            Set (Value As String)
                Setter("RepeatedEventID", Value)
            End Set
        End Property

        Public Overridable Property ProductURL As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.ProductURL
            Get
                ' ProductURL and PageUrlMask are separate keys, and no URL is built from the mask
                ' in this class.
                Return CType(Getter("ProductURL"), String)
            End Get
            Set (Value As String)
                Setter("ProductURL", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property FacilityAddress As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.FacilityAddress
            Get
                ' FacilityAddress is read-only, while FacilityName in the same meeting group is
                ' writable.
                Return CType(Getter("FacilityAddress"), String)
            End Get
        End Property

        Public Overridable Property WebDisplayRegistrantContactInfoFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.WebDisplayRegistrantContactInfoFlag
            Get
                Return CType(Getter("WebDisplayRegistrantContactInfoFlag"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("WebDisplayRegistrantContactInfoFlag", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property HasComponents As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.HasComponents
            Get
                ' A read-only flag with no Set block, so this class cannot bring it in line with
                ' Components.
                Return CType(Getter("HasComponents"), System.Boolean)
            End Get
        End Property

        Public Overridable ReadOnly Property AreIconsAvailable As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.AreIconsAvailable
            Get
                Return CType(Getter("AreIconsAvailable"), System.Boolean)
            End Get
        End Property

        Public Overridable Property CECredit As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.CECredit
            Get
                ' CECredit is a String, so credit values arrive as text, and any arithmetic on
                ' them needs an explicit conversion under Option Strict.
                Return CType(Getter("CECredit"), String)
            End Get
            Set (Value As String)
                Setter("CECredit", Value)
            End Set
        End Property

        Public Overridable Property EligibleForFreeShipping As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.EligibleForFreeShipping
            Get
                Return CType(Getter("EligibleForFreeShipping"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("EligibleForFreeShipping", Value)
            End Set
        End Property

        Public Overridable Property ShowEmployeesToNonManagersFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.ShowEmployeesToNonManagersFlag
            Get
                Return CType(Getter("ShowEmployeesToNonManagersFlag"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("ShowEmployeesToNonManagersFlag", Value)
            End Set
        End Property

        Friend _YourPriceRateCodeDescription As String = String.Empty
        ''' <summary>
        ''' Friend-field storage like the other YourPrice members. It is not filled in when
        ''' YourPriceRateCode changes.
        ''' </summary>
        Public Overridable Property YourPriceRateCodeDescription As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.YourPriceRateCodeDescription
            Get
                Return _YourPriceRateCodeDescription
            End Get
            Set (Value As String)
                _YourPriceRateCodeDescription = Value  
            End Set
        End Property

        Public Overridable Property AllowRegistrationOfOthersFlag As Boolean Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.AllowRegistrationOfOthersFlag
            Get
                Return CType(Getter("AllowRegistrationOfOthersFlag"), System.Boolean)
            End Get
            Set (Value As Boolean)
                Setter("AllowRegistrationOfOthersFlag", Value)
            End Set
        End Property

        Public Overridable Property SEOTitleContent As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SEOTitleContent
            Get
                ' The SEO properties are four independent string keys, returned without HTML or
                ' attribute encoding.
                Return CType(Getter("SEOTitleContent"), String)
            End Get
            Set (Value As String)
                Setter("SEOTitleContent", Value)
            End Set
        End Property

        Public Overridable Property SEODescriptionContent As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SEODescriptionContent
            Get
                Return CType(Getter("SEODescriptionContent"), String)
            End Get
            Set (Value As String)
                Setter("SEODescriptionContent", Value)
            End Set
        End Property

        Public Overridable Property SEOTwitterUsername As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SEOTwitterUsername
            Get
                Return CType(Getter("SEOTwitterUsername"), String)
            End Get
            Set (Value As String)
                Setter("SEOTwitterUsername", Value)
            End Set
        End Property

        Public Overridable Property SEOKeywordsContent As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.SEOKeywordsContent
            Get
                Return CType(Getter("SEOKeywordsContent"), String)
            End Get
            Set (Value As String)
                Setter("SEOKeywordsContent", Value)
            End Set
        End Property

        Public Overridable Property DefaultImageAltText As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.DefaultImageAltText
            Get
                ' DefaultImageAltText, Alt1ImageAltText and Alt2ImageAltText pair with the image
                ' file names by name only, and no fallback between them happens here.
                Return CType(Getter("DefaultImageAltText"), String)
            End Get
            Set (Value As String)
                Setter("DefaultImageAltText", Value)
            End Set
        End Property

        Public Overridable Property Alt1ImageAltText As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.Alt1ImageAltText
            Get
                Return CType(Getter("Alt1ImageAltText"), String)
            End Get
            Set (Value As String)
                Setter("Alt1ImageAltText", Value)
            End Set
        End Property

        Public Overridable Property Alt2ImageAltText As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.Alt2ImageAltText
            Get
                Return CType(Getter("Alt2ImageAltText"), String)
            End Get
            Set (Value As String)
                Setter("Alt2ImageAltText", Value)
            End Set
        End Property

        Public Overridable Property PageUrlMask As String Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.PageUrlMask
            Get
                Return CType(Getter("PageUrlMask"), String)
            End Get
            Set (Value As String)
                Setter("PageUrlMask", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property DCDPreorderAvailableDate As Date Implements CALNENIX.API.WebInfo.ICalmedorWebProductView.DCDPreorderAvailableDate
            Get
                ' The last key-based property. It matches names(130), the final slot of the array
                ' in PropertyDescriptors.
                Return CType(Getter("DCDPreorderAvailableDate"), System.DateTime)
            End Get
        End Property

#End Region '  Properties  '

        ''' <summary>
        ''' Shared, so it needs no instance. It describes the mapped type rather than this object,
        ''' and callers get a PropertyDescriptorCollection whose leading entries follow the names
        ''' array.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' An upper bound of 130 gives 131 slots, indices 0 through 130, which matches the last
            ' assignment, names(130). Adding a name means raising this bound, or the new
            ' assignment throws IndexOutOfRangeException.
            Dim names(130) As String
            ' A one-slot array for the single filter attribute that is set after the names are
            ' filled.
            Dim attributes(0) As System.Attribute
            Dim properties As System.ComponentModel.PropertyDescriptorCollection
            ' The names follow the key-based properties in declaration order. They leave out every
            ' property backed by a Friend field, every ...CodeString companion, and the
            ' collection-typed properties such as SubProducts and Components. A name's index here
            ' is its position in the sorted result.
            names(0) = "ProductId"
            names(1) = "Subsystem"
            names(2) = "ShortName"
            names(3) = "LongName"
            names(4) = "ProductTypeCode"
            names(5) = "MasterProductFlag"
            names(6) = "ProductClassCode"
            names(7) = "AvailableToOrdersFlag"
            names(8) = "AvailableDate"
            names(9) = "ExpirationDate"
            names(10) = "MembersOnlyFlag"
            names(11) = "AddToCartFlag"
            names(12) = "EcommerceFlag"
            names(13) = "EcommerceBeginDate"
            names(14) = "EcommerceEndDate"
            names(15) = "SmallImageFileName"
            names(16) = "LargeImageFileName"
            names(17) = "SpecialPromoFlag"
            names(18) = "SpecialFeatureFlag"
            names(19) = "SpecialFeatureSort"
            names(20) = "GraphicOnlyFlag"
            names(21) = "SpecialPromoSort"
            names(22) = "SpecialPromoBeginDate"
            names(23) = "SpecialPromoEndDate"
            names(24) = "SpecialFeatureBeginDate"
            names(25) = "SpecialFeatureEndDate"
            names(26) = "RequireLoginForPurchaseFlag"
            names(27) = "AllowBillmeFlag"
            names(28) = "ProductStatusCode"
            names(29) = "ProductStatusDate"
            names(30) = "OrganizationId"
            names(31) = "OrganizationUnitId"
            names(32) = "ParentProduct"
            names(33) = "ProductCode"
            names(34) = "WebLongDescription"
            names(35) = "WebShortDescription"
            names(36) = "LanguageLong"
            names(37) = "LanguageShort"
            ' Index 38 picks up right after LanguageShort. SubProducts, MeetingProducts,
            ' RelatedCustomers, IsFeatured and IsPromotional, declared between the two, are not
            ' listed.
            names(38) = "RenewableFlag"
            names(39) = "AllowBackOrdersFlag"
            names(40) = "MeetingEndDate"
            names(41) = "EnforceMtgInventoryFlag"
            names(42) = "FacilityMasterCustomerId"
            names(43) = "FacilitySubCustomerId"
            names(44) = "FacilityName"
            names(45) = "InventoryFlag"
            names(46) = "MeetingLastRegistrationDate"
            names(47) = "MeetingLength"
            names(48) = "NextInvReceiptDate"
            names(49) = "MeetingSessionTrackCode"
            names(50) = "MeetingStartDate"
            names(51) = "TotalAvailableInventory"
            names(52) = "InvUnitWeight"
            names(53) = "MeetingWaitListCapacity"
            names(54) = "MeetingWaitListRegistrations"
            names(55) = "MeetingCapacity"
            names(56) = "MeetingRegistrations"
            names(57) = "CurrencyLockCode"
            names(58) = "UserDefinedField1"
            names(59) = "UserDefinedField2"
            names(60) = "UserDefinedField3"
            names(61) = "MaximumTickets"
            names(62) = "AllowRecurringGiftFlag"
            ' PackageDiscountPercent follows AllowRecurringGiftFlag directly; the Friend-field
            ' prices YourPrice through MemberPrice, declared between them, are not listed.
            names(63) = "PackageDiscountPercent"
            names(64) = "PackageSelectionTypeCode"
            names(65) = "AverageRating"
            names(66) = "RatingCount"
            names(67) = "Alt1LargeImageFileName"
            names(68) = "Alt1SmallImageFileName"
            names(69) = "Alt2LargeImageFileName"
            names(70) = "Alt2SmallImageFileName"
            names(71) = "GroupSaleEndDate"
            names(72) = "DisplayGroupSalePriceFlag"
            names(73) = "ListComparisonPrice"
            names(74) = "MemberComparisonPrice"
            names(75) = "YourComparisonPrice"
            names(76) = "YourSaleEndDate"
            names(77) = "MemberSaleEndDate"
            names(78) = "ListSaleEndDate"
            names(79) = "MinimumGroupListComparisonPrice"
            names(80) = "MaximumGroupListComparisonPrice"
            names(81) = "MinimumGroupMemberComparisonPrice"
            names(82) = "MaximumGroupMemberComparisonPrice"
            names(83) = "WebShippingMessageCode"
            names(84) = "PreorderAvailableDate"
            names(85) = "MeetingLimitedSeatsThreshold"
            names(86) = "InventoryLimitedQuantityThreshold"
            names(87) = "InventoryWebDisplayOutOfStockFlag"
            names(88) = "SubscriptionPrintEditionFlag"
            names(89) = "SubscriptionDigitalEditionFlag"
            names(90) = "SubscriptionFrequency"
            names(91) = "InventoryIsbn"
            names(92) = "DigitalContentDeliveryIsbn"
            ' ShoppingCartTag follows DigitalContentDeliveryIsbn; Components, declared between
            ' them, is not listed.
            names(93) = "ShoppingCartTag"
            names(94) = "AllowGroupPurchase"
            names(95) = "MeetingEventFormat"
            names(96) = "MeetingLocation"
            names(97) = "DisplayEmergencyContact"
            names(98) = "DisplaySpecialNeedsControl"
            names(99) = "CreateSessionDetailPage"
            names(100) = "Shippable"
            names(101) = "MeetingTimeZone"
            names(102) = "AvailableAsDailyProduct"
            names(103) = "TimeZoneId"
            names(104) = "MeetingBadgeConfigMasterId"
            names(105) = "DisplayBadgOnWebFlag"
            names(106) = "BadgeFormat"
            names(107) = "SessionRoom"
            names(108) = "TwitterHashtag"
            names(109) = "AvailableForDailyRatesFlag"
            names(110) = "QuestionnaireTitle"
            names(111) = "IsSimpleMeeting"
            names(112) = "RepeatedEventID"
            names(113) = "ProductURL"
            names(114) = "FacilityAddress"
            names(115) = "WebDisplayRegistrantContactInfoFlag"
            names(116) = "HasComponents"
            names(117) = "AreIconsAvailable"
            names(118) = "CECredit"
            names(119) = "EligibleForFreeShipping"
            names(120) = "ShowEmployeesToNonManagersFlag"
            names(121) = "AllowRegistrationOfOthersFlag"
            names(122) = "SEOTitleContent"
            names(123) = "SEODescriptionContent"
            names(124) = "SEOTwitterUsername"
            names(125) = "SEOKeywordsContent"
            names(126) = "DefaultImageAltText"
            names(127) = "Alt1ImageAltText"
            names(128) = "Alt2ImageAltText"
            names(129) = "PageUrlMask"
            names(130) = "DCDPreorderAvailableDate"
            ' BindableAttribute(True) fills the single filter slot, so descriptors are requested
            ' only for properties that match it.
            attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Descriptors are looked up for the type that [Global].App maps
            ' ICalmedorWebProductView to, not read from this class directly. Which properties come
            ' back therefore depends on that mapping and on the attribute filter, not on the names
            ' array.
            properties = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.ICalmedorWebProductView)), attributes)
            ' Sort(names) returns a new collection with the named properties first, in array
            ' order, followed by any other descriptors in the collection's default order. A name
            ' with no matching descriptor is skipped, and the collection from GetProperties is not
            ' itself reordered.
            Return properties.Sort(names)
        End Function
    End Class
End NameSpace
'CalmedorWebProductView is an implementation of ICalmedorWebProductView
