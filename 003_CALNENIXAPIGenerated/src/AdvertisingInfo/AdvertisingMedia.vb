Imports CALNENIX.API.Core

Namespace AdvertisingInfo
    ''' <summary>
    ''' Business object for one advertising medium. Most properties read and write named values
    ''' through the inherited Getter and Setter. The string key is separate from the property name,
    ''' so renaming a property leaves its key unchanged, and both must be kept in step by hand.
    ''' </summary>
    <System.ComponentModel.Description("Advertising Media")> _
    <Serializable()> _
    Public Class AdvertisingMedia
        Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia

        ''' <summary>
        ''' These values bypass Getter and Setter and sit in plain fields. They are not among the
        ''' names returned by PropertyDescriptors, and changing them goes through nothing that
        ''' Setter would do. They are Friend, so other code in the assembly can fill them even where
        ''' the public property is read-only.
        ''' </summary>
        Friend _IsAdvProductToBeFetchedActive As Boolean
        Friend _IsProductToBeFetchedNotExpired As Boolean
        Friend _AdvertisingMediaPurchaseAnalysis As IPurchaseAnalysis
        Friend _AdvertisingPercent As Decimal
        Friend _AdvertisingProducts As CALNENIX.API.ProductInfo.IProducts
        ''' <summary>
        ''' Nothing in this class computes or assigns the four calculated figures. They read as 0
        ''' until code in the assembly sets these fields. A zero here can mean either "not
        ''' calculated" or "calculated as zero".
        ''' </summary>
        Friend _CalculatedClassifiedAdPages As Decimal
        Friend _CalculatedDisplayAdPages As Decimal
        Friend _CalculatedAdvertisingPages As Decimal
        Friend _CalculatedAdvertisingPercent As Decimal

		''' <summary>
        ''' Initializes a new instance of the <see cref="AdvertisingMedia"/> class.
        ''' </summary>
        Public Sub New()

            MyBase.New()

        End Sub

		''' <summary>
        ''' Initializes a new instance of the <see cref="AdvertisingMedia"/> class.
        ''' </summary>
        ''' <param name="Container">The container.</param>
        Public Sub New(Container As Core.IBusinessObjectCollection)

            ' Passes Nothing for the row, so the object belongs to the container but starts with
            ' no row behind it.
            MyBase.New(Container, Nothing)

        End Sub

		''' <summary>
        ''' Initializes a new instance of the <see cref="AdvertisingMedia"/> class.
        ''' </summary>
        ''' <param name="Container">The container.</param>
        ''' <param name="Row">The row.</param>
        Public Sub New(Container As Core.IBusinessObjectCollection, Row As System.Data.DataRow)

            MyBase.New(Container, Row)

        End Sub

		''' <summary>
        ''' Initializes a new instance of the <see cref="AdvertisingMedia"/> class.
        ''' </summary>
        ''' <param name="Schema">The schema.</param>
        Public Sub New(Schema As Core.ISchema)

            MyBase.New(Schema)

        End Sub

		''' <summary>
        ''' Initializes a new instance of the <see cref="AdvertisingMedia"/> class.
        ''' </summary>
        ''' <param name="info">The info.</param>
        ''' <param name="context">The context.</param>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo,
                          context As System.Runtime.Serialization.StreamingContext)

            ' The serialization formatter calls this constructor when rebuilding the object, so
            ' its parameter list must stay exactly as it is.
            MyBase.New(info, context)

        End Sub


#Region " Defaults "

        ' No need to explicitly specify the default values here.
        'The Schema defaults are used by default anyway and don't have to be specified here

#End Region

		''' <summary>
        ''' Gets the Container Type.
        ''' </summary>
        ''' <value>
        ''' Container Type
        ''' </value>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Collections of this object are typed as AdvertisingMediaList. The value must
                ' name a list type that can hold AdvertisingMedia.
                Return GetType(AdvertisingMediaList)
            End Get
        End Property

#Region " Properties "

		''' <summary>
        ''' Gets or sets the Organization Id.
        ''' </summary>
        ''' <value>
        ''' Organization Id
        ''' </value>
        Public Overridable Property OrganizationId As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.OrganizationId
            Get
                ' CStr of a Nothing value yields Nothing, not an empty string, so callers must
                ' allow for Nothing. If Getter returned DBNull.Value, CStr would throw an
                ' InvalidCastException.
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(value As String)
                Setter("OrganizationId", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Organization Unit Id.
        ''' </summary>
        ''' <value>
        ''' Organization Unit Id
        ''' </value>
        Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(value As String)
                Setter("OrganizationUnitId", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Active Flag.
        ''' </summary>
        ''' <value>
        ''' Active Flag
        ''' </value>
        Public Overridable Property ActiveFlag As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.ActiveFlag
            Get
                ' CBool turns Nothing into False, so an unset flag reads the same as one set to
                ' False.
                Return CBool(Getter("ActiveFlag"))
            End Get
            Set(value As Boolean)
                Setter("ActiveFlag", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Description.
        ''' </summary>
        ''' <value>
        ''' Description
        ''' </value>
        Public Overridable Property Description As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.Description
            Get
                Return CStr(Getter("Description"))
            End Get
            Set(value As String)
                Setter("Description", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Linked Product Id.
        ''' </summary>
        ''' <value>
        ''' Linked Product Id
        ''' </value>
        Public Overridable Property LinkedProductId As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.LinkedProductId
            Get
                ' CLng turns Nothing into 0, so a missing product id and an id of 0 read the same.
                Return CLng(Getter("LinkedProductId"))
            End Get
            Set(value As Long)
                Setter("LinkedProductId", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Linked Parent Product.
        ''' </summary>
        ''' <value>
        ''' Linked Parent Product
        ''' </value>
        Public Overridable Property LinkedParentProduct As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.LinkedParentProduct
            Get
                Return CStr(Getter("LinkedParentProduct"))
            End Get
            Set(value As String)
                Setter("LinkedParentProduct", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Linked Product Code.
        ''' </summary>
        ''' <value>
        ''' Linked Product Code
        ''' </value>
        Public Overridable Property LinkedProductCode As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.LinkedProductCode
            Get
                Return CStr(Getter("LinkedProductCode"))
            End Get
            Set(value As String)
                Setter("LinkedProductCode", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Linked Product Subsystem.
        ''' </summary>
        ''' <value>
        ''' Linked Product Subsystem
        ''' </value>
        Public Overridable Property LinkedProductSubsystem As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.LinkedProductSubsystem
            Get
                Return CStr(Getter("LinkedProductSubsystem"))
            End Get
            Set(value As String)
                Setter("LinkedProductSubsystem", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Media Type Code.
        ''' </summary>
        ''' <value>
        ''' Media Type Code
        ''' </value>
        Public Overridable Property MediaTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.MediaTypeCode
            Get
                ' CType passes Nothing through unchanged. A stored object that does not implement
                ' ICode throws an InvalidCastException here rather than at the caller.
                Return CType(Getter("MediaTypeCode"), Core.ICode)
            End Get
            Set(value As Core.ICode)
                Setter("MediaTypeCode", value)
            End Set
        End Property


        ''' <summary>
        ''' Gets the Media Type Code.
        ''' </summary>
        ''' <value>
        ''' Media Type Code
        ''' </value>
        Public Property MediaTypeCodeString As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.MediaTypeCodeString
            Get
                ' Reads the same "MediaTypeCode" key as the typed property, with the extra True
                ' argument, and casts the result to String. Both properties therefore show one
                ' stored value.
                Return CStr(Getter("MediaTypeCode", True))
            End Get
            Set(value As String)
                ' The lookup runs on the list held by the current MediaTypeCode, so a code must
                ' already be set. ICode is an interface, so List is an instance member, and
                ' calling it while MediaTypeCode is Nothing throws a NullReferenceException before
                ' any lookup happens. The result replaces the whole code object through the typed
                ' property, so the change goes through Setter under the "MediaTypeCode" key.
                MediaTypeCode = MediaTypeCode.List(Value).ToCodeObject
            End Set
        End Property

		''' <summary>
        ''' Gets or sets the Media Class Code.
        ''' </summary>
        ''' <value>
        ''' Media Class Code
        ''' </value>
        Public Overridable Property MediaClassCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.MediaClassCode
            Get
                Return CType(Getter("MediaClassCode"), Core.ICode)
            End Get
            Set(value As Core.ICode)
                Setter("MediaClassCode", value)
            End Set
        End Property


        ''' <summary>
        ''' Gets the Media Class Code.
        ''' </summary>
        ''' <value>
        ''' Media Class Code
        ''' </value>
        Public Property MediaClassCodeString As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.MediaClassCodeString
            Get
                Return CStr(Getter("MediaClassCode", True))
            End Get
            Set(value As String)
                ' Same rule as MediaTypeCodeString: MediaClassCode must not be Nothing, or the
                ' List call throws.
                MediaClassCode = MediaClassCode.List(Value).ToCodeObject
            End Set
        End Property

		''' <summary>
        ''' Gets or sets the Invoice Rule Code.
        ''' </summary>
        ''' <value>
        ''' Invoice Rule Code
        ''' </value>
        Public Overridable Property InvoiceRuleCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.InvoiceRuleCode
            Get
                Return CType(Getter("InvoiceRuleCode"), Core.ICode)
            End Get
            Set(value As Core.ICode)
                Setter("InvoiceRuleCode", value)
            End Set
        End Property


        ''' <summary>
        ''' Gets the Invoice Rule Code.
        ''' </summary>
        ''' <value>
        ''' Invoice Rule Code
        ''' </value>
        Public Property InvoiceRuleCodeString As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.InvoiceRuleCodeString
            Get
                Return CStr(Getter("InvoiceRuleCode", True))
            End Get
            Set(value As String)
                ' Same rule: InvoiceRuleCode must already hold a code, or the List call throws.
                InvoiceRuleCode = InvoiceRuleCode.List(Value).ToCodeObject
            End Set
        End Property

		''' <summary>
        ''' Gets or sets the Available To Invoice Date.
        ''' </summary>
        ''' <value>
        ''' Available To Invoice Date
        ''' </value>
        Public Overridable Property AvailableToInvoiceDate As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.AvailableToInvoiceDate
            Get
                ' CDate turns Nothing into the default Date, midnight of 1 January 0001. That
                ' value comes back for an unset date instead of an error.
                Return CDate(Getter("AvailableToInvoiceDate"))
            End Get
            Set(value As Date)
                Setter("AvailableToInvoiceDate", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Publisher Master Customer Id.
        ''' </summary>
        ''' <value>
        ''' Publisher Master Customer Id
        ''' </value>
        Public Overridable Property PublisherMasterCustomerId As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.PublisherMasterCustomerId
            Get
                Return CStr(Getter("PublisherMasterCustomerId"))
            End Get
            Set(value As String)
                Setter("PublisherMasterCustomerId", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Publisher Sub Customer Id.
        ''' </summary>
        ''' <value>
        ''' Publisher Sub Customer Id
        ''' </value>
        Public Overridable Property PublisherSubCustomerId As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.PublisherSubCustomerId
            Get
                ' CInt narrows the stored value. A value outside the Integer range throws an
                ' OverflowException, and a fractional value is rounded to the nearest even
                ' integer, so 2.5 becomes 2.
                Return CInt(Getter("PublisherSubCustomerId"))
            End Get
            Set(value As Integer)
                Setter("PublisherSubCustomerId", value)
            End Set
        End Property


		''' <summary>
        ''' Gets the Added By.
        ''' </summary>
        ''' <value>
        ''' Added By
        ''' </value>
        Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.AddedBy
            Get
                ' Read-only: this class offers no way to set it, so the value is whatever Getter
                ' returns for "AddedBy".
                Return CStr(Getter("AddedBy"))
            End Get
        End Property


		''' <summary>
        ''' Gets the Added On.
        ''' </summary>
        ''' <value>
        ''' Added On
        ''' </value>
        Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property


		''' <summary>
        ''' Gets the Changed By.
        ''' </summary>
        ''' <value>
        ''' Changed By
        ''' </value>
        Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property


		''' <summary>
        ''' Gets the Changed On.
        ''' </summary>
        ''' <value>
        ''' Changed On
        ''' </value>
        Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property


		''' <summary>
        ''' Gets the Concurrency ID.
        ''' </summary>
        ''' <value>
        ''' Concurrency ID
        ''' </value>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.ConcurrencyId
            Get
                ' Read-only like the audit fields. This class never changes the value, so it only
                ' reflects what Getter holds.
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property


		''' <summary>
        ''' Gets or sets the Linked Product Short Name.
        ''' </summary>
        ''' <value>
        ''' Linked Product Short Name
        ''' </value>
        Public Overridable Property LinkedProductShortName As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.LinkedProductShortName
            Get
                Return CStr(Getter("LinkedProductShortName"))
            End Get
            Set(value As String)
                Setter("LinkedProductShortName", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Requires Contract Flag.
        ''' </summary>
        ''' <value>
        ''' Requires Contract Flag
        ''' </value>
        Public Overridable Property RequiresContractFlag As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.RequiresContractFlag
            Get
                Return CBool(Getter("RequiresContractFlag"))
            End Get
            Set(value As Boolean)
                Setter("RequiresContractFlag", value)
            End Set
        End Property


		''' <summary>
        ''' Gets the Contract Media List.
        ''' </summary>
        ''' <value>
        ''' Contract Media List
        ''' </value>
        Public Overridable ReadOnly Property ContractMediaList As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.ContractMediaList
            Get
                ' Read-only reference. Callers change the list's contents, not which list this
                ' object holds.
                Return CType(Getter("ContractMediaList"), CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList)
            End Get
        End Property


		''' <summary>
        ''' Gets the Contacts.
        ''' </summary>
        ''' <value>
        ''' Contacts
        ''' </value>
        Public Overridable ReadOnly Property Contacts As CALNENIX.API.AdvertisingInfo.IAdvertisingMediaContacts Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.Contacts
            Get
                Return CType(Getter("Contacts"), CALNENIX.API.AdvertisingInfo.IAdvertisingMediaContacts)
            End Get
        End Property


		''' <summary>
        ''' Gets or sets the Media Code.
        ''' </summary>
        ''' <value>
        ''' Media Code
        ''' </value>
        Public Overridable Property MediaCode As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.MediaCode
            Get
                Return CStr(Getter("MediaCode"))
            End Get
            Set(value As String)
                Setter("MediaCode", value)
            End Set
        End Property


		''' <summary>
        ''' Gets the Linked Product Info.
        ''' </summary>
        ''' <value>
        ''' Linked Product Info
        ''' </value>
        Public Overridable ReadOnly Property LinkedProductInfo As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.LinkedProductInfo
            Get
                ' The cast throws an InvalidCastException if the stored object is not an IProduct.
                ' Nothing passes through as Nothing.
                Return CType(Getter("LinkedProductInfo"), CALNENIX.API.ProductInfo.IProduct)
            End Get
        End Property


		''' <summary>
        ''' Gets the Publisher Info.
        ''' </summary>
        ''' <value>
        ''' Publisher Info
        ''' </value>
        Public Overridable ReadOnly Property PublisherInfo As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.PublisherInfo
            Get
                Return CType(Getter("PublisherInfo"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property


		''' <summary>
        ''' Gets the Product Info.
        ''' </summary>
        ''' <value>
        ''' Product Info
        ''' </value>
        Public Overridable ReadOnly Property ProductInfo As CALNENIX.API.ProductInfo.IProducts Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.ProductInfo
            Get
                Return CType(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProducts)
            End Get
        End Property


		''' <summary>
        ''' Gets the Orders Related To This Media Info.
        ''' </summary>
        ''' <value>
        ''' Orders Related To This Media Info
        ''' </value>
        Public Overridable ReadOnly Property OrdersRelatedToThisMediaInfo As CALNENIX.API.OrderInfo.IOrderDetails Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.OrdersRelatedToThisMediaInfo
            Get
                Return CType(Getter("OrdersRelatedToThisMediaInfo"), CALNENIX.API.OrderInfo.IOrderDetails)
            End Get
        End Property


		''' <summary>
        ''' Gets or sets the Is Adv Product To Be Fetched Active.
        ''' </summary>
        ''' <value>
        ''' Is Adv Product To Be Fetched Active
        ''' </value>
        Public Overridable Property IsAdvProductToBeFetchedActive As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.IsAdvProductToBeFetchedActive
            Get
                ' Stored only in the field, so setting it does not go through Setter and the value
                ' is not part of the named values read by Getter.
                Return _IsAdvProductToBeFetchedActive
            End Get
            Set(value As Boolean)
                _IsAdvProductToBeFetchedActive = value
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Is Product To Be Fetched Not Expired.
        ''' </summary>
        ''' <value>
        ''' Is Product To Be Fetched Not Expired
        ''' </value>
        Public Overridable Property IsProductToBeFetchedNotExpired As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.IsProductToBeFetchedNotExpired
            Get
                Return _IsProductToBeFetchedNotExpired
            End Get
            Set(value As Boolean)
                _IsProductToBeFetchedNotExpired = value
            End Set
        End Property


		''' <summary>
        ''' Gets the Advertising Products Info.
        ''' </summary>
        ''' <value>
        ''' Advertising Products Info
        ''' </value>
        Public Overridable ReadOnly Property AdvertisingProductsInfo As CALNENIX.API.ProductInfo.IProducts Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.AdvertisingProductsInfo
            Get
                Return CType(Getter("AdvertisingProductsInfo"), CALNENIX.API.ProductInfo.IProducts)
            End Get
        End Property


		''' <summary>
        ''' Gets or sets the Auto Add To New Contract Flag.
        ''' </summary>
        ''' <value>
        ''' Auto Add To New Contract Flag
        ''' </value>
        Public Overridable Property AutoAddToNewContractFlag As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.AutoAddToNewContractFlag
            Get
                Return CBool(Getter("AutoAddToNewContractFlag"))
            End Get
            Set(value As Boolean)
                Setter("AutoAddToNewContractFlag", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Ad Space Close Date.
        ''' </summary>
        ''' <value>
        ''' Ad Space Close Date
        ''' </value>
        Public Overridable Property AdSpaceCloseDate As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.AdSpaceCloseDate
            Get
                Return CDate(Getter("AdSpaceCloseDate"))
            End Get
            Set(value As Date)
                Setter("AdSpaceCloseDate", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Digital File Due Date.
        ''' </summary>
        ''' <value>
        ''' Digital File Due Date
        ''' </value>
        Public Overridable Property DigitalFileDueDate As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.DigitalFileDueDate
            Get
                Return CDate(Getter("DigitalFileDueDate"))
            End Get
            Set(value As Date)
                Setter("DigitalFileDueDate", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Art Due Date.
        ''' </summary>
        ''' <value>
        ''' Art Due Date
        ''' </value>
        Public Overridable Property ArtDueDate As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.ArtDueDate
            Get
                Return CDate(Getter("ArtDueDate"))
            End Get
            Set(value As Date)
                Setter("ArtDueDate", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Copy Due Date.
        ''' </summary>
        ''' <value>
        ''' Copy Due Date
        ''' </value>
        Public Overridable Property CopyDueDate As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.CopyDueDate
            Get
                Return CDate(Getter("CopyDueDate"))
            End Get
            Set(value As Date)
                Setter("CopyDueDate", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Camera Ready Due Date.
        ''' </summary>
        ''' <value>
        ''' Camera Ready Due Date
        ''' </value>
        Public Overridable Property CameraReadyDueDate As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.CameraReadyDueDate
            Get
                Return CDate(Getter("CameraReadyDueDate"))
            End Get
            Set(value As Date)
                Setter("CameraReadyDueDate", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Pages.
        ''' </summary>
        ''' <value>
        ''' Pages
        ''' </value>
        Public Overridable Property Pages As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.Pages
            Get
                Return CInt(Getter("Pages"))
            End Get
            Set(value As Integer)
                ' No check is made here against StartPage, AdvertisingPages or a negative count.
                ' Any Integer reaches Setter unchanged.
                Setter("Pages", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Start Page.
        ''' </summary>
        ''' <value>
        ''' Start Page
        ''' </value>
        Public Overridable Property StartPage As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.StartPage
            Get
                Return CInt(Getter("StartPage"))
            End Get
            Set(value As Integer)
                Setter("StartPage", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Advertising Pages.
        ''' </summary>
        ''' <value>
        ''' Advertising Pages
        ''' </value>
        Public Overridable Property AdvertisingPages As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.AdvertisingPages
            Get
                Return CInt(Getter("AdvertisingPages"))
            End Get
            Set(value As Integer)
                Setter("AdvertisingPages", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Days Before Start  Web Ad Material Due.
        ''' </summary>
        ''' <value>
        ''' Days Before Start  Web Ad Material Due
        ''' </value>
        Public Overridable Property DaysBeforeStartWebAdMaterialDue As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.DaysBeforeStartWebAdMaterialDue
            Get
                Return CInt(Getter("DaysBeforeStartWebAdMaterialDue"))
            End Get
            Set(value As Integer)
                ' This class does no range check, so a negative day count reaches Setter
                ' unchanged.
                Setter("DaysBeforeStartWebAdMaterialDue", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Advertising Display Ad Pages.
        ''' </summary>
        ''' <value>
        ''' Advertising Display Ad Pages
        ''' </value>
        Public Overridable Property AdvertisingDisplayAdPages As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.AdvertisingDisplayAdPages
            Get
                Return CInt(Getter("AdvertisingDisplayAdPages"))
            End Get
            Set(value As Integer)
                Setter("AdvertisingDisplayAdPages", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Advertising Classified Ad Pages.
        ''' </summary>
        ''' <value>
        ''' Advertising Classified Ad Pages
        ''' </value>
        Public Overridable Property AdvertisingClassifiedAdPages As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.AdvertisingClassifiedAdPages
            Get
                Return CInt(Getter("AdvertisingClassifiedAdPages"))
            End Get
            Set(value As Integer)
                Setter("AdvertisingClassifiedAdPages", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Internet Media Flag.
        ''' </summary>
        ''' <value>
        ''' Internet Media Flag
        ''' </value>
        Public Overridable Property InternetMediaFlag As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.InternetMediaFlag
            Get
                Return CBool(Getter("InternetMediaFlag"))
            End Get
            Set(value As Boolean)
                Setter("InternetMediaFlag", value)
            End Set
        End Property


		''' <summary>
        ''' Gets the Subscription Issues.
        ''' </summary>
        ''' <value>
        ''' Subscription Issues
        ''' </value>
        Public Overridable ReadOnly Property SubscriptionIssues As CALNENIX.API.SubscriptionInfo.ISubscriptionIssues Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.SubscriptionIssues
            Get
                Return CType(Getter("SubscriptionIssues"), CALNENIX.API.SubscriptionInfo.ISubscriptionIssues)
            End Get
        End Property


		''' <summary>
        ''' Gets the Advertising Media Purchase Analysis.
        ''' </summary>
        ''' <value>
        ''' Advertising Media Purchase Analysis
        ''' </value>
        Public Overridable ReadOnly Property AdvertisingMediaPurchaseAnalysis As IPurchaseAnalysis Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.AdvertisingMediaPurchaseAnalysis
            Get
                ' Read-only and field-backed, so only code in the assembly can fill it, through
                ' the Friend field.
                Return _AdvertisingMediaPurchaseAnalysis
            End Get
        End Property


		''' <summary>
        ''' Gets the Advertising Percent.
        ''' </summary>
        ''' <value>
        ''' Advertising Percent
        ''' </value>
        Public Overridable ReadOnly Property AdvertisingPercent As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.AdvertisingPercent
            Get
                Return _AdvertisingPercent
            End Get
        End Property


		''' <summary>
        ''' Gets the Advertising Products.
        ''' </summary>
        ''' <value>
        ''' Advertising Products
        ''' </value>
        Public Overridable ReadOnly Property AdvertisingProducts As CALNENIX.API.ProductInfo.IProducts Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.AdvertisingProducts
            Get
                Return _AdvertisingProducts
            End Get
        End Property


		''' <summary>
        ''' Gets or sets the Classified Ad Units Per Page.
        ''' </summary>
        ''' <value>
        ''' Classified Ad Units Per Page
        ''' </value>
        Public Overridable Property ClassifiedAdUnitsPerPage As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.ClassifiedAdUnitsPerPage
            Get
                ' Long, unlike the Integer page counts. A caller that narrows it to Integer must
                ' allow for overflow.
                Return CLng(Getter("ClassifiedAdUnitsPerPage"))
            End Get
            Set(value As Long)
                Setter("ClassifiedAdUnitsPerPage", value)
            End Set
        End Property


		''' <summary>
        ''' Gets or sets the Classified Ad Sale Unit Code.
        ''' </summary>
        ''' <value>
        ''' Classified Ad Sale Unit Code
        ''' </value>
        Public Overridable Property ClassifiedAdSaleUnitCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.ClassifiedAdSaleUnitCode
            Get
                Return CType(Getter("ClassifiedAdSaleUnitCode"), Core.ICode)
            End Get
            Set(value As Core.ICode)
                Setter("ClassifiedAdSaleUnitCode", value)
            End Set
        End Property


        ''' <summary>
        ''' Gets the Classified Ad Sale Unit Code.
        ''' </summary>
        ''' <value>
        ''' Classified Ad Sale Unit Code
        ''' </value>
        Public Property ClassifiedAdSaleUnitCodeString As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.ClassifiedAdSaleUnitCodeString
            Get
                Return CStr(Getter("ClassifiedAdSaleUnitCode", True))
            End Get
            Set(value As String)
                ' Same rule: ClassifiedAdSaleUnitCode must already hold a code, or the List call
                ' throws.
                ClassifiedAdSaleUnitCode = ClassifiedAdSaleUnitCode.List(Value).ToCodeObject
            End Set
        End Property

		''' <summary>
        ''' Gets the Advertising Product Quantity By Issue View List.
        ''' </summary>
        ''' <value>
        ''' Advertising Product Quantity By Issue View List
        ''' </value>
        Public Overridable ReadOnly Property AdvertisingProductQuantityByIssueViewList As CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.AdvertisingProductQuantityByIssueViewList
            Get
                Return CType(Getter("AdvertisingProductQuantityByIssueViewList"), CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList)
            End Get
        End Property


		''' <summary>
        ''' Gets the Adv Media Ad Pages View List.
        ''' </summary>
        ''' <value>
        ''' Adv Media Ad Pages View List
        ''' </value>
        Public Overridable ReadOnly Property AdvMediaAdPagesViewList As CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesViewList Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.AdvMediaAdPagesViewList
            Get
                Return CType(Getter("AdvMediaAdPagesViewList"), CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesViewList)
            End Get
        End Property


		''' <summary>
        ''' Gets the Calculated Classified Ad Pages.
        ''' </summary>
        ''' <value>
        ''' Calculated Classified Ad Pages
        ''' </value>
        Public Overridable ReadOnly Property CalculatedClassifiedAdPages As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.CalculatedClassifiedAdPages
            Get
                Return _CalculatedClassifiedAdPages
            End Get
        End Property


		''' <summary>
        ''' Gets the Calculated Display Ad Pages.
        ''' </summary>
        ''' <value>
        ''' Calculated Display Ad Pages
        ''' </value>
        Public Overridable ReadOnly Property CalculatedDisplayAdPages As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.CalculatedDisplayAdPages
            Get
                Return _CalculatedDisplayAdPages
            End Get
        End Property


		''' <summary>
        ''' Gets the Calculated Advertising Pages.
        ''' </summary>
        ''' <value>
        ''' Calculated Advertising Pages
        ''' </value>
        Public Overridable ReadOnly Property CalculatedAdvertisingPages As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.CalculatedAdvertisingPages
            Get
                Return _CalculatedAdvertisingPages
            End Get
        End Property


		''' <summary>
        ''' Gets the Calculated Advertising Percent.
        ''' </summary>
        ''' <value>
        ''' Calculated Advertising Percent
        ''' </value>
        Public Overridable ReadOnly Property CalculatedAdvertisingPercent As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.CalculatedAdvertisingPercent
            Get
                Return _CalculatedAdvertisingPercent
            End Get
        End Property


		''' <summary>
        ''' Gets the Sub Issue Adv Ad Pages View List.
        ''' </summary>
        ''' <value>
        ''' Sub Issue Adv Ad Pages View List
        ''' </value>
        Public Overridable ReadOnly Property SubIssueAdvAdPagesViewList As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesViewList Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.SubIssueAdvAdPagesViewList
            Get
                Return CType(Getter("SubIssueAdvAdPagesViewList"), CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesViewList)
            End Get
        End Property


#End Region

#Region " Methods "

		''' <summary>
        ''' Assign Values For Advertising Media Purchase Analysis.
        ''' </summary>
        Public Overridable Sub AssignValuesForAdvertisingMediaPurchaseAnalysis(Type As String) Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.AssignValuesForAdvertisingMediaPurchaseAnalysis
            ' Calling this on AdvertisingMedia always throws. Behaviour comes only from an
            ' override in a derived class, and the message points callers to the base layer
            ' method. Until such an override runs, AdvertisingMediaPurchaseAnalysis stays Nothing,
            ' because nothing in this class assigns its field.
            Throw New System.NotImplementedException(" AssignValuesForAdvertisingMediaPurchaseAnalysis is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

		''' <summary>
        ''' Assign Values For Advertising Media Purchase Analysis.
        ''' </summary>
        Public Overridable Sub AssignValuesForAdvertisingMediaPurchaseAnalysis(CycleEndDate As Date, CycleBeginDate As Date, Type As String) Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.AssignValuesForAdvertisingMediaPurchaseAnalysis
            ' Same rule as the single-argument overload: this class always throws, and only an
            ' override supplies the cycle-range behaviour.
            Throw New System.NotImplementedException(" AssignValuesForAdvertisingMediaPurchaseAnalysis is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

		''' <summary>
        ''' Assign Values For Advertising Media Purchase Analysis.
        ''' </summary>
        Public Overridable Sub AssignValuesForAdvertisingMediaPurchaseAnalysis(IssueDate As Date, SupplementSeq As Long, Type As String) Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.AssignValuesForAdvertisingMediaPurchaseAnalysis
            ' Same rule again for the issue-date and supplement overload. All three overloads
            ' share one interface member name, so each signature needs its own override.
            Throw New System.NotImplementedException(" AssignValuesForAdvertisingMediaPurchaseAnalysis is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

		''' <summary>
        ''' Get Adevertising Products.
        ''' </summary>
        Public Overridable Sub GetAdevertisingProducts(boolActive As Boolean, boolValid As Boolean, boolExpired As Boolean) Implements CALNENIX.API.AdvertisingInfo.IAdvertisingMedia.GetAdevertisingProducts
            ' Always throws here, so AdvertisingProducts keeps its field value, which is Nothing
            ' unless code in the assembly sets the Friend field directly.
            Throw New System.NotImplementedException(" GetAdevertisingProducts is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

#End Region

		''' <summary>
        ''' Standard method for retrieving Property Descriptors for this class
        ''' </summary>
        Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' VB array bounds are upper indexes, so (36) gives 37 slots, 0 through 36, one for
            ' each name below. A new name needs the bound raised to match, or the assignment
            ' throws an IndexOutOfRangeException. A raised bound with no name filled in leaves a
            ' Nothing slot in the sort order.
            Dim PropertyNames(36) As String
            Dim Attributes(0) As System.Attribute
            Attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Only stored values appear in this list. Collections, info objects, view lists,
            ' field-backed values and the String views of the codes are left out.
            PropertyNames(0) = "OrganizationId"
            PropertyNames(1) = "OrganizationUnitId"
            PropertyNames(2) = "ActiveFlag"
            PropertyNames(3) = "Description"
            PropertyNames(4) = "LinkedProductId"
            PropertyNames(5) = "LinkedParentProduct"
            PropertyNames(6) = "LinkedProductCode"
            PropertyNames(7) = "LinkedProductSubsystem"
            PropertyNames(8) = "MediaTypeCode"
            PropertyNames(9) = "MediaClassCode"
            PropertyNames(10) = "InvoiceRuleCode"
            PropertyNames(11) = "AvailableToInvoiceDate"
            PropertyNames(12) = "PublisherMasterCustomerId"
            PropertyNames(13) = "PublisherSubCustomerId"
            PropertyNames(14) = "AddedBy"
            PropertyNames(15) = "AddedOn"
            PropertyNames(16) = "ChangedBy"
            PropertyNames(17) = "ChangedOn"
            PropertyNames(18) = "ConcurrencyId"
            PropertyNames(19) = "LinkedProductShortName"
            PropertyNames(20) = "RequiresContractFlag"
            PropertyNames(21) = "MediaCode"
            PropertyNames(22) = "AutoAddToNewContractFlag"
            PropertyNames(23) = "AdSpaceCloseDate"
            PropertyNames(24) = "DigitalFileDueDate"
            PropertyNames(25) = "ArtDueDate"
            PropertyNames(26) = "CopyDueDate"
            PropertyNames(27) = "CameraReadyDueDate"
            PropertyNames(28) = "Pages"
            PropertyNames(29) = "StartPage"
            PropertyNames(30) = "AdvertisingPages"
            PropertyNames(31) = "DaysBeforeStartWebAdMaterialDue"
            PropertyNames(32) = "AdvertisingDisplayAdPages"
            PropertyNames(33) = "AdvertisingClassifiedAdPages"
            PropertyNames(34) = "InternetMediaFlag"
            PropertyNames(35) = "ClassifiedAdUnitsPerPage"
            ' The last slot is index 36, the upper bound declared above. Both must move together.
            PropertyNames(36) = "ClassifiedAdSaleUnitCode"

            ' Descriptors come from the type that App maps IAdvertisingMedia to, not from
            ' GetType(AdvertisingMedia). The list therefore follows whatever concrete type is
            ' registered for the interface. Sorting by name array puts the listed properties first
            ' in the order given here, and the rest follow.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingMedia)), Attributes).Sort(PropertyNames)

        End Function

    End Class

End Namespace
