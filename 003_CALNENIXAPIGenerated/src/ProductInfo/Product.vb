' Defines the Product business object. Most of its columns live in storage inherited from
' BusinessObject: each property reads and writes a column by name through Getter and Setter and
' casts the returned Object to the declared type. Each code-typed column is paired with a String
' property whose getter asks Getter for the string form and whose setter looks the text up in the
' current code's List, then assigns the result back through the ICode property. Related
' collections and lookup objects are read-only and come from the same Getter under their own keys,
' while another group of flags, totals and lists sits in Friend fields that the class only hands
' back or stores. Every operation in the Function/Sub region raises NotImplementedException and is
' Overridable, and PropertyDescriptors fixes the order in which the bindable column properties are
' listed.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Shared
Imports System.ComponentModel
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.TranscriptInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.InventoriedProductInfo


Namespace ProductInfo

    ''' <summary>
    ''' Product object for Product value object
    ''' </summary>
    <Serializable(), _
      Description("Product")> _
    Public Class Product
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.ProductInfo.IProduct

#Region "Class Member Variables"
        ''' <summary>
        ''' Backs IsDefaultRateCodeAvailable. Like the other Friend fields in this region, it sits
        ''' outside the Getter/Setter storage and can be assigned by any type in the assembly. It
        ''' starts at its type's default, False here, and nothing in this class writes it.
        ''' </summary>
        Friend _IsDefaultRateCodeAvailable As Boolean
        ''' <summary>
        ''' Backs IsWebDefaultRateCodeAvailable, whose property has no Implements clause, so code
        ''' holding only an IProduct reference cannot read it.
        ''' </summary>
        Friend _IsWebDefaultRateCodeAvailable As Boolean
        Friend _IsDefaultRateDefined As Boolean
        Friend _IsDefaultStructureAvailable As Boolean
        ''' <summary>
        ''' Holds a ready answer for IsAvailableDateValid. AvailableDate itself is a Getter column,
        ''' and its setter only calls Setter, so changing AvailableDate does not update this flag
        ''' within this class.
        ''' </summary>
        Friend _IsAvailableDateValid As Boolean
        ''' <summary>
        ''' Returned unchanged by QualifiedDiscounts. As an object field it stays Nothing until
        ''' assigned, so callers enumerating it need a Nothing check first.
        ''' </summary>
        Friend _QualifiedDiscounts As IDiscounts
        ''' <summary>
        ''' Returned by SubProducts. SubProductsWithParent is read from Getter instead, and nothing
        ''' here keeps the two lists in step.
        ''' </summary>
        Friend _SubProducts As IProducts
        ''' <summary>
        ''' The Is…Product flags declared here and further down are independent Booleans. Nothing in
        ''' this class derives them from ProductTypeCode or checks that only one of them is set.
        ''' </summary>
        Friend _IsMTGProduct As Boolean
        Friend _IsParentProduct As Boolean
        Friend _IsXBTProduct As Boolean
        ''' <summary>
        ''' Returned by BadgeProducts. It is separate from BadgeInfo, which is read from Getter, and
        ''' from MeetingBadgeConfigMasterId, which is a column.
        ''' </summary>
        Friend _BadgeProducts As IProducts
        ''' <summary>
        ''' One of the few fields with a public setter: PurchaseProduct lets callers outside the
        ''' assembly change it too.
        ''' </summary>
        Friend _PurchaseProduct As Boolean
        Friend _IsPackageProduct As Boolean
        Friend _IsSubscriptionProduct As Boolean
        Friend _IsINVProduct As Boolean
        Friend _IsMBRProduct As Boolean
        Friend _IsMISCProduct As Boolean
        ''' <summary>
        ''' Returned by EducationExamDetails with no lookup. In contrast, Education comes from
        ''' Getter.
        ''' </summary>
        Friend _EducationExamDetails As ITranscriptExamDetails
        ''' <summary>
        ''' _RevenueDistributionGroups and _RevenueDistributionDate are plain read/write slots, and
        ''' _RevDistributionsForDate below is a third field with no setter.
        ''' </summary>
        Friend _RevenueDistributionGroups As IProductRevenueDistributions
        Friend _RevenueDistributionDate As DateTime
        ''' <summary>
        ''' The four ad fields back read-only properties, but they start differently. _AdSize starts
        ''' as String.Empty, while _AdType, _AdColorWeb and _AdPremiumPosition start as Nothing. For
        ''' example, before assignment AdSize.Length is 0, but AdType.Length raises
        ''' NullReferenceException.
        ''' </summary>
        Friend _AdType As String
        Friend _AdSize As String = String.Empty
        Friend _AdColorWeb As String
        Friend _AdPremiumPosition As String
        ''' <summary>
        ''' Backs TotalPrice and starts at 0D, so an unset total reads as a zero price rather than
        ''' as a missing one.
        ''' </summary>
        Friend _TotalPrice As Decimal
        ''' <summary>
        ''' Backs OrderPricing and stays Nothing until a caller assigns it. GetOrderPricing in this
        ''' class throws and never fills it.
        ''' </summary>
        Friend _OrderPricing As IOrderMaster
        Friend _RevDistributionsForDate As IProductRevenueDistributions
        ''' <summary>
        ''' The flags from here to _IsComponentDefined hold answers in fields only. Reading
        ''' RateCodes, Accounts, RevenueAccountPairs, Shippings, CancellationFees or Components goes
        ''' to Getter and never updates them.
        ''' </summary>
        Friend _IsRatePricingDefined As Boolean
        Friend _IsGLAccountDefined As Boolean
        Friend _IsRevAccountDefined As Boolean
        Friend _IsShippingChargeDefined As Boolean
        Friend _IsCancellationFeeDefined As Boolean
        Friend _IsComponentDefined As Boolean
        ''' <summary>
        ''' _CanCreatePrintVersion and _CanCreateDigitalVersion back read-only properties, so they
        ''' can be set only from inside the assembly.
        ''' </summary>
        Friend _CanCreatePrintVersion As Boolean
        Friend _CanCreateDigitalVersion As Boolean
        ''' <summary>
        ''' Writable from anywhere through IsRateDefinitionRequired, unlike the neighbouring
        ''' Is…Defined flags, which have getters only.
        ''' </summary>
        Friend _IsRateDefinitionRequired As Boolean
        ''' <summary>
        ''' Defaults to Date.MinValue (#1/1/0001 12:00:00 AM#) when never assigned. A caller reading
        ''' MeetingStartDate cannot tell that from a real date without checking it.
        ''' </summary>
        Friend _MeetingStartDate As Date
        Friend _IsCRTProduct As Boolean
        Friend _IsTRNProduct As Boolean
        ''' <summary>
        ''' Certification requirement details and the certification code list are held here. They
        ''' are apart from CertificationRequirements and Certification, which are read through
        ''' Getter.
        ''' </summary>
        Friend _CertificationCustomerRequirementDetails As ICertificationCustomerRequirementDetails
        Friend _CertificationCodeList As ICodeList
        ''' <summary>
        ''' Starts as String.Empty rather than Nothing, so UploadBatchId can be measured or compared
        ''' before anything assigns it.
        ''' </summary>
        Friend _UploadBatchId As String = String.Empty
        ''' <summary>
        ''' Writable through IsProductFileDeleteRequired. Neither DeleteProductFile nor
        ''' DeleteServerSideProductFile in this class reads it, since both throw first.
        ''' </summary>
        Friend _IsProductFileDeleteRequired As Boolean
        Friend _IsFNDProduct As Boolean
        Friend _IsADVProduct As Boolean
        Friend _IsLinkedToAnAdvertisingMedia As Boolean
        ''' <summary>
        ''' _TotalAdvertiser (Long) and _TotalAmount (Decimal) both start at 0.
        ''' ComputeTotalAdvertiserAndAmount in this class throws, and no member here assigns them.
        ''' </summary>
        Friend _TotalAdvertiser As Long
        Friend _TotalAmount As Decimal
        Friend _IsDCDProduct As Boolean
        ''' <summary>
        ''' Writable through IsProductBeingCopied. Setting it changes only this field and triggers
        ''' nothing else in this class.
        ''' </summary>
        Friend _IsProductBeingCopied As Boolean
        ''' <summary>
        ''' Separate from PrimarySearchGroup, which is a Getter column. Changing PrimarySearchGroup
        ''' does not refresh this name, which stays String.Empty until assigned.
        ''' </summary>
        Friend _PrimarySearchGroupName As String = String.Empty
        Friend _IsFACProduct As Boolean
        ''' <summary>
        ''' Option and food-service product lists are object fields. They start at Nothing and are
        ''' returned as they stand.
        ''' </summary>
        Friend _OptionProducts As CALNENIX.API.ProductInfo.IProducts
        Friend _FoodServiceProducts As CALNENIX.API.ProductInfo.IProducts
        Friend _IsAccountSetupRequiredForFNDProduct As Boolean
        Friend _IsWebEnabled As Boolean
        ''' <summary>
        ''' _OrganizationUnit and _Organization hold objects, while OrganizationId and
        ''' OrganizationUnitId are Getter columns. Setting an id through its property does not
        ''' replace the object held here.
        ''' </summary>
        Friend _OrganizationUnit As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit
        Friend _Organization As CALNENIX.API.ApplicationInfo.IApplicationOrganization
        ''' <summary>
        ''' Backs HasStarRartingFlag, a property outside IProduct. StarRatings and StarRatingSummary
        ''' are read from Getter and never set this flag.
        ''' </summary>
        Friend _HasStarRartingFlag As Boolean
        ''' <summary>
        ''' _TotalMultiGroupProducts starts at 0 and _LinkedToMultiGroupInfoText at String.Empty.
        ''' Both back properties that IProduct does not declare.
        ''' </summary>
        Friend _TotalMultiGroupProducts As Integer
        Friend _LinkedToMultiGroupInfoText As String = String.Empty
        ''' <summary>
        ''' Writable through IsUmbrellaProduct, so it can change without going through Setter.
        ''' </summary>
        Friend _IsUmbrellaProduct As Boolean
        ''' <summary>
        ''' Backs IsIMSRoleEnabled, which is not in IProduct. RelatedRoles is read from Getter and
        ''' does not affect it.
        ''' </summary>
        Friend _IsIMSRoleEnabled As Boolean
        Friend _IsComponentOnlyStandingProduct As Boolean
        ''' <summary>
        ''' The three QuickInfo strings have no initializer, so they are Nothing until assigned,
        ''' unlike the String.Empty fields above.
        ''' </summary>
        Friend _QuickInfoPriceRange As String
        Friend _QuickInfoAvailability As String
        Friend _QuickInfoExtendedDescription As String
        Friend _IsMBROnlineAvailable As Boolean
        ''' <summary>
        ''' Backs IsCCBillingDescription. It is not computed from the four CC…BillingDescription
        ''' columns.
        ''' </summary>
        Friend _IsCCBillingDescription As Boolean
        Friend _CanCommitMeetingCount As Boolean
        Friend _IsProductClassTextAvailable As Boolean

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Parameterless constructor. Every Friend field keeps its default, and the base class does
        ''' the remaining setup.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates a product tied to a collection but without a source row, by passing Nothing as
        ''' the row to the base two-argument constructor.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Creates a product tied to a collection over an existing DataRow. Both are handed to
        ''' BusinessObject, and the Getter keys used below are the names read against it.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Creates a product from a schema alone, with no container and no row.
        ''' </summary>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor with the signature that runtime formatters call for
        ''' ISerializable types. It forwards both arguments to the base class and does not itself
        ''' restore any Friend field declared in this class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Property Methods"

        ''' <summary>
        ''' Overrides the base property to report Products as the collection type that holds Product
        ''' instances.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(Products)
            End Get
        End Property

        ''' <summary>
        ''' Gets the Product Identifier for the Product.
        ''' </summary>
        Public Overridable Property ProductId() As Long Implements IProduct.ProductId
            Get
                ' Every column property follows this pattern: Getter returns Object and CType
                ' converts it. A Nothing value therefore reads as the type's default, for example
                ' 0 for ProductId, while a DBNull value would raise InvalidCastException in the
                ' cast.
                Return CType(Getter("ProductId"), Long)
            End Get
            Set(ByVal Value As Long)
                ' Setter stores the value under the same key that the getter reads. That string is
                ' the only link between the two, so renaming one without the other breaks the
                ' round trip.
                Setter("ProductId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets the Organization within which the Product was built and resides.
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements IProduct.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets the OrganizationUnit in which the Product was built and resides within an Organization.
        ''' </summary>
        Public Overridable Property OrganizationUnitId() As String Implements IProduct.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets the Parent Product associated with the Product.
        ''' </summary>
        Public Overridable Property ParentProduct() As String Implements IProduct.ParentProduct
            Get
                ' ParentProduct holds the parent as a String column. The resolved parent object
                ' comes from ParentProductInfo under a different key, and setting this value does
                ' not change what that key holds within this class.
                Return CType(Getter("ParentProduct"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ParentProduct", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property BadgeInfo() As CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMasters Implements IProduct.BadgeInfo
            Get
                ' Read-only, with no Setter counterpart. Me.Getter is the same inherited call as
                ' the bare Getter used by the column properties.
                Return CType(Me.Getter("BadgeInfo"), CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMasters)
            End Get
        End Property
        ''' <summary>
        ''' Gets or sets the Product Code unique reference value for the Product.
        ''' </summary>
        Public Overridable Property ProductCode() As String Implements IProduct.ProductCode
            Get
                Return CType(Getter("ProductCode"), String)
            End Get
            Set(ByVal Value As String)
                ' Stores the code exactly as given. No uniqueness or format check is made here.
                Setter("ProductCode", Value)
            End Set
        End Property

        Public Overridable Property ShortName() As String Implements IProduct.ShortName
            Get
                Return CType(Getter("ShortName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ShortName", Value)
            End Set
        End Property

        Public Overridable Property LongName() As String Implements IProduct.LongName
            Get
                Return CType(Getter("LongName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("LongName", Value)
            End Set
        End Property

        Public Overridable Property MasterProductFlag() As Boolean Implements IProduct.MasterProductFlag
            Get
                ' An unset flag and an explicit False look the same, because CType turns a Nothing
                ' stored value into False.
                Return CType(Getter("MasterProductFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("MasterProductFlag", Value)
            End Set
        End Property

        Public Overridable Property ProductTypeCode() As ICode Implements IProduct.ProductTypeCode
            Get
                ' Carries the ICode object itself. Its string partner below reads a different form
                ' of the same "ProductTypeCode" key.
                Return CType(Me.Getter("ProductTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("ProductTypeCode", Value)
            End Set
        End Property

        Public Property ProductTypeCodeString() As String Implements CALNENIX.API.ProductInfo.IProduct.ProductTypeCodeString
            Get
                ' Getter's second argument, True, asks for the string form of the ProductTypeCode
                ' entry instead of the ICode object, and the result is cast to String. This reads
                ' Getter directly and bypasses the Overridable ProductTypeCode property, so an
                ' override of that property does not change what this getter returns.
                Return CType(Me.Getter("ProductTypeCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Setting by text goes through the current code object. It reads
                ' ProductTypeCode.List, finds Value with Item, converts the entry with
                ' ToCodeObject and assigns it through the ProductTypeCode setter, which calls
                ' Setter. ProductTypeCode must already be non-Nothing, or reading .List raises
                ' NullReferenceException.
                Me.ProductTypeCode = Me.ProductTypeCode.List.Item(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property PricingMethodCode() As ICode Implements IProduct.PricingMethodCode
            Get
                Return CType(Me.Getter("PricingMethodCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("PricingMethodCode", Value)
            End Set
        End Property

        Public Property PricingMethodCodeString() As String Implements CALNENIX.API.ProductInfo.IProduct.PricingMethodCodeString
            Get
                ' Same string-form read as ProductTypeCodeString, applied to the
                ' "PricingMethodCode" key.
                Return CType(Me.Getter("PricingMethodCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Same lookup-and-assign path as ProductTypeCodeString. The list searched is
                ' whatever List the current PricingMethodCode object exposes, not a list chosen
                ' here.
                Me.PricingMethodCode = Me.PricingMethodCode.List.Item(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property PackageDiscountPct() As Decimal Implements IProduct.PackageDiscountPct
            Get
                ' A Nothing stored value reads as 0D. Neither getter nor setter checks the range,
                ' so negative values or values above 100 are stored and returned as given.
                Return CType(Getter("PackageDiscountPct"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("PackageDiscountPct", Value)
            End Set
        End Property

        Public Overridable Property ProductClassCode() As ICode Implements IProduct.ProductClassCode
            Get
                Return CType(Me.Getter("ProductClassCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("ProductClassCode", Value)
            End Set
        End Property

        Public Property ProductClassCodeString() As String Implements CALNENIX.API.ProductInfo.IProduct.ProductClassCodeString
            Get
                Return CType(Me.Getter("ProductClassCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' A text that List.Item or ToCodeObject cannot resolve behaves as those members
                ' define. Nothing here catches the failure or keeps the old code.
                Me.ProductClassCode = Me.ProductClassCode.List.Item(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property ProductStatusCode() As ICode Implements IProduct.ProductStatusCode
            Get
                Return CType(Me.Getter("ProductStatusCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("ProductStatusCode", Value)
            End Set
        End Property

        Public Property ProductStatusCodeString() As String Implements CALNENIX.API.ProductInfo.IProduct.ProductStatusCodeString
            Get
                Return CType(Me.Getter("ProductStatusCode", True), String)
            End Get
            Set(ByVal Value As String)
                Me.ProductStatusCode = Me.ProductStatusCode.List.Item(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property ProductStatusDate() As Date Implements IProduct.ProductStatusDate
            Get
                ' An unset status date converts to #1/1/0001 12:00:00 AM# rather than to Nothing.
                Return CType(Getter("ProductStatusDate"), Date)
            End Get
            Set(ByVal Value As Date)
                ' Written independently of ProductStatusCode. Changing the status code through its
                ' setter does not stamp this date.
                Setter("ProductStatusDate", Value)
            End Set
        End Property

        Public Overridable Property UnitOfMeasureCode() As ICode Implements IProduct.UnitOfMeasureCode
            Get
                Return CType(Me.Getter("UnitOfMeasureCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("UnitOfMeasureCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Has no Implements clause, so it is reachable on Product but not through IProduct.
        ''' Otherwise it follows the same read and lookup path as the other code-string properties.
        ''' </summary>
        Public Property UnitOfMeasureCodeString() As String
            Get
                Return CType(Me.Getter("UnitOfMeasureCode", True), String)
            End Get
            Set(ByVal Value As String)
                Me.UnitOfMeasureCode = Me.UnitOfMeasureCode.List.Item(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property QuantityPerUnit() As Integer Implements IProduct.QuantityPerUnit
            Get
                ' An Integer column with no bounds check, so zero or negative quantities are
                ' stored as given.
                Return CType(Getter("QuantityPerUnit"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("QuantityPerUnit", Value)
            End Set
        End Property

        Public Overridable Property AvailableToOrdersFlag() As Boolean Implements IProduct.AvailableToOrdersFlag
            Get
                Return CType(Getter("AvailableToOrdersFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("AvailableToOrdersFlag", Value)
            End Set
        End Property

        Public Overridable Property AvailableDate() As Date Implements IProduct.AvailableDate
            Get
                ' AvailableDate and ExpirationDate are stored separately. Neither setter checks
                ' that one falls before the other, and IsAvailableDateValid is not recomputed from
                ' them here.
                Return CType(Getter("AvailableDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("AvailableDate", Value)
            End Set
        End Property

        Public Overridable Property ExpirationDate() As Date Implements IProduct.ExpirationDate
            Get
                Return CType(Getter("ExpirationDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("ExpirationDate", Value)
            End Set
        End Property

        Public Overridable Property RenewableFlag() As Boolean Implements IProduct.RenewableFlag
            Get
                Return CType(Getter("RenewableFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("RenewableFlag", Value)
            End Set
        End Property

        Public Overridable Property ReturnableFlag() As Boolean Implements IProduct.ReturnableFlag
            Get
                Return CType(Getter("ReturnableFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ReturnableFlag", Value)
            End Set
        End Property

        Public Overridable Property StandingOrderBackissFlag() As Boolean Implements IProduct.StandingOrderBackissFlag
            Get
                Return CType(Getter("StandingOrderBackissFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("StandingOrderBackissFlag", Value)
            End Set
        End Property

        Public Overridable Property LastSoldDate() As Date Implements IProduct.LastSoldDate
            Get
                Return CType(Getter("LastSoldDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("LastSoldDate", Value)
            End Set
        End Property

        Public Overridable Property CumSoldQuantity() As Long Implements IProduct.CumSoldQuantity
            Get
                ' CumSoldQuantity and YtdSoldQuantity are separate Long columns. Nothing here
                ' keeps the year-to-date figure at or below the cumulative one.
                Return CType(Getter("CumSoldQuantity"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("CumSoldQuantity", Value)
            End Set
        End Property

        Public Overridable Property YtdSoldQuantity() As Long Implements IProduct.YtdSoldQuantity
            Get
                Return CType(Getter("YtdSoldQuantity"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("YtdSoldQuantity", Value)
            End Set
        End Property

        Public Overridable Property DescriptionTextId() As Long Implements IProduct.DescriptionTextId
            Get
                Return CType(Getter("DescriptionTextId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("DescriptionTextId", Value)
            End Set
        End Property

        Public Overridable Property CampaignExclusiveFlag() As Boolean Implements IProduct.CampaignExclusiveFlag
            Get
                ' The three exclusive flags are independent columns. No code here makes them
                ' mutually exclusive or ties them to the Campaign, Fund or Appeal codes.
                Return CType(Getter("CampaignExclusiveFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("CampaignExclusiveFlag", Value)
            End Set
        End Property

        Public Overridable Property FundExclusiveFlag() As Boolean Implements IProduct.FundExclusiveFlag
            Get
                Return CType(Getter("FundExclusiveFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("FundExclusiveFlag", Value)
            End Set
        End Property

        Public Overridable Property AppealExclusiveFlag() As Boolean Implements IProduct.AppealExclusiveFlag
            Get
                Return CType(Getter("AppealExclusiveFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("AppealExclusiveFlag", Value)
            End Set
        End Property

        Public Overridable Property ValidFlag() As Boolean Implements IProduct.ValidFlag
            Get
                Return CType(Getter("ValidFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ValidFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters only, so callers
        ''' cannot change them through this class, yet all five are still named in
        ''' PropertyDescriptors.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IProduct.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements IProduct.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IProduct.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements IProduct.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IProduct.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        Public Overridable Property ProductUrl() As String Implements IProduct.ProductUrl
            Get
                Return CType(Getter("ProductUrl"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ProductUrl", Value)
            End Set
        End Property

        Public Overridable Property CreateTransactionFlag() As Boolean Implements IProduct.CreateTransactionFlag
            Get
                Return CType(Getter("CreateTransactionFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("CreateTransactionFlag", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property CertificationCustomerCertifications() As ICertificationCustomerCertifications Implements IProduct.CertificationCustomerCertifications
            Get
                ' Each relationship property here is read-only and returns what Getter holds under
                ' the property's own name, cast to the interface type. A Nothing value comes back
                ' as Nothing, and an object of an unrelated type raises InvalidCastException.
                Return CType(Me.Getter("CertificationCustomerCertifications"), ICertificationCustomerCertifications)
            End Get
        End Property

        Public Overridable ReadOnly Property FacilityProductFacilities() As CALNENIX.API.FacilityInfo.IFacilityProductFacilities Implements IProduct.FacilityProductFacilities
            Get
                Return CType(Me.Getter("FacilityProductFacilities"), CALNENIX.API.FacilityInfo.IFacilityProductFacilities)
            End Get
        End Property

        Public Overridable ReadOnly Property FacilityProductOptions() As CALNENIX.API.FacilityInfo.IFacilityProductOptions Implements IProduct.FacilityProductOptions
            Get
                Return CType(Me.Getter("FacilityProductOptions"), CALNENIX.API.FacilityInfo.IFacilityProductOptions)
            End Get
        End Property

        Public Overridable ReadOnly Property FundRaisingCredits() As CALNENIX.API.FundRaisingInfo.IFundRaisingCredits Implements IProduct.FundRaisingCredits
            Get
                Return CType(Me.Getter("FundRaisingCredits"), CALNENIX.API.FundRaisingInfo.IFundRaisingCredits)
            End Get
        End Property

        Public Overridable ReadOnly Property InventoryProduct() As CALNENIX.API.InventoriedProductInfo.IInventoryProduct Implements IProduct.InventoryProduct
            Get
                Return CType(Me.Getter("InventoryProduct"), CALNENIX.API.InventoriedProductInfo.IInventoryProduct)
            End Get
        End Property

        Public Overridable ReadOnly Property MembershipProduct() As CALNENIX.API.MembershipInfo.IMembershipProduct Implements IProduct.MembershipProduct
            Get
                Return CType(Me.Getter("MembershipProduct"), CALNENIX.API.MembershipInfo.IMembershipProduct)
            End Get
        End Property

        Public Overridable ReadOnly Property MeetingProduct() As CALNENIX.API.MeetingInfo.IMeetingProduct Implements IProduct.MeetingProduct
            Get
                Return CType(Me.Getter("MeetingProduct"), CALNENIX.API.MeetingInfo.IMeetingProduct)
            End Get
        End Property

        Public Overridable ReadOnly Property Accounts() As CALNENIX.API.ProductInfo.IProductAccounts Implements IProduct.Accounts
            Get
                Return CType(Me.Getter("Accounts"), CALNENIX.API.ProductInfo.IProductAccounts)
            End Get
        End Property

        Public Overridable ReadOnly Property Categories() As CALNENIX.API.ProductInfo.IProductCategories Implements IProduct.Categories
            Get
                Return CType(Me.Getter("Categories"), CALNENIX.API.ProductInfo.IProductCategories)
            End Get
        End Property

        Public Overridable ReadOnly Property Components() As CALNENIX.API.ProductInfo.IProductComponents Implements IProduct.Components
            Get
                Return CType(Me.Getter("Components"), CALNENIX.API.ProductInfo.IProductComponents)
            End Get
        End Property

        Public Overridable ReadOnly Property Education() As CALNENIX.API.ProductInfo.IProductEducation Implements IProduct.Education
            Get
                Return CType(Me.Getter("Education"), CALNENIX.API.ProductInfo.IProductEducation)
            End Get
        End Property

        Public Overridable ReadOnly Property Files() As CALNENIX.API.ProductInfo.IProductFiles Implements IProduct.Files
            Get
                Return CType(Me.Getter("Files"), CALNENIX.API.ProductInfo.IProductFiles)
            End Get
        End Property

        Public Overridable ReadOnly Property Keywords() As CALNENIX.API.ProductInfo.IProductKeywords Implements IProduct.Keywords
            Get
                Return CType(Me.Getter("Keywords"), CALNENIX.API.ProductInfo.IProductKeywords)
            End Get
        End Property

        Public Overridable ReadOnly Property PaymentSchedules() As CALNENIX.API.ProductInfo.IProductPaymentSchedules Implements IProduct.PaymentSchedules
            Get
                Return CType(Me.Getter("PaymentSchedules"), CALNENIX.API.ProductInfo.IProductPaymentSchedules)
            End Get
        End Property

        Public Overridable ReadOnly Property PricingList() As CALNENIX.API.ProductInfo.IProductPricingList Implements IProduct.PricingList
            Get
                ' Exposes pricing data only. GetCustomerPrice, GetDefaultPrice, GetMemberPrice and
                ' GetOrderPricing in this class throw instead of reading this list.
                Return CType(Me.Getter("PricingList"), CALNENIX.API.ProductInfo.IProductPricingList)
            End Get
        End Property

        Public Overridable ReadOnly Property QuickPicks() As CALNENIX.API.ProductInfo.IProductQuickPicks Implements IProduct.QuickPicks
            Get
                Return CType(Me.Getter("QuickPicks"), CALNENIX.API.ProductInfo.IProductQuickPicks)
            End Get
        End Property

        Public Overridable ReadOnly Property RateCodes() As CALNENIX.API.ProductInfo.IProductRateCodes Implements IProduct.RateCodes
            Get
                ' Reading RateCodes does not touch _IsDefaultRateCodeAvailable,
                ' _IsDefaultRateDefined or _IsRatePricingDefined, which are held separately.
                Return CType(Me.Getter("RateCodes"), CALNENIX.API.ProductInfo.IProductRateCodes)
            End Get
        End Property

        Public Overridable ReadOnly Property RelatedCustomers() As CALNENIX.API.ProductInfo.IProductRelatedCustomers Implements IProduct.RelatedCustomers
            Get
                Return CType(Me.Getter("RelatedCustomers"), CALNENIX.API.ProductInfo.IProductRelatedCustomers)
            End Get
        End Property

        Public Overridable ReadOnly Property Relations() As CALNENIX.API.ProductInfo.IProductRelations Implements IProduct.Relations
            Get
                Return CType(Me.Getter("Relations"), CALNENIX.API.ProductInfo.IProductRelations)
            End Get
        End Property

        Public Overridable ReadOnly Property Shippings() As CALNENIX.API.ProductInfo.IProductShippings Implements IProduct.Shippings
            Get
                Return CType(Me.Getter("Shippings"), CALNENIX.API.ProductInfo.IProductShippings)
            End Get
        End Property

        Public Overridable ReadOnly Property CancellationFees() As CALNENIX.API.ProductInfo.IProductCancelFees Implements IProduct.CancellationFees
            Get
                Return CType(Me.Getter("CancellationFees"), CALNENIX.API.ProductInfo.IProductCancelFees)
            End Get
        End Property

        Public Overridable ReadOnly Property TextList() As CALNENIX.API.ProductInfo.IProductTextList Implements IProduct.TextList
            Get
                ' TextList shares the IProductTextList type with RelatedTextList,
                ' WebShortTextList, WebLongTextList, ProductDescriptionTextList and
                ' WebThankYouTextList, but each one has its own Getter key, so they can hold
                ' different lists.
                Return CType(Me.Getter("TextList"), CALNENIX.API.ProductInfo.IProductTextList)
            End Get
        End Property

        Public Overridable ReadOnly Property WebControl() As CALNENIX.API.ProductInfo.IProductWebControl Implements IProduct.WebControl
            Get
                Return CType(Me.Getter("WebControl"), CALNENIX.API.ProductInfo.IProductWebControl)
            End Get
        End Property

        Public Overridable ReadOnly Property SubscriptionProduct() As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct Implements IProduct.SubscriptionProduct
            Get
                Return CType(Me.Getter("SubscriptionProduct"), CALNENIX.API.SubscriptionInfo.ISubscriptionProduct)
            End Get
        End Property

        Public Overridable ReadOnly Property TranscriptPrograms() As ITranscriptPrograms Implements IProduct.TranscriptPrograms
            Get
                Return CType(Me.Getter("TranscriptPrograms"), ITranscriptPrograms)
            End Get
        End Property

        Public Overridable ReadOnly Property ExhibitionProduct() As CALNENIX.API.ExhibitionInfo.IExhibitionProduct Implements IProduct.ExhibitionProduct
            Get
                Return CType(Me.Getter("ExhibitionProduct"), CALNENIX.API.ExhibitionInfo.IExhibitionProduct)
            End Get
        End Property

        Public Overridable Property MembersOnlyFlag() As Boolean Implements IProduct.MembersOnlyFlag
            Get
                Return CType(Getter("MembersOnlyFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("MembersOnlyFlag", Value)
            End Set
        End Property

        Public Overridable Property DirectPriceUpdateFlag() As Boolean Implements IProduct.DirectPriceUpdateFlag
            Get
                Return CType(Getter("DirectPriceUpdateFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("DirectPriceUpdateFlag", Value)
            End Set
        End Property

#Region "Code Conversion for PackageSelectionTypeCode"

        Public Overridable Property PackageSelectionTypeCode() As ICode Implements IProduct.PackageSelectionTypeCode
            Get
                Return CType(Me.Getter("PackageSelectionTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("PackageSelectionTypeCode", Value)
            End Set
        End Property

        Public Property PackageSelectionTypeCodeString() As String Implements CALNENIX.API.ProductInfo.IProduct.PackageSelectionTypeCodeString
            Get
                Return CType(Me.Getter("PackageSelectionTypeCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Same lookup path as the other code-string setters. PackageSelectionTypeCode must
                ' hold a code object before a text can be assigned.
                Me.PackageSelectionTypeCode = Me.PackageSelectionTypeCode.List.Item(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Sits inside the PackageSelectionTypeCode region but is an ordinary Boolean column. The
        ''' code conversion above does not read or write it.
        ''' </summary>
        Public Overridable Property EligibleForCommissionFlag() As Boolean Implements IProduct.EligibleForCommissionFlag
            Get
                Return CType(Getter("EligibleForCommissionFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("EligibleForCommissionFlag", Value)
            End Set
        End Property

#End Region

#Region "Code Conversion for SegmentRuleCode"

        Public Overridable Property SegmentRuleCode() As ICode Implements IProduct.SegmentRuleCode
            Get
                Return CType(Me.Getter("SegmentRuleCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("SegmentRuleCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Like UnitOfMeasureCodeString, this has no Implements clause, so only code typed as
        ''' Product can use it.
        ''' </summary>
        Public Property SegmentRuleCodeString() As String
            Get
                Return CType(Me.Getter("SegmentRuleCode", True), String)
            End Get
            Set(ByVal Value As String)
                Me.SegmentRuleCode = Me.SegmentRuleCode.List.Item(Value).ToCodeObject
            End Set
        End Property

#End Region

        Public Overridable Property SegmentQualifier1() As String Implements IProduct.SegmentQualifier1
            Get
                ' SegmentQualifier1 and SegmentQualifier2 are free-text columns stored as given.
                ' Nothing here checks them against SegmentRuleCode.
                Return CType(Getter("SegmentQualifier1"), String)
            End Get
            Set(ByVal Value As String)
                Setter("SegmentQualifier1", Value)
            End Set
        End Property

        Public Overridable Property SegmentQualifier2() As String Implements IProduct.SegmentQualifier2
            Get
                Return CType(Getter("SegmentQualifier2"), String)
            End Get
            Set(ByVal Value As String)
                Setter("SegmentQualifier2", Value)
            End Set
        End Property

        Public Overridable Property SegmentControlFlag() As Boolean Implements IProduct.SegmentControlFlag
            Get
                Return CType(Getter("SegmentControlFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("SegmentControlFlag", Value)
            End Set
        End Property


        Public Overridable ReadOnly Property AdvertisingMediaList() As CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList Implements IProduct.AdvertisingMediaList
            Get
                Return CType(Me.Getter("AdvertisingMediaList"), CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList)
            End Get
        End Property


        Public Overridable ReadOnly Property AdvertisingProduct() As CALNENIX.API.AdvertisingInfo.IAdvertisingProduct Implements IProduct.AdvertisingProduct
            Get
                Return CType(Me.Getter("AdvertisingProduct"), CALNENIX.API.AdvertisingInfo.IAdvertisingProduct)
            End Get
        End Property

        Public Overridable ReadOnly Property ApplicationEventProducts() As CALNENIX.API.ApplicationInfo.IApplicationEventProducts Implements IProduct.ApplicationEventProducts
            Get
                Return CType(Me.Getter("ApplicationEventProducts"), CALNENIX.API.ApplicationInfo.IApplicationEventProducts)
            End Get
        End Property


        Public Overridable ReadOnly Property HotelBlockingMasters() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingMasters Implements IProduct.HotelBlockingMasters
            Get
                Return CType(Me.Getter("HotelBlockingMasters"), CALNENIX.API.MiscellaneousInfo.IHotelBlockingMasters)
            End Get
        End Property

        Public Overridable ReadOnly Property MeetingProductLocations() As CALNENIX.API.MeetingInfo.IMeetingProductLocations Implements IProduct.MeetingProductLocations
            Get
                Return CType(Me.Getter("MeetingProductLocations"), CALNENIX.API.MeetingInfo.IMeetingProductLocations)
            End Get
        End Property

        Public Overridable ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign Implements IProduct.CampaignInfo
            Get
                ' CampaignInfo, FundInfo and AppealInfo are read under their own keys, which are
                ' distinct from the "Campaign", "Fund" and "Appeal" keys used by the code
                ' properties further down.
                Return CType(Me.Getter("CampaignInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
            End Get
        End Property

        Public Overridable ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund Implements IProduct.FundInfo
            Get
                Return CType(Me.Getter("FundInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
            End Get
        End Property

        Public Overridable ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal Implements IProduct.AppealInfo
            Get
                Return CType(Me.Getter("AppealInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)
            End Get
        End Property

        Public Overridable ReadOnly Property CourseInfo() As ITranscriptCourse Implements IProduct.CourseInfo
            Get
                Return CType(Me.Getter("CourseInfo"), ITranscriptCourse)
            End Get
        End Property

        ''' <summary>
        ''' Returns the Certification associated with this Product.
        ''' </summary>
        ''' <remarks>For Certification Type of Products only.</remarks>
        Public Overridable ReadOnly Property Certification() As CALNENIX.API.CertificationInfo.ICertification Implements IProduct.Certification
            Get
                Return CType(Me.Getter("Certification"), CALNENIX.API.CertificationInfo.ICertification)
            End Get
        End Property

        ''' <summary>
        ''' Returns a list of Certification Customer Requirements related to this Product.
        ''' </summary>
        ''' <remarks>For Certification Type of Products only.</remarks>
        Public Overridable ReadOnly Property CertificationRequirements() As CALNENIX.API.CertificationInfo.ICertificationRequirements Implements IProduct.CertificationRequirements
            Get
                Return CType(Me.Getter("CertificationRequirements"), CALNENIX.API.CertificationInfo.ICertificationRequirements)
            End Get
        End Property


        ''' <summary>
        ''' Verify whether the Default Rate Code is Available
        ''' </summary>
        Public Overridable ReadOnly Property IsDefaultRateCodeAvailable() As Boolean Implements IProduct.IsDefaultRateCodeAvailable
            Get
                ' Returns the field without computing anything, so the answer is only as current
                ' as the last assignment to _IsDefaultRateCodeAvailable.
                Return _IsDefaultRateCodeAvailable
            End Get
        End Property

        ''' <summary>
        ''' Verify whether the Default Web Rate Code is Available
        ''' </summary>
        Public Overridable ReadOnly Property IsWebDefaultRateCodeAvailable() As Boolean
            Get
                Return _IsWebDefaultRateCodeAvailable
            End Get
        End Property
        Public Overridable Property SegmentDescription() As String Implements IProduct.SegmentDescription
            Get
                ' SegmentDescription is a writable column and is named in PropertyDescriptors,
                ' unlike the read-only relationship properties around it.
                Return CType(Me.Getter("SegmentDescription"), String)
            End Get
            Set(ByVal Value As String)
                Me.Setter("SegmentDescription", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property ExhibhitionBooths() As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths Implements CALNENIX.API.ProductInfo.IProduct.ExhibhitionBooths
            Get
                ' ExhibhitionBooths, Booths and BoothsWithBoothNumber all return
                ' IExhibitionProductBooths, but they use three different Getter keys. Each key
                ' matches its property name character for character.
                Return CType(Me.Getter("ExhibhitionBooths"), CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
            End Get
        End Property

        Public Overridable ReadOnly Property GLSubsystemAccountDefaults() As CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault Implements CALNENIX.API.ProductInfo.IProduct.GLSubsystemAccountDefaults
            Get
                Return CType(Me.Getter("GLSubsystemAccountDefaults"), CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault)
            End Get
        End Property

        Public Overridable ReadOnly Property IsDefaultRateDefined() As Boolean Implements IProduct.IsDefaultRateDefined
            Get
                Return _IsDefaultRateDefined
            End Get
        End Property

        Public Overridable ReadOnly Property IsDefaultStructureAvailable() As Boolean Implements IProduct.IsDefaultStructureAvailable
            Get
                Return _IsDefaultStructureAvailable
            End Get
        End Property

        Public Overridable ReadOnly Property SubsystemRateDefaults() As IRateStructureDefaultRates Implements IProduct.SubsystemRateDefaults
            Get
                ' Read under its own key. It is not consulted when IsDefaultStructureAvailable or
                ' IsDefaultRateDefined is returned, since those come from fields.
                Return CType(Me.Getter("SubsystemRateDefaults"), IRateStructureDefaultRates)
            End Get
        End Property


        Public Overridable ReadOnly Property ARAccountPairs() As CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs Implements IProduct.ARAccountPairs
            Get
                Return CType(Me.Getter("ARAccountPairs"), CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs)
            End Get
        End Property


        Public Overridable ReadOnly Property Orders() As IOrderDetails Implements IProduct.Orders
            Get
                ' Returns the order detail list stored under "Orders", cast to IOrderDetails. The
                ' property has no setter, so the list cannot be replaced from outside.
                Return CType(Me.Getter("Orders"), IOrderDetails)
            End Get
        End Property

        Public Overridable ReadOnly Property RevenueDistributions() As IProductRevenueDistributions Implements IProduct.RevenueDistributions
            Get
                Return CType(Me.Getter("RevenueDistributions"), IProductRevenueDistributions)
            End Get
        End Property

        Public Overridable ReadOnly Property IsAvailableDateValid() As Boolean Implements IProduct.IsAvailableDateValid
            Get
                Return _IsAvailableDateValid
            End Get
        End Property


        Public Overridable ReadOnly Property RevenueAccountPairs() As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs Implements IProduct.RevenueAccountPairs
            Get
                Return CType(Me.Getter("RevenueAccountPairs"), CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs)
            End Get
        End Property

        Public Overridable ReadOnly Property Coupons() As IProductCoupons Implements IProduct.Coupons
            Get
                Return CType(Me.Getter("Coupons"), IProductCoupons)
            End Get
        End Property

        Public Overridable ReadOnly Property CouponsReferencingProduct() As IOrderCouponViewList Implements IProduct.CouponsReferencingProduct
            Get
                Return CType(Me.Getter("CouponsReferencingProduct"), IOrderCouponViewList)
            End Get
        End Property

        Public Overridable ReadOnly Property QualifiedDiscounts() As IDiscounts Implements IProduct.QualifiedDiscounts
            Get
                Return _QualifiedDiscounts
            End Get
        End Property


        Public Overridable ReadOnly Property MemberGroup() As CALNENIX.API.MembershipInfo.IMembershipGroup Implements IProduct.MemberGroup
            Get
                Return CType(Me.Getter("MemberGroup"), CALNENIX.API.MembershipInfo.IMembershipGroup)
            End Get
        End Property

        Public Overridable ReadOnly Property SubProducts() As IProducts Implements IProduct.SubProducts
            Get
                Return _SubProducts
            End Get
        End Property

        Public Overridable ReadOnly Property ParentProductInfo() As IProduct Implements IProduct.ParentProductInfo
            Get
                ' Resolves nothing from the ParentProduct string itself. It returns whatever is
                ' stored under its own key, cast to IProduct.
                Return CType(Me.Getter("ParentProductInfo"), IProduct)
            End Get
        End Property

        Public Overridable ReadOnly Property LinkedCoupons() As IOrderCouponViewList Implements IProduct.LinkedCoupons
            Get
                Return CType(Me.Getter("LinkedCoupons"), IOrderCouponViewList)
            End Get
        End Property

        Public Overridable ReadOnly Property IsMTGProduct() As Boolean Implements IProduct.IsMTGProduct
            Get
                Return _IsMTGProduct
            End Get
        End Property

        Public Overridable ReadOnly Property IsParentProduct() As Boolean Implements IProduct.IsParentProduct
            Get
                Return _IsParentProduct
            End Get
        End Property


        Public Overridable ReadOnly Property SubProductsWithParent() As IProducts Implements IProduct.SubProductsWithParent
            Get
                ' Distinct from SubProducts, which returns _SubProducts. This list comes from
                ' Getter under the "SubProductsWithParent" key.
                Return CType(Me.Getter("SubProductsWithParent"), IProducts)
            End Get
        End Property


        Public Overridable ReadOnly Property IsXBTProduct() As Boolean Implements IProduct.IsXBTProduct
            Get
                Return _IsXBTProduct
            End Get
        End Property

        Public Overridable Property Subsystem() As ICode Implements CALNENIX.API.ProductInfo.IProduct.Subsystem
            Get
                Return CType(Me.Getter("Subsystem"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("Subsystem", Value)
            End Set
        End Property

        Public Property SubsystemString() As String Implements CALNENIX.API.ProductInfo.IProduct.SubsystemString
            Get
                Return CType(Me.Getter("Subsystem", True), String)
            End Get
            Set(ByVal Value As String)
                ' Same lookup path through Subsystem.List. Subsystem must already be set, or the
                ' setter raises NullReferenceException.
                Me.Subsystem = Me.Subsystem.List.Item(Value).ToCodeObject
            End Set
        End Property

        Public Overridable ReadOnly Property BadgeProducts() As IProducts Implements IProduct.BadgeProducts
            Get
                Return _BadgeProducts
            End Get
        End Property


        Public Overridable Property PurchaseProduct() As Boolean Implements IProduct.PurchaseProduct
            Get
                Return _PurchaseProduct
            End Get
            Set(ByVal Value As Boolean)
                ' Writes only the field and does not call Setter, so this value stays outside the
                ' row-backed storage and is absent from PropertyDescriptors' ordered list.
                _PurchaseProduct = Value
            End Set
        End Property

        Public Overridable Property ProductSubLine() As String Implements IProduct.ProductSubLine
            Get
                Return CType(Me.Getter("ProductSubLine"), String)
            End Get
            Set(ByVal Value As String)
                Me.Setter("ProductSubLine", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property IsPackageProduct() As Boolean Implements IProduct.IsPackageProduct
            Get
                Return _IsPackageProduct
            End Get
        End Property

        Public Overridable ReadOnly Property IsSubscriptionProduct() As Boolean Implements IProduct.IsSubscriptionProduct
            Get
                Return _IsSubscriptionProduct
            End Get
        End Property

        Public Overridable ReadOnly Property IsINVProduct() As Boolean Implements IProduct.IsINVProduct
            Get
                Return _IsINVProduct
            End Get
        End Property

        Public Overridable ReadOnly Property IsMBRProduct() As Boolean Implements IProduct.IsMBRProduct
            Get
                Return _IsMBRProduct
            End Get
        End Property

        Public Overridable ReadOnly Property IsMISCProduct() As Boolean Implements IProduct.IsMISCProduct
            Get
                Return _IsMISCProduct
            End Get
        End Property

#Region "Appeal, Campaign and Fund codes"

        Public Overridable Property Appeal() As ICode Implements IProduct.Appeal
            Get
                ' Appeal, Campaign and Fund are each an ICode column paired with a String
                ' property, and both sides of each pair share one Getter key.
                Return CType(Me.Getter("Appeal"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("Appeal", Value)
            End Set
        End Property

        Public Property AppealString() As String Implements CALNENIX.API.ProductInfo.IProduct.AppealString
            Get
                Return CType(Me.Getter("Appeal", True), String)
            End Get
            Set(ByVal Value As String)
                Me.Appeal = Me.Appeal.List.Item(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property Campaign() As ICode Implements IProduct.Campaign
            Get
                Return CType(Me.Getter("Campaign"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("Campaign", Value)
            End Set
        End Property

        Public Property CampaignString() As String Implements CALNENIX.API.ProductInfo.IProduct.CampaignString
            Get
                Return CType(Me.Getter("Campaign", True), String)
            End Get
            Set(ByVal Value As String)
                ' Setting CampaignString, for example, reads Campaign, then
                ' Campaign.List.Item(Value), then ToCodeObject, and writes that result back
                ' through Campaign's setter to the "Campaign" key.
                Me.Campaign = Me.Campaign.List.Item(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property Fund() As ICode Implements IProduct.Fund
            Get
                Return CType(Me.Getter("Fund"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("Fund", Value)
            End Set
        End Property

        Public Property FundString() As String Implements CALNENIX.API.ProductInfo.IProduct.FundString
            Get
                Return CType(Me.Getter("Fund", True), String)
            End Get
            Set(ByVal Value As String)
                Me.Fund = Me.Fund.List.Item(Value).ToCodeObject
            End Set
        End Property

#End Region


        Public Overridable ReadOnly Property OrdShippingSimpleInfo() As IOrderShippingSimpleDetails
            Get
                ' OrdShippingSimpleInfo and OrdShippingSchedule have no Implements clause, so they
                ' are visible only when the object is typed as Product.
                Return CType(Me.Getter("OrdShippingSimpleInfo"), IOrderShippingSimpleDetails)
            End Get
        End Property


        Public Overridable ReadOnly Property OrdShippingSchedule() As IOrderShippingSchedules
            Get
                Return CType(Me.Getter("OrdShippingSchedule"), IOrderShippingSchedules)
            End Get
        End Property


        Public Overridable ReadOnly Property EducationExamDetails() As ITranscriptExamDetails Implements IProduct.EducationExamDetails
            Get
                Return _EducationExamDetails
            End Get
        End Property

        Public Overridable ReadOnly Property Booths() As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths Implements IProduct.Booths
            Get
                Return CType(Me.Getter("Booths"), CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
            End Get
        End Property

        Public Overridable ReadOnly Property BoothsWithBoothNumber() As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths Implements IProduct.BoothsWithBoothNumber
            Get
                Return CType(Me.Getter("BoothsWithBoothNumber"), CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
            End Get
        End Property

        Public Overridable Property RevenueDistributionGroups() As IProductRevenueDistributions Implements IProduct.RevenueDistributionGroups
            Get
                Return _RevenueDistributionGroups
            End Get
            Set(ByVal Value As IProductRevenueDistributions)
                _RevenueDistributionGroups = Value
            End Set
        End Property

        Public Overridable Property RevenueDistributionDate() As DateTime Implements IProduct.RevenueDistributionDate
            Get
                ' Assigning the date only stores it. It does not reload RevenueDistributions,
                ' RevenueDistributionGroups or RevDistributionsForDate in this class.
                Return _RevenueDistributionDate
            End Get
            Set(ByVal Value As DateTime)
                _RevenueDistributionDate = Value
            End Set
        End Property

        Public Overridable ReadOnly Property AdType() As String Implements IProduct.AdType
            Get
                Return _AdType
            End Get
        End Property

        Public Overridable ReadOnly Property AdSize() As String Implements IProduct.AdSize
            Get
                Return _AdSize
            End Get
        End Property

        Public Overridable ReadOnly Property AdColorWeb() As String Implements IProduct.AdColorWeb
            Get
                Return _AdColorWeb
            End Get
        End Property

        Public Overridable ReadOnly Property AdPremiumPosition() As String Implements IProduct.AdPremiumPosition
            Get
                Return _AdPremiumPosition
            End Get
        End Property


        Public Overridable Property TotalPrice() As Decimal Implements IProduct.TotalPrice
            Get
                Return _TotalPrice
            End Get
            Set(ByVal Value As Decimal)
                _TotalPrice = Value
            End Set
        End Property

        Public Overridable Property OrderPricing() As IOrderMaster Implements IProduct.OrderPricing
            Get
                ' Returns whatever a caller last assigned, or Nothing. No member of this class
                ' computes it.
                Return _OrderPricing
            End Get
            Set(ByVal Value As IOrderMaster)
                _OrderPricing = Value
            End Set
        End Property

        Public Overridable ReadOnly Property RevDistributionsForDate() As IProductRevenueDistributions Implements IProduct.RevDistributionsForDate
            Get
                Return _RevDistributionsForDate
            End Get
        End Property

        Public Overridable ReadOnly Property IsRatePricingDefined() As Boolean Implements IProduct.IsRatePricingDefined
            Get
                Return _IsRatePricingDefined
            End Get
        End Property

        Public Overridable ReadOnly Property IsGLAccountDefined() As Boolean Implements IProduct.IsGLAccountDefined
            Get
                Return _IsGLAccountDefined
            End Get
        End Property

        Public Overridable ReadOnly Property IsRevAccountDefined() As Boolean Implements IProduct.IsRevAccountDefined
            Get
                Return _IsRevAccountDefined
            End Get
        End Property

        Public Overridable ReadOnly Property IsShippingChargeDefined() As Boolean Implements IProduct.IsShippingChargeDefined
            Get
                Return _IsShippingChargeDefined
            End Get
        End Property

        Public Overridable ReadOnly Property IsCancellationFeeDefined() As Boolean Implements IProduct.IsCancellationFeeDefined
            Get
                Return _IsCancellationFeeDefined
            End Get
        End Property

        Public Overridable ReadOnly Property IsComponentDefined() As Boolean Implements IProduct.IsComponentDefined
            Get
                Return _IsComponentDefined
            End Get
        End Property

        Public Overridable ReadOnly Property CanCreatePrintVersion() As Boolean Implements IProduct.CanCreatePrintVersion
            Get
                Return _CanCreatePrintVersion
            End Get
        End Property

        Public Overridable ReadOnly Property CanCreateDigitalVersion() As Boolean Implements IProduct.CanCreateDigitalVersion
            Get
                Return _CanCreateDigitalVersion
            End Get
        End Property

        Public Overridable ReadOnly Property RevenueDistributionMasters() As IProductRevenueDistributionMasters Implements IProduct.RevenueDistributionMasters
            Get
                Return CType(Me.Getter("RevenueDistributionMasters"), IProductRevenueDistributionMasters)
            End Get
        End Property


        Public Overridable Property IsRateDefinitionRequired() As Boolean Implements IProduct.IsRateDefinitionRequired
            Get
                Return _IsRateDefinitionRequired
            End Get
            Set(ByVal Value As Boolean)
                _IsRateDefinitionRequired = Value
            End Set
        End Property

        Public Overridable Property CourseCode() As String Implements IProduct.CourseCode
            Get
                ' CourseCode and ExamCode are string columns. CourseInfo and EducationExamDetails
                ' are held under other keys or fields and are not looked up from these codes here.
                Return CType(Getter("CourseCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CourseCode", Value)
            End Set
        End Property

        Public Overridable Property ExamCode() As String Implements IProduct.ExamCode
            Get
                Return CType(Getter("ExamCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ExamCode", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property MeetingStartDate() As Date Implements IProduct.MeetingStartDate
            Get
                Return _MeetingStartDate
            End Get
        End Property


        Public Overridable Property ZeroPriceFlag() As Boolean Implements IProduct.ZeroPriceFlag
            Get
                ' Stored independently of TotalPrice. Setting the flag does not zero _TotalPrice,
                ' and clearing it does not restore any price.
                Return CType(Getter("ZeroPriceFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ZeroPriceFlag", Value)
            End Set
        End Property


        Public Overridable ReadOnly Property Transcript() As ITranscriptProduct Implements CALNENIX.API.ProductInfo.IProduct.Transcript
            Get
                ' Reads with the bare Getter like the column properties, but it is read-only and
                ' is not named in PropertyDescriptors.
                Return CType(Getter("Transcript"), ITranscriptProduct)
            End Get
        End Property


        Public Overridable ReadOnly Property IsCRTProduct() As Boolean Implements IProduct.IsCRTProduct
            Get
                Return _IsCRTProduct
            End Get
        End Property

        Public Overridable ReadOnly Property IsTRNProduct() As Boolean
            Get
                ' Backs a property that IProduct does not declare, unlike the neighbouring
                ' IsCRTProduct.
                Return _IsTRNProduct
            End Get
        End Property


        Public Overridable ReadOnly Property CertificationCustomerRequirementDetails() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails Implements IProduct.CertificationCustomerRequirementDetails
            Get
                Return _CertificationCustomerRequirementDetails
            End Get
        End Property


        Public Overridable ReadOnly Property CertificationCodeList() As ICodeList Implements IProduct.CertificationCodeList
            Get
                Return _CertificationCodeList
            End Get
        End Property


        Public Overridable ReadOnly Property UploadBatchId() As String Implements IProduct.UploadBatchId
            Get
                Return _UploadBatchId
            End Get
        End Property

        Public Overridable Property IsProductFileDeleteRequired() As Boolean Implements IProduct.IsProductFileDeleteRequired
            Get
                Return _IsProductFileDeleteRequired
            End Get
            Set(ByVal Value As Boolean)
                _IsProductFileDeleteRequired = Value
            End Set
        End Property


        Public Overridable ReadOnly Property IsFNDProduct() As Boolean Implements IProduct.IsFNDProduct
            Get
                Return _IsFNDProduct
            End Get
        End Property


        Public Overridable ReadOnly Property FundRaisingProduct() As IFundRaisingProduct Implements IProduct.FundRaisingProduct
            Get
                ' Read from Getter whatever _IsFNDProduct holds. The flag and this object are not
                ' checked against each other.
                Return CType(Me.Getter("FundRaisingProduct"), IFundRaisingProduct)
            End Get
        End Property


        Public Overridable ReadOnly Property ParentCampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign Implements IProduct.ParentCampaignInfo
            Get
                Return CType(Me.Getter("ParentCampaignInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
            End Get
        End Property


        Public Overridable ReadOnly Property ParentFundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund Implements IProduct.ParentFundInfo
            Get
                Return CType(Me.Getter("ParentFundInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
            End Get
        End Property


        Public Overridable ReadOnly Property OrderDetailMeetingAttendanceViewList() As IOrderDetailMeetingAttendanceViewList Implements IProduct.OrderDetailMeetingAttendanceViewList
            Get
                ' A read-only view list under its own key. Nothing here filters it by product kind
                ' or by MeetingStartDate.
                Return CType(Me.Getter("OrderDetailMeetingAttendanceViewList"), IOrderDetailMeetingAttendanceViewList)
            End Get
        End Property


        Public Overridable ReadOnly Property IsADVProduct() As Boolean Implements IProduct.IsADVProduct
            Get
                Return _IsADVProduct
            End Get
        End Property

        Public Overridable ReadOnly Property AdvertisingMediaInfo() As CALNENIX.API.AdvertisingInfo.IAdvertisingMedia Implements IProduct.AdvertisingMediaInfo
            Get
                Return CType(Me.Getter("AdvertisingMediaInfo"), CALNENIX.API.AdvertisingInfo.IAdvertisingMedia)
            End Get
        End Property

        Public Overridable ReadOnly Property AdvertisingProductDefaultInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefault Implements IProduct.AdvertisingProductDefaultInfo
            Get
                Return CType(Me.Getter("AdvertisingProductDefaultInfo"), CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefault)
            End Get
        End Property

        Public Overridable Property EligibleForAgencyCommissionFlag() As Boolean Implements IProduct.EligibleForAgencyCommissionFlag
            Get
                Return CType(Getter("EligibleForAgencyCommissionFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("EligibleForAgencyCommissionFlag", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property RelatedTextList() As IProductTextList Implements IProduct.RelatedTextList
            Get
                Return CType(Me.Getter("RelatedTextList"), IProductTextList)
            End Get
        End Property

        Public Overridable ReadOnly Property WebShortTextList() As IProductTextList Implements IProduct.WebShortTextList
            Get
                Return CType(Me.Getter("WebShortTextList"), IProductTextList)
            End Get
        End Property

        Public Overridable ReadOnly Property WebLongTextList() As IProductTextList Implements IProduct.WebLongTextList
            Get
                Return CType(Me.Getter("WebLongTextList"), IProductTextList)
            End Get
        End Property

        Public Overridable ReadOnly Property ProductDescriptionTextList() As IProductTextList Implements IProduct.ProductDescriptionTextList
            Get
                Return CType(Me.Getter("ProductDescriptionTextList"), IProductTextList)
            End Get
        End Property

        Public Overridable Property ProductManagerEmail() As String Implements IProduct.ProductManagerEmail
            Get
                ' Stored as given, with no format check on the address text.
                Return CType(Me.Getter("ProductManagerEmail"), String)
            End Get
            Set(ByVal Value As String)
                Me.Setter("ProductManagerEmail", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property IsLinkedToAnAdvertisingMedia() As Boolean Implements IProduct.IsLinkedToAnAdvertisingMedia
            Get
                ' Field-backed and not derived from AdvertisingMediaInfo or AdvertisingMediaList,
                ' which are read through Getter.
                Return _IsLinkedToAnAdvertisingMedia
            End Get
        End Property
        Public Overridable ReadOnly Property ProductReviewAdvertiserViewList() As CALNENIX.API.ProductInfo.IProductReviewAdvertiserViewList Implements IProduct.ProductReviewAdvertiserViewList
            Get
                ' Uses DirectCast, which only checks the type and performs no conversion. A stored
                ' object that does not implement the view-list interface raises
                ' InvalidCastException, and Nothing passes through.
                Return DirectCast(Me.Getter("ProductReviewAdvertiserViewList"), CALNENIX.API.ProductInfo.IProductReviewAdvertiserViewList)
            End Get
        End Property

        Public Overridable ReadOnly Property TotalAdvertiser() As Long Implements IProduct.TotalAdvertiser
            Get
                Return _TotalAdvertiser
            End Get
        End Property

        Public Overridable ReadOnly Property TotalAmount() As Decimal Implements IProduct.TotalAmount
            Get
                Return _TotalAmount
            End Get
        End Property
        Public Overridable ReadOnly Property IsDCDProduct() As Boolean Implements IProduct.IsDCDProduct
            Get
                Return _IsDCDProduct
            End Get
        End Property

        Public Overridable ReadOnly Property DCDProductInfo() As IProduct Implements IProduct.DCDProductInfo
            Get
                ' Returns an IProduct under "DCDProductInfo". DCDProduct further down returns a
                ' different interface under its own key, and _IsDCDProduct is set apart from both.
                Return CType(Me.Getter("DCDProductInfo"), IProduct)
            End Get
        End Property
        Public Overridable ReadOnly Property DCDFiles() As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetupList Implements IProduct.DCDFiles
            Get
                Return CType(Me.Getter("DCDFiles"), CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetupList)
            End Get
        End Property
        Public Overridable Property HasAssignedSalesRepFlag() As Boolean Implements IProduct.HasAssignedSalesRepFlag
            Get
                Return CType(Getter("HasAssignedSalesRepFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("HasAssignedSalesRepFlag", Value)
            End Set
        End Property

        Public Overridable Property IsDonationFlag() As Boolean Implements IProduct.IsDonationFlag
            Get
                Return CType(Getter("IsDonationFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("IsDonationFlag", Value)
            End Set
        End Property

#Region "Code Conversion for CurrencyLockCode"

        Public Overridable Property CurrencyLockCode() As ICode Implements IProduct.CurrencyLockCode
            Get
                Return CType(Me.Getter("CurrencyLockCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("CurrencyLockCode", Value)
            End Set
        End Property

        Public Property CurrencyLockCodeString() As String Implements CALNENIX.API.ProductInfo.IProduct.CurrencyLockCodeString
            Get
                Return CType(Me.Getter("CurrencyLockCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Same code-string pattern. CurrencyLockCode must hold a code object before a text
                ' can be assigned, and the text is resolved against that object's List.
                Me.CurrencyLockCode = Me.CurrencyLockCode.List.Item(Value).ToCodeObject
            End Set
        End Property

#End Region


        Public Overridable Property IsProductBeingCopied() As Boolean Implements IProduct.IsProductBeingCopied
            Get
                Return _IsProductBeingCopied
            End Get
            Set(ByVal Value As Boolean)
                _IsProductBeingCopied = Value
            End Set
        End Property


        Public Overridable ReadOnly Property ProductLinkedAbstracts() As CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLinks Implements IProduct.ProductLinkedAbstracts
            Get
                Return CType(Me.Getter("ProductLinkedAbstracts"), CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLinks)
            End Get
        End Property


        Public Overridable Property OnePriceOnlyFlag() As Boolean Implements IProduct.OnePriceOnlyFlag
            Get
                ' OnePriceOnlyFlag and ExcludeFromDiscountFlag are stored only. QualifiedDiscounts
                ' comes from a separate field and is not filtered by either flag here.
                Return CType(Getter("OnePriceOnlyFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("OnePriceOnlyFlag", Value)
            End Set
        End Property

        Public Overridable Property ExcludeFromDiscountFlag() As Boolean Implements IProduct.ExcludeFromDiscountFlag
            Get
                Return CType(Getter("ExcludeFromDiscountFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ExcludeFromDiscountFlag", Value)
            End Set
        End Property

        Public Overridable Property PrimarySearchGroup() As String Implements IProduct.PrimarySearchGroup
            Get
                Return CType(Getter("PrimarySearchGroup"), String)
            End Get
            Set(ByVal Value As String)
                Setter("PrimarySearchGroup", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property PrimarySearchGroupName() As String Implements IProduct.PrimarySearchGroupName
            Get
                Return _PrimarySearchGroupName
            End Get
        End Property

        Public Overridable ReadOnly Property IsFACProduct() As Boolean Implements IProduct.IsFACProduct
            Get
                Return _IsFACProduct
            End Get
        End Property

        Public Overridable ReadOnly Property OptionProducts() As IProducts Implements IProduct.OptionProducts
            Get
                Return _OptionProducts
            End Get
        End Property

        Public Overridable ReadOnly Property FoodServiceProducts() As IProducts Implements IProduct.FoodServiceProducts
            Get
                Return _FoodServiceProducts
            End Get
        End Property

        Public Overridable ReadOnly Property IsAccountSetupRequiredForFNDProduct() As Boolean Implements IProduct.IsAccountSetupRequiredForFNDProduct
            Get
                Return _IsAccountSetupRequiredForFNDProduct
            End Get
        End Property

        Public Overridable ReadOnly Property MobileControl() As CALNENIX.API.ProductInfo.IProductMobileControl Implements IProduct.MobileControl

            Get
                ' MobileControl and MobileImage are read-only lookups. AddMobileControl in this
                ' class throws rather than creating one.
                Return CType(Me.Getter("MobileControl"), CALNENIX.API.ProductInfo.IProductMobileControl)
            End Get

        End Property
        Public Overridable ReadOnly Property MobileImage() As CALNENIX.API.ProductInfo.IProductMobileImage Implements IProduct.MobileImage

            Get
                Return CType(Me.Getter("MobileImage"), CALNENIX.API.ProductInfo.IProductMobileImage)
            End Get

        End Property

        Public Overridable ReadOnly Property IsWebEnabled() As Boolean Implements IProduct.IsWebEnabled
            Get
                Return _IsWebEnabled
            End Get
        End Property

        Public Overridable ReadOnly Property StarRatings() As CALNENIX.API.ProductInfo.IProductStarRatings Implements IProduct.StarRatings
            Get
                ' StarRatings, StarRatingSummary and StarRatingAppropriateSummary each use their
                ' own key, so one can be loaded while another is Nothing.
                Return CType(Me.Getter("StarRatings"), CALNENIX.API.ProductInfo.IProductStarRatings)
            End Get
        End Property

        Public Overridable ReadOnly Property StarRatingSummary() As CALNENIX.API.ProductInfo.IProductStarRatingSummaryView Implements IProduct.StarRatingSummary
            Get
                Return CType(Me.Getter("StarRatingSummary"), CALNENIX.API.ProductInfo.IProductStarRatingSummaryView)
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationUnit() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit Implements CALNENIX.API.ProductInfo.IProduct.OrganizationUnit
            Get
                Return _OrganizationUnit
            End Get
        End Property

        Public Overridable ReadOnly Property Organization() As CALNENIX.API.ApplicationInfo.IApplicationOrganization Implements CALNENIX.API.ProductInfo.IProduct.Organization
            Get
                Return _Organization
            End Get
        End Property

        Public Overridable ReadOnly Property HasStarRartingFlag() As Boolean
            Get
                Return _HasStarRartingFlag
            End Get
        End Property

        Public Overridable ReadOnly Property ProductMultiGroupOptions() As IProductOptions Implements CALNENIX.API.ProductInfo.IProduct.ProductMultiGroupOptions
            Get
                ' ProductMultiGroupOptions and MultiGroupLinkInfo both return IProductOptions
                ' under different keys, and only the first is declared by IProduct.
                Return CType(Me.Getter("ProductMultiGroupOptions"), IProductOptions)
            End Get
        End Property

        Public Overridable ReadOnly Property TotalMultiGroupProducts() As Integer
            Get
                Return _TotalMultiGroupProducts
            End Get
        End Property

        Public Overridable ReadOnly Property MultiGroupLinkInfo() As IProductOptions
            Get
                Return CType(Me.Getter("MultiGroupLinkInfo"), IProductOptions)
            End Get
        End Property


        Public Overridable ReadOnly Property LinkedToMultiGroupInfoText() As String
            Get
                Return _LinkedToMultiGroupInfoText
            End Get
        End Property

        Public Overridable Property IsUmbrellaProduct() As Boolean Implements CALNENIX.API.ProductInfo.IProduct.IsUmbrellaProduct
            Get
                Return _IsUmbrellaProduct
            End Get
            Set(ByVal Value As Boolean)
                _IsUmbrellaProduct = Value
            End Set
        End Property

        Public Overridable ReadOnly Property RelatedRoles() As IProductRelatedRoles Implements CALNENIX.API.ProductInfo.IProduct.RelatedRoles
            Get
                ' Returns the related roles under their own key. IsIMSRoleEnabled comes from a
                ' field and is not computed from this list.
                Return CType(Me.Getter("RelatedRoles"), IProductRelatedRoles)
            End Get
        End Property

        Public Overridable ReadOnly Property IsIMSRoleEnabled() As Boolean
            Get
                Return _IsIMSRoleEnabled
            End Get
        End Property

        Public Overridable ReadOnly Property StarRatingAppropriateSummary() As CALNENIX.API.ProductInfo.IProductStarRatingAppropriateView Implements IProduct.StarRatingAppropriateSummary
            Get
                Return CType(Me.Getter("StarRatingAppropriateSummary"), CALNENIX.API.ProductInfo.IProductStarRatingAppropriateView)
            End Get
        End Property


        Public Overridable ReadOnly Property IsComponentOnlyStandingProduct() As Boolean Implements IProduct.IsComponentOnlyStandingProduct
            Get
                Return _IsComponentOnlyStandingProduct
            End Get
        End Property

        Public Overridable ReadOnly Property QuickInfoPriceRange() As String Implements IProduct.QuickInfoPriceRange
            Get
                Return _QuickInfoPriceRange
            End Get
        End Property

        Public Overridable ReadOnly Property QuickInfoAvailability() As String Implements IProduct.QuickInfoAvailability
            Get
                Return _QuickInfoAvailability
            End Get
        End Property

        Public Overridable ReadOnly Property QuickInfoExtendedDescription() As String Implements IProduct.QuickInfoExtendedDescription
            Get
                Return _QuickInfoExtendedDescription
            End Get
        End Property

        Public Overridable ReadOnly Property DCDProduct() As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct Implements CALNENIX.API.ProductInfo.IProduct.DCDProduct
            Get
                Return CType(Me.Getter("DCDProduct"), CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct)
            End Get
        End Property

        Public Overridable ReadOnly Property ProductImages() As IProductImages Implements IProduct.ProductImages
            Get
                Return CType(Me.Getter("ProductImages"), IProductImages)
            End Get
        End Property

        Public Overridable ReadOnly Property ProductRelatedLinks() As IProductRelatedLinks Implements IProduct.ProductRelatedLinks
            Get
                Return CType(Me.Getter("ProductRelatedLinks"), IProductRelatedLinks)
            End Get
        End Property

        Public Overridable ReadOnly Property IsMBROnlineAvailable() As Boolean Implements IProduct.IsMBROnlineAvailable
            Get
                Return _IsMBROnlineAvailable
            End Get
        End Property

        Public Overridable ReadOnly Property ProductQuestions() As CALNENIX.API.ApplicationInfo.IApplicationProductQuestions Implements IProduct.ProductQuestions
            Get
                Return CType(Me.Getter("ProductQuestions"), CALNENIX.API.ApplicationInfo.IApplicationProductQuestions)
            End Get
        End Property

        Public Overridable Property MeetingBadgeConfigMasterId() As Long Implements IProduct.MeetingBadgeConfigMasterId
            Get
                ' A Long column. BadgeInfo is read under its own key and is not looked up from
                ' this id here.
                Return CType(Getter("MeetingBadgeConfigMasterId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("MeetingBadgeConfigMasterId", Value)
            End Set
        End Property

        Public Overridable Property QuestionnaireTitle() As String Implements IProduct.QuestionnaireTitle
            Get
                ' QuestionnaireTitle and QuestionnaireActiveFlag are independent columns.
                ' ProductQuestions is read from Getter and is not gated by the active flag in this
                ' class.
                Return CType(Getter("QuestionnaireTitle"), String)
            End Get
            Set(ByVal Value As String)
                Setter("QuestionnaireTitle", Value)
            End Set
        End Property

        Public Overridable Property QuestionnaireActiveFlag() As Boolean Implements IProduct.QuestionnaireActiveFlag
            Get
                Return CType(Getter("QuestionnaireActiveFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("QuestionnaireActiveFlag", Value)
            End Set
        End Property


        Public Overridable Property EligibleForFreeShipping() As Boolean Implements IProduct.EligibleForFreeShipping
            Get
                Return CType(Getter("EligibleForFreeShipping"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("EligibleForFreeShipping", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property WebThankYouTextList() As IProductTextList Implements IProduct.WebThankYouTextList
            Get
                Return CType(Me.Getter("WebThankYouTextList"), IProductTextList)
            End Get
        End Property

        Public Overridable Property CCBillingDescription() As String Implements IProduct.CCBillingDescription
            Get
                ' The four CC…BillingDescription strings are stored as given, with no length or
                ' content check, and none of them updates _IsCCBillingDescription.
                Return CType(Getter("CCBillingDescription"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCBillingDescription", Value)
            End Set
        End Property

        Public Overridable Property CCPhoneBillingDescription() As String Implements IProduct.CCPhoneBillingDescription
            Get
                Return CType(Getter("CCPhoneBillingDescription"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCPhoneBillingDescription", Value)
            End Set
        End Property

        Public Overridable Property CCURLBillingDescription() As String Implements IProduct.CCURLBillingDescription
            Get
                Return CType(Getter("CCURLBillingDescription"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCURLBillingDescription", Value)
            End Set
        End Property

        Public Overridable Property CCCityBillingDescription() As String Implements IProduct.CCCityBillingDescription
            Get
                Return CType(Getter("CCCityBillingDescription"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCCityBillingDescription", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property IsCCBillingDescription() As Boolean Implements IProduct.IsCCBillingDescription
            Get
                Return _IsCCBillingDescription
            End Get
        End Property

        Public Overridable ReadOnly Property ProductSEO() As CALNENIX.API.ProductInfo.IProductSEO Implements IProduct.ProductSEO
            Get
                ' A read-only lookup. AddProductSEO in this class throws rather than creating the
                ' object returned here.
                Return CType(Me.Getter("ProductSEO"), CALNENIX.API.ProductInfo.IProductSEO)
            End Get
        End Property

        Public Overridable ReadOnly Property CanCommitMeetingCount() As Boolean Implements IProduct.CanCommitMeetingCount
            Get
                Return _CanCommitMeetingCount
            End Get
        End Property

        Public Overridable Property UseProductClassConfTextFlag() As Boolean Implements IProduct.UseProductClassConfTextFlag
            Get
                ' Stored only. Within this class it decides nothing between OrderConfText and
                ' ProductClassText.
                Return CType(Getter("UseProductClassConfTextFlag"), Boolean)
            End Get
            Set(value As Boolean)
                Setter("UseProductClassConfTextFlag", value)
            End Set
        End Property

        Public Overridable Property OrderConfText() As String Implements IProduct.OrderConfText
            Get
                Return CType(Getter("OrderConfText"), String)
            End Get
            Set(value As String)
                Setter("OrderConfText", value)
            End Set
        End Property

        Public Overridable ReadOnly Property ProductClassText() As CALNENIX.API.ProductInfo.IProductClassText Implements IProduct.ProductClassText

            Get
                ' Read from Getter. IsProductClassTextAvailable below comes from its own field and
                ' does not check whether this returns Nothing.
                Return CType(Me.Getter("ProductClassText"), CALNENIX.API.ProductInfo.IProductClassText)
            End Get

        End Property

        Public Overridable ReadOnly Property IsProductClassTextAvailable() As Boolean Implements IProduct.IsProductClassTextAvailable
            Get
                Return _IsProductClassTextAvailable
            End Get
        End Property

#End Region

#Region "Function/Sub"

        ''' <summary>
        ''' Each operation in this region is Overridable and here raises NotImplementedException
        ''' with a message naming the method. A derived type must override it, because calling it on
        ''' a plain Product, directly or through IProduct, always throws.
        ''' </summary>
        Public Overridable Function IsMeetingAlreadyRegisteredForMember(ByVal ProductId As Long, ByVal ShipMasterCustomerId As String, ByVal ShipSubCustomerId As Integer) As Boolean _
            Implements IProduct.IsMeetingAlreadyRegisteredForMember
            Throw New NotImplementedException(" IsMeetingAlreadyRegisteredForMember is not implemeted in the generated layer.  Please use the base layer method.")
        End Function


        ''' <summary>
        ''' The DataTable and UserId are never read, because the exception is raised before the body
        ''' could use them.
        ''' </summary>
        Public Overridable Function SaveMTGOrderDetail(ByVal MTGOrderDetail As System.Data.DataTable, ByVal UserId As String) As Boolean Implements IProduct.SaveMTGOrderDetail
            Throw New NotImplementedException(" SaveMTGOrderDetail is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' One of two ValidateProduct overloads, each mapped to its own IProduct member. Overriding
        ''' this one leaves the IsValidatedManually overload still throwing.
        ''' </summary>
        Public Overridable Function ValidateProduct() As Boolean Implements IProduct.ValidateProduct
            Throw New NotImplementedException(" ValidateProduct is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function AddWebControl() As Boolean Implements IProduct.AddWebControl
            Throw New NotImplementedException(" AddWebControl is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function AddProductSEO() As Boolean Implements IProduct.AddProductSEO
            Throw New NotImplementedException(" AddProductSEO is not implemeted in the generated layer.  Please use the base layer method.")
        End Function


        Public Overridable Function AddEducation() As Boolean Implements IProduct.AddEducation
            Throw New NotImplementedException(" AddEducation is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function DeleteEducation() As Boolean Implements IProduct.DeleteEducation
            Throw New NotImplementedException(" DeleteEducation is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' When omitted, Currency defaults to Nothing and IsForWeb to False. A caller passing only
        ''' the two customer ids gets those defaults, though the body throws before using them.
        ''' </summary>
        Public Overridable Function GetCustomerPrice(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, Optional ByVal Currency As String = Nothing, Optional ByVal IsForWeb As Boolean = False) As Decimal Implements IProduct.GetCustomerPrice
            Throw New NotImplementedException(" GetCustomerPrice is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' GetDefaultPrice and GetMemberPrice take the same optional Currency and IsForWeb as
        ''' GetCustomerPrice, with the same Nothing and False defaults.
        ''' </summary>
        Public Overridable Function GetDefaultPrice(Optional ByVal Currency As String = Nothing, Optional ByVal IsForWeb As Boolean = False) As Decimal Implements IProduct.GetDefaultPrice
            Throw New NotImplementedException(" GetDefaultPrice is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function GetMemberPrice(Optional ByVal Currency As String = Nothing, Optional ByVal IsForWeb As Boolean = False) As Decimal Implements IProduct.GetMemberPrice
            Throw New NotImplementedException(" GetMemberPrice is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' The optional defaults resolve as the language applies them: SubCustomerID = Nothing
        ''' becomes 0, OrderDate = Nothing becomes #1/1/0001 12:00:00 AM#, and Quantity is 1. An
        ''' override cannot tell an omitted SubCustomerID or OrderDate from an explicit 0 or
        ''' Date.MinValue, and ProductID here is an Integer while the ProductId property is a Long.
        ''' </summary>
        Public Overridable Sub GetOrderPricing(ByVal ProductID As Integer, Optional ByVal MasterCustomerID As String = Nothing, Optional ByVal SubCustomerID As Integer = Nothing, Optional ByVal RateStructure As String = Nothing, Optional ByVal RateCode As String = Nothing, Optional ByVal OrderDate As Date = Nothing, Optional ByVal Quantity As Integer = 1) Implements IProduct.GetOrderPricing
            Throw New NotImplementedException(" GetOrderPricing is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub


        ''' <summary>
        ''' StartDate and Enddate arrive as String, not Date, so parsing and format rules belong to
        ''' whichever override handles them.
        ''' </summary>
        Public Overridable Function UpdateCRTOrderDetail(ByVal IsDateRange As Boolean, ByVal StartDate As String, ByVal Enddate As String) As Boolean Implements IProduct.UpdateCRTOrderDetail
            Throw New NotImplementedException(" UpdateCRTOrderDetail is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Has no access modifier, which for a class method in Visual Basic means Public, so it is
        ''' as visible as its neighbours. Its date parameters are Strings as well.
        ''' </summary>
        Overridable Function ScanCRTOrders(ByVal IsAllCert As Boolean, ByVal CertificationCode As String, ByVal IsDateRange As Boolean, ByVal StartDate As String, ByVal EndDate As String, ByVal CECreditDate As String) As Boolean Implements IProduct.ScanCRTOrders
            Throw New NotImplementedException(" ScanCRTOrders is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        Public Overridable Function DeleteServerSideProductFile() As Boolean Implements IProduct.DeleteServerSideProductFile
            Throw New NotImplementedException(" DeleteServerSideProductFile is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        ''' <summary>
        ''' FileTypeCode and FileSpec are passed as plain strings. This body raises before reading
        ''' Files or _IsProductFileDeleteRequired.
        ''' </summary>
        Public Overridable Function DeleteProductFile(ByVal FileTypeCode As String, ByVal FileSpec As String) As Boolean Implements IProduct.DeleteProductFile
            Throw New NotImplementedException(" DeleteProductFile is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        ''' <summary>
        ''' Takes three independent Boolean switches. This body raises before any of them is read.
        ''' </summary>
        Public Overridable Function CreateTranscripts(ByVal UpdateforallSessions As Boolean, ByVal TranscriptforAttendees As Boolean, ByVal TranscriptforNoShows As Boolean) As Boolean Implements IProduct.CreateTranscripts
            Throw New NotImplementedException(" CreateTranscripts is not implemeted in the generated layer.  Please use the base layer method.")

        End Function


        ''' <summary>
        ''' One of two AddProductText overloads. This one takes only TextType, while the other also
        ''' takes RelatedProductId, and each implements its own IProduct overload.
        ''' </summary>
        Public Overridable Function AddProductText(ByVal TextType As String) As IProductText Implements IProduct.AddProductText
            Throw New NotImplementedException(" AddProductText is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function RemoveProductText(ByVal UniqueId As Integer) As Boolean Implements IProduct.RemoveProductText
            Throw New NotImplementedException(" RemoveProductText is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' A Sub with no result. In this class it raises, so _TotalAdvertiser and _TotalAmount keep
        ''' whatever was last assigned to them.
        ''' </summary>
        Public Overridable Sub ComputeTotalAdvertiserAndAmount() Implements IProduct.ComputeTotalAdvertiserAndAmount
            Throw New NotImplementedException(" ComputeTotalAdvertiserAndAmount is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub


        Public Overridable Function AddProductText(ByVal TextType As String, ByVal RelatedProductId As Long) As IProductText Implements IProduct.AddProductText
            Throw New NotImplementedException(" AddProductText is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Takes the IProductText to remove for related products. RemoveProductText above takes an
        ''' Integer UniqueId instead.
        ''' </summary>
        Public Overridable Function RemoveProductTextForRelatedProducts(ByVal oProductText As IProductText) As Boolean Implements IProduct.RemoveProductTextForRelatedProducts
            Throw New NotImplementedException(" RemoveProductTextForRelatedProducts is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function ValidateProduct(ByVal IsValidatedManually As Boolean) As Boolean Implements IProduct.ValidateProduct
            Throw New NotImplementedException(" ValidateProduct is not implemeted in the generated layer.  Please use the base layer method.")
        End Function


        Public Overridable Function AddMobileControl() As Boolean Implements IProduct.AddMobileControl

            Throw New NotImplementedException(" AddMobileControl is not implemeted in the generated layer.  Please use the base layer method.")

        End Function

        ''' <summary>
        ''' Returns a String when overridden. Here it raises before any price data is read.
        ''' </summary>
        Public Overridable Function GetGroupWebSalePriceInfo() As String Implements IProduct.GetGroupWebSalePriceInfo
            Throw New NotImplementedException(" GetGroupWebSalePriceInfo is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' OptionProductIds is a String array, so an override must decide what Nothing or an empty
        ''' array means. Option1 and Option2 are passed alongside it.
        ''' </summary>
        Public Overridable Function AddProductOptions(ByVal OptionProductIds() As String, ByVal Option1 As String, ByVal Option2 As String) As Boolean Implements IProduct.AddProductOptions
            Throw New NotImplementedException(" AddProductOptions is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

#End Region

#Region "Property Descriptors"

        ''' <summary>
        ''' Shared and Shadows, so it hides any BusinessObject member of the same name for calls
        ''' made through Product rather than overriding it, and callers reach it as
        ''' Product.PropertyDescriptors() without an instance.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            ' Passes a single attribute, BindableAttribute(True), along with the type when the
            ' properties are fetched.
            Dim attributes() As Attribute = New System.Attribute() {New BindableAttribute(True)}
            ' Preferred order for the row-backed properties: every key used with Setter in this
            ' class, plus the read-only AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId.
            ' Field-backed properties such as TotalPrice are absent, so a new Getter/Setter
            ' property belongs in this list if it is to keep a fixed place.
            Dim propertyNames() As String = _
                {"ProductId", "OrganizationId", "OrganizationUnitId", "ParentProduct", _
                  "ProductCode", "ShortName", "LongName", "MasterProductFlag", _
                  "ProductTypeCode", "PricingMethodCode", "PackageDiscountPct", "ProductClassCode", _
                  "ProductStatusCode", "ProductStatusDate", "UnitOfMeasureCode", "QuantityPerUnit", _
                  "AvailableToOrdersFlag", "AvailableDate", "ExpirationDate", "RenewableFlag", _
                  "ReturnableFlag", "StandingOrderBackissFlag", "LastSoldDate", "CumSoldQuantity", _
                  "YtdSoldQuantity", "DescriptionTextId", "CampaignExclusiveFlag", "FundExclusiveFlag", _
                  "AppealExclusiveFlag", "ValidFlag", "AddedBy", "AddedOn", _
                  "ChangedBy", "ChangedOn", "ConcurrencyId", "ProductUrl", _
                  "CreateTransactionFlag", "MembersOnlyFlag", "DirectPriceUpdateFlag", "PackageSelectionTypeCode", _
                  "EligibleForCommissionFlag", "SegmentRuleCode", "SegmentQualifier1", "SegmentQualifier2", "SegmentControlFlag", _
              "SegmentDescription", "Subsystem", "ProductSubLine", "Appeal", "Campaign", _
              "Fund", "CourseCode", "ExamCode", "ZeroPriceFlag", "EligibleForAgencyCommissionFlag", _
              "ProductManagerEmail", "HasAssignedSalesRepFlag", "IsDonationFlag", "CurrencyLockCode", "OnePriceOnlyFlag", "ExcludeFromDiscountFlag", "PrimarySearchGroup", "MeetingBadgeConfigMasterId", "QuestionnaireTitle", "QuestionnaireActiveFlag", "EligibleForFreeShipping", "CCBillingDescription", "CCPhoneBillingDescription", "CCURLBillingDescription", "CCCityBillingDescription", "UseProductClassConfTextFlag", "OrderConfText"}
            ' GetAPITypeForInterface maps IProduct to a type whose properties App.TypeCache
            ' returns. PropertyDescriptorCollection.Sort with a name array places those names
            ' first in array order and sorts the rest by the collection's default order. For
            ' example, ProductId then OrganizationId lead if present, and any other returned
            ' property follows OrderConfText.
            Return App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(IProduct)), attributes).Sort(propertyNames)

        End Function
#End Region

    End Class

End Namespace
