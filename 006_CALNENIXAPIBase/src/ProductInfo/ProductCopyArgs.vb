' Carries the choices for copying a product: the new product's code, parent, class, type and
' available date, its new names and dates, and a set of flags saying which related data to copy or
' set. The constructor fills only the five identity values, and GetCopyProductArgsObject builds an
' instance from one long list of optional arguments, assigning the remaining options through the
' properties so that setter rules still apply. Each property reads and writes its own private
' field, except that FullProductNameNew falls back to ProductNameTo and six code setters ignore
' Nothing.
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations

Namespace ProductInfo
''' <summary>
''' Being marked serializable, an instance can pass through the runtime serializer, and its state is
''' exactly the private fields below.
''' </summary>
<Serializable()>
Public Class ProductCopyArgs

#Region "Private Vars"
    ''' <summary>
    ''' Fields without an initializer start as Nothing for strings and False for Booleans; where the
    ''' factory's optional default differs from an initializer, a factory-built instance gets the
    ''' factory's value while one built with New alone keeps the initializer's.
    ''' </summary>
    Private _ProductCodeNew As String
    Private _ParentProductNew As String
    Private _FullProductNameNew As String
    Private _ProdDescNew As String
    ''' <summary>
    ''' Set by the factory's ProductNameTo argument rather than by the constructor, and read by
    ''' FullProductNameNew as its fallback.
    ''' </summary>
    Private _ProductNameTo As String
    Private _ProductClassCodeNew As String
    Private _ProductTypeCodeNew As String
    ''' <summary>
    ''' The available date is a real Date, while the start and end dates below are kept as strings
    ''' that begin empty rather than Nothing.
    ''' </summary>
    Private _AvailableDateNew As Date
    Private _StartDateNew As String = ""
    Private _EndDateNew As String = ""
    ''' <summary>
    ''' No initializer and no factory argument reach this field, so it stays False unless CopyRate
    ''' is set directly; it is separate from _CopyRatesAndPrices.
    ''' </summary>
    Private _CopyRate As Boolean
    ''' <summary>
    ''' This flag and the five after it start True, matching the factory's optional defaults, so
    ''' they are copied unless a caller turns them off.
    ''' </summary>
    Private _CopyRatesAndPrices As Boolean = True
    Private _CopySubscriptionBenefit As Boolean = True
    Private _CopyCancellation As Boolean = True
    Private _CopyShipping As Boolean = True
    Private _CopyComponents As Boolean = True
    Private _CopyWebTextinformation As Boolean = True
    Private _CopySubIssues As Boolean = False
    Private _CopyBoothInventory As Boolean = False
    Private _CopySubproducts As Boolean = False
    ''' <summary>
    ''' Like the copy flags above, _UseDefaultSysAccts and _CopyRevenueAccts start True, while the
    ''' two mask flags start False and _AccountMask starts empty.
    ''' </summary>
    Private _UseDefaultSysAccts As Boolean = True
    Private _MaskSysAccts As Boolean = False
    Private _CopyRevenueAccts As Boolean = True
    Private _MaskRevenueAccts As Boolean = False
    Private _AccountMask As String = ""
    Private _Level2New As String = ""
    Private _Level3New As String = ""
    Private _CopyRequirements As Boolean = False
    Private _CopyLocation As Boolean = False
    ''' <summary>
    ''' These six code fields start as empty strings and their setters drop Nothing, so their
    ''' getters never return Nothing, even when the factory passes its default of Nothing.
    ''' </summary>
    Private _AssociatedProductTypeCode As String = ""
    Private _AdTypeCode As String = ""
    Private _AdSizeCode As String = ""
    Private _AdColorWebMedia As String = ""
    Private _AdPremiumPostionCode As String = ""
    Private _InvoiceRuleCode As String = ""
    Private _MembersOnly As Boolean = False
    Private _IsDonationFlag As Boolean = False
    Private _EligibleForSalesCom As Boolean = False
    Private _EligibleForAgencyCom As Boolean = False
    Private _RequiresContract As Boolean = False
    Private _IncludePCTFeeSurchargeCalculation As Boolean = False
    Private _UseAdvRateCardPriceFlag As Boolean = False
    Private _PctFeeProduct As Boolean = False
    Private _CopyLinkedCustomer As Boolean = False
    ''' <summary>
    ''' With no initializer, an instance built with New alone holds the enum's default value here;
    ''' the factory instead defaults it to SubscriptionMedia.PAYSUP.
    ''' </summary>
    Private _CreateProductRelationshipType As SubscriptionMedia
    Private _CopyEbusinessControls As Boolean
    Private _CopyCategoriesAndKeywords As Boolean
    Private _CopyRelationships As Boolean
    Private _CopyPaymentSchedules As Boolean
    ''' <summary>
    ''' Starts empty, but its setter has no Nothing guard, so when a caller omits the factory
    ''' argument, whose default is Nothing, the field ends up Nothing.
    ''' </summary>
    Private _RecognitionMethodCodeNew As String = String.Empty
    ''' <summary>
    ''' Assigning Nothing to a Date gives the type's default, the minimum Date, so that is what an
    ''' unset recognition date reads as; the factory's default is the same.
    ''' </summary>
    Private _RecognitionDateNew As Date = Nothing
    ''' <summary>
    ''' Starts False here, although the factory's default for this option is True.
    ''' </summary>
    Private _CopyQuestionnaire As Boolean
    Private _CopyImages As Boolean
    Private _CopyRotatingImages As Boolean
    Private _IsRepeatingMeeting As Boolean
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="ProductCodeNew"></param>
    ''' <param name="ParentProductNew"></param>
    ''' <param name="ProductClassCodeNew"></param>
    ''' <param name="ProductTypeCodeNew"></param>
    ''' <param name="AvailableDateNew"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal ProductCodeNew As String, ByVal ParentProductNew As String, ByVal ProductClassCodeNew As String,
                             ByVal ProductTypeCodeNew As String, ByVal AvailableDateNew As Date)
        ' The type code is passed in and stored here.
        _ProductCodeNew = ProductCodeNew
        ' None of these identity values is checked for Nothing or empty; each is stored as given
        ' and can be replaced later through its property.
        _ParentProductNew = ParentProductNew
        _ProductTypeCodeNew = ProductTypeCodeNew
        _ProductClassCodeNew = ProductClassCodeNew
        ' No other field is set here, so every option not passed to the constructor keeps its
        ' field initializer until a property assigns it.
        _AvailableDateNew = AvailableDateNew
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' The getter returns ProductNameTo whenever the stored full name is Nothing or empty; for
    ''' example, with ProductNameTo set and no full name assigned it yields ProductNameTo, and if
    ''' both are unset it returns Nothing.
    ''' </summary>
    Public Property FullProductNameNew() As String
        Get
            Return If(String.IsNullOrEmpty(_FullProductNameNew), ProductNameTo, _FullProductNameNew)
        End Get
        Set(ByVal Value As String)
            ' Storing an empty string here does not blank the name the getter reports; the getter
            ' falls back to ProductNameTo instead.
            _FullProductNameNew = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing unless set, since the field has no initializer; the factory always assigns it from
    ''' its required ProdDescNew argument.
    ''' </summary>
    Public Property ProdDescNew() As String
        Get
            Return _ProdDescNew
        End Get
        Set(ByVal Value As String)
            _ProdDescNew = Value
        End Set
    End Property

    ''' <summary>
    ''' This property and the next four hold the values the constructor sets first; their setters
    ''' replace them later with no checks.
    ''' </summary>
    Public Property ProductCodeNew() As String
        Get
            Return _ProductCodeNew
        End Get
        Set(ByVal Value As String)
            _ProductCodeNew = Value
        End Set
    End Property

    Public Property ParentProductNew() As String
        Get
            Return _ParentProductNew
        End Get
        Set(ByVal Value As String)
            _ParentProductNew = Value
        End Set
    End Property

    Public Property ProductNameTo() As String
        Get
            Return _ProductNameTo
        End Get
        Set(ByVal Value As String)
            _ProductNameTo = Value
        End Set
    End Property

    Public Property ProductClassCodeNew() As String
        Get
            Return _ProductClassCodeNew
        End Get
        Set(ByVal Value As String)
            _ProductClassCodeNew = Value
        End Set
    End Property

    Public Property ProductTypeCodeNew() As String
        Get
            Return _ProductTypeCodeNew
        End Get
        Set(ByVal Value As String)
            _ProductTypeCodeNew = Value
        End Set
    End Property

    Public Property AvailableDateNew() As Date
        Get
            Return _AvailableDateNew
        End Get
        Set(ByVal Value As Date)
            _AvailableDateNew = Value
        End Set
    End Property

    ''' <summary>
    ''' The start and end dates are plain strings stored without parsing or validation, with an
    ''' empty string as their starting value.
    ''' </summary>
    Public Property StartDateNew() As String
        Get
            Return _StartDateNew
        End Get
        Set(ByVal Value As String)
            _StartDateNew = Value
        End Set
    End Property

    Public Property EndDateNew() As String
        Get
            Return _EndDateNew
        End Get
        Set(ByVal Value As String)
            _EndDateNew = Value
        End Set
    End Property

    ''' <summary>
    ''' Set by the factory from its CopyRatesAndPrices argument and independent of CopyRate, which
    ''' the factory does not touch.
    ''' </summary>
    Public Property CopyRatesAndPrices() As Boolean
        Get
            Return _CopyRatesAndPrices
        End Get
        Set(ByVal Value As Boolean)
            _CopyRatesAndPrices = Value
        End Set
    End Property

    Public Property CopySubscriptionBenefit() As Boolean
        Get
            Return _CopySubscriptionBenefit
        End Get
        Set(ByVal Value As Boolean)
            _CopySubscriptionBenefit = Value
        End Set
    End Property

    Public Property CopyLinkedCustomer() As Boolean
        Get
            Return _CopyLinkedCustomer
        End Get
        Set(ByVal Value As Boolean)
            _CopyLinkedCustomer = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts True, like the other copy flags around it, and the factory keeps that default when
    ''' the argument is omitted.
    ''' </summary>
    Public Property CopyCancellation() As Boolean
        Get
            Return _CopyCancellation
        End Get
        Set(ByVal Value As Boolean)
            _CopyCancellation = Value
        End Set
    End Property

    Public Property CopyShipping() As Boolean
        Get
            Return _CopyShipping
        End Get
        Set(ByVal Value As Boolean)
            _CopyShipping = Value
        End Set
    End Property

    Public Property CopyComponents() As Boolean
        Get
            Return _CopyComponents
        End Get
        Set(ByVal Value As Boolean)
            _CopyComponents = Value
        End Set
    End Property

    Public Property CopyWebTextinformation() As Boolean
        Get
            Return _CopyWebTextinformation
        End Get
        Set(ByVal Value As Boolean)
            _CopyWebTextinformation = Value
        End Set
    End Property


    ''' <summary>
    ''' Unlike the copy flags above it, this flag and the two after it start False in both the field
    ''' and the factory.
    ''' </summary>
    Public Property CopySubIssues() As Boolean
        Get
            Return _CopySubIssues
        End Get
        Set(ByVal Value As Boolean)
            _CopySubIssues = Value
        End Set
    End Property

    Public Property CopyBoothInventory() As Boolean
        Get
            Return _CopyBoothInventory
        End Get
        Set(ByVal Value As Boolean)
            _CopyBoothInventory = Value
        End Set
    End Property

    Public Property CopySubproducts() As Boolean
        Get
            Return _CopySubproducts
        End Get
        Set(ByVal Value As Boolean)
            _CopySubproducts = Value
        End Set
    End Property

    ''' <summary>
    ''' These account options are stored independently; nothing in this class links the mask flags
    ''' to AccountMask or checks the mask text.
    ''' </summary>
    Public Property UseDefaultSysAccts() As Boolean
        Get
            Return _UseDefaultSysAccts
        End Get
        Set(ByVal Value As Boolean)
            _UseDefaultSysAccts = Value
        End Set
    End Property

    Public Property MaskSysAccts() As Boolean
        Get
            Return _MaskSysAccts
        End Get
        Set(ByVal Value As Boolean)
            _MaskSysAccts = Value
        End Set
    End Property

    Public Property CopyRevenueAccts() As Boolean
        Get
            Return _CopyRevenueAccts
        End Get
        Set(ByVal Value As Boolean)
            _CopyRevenueAccts = Value
        End Set
    End Property

    Public Property MaskRevenueAccts() As Boolean
        Get
            Return _MaskRevenueAccts
        End Get
        Set(ByVal Value As Boolean)
            _MaskRevenueAccts = Value
        End Set
    End Property


    Public Property CopyRequirements() As Boolean
        Get
            Return _CopyRequirements
        End Get
        Set(ByVal Value As Boolean)
            _CopyRequirements = Value
        End Set
    End Property

    Public Property CopyLocation() As Boolean
        Get
            Return _CopyLocation
        End Get
        Set(ByVal Value As Boolean)
            _CopyLocation = Value
        End Set
    End Property

    Public Property AccountMask() As String
        Get
            Return _AccountMask
        End Get
        Set(ByVal Value As String)
            _AccountMask = Value
        End Set
    End Property

    ''' <summary>
    ''' The level fields start empty, but these setters have no Nothing guard, so a caller assigning
    ''' Nothing directly leaves them Nothing.
    ''' </summary>
    Public Property Level2New() As String
        Get
            Return _Level2New
        End Get
        Set(ByVal Value As String)
            _Level2New = Value
        End Set
    End Property
    Public Property Level3New() As String
        Get
            Return _Level3New
        End Get
        Set(ByVal Value As String)
            _Level3New = Value
        End Set
    End Property
    ''' <summary>
    ''' Because the factory never assigns this, a factory-built instance reads False here unless the
    ''' property is set afterward.
    ''' </summary>
    Public Property CopyRate() As Boolean
        Get
            Return _CopyRate
        End Get
        Set(ByVal Value As Boolean)
            _CopyRate = Value
        End Set
    End Property

    ''' <summary>
    ''' This setter and the five after it drop Nothing and keep the previous value, while an empty
    ''' string is still stored; the property names lack the Code suffix their fields carry.
    ''' </summary>
    Public Property AssociatedProductType() As String
        Get
            Return _AssociatedProductTypeCode
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then _AssociatedProductTypeCode = value
        End Set
    End Property

    Public Property AdType() As String
        Get
            Return _AdTypeCode
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then _AdTypeCode = value
        End Set
    End Property

    Public Property AdSize() As String
        Get
            Return _AdSizeCode
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then _AdSizeCode = value
        End Set
    End Property

    Public Property AdColorWebMediaCode() As String
        Get
            Return _AdColorWebMedia
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then _AdColorWebMedia = value
        End Set
    End Property

    Public Property AdPremiumPostion() As String
        Get
            Return _AdPremiumPostionCode
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then _AdPremiumPostionCode = value
        End Set
    End Property

    Public Property InvoiceRule() As String
        Get
            Return _InvoiceRuleCode
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then _InvoiceRuleCode = value
        End Set
    End Property

    ''' <summary>
    ''' Stores into _MembersOnly; in the factory this flag comes from the parameter named
    ''' MembersOnly.
    ''' </summary>
    Public Property MembersOnlyFlag() As Boolean
        Get
            Return _MembersOnly
        End Get
        Set(ByVal value As Boolean)
            _MembersOnly = value
        End Set
    End Property

    Public Property IsDonationFlag() As Boolean
        Get
            Return _IsDonationFlag
        End Get
        Set(ByVal value As Boolean)
            _IsDonationFlag = value
        End Set
    End Property

    Public Property EligibleForSalesComFlag() As Boolean
        Get
            Return _EligibleForSalesCom
        End Get
        Set(ByVal value As Boolean)
            _EligibleForSalesCom = value
        End Set
    End Property

    Public Property EligibleForAgencyComFlag() As Boolean
        Get
            Return _EligibleForAgencyCom
        End Get
        Set(ByVal value As Boolean)
            _EligibleForAgencyCom = value
        End Set
    End Property
    Public Property RequiresContractFlag() As Boolean
        Get
            Return _RequiresContract
        End Get
        Set(ByVal value As Boolean)
            _RequiresContract = value
        End Set
    End Property

    Public Property IncludePCTFeeSurchargeCalculationFlag() As Boolean
        Get
            Return _IncludePCTFeeSurchargeCalculation
        End Get
        Set(ByVal value As Boolean)
            _IncludePCTFeeSurchargeCalculation = value
        End Set
    End Property

    Public Property UseAdvRateCardPriceFlag() As Boolean
        Get
            Return _UseAdvRateCardPriceFlag
        End Get
        Set(ByVal value As Boolean)
            _UseAdvRateCardPriceFlag = value
        End Set
    End Property
    ''' <summary>
    ''' Filled by the factory from its PercentFeeProduct argument, whose name differs from this
    ''' property's.
    ''' </summary>
    Public Property PctFeeProduct() As Boolean
        Get
            Return _PctFeeProduct
        End Get
        Set(ByVal value As Boolean)
            _PctFeeProduct = value
        End Set
    End Property

    ''' <summary>
    ''' Holds a SubscriptionMedia value that the factory defaults to PAYSUP and that New alone
    ''' leaves at the enum's default.
    ''' </summary>
    Public Property CreateProductRelationshipType() As SubscriptionMedia
        Get
            Return _CreateProductRelationshipType
        End Get
        Set(ByVal value As SubscriptionMedia)
            _CreateProductRelationshipType = value
        End Set
    End Property

    Public Property CopyEbusinessControls() As Boolean
        Get
            Return _CopyEbusinessControls
        End Get
        Set(value As Boolean)
            _CopyEbusinessControls = value
        End Set
    End Property

    Public Property CopyCategoriesAndKeywords() As Boolean
        Get
            Return _CopyCategoriesAndKeywords
        End Get
        Set(value As Boolean)
            _CopyCategoriesAndKeywords = value
        End Set
    End Property
    Public Property CopyRelationships() As Boolean
        Get
            Return _CopyRelationships
        End Get
        Set(ByVal Value As Boolean)
            _CopyRelationships = Value
        End Set
    End Property
    Public Property CopyPaymentSchedules() As Boolean
        Get
            Return _CopyPaymentSchedules
        End Get
        Set(ByVal Value As Boolean)
            _CopyPaymentSchedules = Value
        End Set
    End Property
    ''' <summary>
    ''' Any value, Nothing included, is stored unchanged, so readers of this property may see
    ''' Nothing on a factory-built instance.
    ''' </summary>
    Public Property RecognitionMethodCodeNew() As String
        Get
            Return _RecognitionMethodCodeNew
        End Get
        Set(ByVal Value As String)
            _RecognitionMethodCodeNew = Value
        End Set
    End Property
    Public Property RecognitionDateNew() As Date
        Get
            Return _RecognitionDateNew
        End Get
        Set(ByVal Value As Date)
            _RecognitionDateNew = Value
        End Set
    End Property

    ''' <summary>
    ''' The only Boolean option whose field starts False while the factory's default is True.
    ''' </summary>
    Public Property CopyQuestionnaire() As Boolean
        Get
            Return _CopyQuestionnaire
        End Get
        Set(ByVal value As Boolean)
            _CopyQuestionnaire = value
        End Set
    End Property

    Public Property CopyImages() As Boolean
        Get
            Return _CopyImages
        End Get
        Set(ByVal value As Boolean)
            _CopyImages = value
        End Set
    End Property

    Public Property CopyRotatingImages() As Boolean
        Get
            Return _CopyRotatingImages
        End Get
        Set(ByVal value As Boolean)
            _CopyRotatingImages = value
        End Set
    End Property

    Public Property IsRepeatingMeeting() As Boolean
        Get
            Return _IsRepeatingMeeting
        End Get
        Set(ByVal value As Boolean)
            _IsRepeatingMeeting = value
        End Set
    End Property


#End Region
    ''' <summary>
    ''' Builds a populated instance in one call, assigning options through the properties so that
    ''' the Nothing guards on the code setters apply and an omitted code argument leaves its empty
    ''' default. For example, passing only the seven required arguments yields CopyRatesAndPrices,
    ''' CopyComponents and CopyQuestionnaire True, CopySubIssues False, the six codes empty,
    ''' RecognitionMethodCodeNew Nothing and CreateProductRelationshipType PAYSUP; CopyRate stays
    ''' False and FullProductNameNew reads as ProductNameTo.
    ''' </summary>
    Public Overloads Shared Function GetCopyProductArgsObject(ByVal ProductCodeNew As String, ByVal ParentProductNew As String, ByVal ProductNameTo As String, ByVal ProductClassCodeNew As String,
                           ByVal ProductTypeCodeNew As String, ByVal AvailableDateNew As Date, ByVal ProdDescNew As String, Optional ByVal StartDateNew As String = "",
                          Optional ByVal EndDateNew As String = "", Optional ByVal CopyRatesAndPrices As Boolean = True, Optional ByVal CopySubscriptionBenefit As Boolean = True,
                            Optional ByVal CopyCancellation As Boolean = True, Optional ByVal CopyShipping As Boolean = True,
                            Optional ByVal CopyComponents As Boolean = True, Optional ByVal CopyWebTextinformation As Boolean = True,
                            Optional ByVal CopySubIssues As Boolean = False, Optional ByVal CopyBoothInventory As Boolean = False,
                            Optional ByVal CopySubproducts As Boolean = False, Optional ByVal UseDefaultSysAccts As Boolean = True,
                            Optional ByVal MaskSysAccts As Boolean = False, Optional ByVal CopyRevenueAccts As Boolean = True,
                            Optional ByVal MaskRevenueAccts As Boolean = False, Optional ByVal AccountMask As String = "",
                            Optional ByVal Level2New As String = "", Optional ByVal Level3New As String = "",
                            Optional ByVal CopyRequirements As Boolean = False, Optional ByVal CopyLocation As Boolean = False,
                         Optional ByVal AssociatedProductTypeCode As String = Nothing, Optional ByVal AdTypeCode As String = Nothing,
                            Optional ByVal AdSizeCode As String = Nothing, Optional ByVal AdColorWebMedia As String = Nothing,
                         Optional ByVal AdPremiumPostionCode As String = Nothing, Optional ByVal InvoiceRuleCode As String = Nothing,
                        Optional ByVal MembersOnly As Boolean = False, Optional ByVal EligibleForSalesCom As Boolean = False, Optional ByVal EligibleForAgencyCom As Boolean = False,
                            Optional ByVal RequiresContract As Boolean = False, Optional ByVal IncludePCTFeeSurchargeCalculation As Boolean = False,
                            Optional ByVal UseAdvRateCardPrice As Boolean = False, Optional ByVal PercentFeeProduct As Boolean = False,
                            Optional ByVal IsDonationFlag As Boolean = False, Optional ByVal CopyLinkedCustomer As Boolean = False,
                           Optional ByVal CreateProductRelationshipType As SubscriptionMedia = SubscriptionMedia.PAYSUP, Optional ByVal CopyEbusinessControls As Boolean = False,
                          Optional ByVal CopyCategoriesAndKeywords As Boolean = False,
                           Optional ByVal CopyRelationships As Boolean = False,
                           Optional ByVal CopyPaymentSchedules As Boolean = False,
                           Optional ByVal RecognitionMethodCodeNew As String = Nothing,
                           Optional ByVal RecognitionDateNew As Date = Nothing, Optional ByVal CopyQuestionnaire As Boolean = True, Optional ByVal CopyImages As Boolean = False, Optional ByVal CopyRotatingImages As Boolean = False, Optional ByVal IsRepeatingMeeting As Boolean = False) As ProductCopyArgs

        ' The constructor covers only the code, parent, class, type code and available date.
        ' Everything else is assigned below.
        Dim pCopyArgs = New ProductCopyArgs(ProductCodeNew, ParentProductNew, ProductClassCodeNew, ProductTypeCodeNew, AvailableDateNew)
        ' FullProductNameNew is not assigned in this method, so its getter returns the value
        ' stored here.
        pCopyArgs.ProductNameTo = ProductNameTo
        pCopyArgs.ProdDescNew = ProdDescNew
        pCopyArgs.CopySubscriptionBenefit = CopySubscriptionBenefit
        pCopyArgs.CopyCancellation = CopyCancellation
        pCopyArgs.CopyShipping = CopyShipping
        pCopyArgs.CopyComponents = CopyComponents
        pCopyArgs.CopyWebTextinformation = CopyWebTextinformation
        pCopyArgs.CopySubIssues = CopySubIssues
        pCopyArgs.UseDefaultSysAccts = UseDefaultSysAccts
        pCopyArgs.MaskSysAccts = MaskSysAccts
        pCopyArgs.CopyRevenueAccts = CopyRevenueAccts
        pCopyArgs.MaskRevenueAccts = MaskRevenueAccts
        pCopyArgs.CopySubproducts = CopySubproducts
        pCopyArgs.CopyRequirements = CopyRequirements
        pCopyArgs.AccountMask = AccountMask
        pCopyArgs.Level2New = Level2New
        pCopyArgs.Level3New = Level3New
        pCopyArgs.CopyLocation = CopyLocation
        pCopyArgs.CopyBoothInventory = CopyBoothInventory
        pCopyArgs.StartDateNew = StartDateNew
        pCopyArgs.EndDateNew = EndDateNew
        pCopyArgs.CopyRatesAndPrices = CopyRatesAndPrices
        ' Omitted code arguments arrive as Nothing, and these six setters ignore it, so the fields
        ' keep their empty-string start.
        pCopyArgs.AssociatedProductType = AssociatedProductTypeCode
        pCopyArgs.AdType = AdTypeCode
        pCopyArgs.AdSize = AdSizeCode
        pCopyArgs.AdColorWebMediaCode = AdColorWebMedia
        pCopyArgs.AdPremiumPostion = AdPremiumPostionCode
        pCopyArgs.InvoiceRule = InvoiceRuleCode
        ' Several parameters drop the Flag suffix of their properties, as MembersOnly here feeding
        ' MembersOnlyFlag.
        pCopyArgs.MembersOnlyFlag = MembersOnly
        pCopyArgs.EligibleForSalesComFlag = EligibleForSalesCom
        pCopyArgs.EligibleForAgencyComFlag = EligibleForAgencyCom
        pCopyArgs.RequiresContractFlag = RequiresContract
        pCopyArgs.IncludePCTFeeSurchargeCalculationFlag = IncludePCTFeeSurchargeCalculation
        ' Here and on the next line the argument and property names differ: UseAdvRateCardPrice
        ' feeds UseAdvRateCardPriceFlag and PercentFeeProduct feeds PctFeeProduct.
        pCopyArgs.UseAdvRateCardPriceFlag = UseAdvRateCardPrice
        pCopyArgs.PctFeeProduct = PercentFeeProduct
        pCopyArgs.IsDonationFlag = IsDonationFlag
        pCopyArgs.CopyLinkedCustomer = CopyLinkedCustomer
        ' Unless the caller passes another value, this stores SubscriptionMedia.PAYSUP.
        pCopyArgs.CreateProductRelationshipType = CreateProductRelationshipType
        pCopyArgs.CopyEbusinessControls = CopyEbusinessControls
        pCopyArgs.CopyCategoriesAndKeywords = CopyCategoriesAndKeywords
        pCopyArgs.CopyRelationships = CopyRelationships
        pCopyArgs.CopyPaymentSchedules = CopyPaymentSchedules
        ' With the argument omitted this stores Nothing over the field's empty-string start, since
        ' this setter has no Nothing guard.
        pCopyArgs.RecognitionMethodCodeNew = RecognitionMethodCodeNew
        pCopyArgs.RecognitionDateNew = RecognitionDateNew
        ' Because the factory default is True, a factory-built instance copies the questionnaire
        ' unless the caller passes False.
        pCopyArgs.CopyQuestionnaire = CopyQuestionnaire
        pCopyArgs.CopyImages = CopyImages
        pCopyArgs.CopyRotatingImages = CopyRotatingImages
        pCopyArgs.IsRepeatingMeeting = IsRepeatingMeeting

        ' A new instance is created on each call, and no state is kept or shared between calls.
        Return pCopyArgs

    End Function

End Class
End Namespace
