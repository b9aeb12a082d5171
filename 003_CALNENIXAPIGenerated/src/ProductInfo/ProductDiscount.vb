' Defines a product discount business object whose values live in the keyed store of its
' BusinessObject base. Nearly every property getter calls Getter with the property's own name and
' casts the result. Every writable one calls Setter with that same name. Coded fields come in
' pairs: an ICode property plus a String companion. The companion reads the same key through
' Getter's True overload. It writes by looking the text up in the current code's List and
' assigning the resulting code object back through the ICode property. Three Friend fields hold
' state kept outside that store, and the constructors only forward a container, data row, schema
' or serialization data to the base.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo

Namespace ProductInfo

    <Serializable()>
    <System.ComponentModel.Description("Product Discount")>
    Partial Public Class ProductDiscount
        Inherits BusinessObject
        Implements IProductDiscount

        ''' <summary>
        ''' Kept outside the Getter/Setter store and exposed read-only through IsSubsystemValid;
        ''' being Friend, only code in this assembly can change it, and it starts as False until
        ''' such code sets it.
        ''' </summary>
        Friend _IsSubsystemValid As Boolean
        ''' <summary>
        ''' Backs the read-only IsMemberProductValid in the same way as _IsSubsystemValid: outside
        ''' the store, changeable only from this assembly, and False until set.
        ''' </summary>
        Friend _IsMemberProductValid As Boolean
        ''' <summary>
        ''' Initialised to an empty string so MemberProductDescription returns String.Empty rather
        ''' than Nothing before anything is assigned; because it bypasses Setter, its name is also
        ''' absent from the list ordered in PropertyDescriptors.
        ''' </summary>
        Friend _MemberProductDescription As String = String.Empty


#Region " Generated Properties "

#Region "ProductDiscounts Property Def's"
        ''' <summary>
        ''' Overrides the base member to name ProductDiscounts as the collection type this object
        ''' belongs to.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(ProductDiscounts)
            End Get
        End Property

        ''' <summary>
        ''' The getter and setter use the same key string, "ProductDiscountId"; if one were renamed
        ''' without the other, writes would land in a different store entry than reads come from,
        ''' and the same rule holds for every store-backed property here.
        ''' </summary>
        Public Overridable Property ProductDiscountId() As String Implements IProductDiscount.ProductDiscountId
            Get
                Return CType(Getter("ProductDiscountId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ProductDiscountId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationId() As String Implements IProductDiscount.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements IProductDiscount.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Store-backed under "Description", separate from MemberProductDescription, which lives in
        ''' a field instead.
        ''' </summary>
        Public Overridable Property Description() As String Implements IProductDiscount.Description
            Get
                Return CType(Getter("Description"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Description", Value)
            End Set
        End Property

        ''' <summary>
        ''' CBool turns a Nothing from Getter into False, so an unset flag reads as False rather
        ''' than failing; the other Boolean flags behave the same way.
        ''' </summary>
        Public Overridable Property ActiveFlag() As Boolean Implements IProductDiscount.ActiveFlag
            Get
                Return CBool(Getter("ActiveFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Unlike its neighbours this property is not Overridable, so a derived class cannot
        ''' replace its accessors.
        ''' </summary>
        Public Property ProductOrganizationUnitId() As String Implements IProductDiscount.ProductOrganizationUnitId
            Get
                Return CType(Getter("ProductOrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ProductOrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property ParentProduct() As String Implements IProductDiscount.ParentProduct
            Get
                Return CType(Getter("ParentProduct"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ParentProduct", Value)
            End Set
        End Property

        Public Overridable Property ProductCode() As String Implements IProductDiscount.ProductCode
            Get
                Return CType(Getter("ProductCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ProductCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Holds the code object itself; RateCodeString below is a text view over the same
        ''' "RateCode" store entry, not a separate value.
        ''' </summary>
        Public Overridable Property RateCode() As ICode Implements IProductDiscount.RateCode
            Get
                Return CType(Getter("RateCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("RateCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Reads the "RateCode" entry through the Getter overload that takes True and casts that
        ''' result to String, so it shares storage with RateCode instead of having its own key.
        ''' </summary>
        Public Property RateCodeString As String Implements IProductDiscount.RateCodeString
            Get
                Return CType(Getter("RateCode", True), String)
            End Get
            Set (value As String)
                ' The text is resolved through the current code object: its List is searched with
                ' the given value, ToCodeObject turns the match into a code object, and that is
                ' assigned to RateCode, which stores it with Setter. This requires RateCode to
                ' already hold a code object, since the lookup list is reached through it.
                Me.RateCode = Me.RateCode.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property ProductClassCode() As ICode Implements IProductDiscount.ProductClassCode
            Get
                Return CType(Getter("ProductClassCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("ProductClassCode", Value)
            End Set
        End Property
        Public Property ProductClassCodeString As String Implements IProductDiscount.ProductClassCodeString
            Get
                Return CType(Getter("ProductClassCode", True), String)
            End Get
            Set (value As String)
                ' Same lookup-and-assign pattern as RateCodeString, using the list of the
                ' ProductClassCode object currently held.
                Me.ProductClassCode = Me.ProductClassCode.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property MemberParentProduct() As String Implements IProductDiscount.MemberParentProduct
            Get
                Return CType(Getter("MemberParentProduct"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MemberParentProduct", Value)
            End Set
        End Property

        ''' <summary>
        ''' Setting this does not touch _IsMemberProductValid or _MemberProductDescription; those
        ''' change only through their Friend fields.
        ''' </summary>
        Public Overridable Property MemberProductCode() As String Implements IProductDiscount.MemberProductCode
            Get
                Return CType(Getter("MemberProductCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MemberProductCode", Value)
            End Set
        End Property

        Public Overridable Property MasterCustomerId() As String Implements IProductDiscount.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' CType converts a Nothing from Getter to 0; a stored value that cannot be converted to
        ''' Integer makes the cast throw InvalidCastException.
        ''' </summary>
        Public Overridable Property SubCustomerId() As Integer Implements IProductDiscount.SubCustomerId
            Get
                Return CType(Getter("SubCustomerId"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' A coded field paired with OrderMethodCodeString, which reads and writes the same
        ''' "OrderMethodCode" entry.
        ''' </summary>
        Public Overridable Property OrderMethodCode() As ICode Implements IProductDiscount.OrderMethodCode
            Get
                Return CType(Getter("OrderMethodCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("OrderMethodCode", Value)
            End Set
        End Property
        Public Property OrderMethodCodeString As String Implements IProductDiscount.OrderMethodCodeString
            Get
                Return CType(Getter("OrderMethodCode", True), String)
            End Get
            Set (value As String)
                ' Resolves the text against the current OrderMethodCode's list and assigns the
                ' result, so OrderMethodCode must already hold a code object.
                Me.OrderMethodCode = Me.OrderMethodCode.List(value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' A Nothing from Getter reads as 0 here and in QuantityTo, so an unset bound is
        ''' indistinguishable from an explicit zero through this getter.
        ''' </summary>
        Public Overridable Property QuantityFrom() As Long Implements IProductDiscount.QuantityFrom
            Get
                Return CType(Getter("QuantityFrom"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("QuantityFrom", Value)
            End Set
        End Property

        Public Overridable Property QuantityTo() As Long Implements IProductDiscount.QuantityTo
            Get
                Return CType(Getter("QuantityTo"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("QuantityTo", Value)
            End Set
        End Property

        ''' <summary>
        ''' A Nothing from Getter reads as Date's default value; the setter stores whatever date it
        ''' is given.
        ''' </summary>
        Public Overridable Property EffectiveBeginDate() As Date Implements IProductDiscount.EffectiveBeginDate
            Get
                Return CType(Getter("EffectiveBeginDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("EffectiveBeginDate", Value)
            End Set
        End Property

        Public Overridable Property EffectiveEndDate() As Date Implements IProductDiscount.EffectiveEndDate
            Get
                Return CType(Getter("EffectiveEndDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("EffectiveEndDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Store-backed Decimal, reading as 0 when Getter yields Nothing, as does
        ''' FlatDiscountAmount.
        ''' </summary>
        Public Overridable Property DiscountPercentage() As Decimal Implements IProductDiscount.DiscountPercentage
            Get
                Return CType(Getter("DiscountPercentage"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("DiscountPercentage", Value)
            End Set
        End Property

        Public Overridable Property ManualFlag() As Boolean Implements IProductDiscount.ManualFlag
            Get
                Return CBool(Getter("ManualFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("ManualFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Has no setter, so callers can read this value but this class offers no way to change it;
        ''' the same holds for AddedOn, ChangedBy, ChangedOn and ConcurrencyId.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IProductDiscount.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements IProductDiscount.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IProductDiscount.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements IProductDiscount.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Long read from the store, 0 when Getter yields Nothing.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IProductDiscount.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Read-only reference to whatever the store holds under "Details", cast to
        ''' IProductDiscountDetails; a Nothing in the store comes back as Nothing.
        ''' </summary>
        Public Overridable ReadOnly Property Details() As IProductDiscountDetails Implements IProductDiscount.Details
            Get
                Return CType(Getter("Details"), IProductDiscountDetails)
            End Get
        End Property

        Public Overridable Property OrderLevelFlag() As Boolean Implements IProductDiscount.OrderLevelFlag
            Get
                Return CBool(Getter("OrderLevelFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("OrderLevelFlag", Value)
            End Set
        End Property

        Public Overridable Property FlatAmountFlag() As Boolean Implements IProductDiscount.FlatAmountFlag
            Get
                Return CBool(Getter("FlatAmountFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("FlatAmountFlag", Value)
            End Set
        End Property

        Public Overridable Property FlatDiscountAmount() As Decimal Implements IProductDiscount.FlatDiscountAmount
            Get
                Return CType(Getter("FlatDiscountAmount"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("FlatDiscountAmount", Value)
            End Set
        End Property

        Public Overridable Property ManualOverrideFlag() As Boolean Implements IProductDiscount.ManualOverrideFlag
            Get
                Return CBool(Getter("ManualOverrideFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("ManualOverrideFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Spelled with the full CALNENIX.API.CustomerInfo name because that namespace is not among
        ''' the file's imports; read-only like the other related-object properties.
        ''' </summary>
        Public Overridable ReadOnly Property DiscountCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements IProductDiscount.DiscountCustomer
            Get
                Return CType(Getter("DiscountCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        ''' <summary>
        ''' Returns the Friend field, not a store entry, so Setter calls never affect it.
        ''' </summary>
        Public Overridable ReadOnly Property IsSubsystemValid() As Boolean Implements IProductDiscount.IsSubsystemValid
            Get
                Return _IsSubsystemValid
            End Get
        End Property

        ''' <summary>
        ''' Typed as ICode even though the other ...Id properties are strings, which is why it has a
        ''' String companion below.
        ''' </summary>
        Public Overridable Property MemberOrganizationUnitId() As ICode Implements IProductDiscount.MemberOrganizationUnitId
            Get
                Return CType(Getter("MemberOrganizationUnitId"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("MemberOrganizationUnitId", Value)
            End Set
        End Property
        Public Property MemberOrganizationUnitIdString As String Implements IProductDiscount.MemberOrganizationUnitIdString
            Get
                Return CType(Getter("MemberOrganizationUnitId", True), String)
            End Get
            Set (value As String)
                ' Resolved through the current MemberOrganizationUnitId's list, so that property
                ' must already hold a code object before the text is set.
                Me.MemberOrganizationUnitId = Me.MemberOrganizationUnitId.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property RateStructure() As ICode Implements IProductDiscount.RateStructure
            Get
                Return CType(Getter("RateStructure"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("RateStructure", Value)
            End Set
        End Property
            Public Property RateStructureString As String Implements IProductDiscount.RateStructureString
            Get
                Return CType(Getter("RateStructure", True), String)
            End Get
            Set (value As String)
                ' Same lookup-and-assign pattern, through the RateStructure object currently held.
                Me.RateStructure = Me.RateStructure.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable ReadOnly Property IsMemberProductValid() As Boolean Implements IProductDiscount.IsMemberProductValid
            Get
                Return _IsMemberProductValid
            End Get
        End Property

        ''' <summary>
        ''' Reads and writes _MemberProductDescription directly, so this value is not part of the
        ''' Getter/Setter store and is not ordered by PropertyDescriptors.
        ''' </summary>
        Public Overridable Property MemberProductDescription() As String Implements IProductDiscount.MemberProductDescription
            Get
                Return _MemberProductDescription
            End Get
            Set(ByVal Value As String)
                _MemberProductDescription = Value
            End Set
        End Property

        ''' <summary>
        ''' Read-only related collection taken from the store under "Orders" and cast to
        ''' IOrderDetails.
        ''' </summary>
        Public Overridable ReadOnly Property Orders() As IOrderDetails Implements IProductDiscount.Orders
            Get
                Return CType(Getter("Orders"), IOrderDetails)
            End Get
        End Property

        ''' <summary>
        ''' Store-backed; assigning a new subsystem here leaves _IsSubsystemValid unchanged.
        ''' </summary>
        Public Overridable Property Subsystem() As ICode Implements IProductDiscount.Subsystem
            Get
                Return CType(Getter("Subsystem"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("Subsystem", Value)
            End Set
        End Property
        Public Property SubsystemString As String Implements IProductDiscount.SubsystemString
            Get
                Return CType(Getter("Subsystem", True), String)
            End Get
            Set (value As String)
                ' Resolves the text through the current Subsystem object's list before assigning,
                ' so Subsystem must be non-Nothing.
                Me.Subsystem = Me.Subsystem.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property MarketCode() As String Implements IProductDiscount.MarketCode
            Get
                Return CType(Getter("MarketCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MarketCode", Value)
            End Set
        End Property

        Public Overridable Property DiscountCategoryCode() As ICode Implements IProductDiscount.DiscountCategoryCode
            Get
                Return CType(Getter("DiscountCategoryCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("DiscountCategoryCode", Value)
            End Set
        End Property
        Public Property DiscountCategoryCodeString As String Implements IProductDiscount.DiscountCategoryCodeString
            Get
                Return CType(Getter("DiscountCategoryCode", True), String)
            End Get
            Set (value As String)
                ' Same pattern again, through the DiscountCategoryCode object currently held.
                Me.DiscountCategoryCode = Me.DiscountCategoryCode.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property CustomerClassCode() As ICode Implements IProductDiscount.CustomerClassCode
            Get
                Return CType(Getter("CustomerClassCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CustomerClassCode", Value)
            End Set
        End Property
        Public Property CustomerClassCodeString As String Implements IProductDiscount.CustomerClassCodeString
            Get
                Return CType(Getter("CustomerClassCode", True), String)
            End Get
            Set (value As String)
                Me.CustomerClassCode = Me.CustomerClassCode.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property CustomerStatusCode() As ICode Implements IProductDiscount.CustomerStatusCode
            Get
                Return CType(Getter("CustomerStatusCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CustomerStatusCode", Value)
            End Set
        End Property
        Public Property CustomerStatusCodeString As String Implements IProductDiscount.CustomerStatusCodeString
            Get
                Return CType(Getter("CustomerStatusCode", True), String)
            End Get
            Set (value As String)
                ' Resolves the text through the current CustomerStatusCode's list, so that code
                ' object must already exist.
                Me.CustomerStatusCode = Me.CustomerStatusCode.List(value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Read-only product object taken from the store under "MemberProductInfo"; setting
        ''' MemberProductCode does not replace it through this class.
        ''' </summary>
        Public Overridable ReadOnly Property MemberProductInfo() As IProduct Implements IProductDiscount.MemberProductInfo
            Get
                Return CType(Getter("MemberProductInfo"), IProduct)
            End Get
        End Property

        Public Overridable Property PurchasingGroup() As String Implements IProductDiscount.PurchasingGroup
            Get
                Return CType(Getter("PurchasingGroup"), String)
            End Get
            Set(ByVal Value As String)
                Setter("PurchasingGroup", Value)
            End Set
        End Property

        Public Overridable Property PurchasingGroupBillShipCode() As ICode Implements IProductDiscount.PurchasingGroupBillShipCode
            Get
                Return CType(Getter("PurchasingGroupBillShipCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("PurchasingGroupBillShipCode", Value)
            End Set
        End Property
        Public Property PurchasingGroupBillShipCodeString As String Implements IProductDiscount.PurchasingGroupBillShipCodeString
            Get
                Return CType(Getter("PurchasingGroupBillShipCode", True), String)
            End Get
            Set (value As String)
                ' Uses the list of the PurchasingGroupBillShipCode object currently held, so that
                ' code object must already exist.
                Me.PurchasingGroupBillShipCode = Me.PurchasingGroupBillShipCode.List(value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Last of the store-backed properties, and also the last name in the PropertyDescriptors
        ''' order.
        ''' </summary>
        Public Overridable Property QuantityDiscountDisplayForOnlineCustomersFlag() As Boolean Implements IProductDiscount.QuantityDiscountDisplayForOnlineCustomersFlag
            Get
                Return CBool(Getter("QuantityDiscountDisplayForOnlineCustomersFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("QuantityDiscountDisplayForOnlineCustomersFlag", Value)
            End Set
        End Property

#End Region

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Leaves all setup to the base's parameterless constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Passes Nothing as the row, so the base receives a container but no DataRow to take
            ' values from.
            MyBase.New(Container, Nothing)

        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection,
                       ByVal Row As DataRow)
            ' Hands both the owning collection and the DataRow to the base, which supplies the
            ' values later read through Getter.
            MyBase.New(Container, Row)

        End Sub

        Public Sub New(ByVal Schema As ISchema)
            ' Builds the object from a schema alone, with no container or row.
            MyBase.New(Schema)

        End Sub

        Public Sub New(ByVal info As SerializationInfo,
                       ByVal context As StreamingContext)
            ' Forwards info and context unchanged to the base, which restores the object's state
            ' from them.
            MyBase.New(info, context)

        End Sub

#End Region

    End Class

End Namespace
