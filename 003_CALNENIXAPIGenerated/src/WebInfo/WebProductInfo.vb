' Wraps one web product record as a typed object whose properties mostly read a named value
' through the inherited Getter and unbox it with DirectCast, while a smaller set also write back
' through Setter under the same key. A second group keeps its values in Friend fields instead, so
' only code in the same assembly or the public setters can fill them, and they live only in this
' instance. Four of the five constructors pass a container, a DataRow, a schema or serialization
' data straight to BusinessObject, and ContainerType names WebProductInfoList as the holding
' collection. The shared PropertyDescriptors function builds the bindable property list and orders
' it by a fixed list of 109 names that has to stay in step with the Getter keys used above it.
Namespace WebInfo
''' <summary>
''' Serializable lets formatters include instances in a serialized object graph; the constructor
''' taking SerializationInfo and StreamingContext further down is the matching entry point when an
''' instance is rebuilt.
''' </summary>
<Global.System.Serializable()> _
<Global.System.ComponentModel.Description("Web Product Info")> _
Public Class WebProductInfo
  Inherits CALNENIX.API.Core.BusinessObject
  Implements CALNENIX.API.WebInfo.IWebProductInfo

  ''' <summary>
  ''' Supplies no container, row or schema; only the base class's parameterless constructor runs, so
  ''' this object starts without any of the sources the other constructors hand over.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' Builds an instance attached to a collection but with no data row yet.
  ''' </summary>
  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
    ' Nothing is passed explicitly for the row so the same two-argument base constructor serves
    ' both this overload and the one that wraps an existing DataRow.
    MyBase.New(Container, Nothing)
  End Sub

  ''' <summary>
  ''' Wraps an existing DataRow inside a collection; neither argument is checked for Nothing here,
  ''' both go to the base class unchanged.
  ''' </summary>
  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As Global.System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  ''' <summary>
  ''' Schema-only construction: no collection and no row are given, so the object is tied only to
  ''' the schema it is built from.
  ''' </summary>
  Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)
  End Sub

  ''' <summary>
  ''' This exact (SerializationInfo, StreamingContext) signature is the one the .NET serialization
  ''' machinery calls for ISerializable types, so it must keep this shape for deserialization
  ''' through the base class to work.
  ''' </summary>
  Public Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  ''' <summary>
  ''' Reports the collection type rather than an instance; it has no setter and no per-object state,
  ''' so every WebProductInfo returns the same Type.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType As Global.System.Type
    Get
      ' Renaming or moving WebProductInfoList means changing this GetType as well, or the class
      ' stops compiling.
      Return GetType(WebProductInfoList)
    End Get
  End Property

  ''' <summary>
  ''' DisplayName and Description are what designers and data-binding tools show for this property
  ''' through its property descriptor. The key string passed to Getter equals the property name here
  ''' and in every Getter-backed member below, and the same strings reappear in PropertyDescriptors,
  ''' so a rename has to change all three places together.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Product Info")>
  <Global.System.ComponentModel.Description("Web Product Info Identifier")>
  Public Overridable ReadOnly Property ProductInfoId As Integer Implements CALNENIX.API.WebInfo.IWebProductInfo.ProductInfoId
    Get
      ' DirectCast performs no numeric conversion: a boxed Integer 42 returns 42, but a boxed Long
      ' 42L or Short 42S raises InvalidCastException, so the stored value must be exactly Int32.
      Return DirectCast(Getter("ProductInfoId"), Integer)
    End Get
  End Property

  ''' <summary>
  ''' ProductId is a Long while ProductInfoId is an Integer, so the two identifiers cannot be
  ''' compared or swapped without a widening conversion.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Product Identifier")>
  <Global.System.ComponentModel.Description("Product identifier")>
  Public Overridable ReadOnly Property ProductId As Long Implements CALNENIX.API.WebInfo.IWebProductInfo.ProductId
    Get
      ' Here the boxed value must be Int64: 7L unboxes to 7, whereas a boxed Integer 7 throws
      ' InvalidCastException because DirectCast does not widen.
      Return DirectCast(Getter("ProductId"), Long)
    End Get
  End Property

  ''' <summary>
  ''' The long Description text is metadata for tools only; the getter does no lookup or validation
  ''' against any organization table.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Organization Identifier")>
  <Global.System.ComponentModel.Description("Organization to which the product belongs.(Organizations are used in US Memberships to define MCF, PPI, and BPG programs). Must match value in ORGANIZATION table. Used for US Membership and associated programs.")>
  Public Overridable ReadOnly Property OrganizationId As String Implements CALNENIX.API.WebInfo.IWebProductInfo.OrganizationId
    Get
      ' A String cast lets Nothing through as Nothing, while any non-String object throws, so
      ' callers have to be ready for a Nothing organization identifier.
      Return DirectCast(Getter("OrganizationId"), String)
    End Get
  End Property

  ''' <summary>
  ''' OrganizationUnitId is read under its own key; nothing in this class checks that the unit
  ''' belongs to the organization returned by OrganizationId.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Organization Unit Identifier")>
  <Global.System.ComponentModel.Description("Organization Unit to which product belongs")>
  Public Overridable ReadOnly Property OrganizationUnitId As String Implements CALNENIX.API.WebInfo.IWebProductInfo.OrganizationUnitId
    Get
      Return DirectCast(Getter("OrganizationUnitId"), String)
    End Get
  End Property

  ''' <summary>
  ''' The product code is returned as raw text; uniqueness claimed in the Description is not
  ''' enforced by this getter.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Product Code")>
  <Global.System.ComponentModel.Description("Unique ID for the Product")>
  Public Overridable ReadOnly Property ProductCode As String Implements CALNENIX.API.WebInfo.IWebProductInfo.ProductCode
    Get
      Return DirectCast(Getter("ProductCode"), String)
    End Get
  End Property

  ''' <summary>
  ''' The parent is exposed only as its product code string, not as an object, so finding the parent
  ''' record means a separate lookup by this code.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Parent Product Code")>
  <Global.System.ComponentModel.Description("Identifies the product Code of the Parent Product")>
  Public Overridable ReadOnly Property ParentProduct As String Implements CALNENIX.API.WebInfo.IWebProductInfo.ParentProduct
    Get
      Return DirectCast(Getter("ParentProduct"), String)
    End Get
  End Property

  ''' <summary>
  ''' The label shown in tools is "Event Code" while the property and its key are Subsystem; binding
  ''' and PropertyDescriptors use the name Subsystem, not the display text.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Event Code")>
  <Global.System.ComponentModel.Description("(Currently used on to tag events by organization and create URL)")>
  Public Overridable ReadOnly Property Subsystem As String Implements CALNENIX.API.WebInfo.IWebProductInfo.Subsystem
    Get
      Return DirectCast(Getter("Subsystem"), String)
    End Get
  End Property

  ''' <summary>
  ''' ShortName and LongName are two independent keys; neither getter falls back to the other when
  ''' one is empty.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Short Name")>
  <Global.System.ComponentModel.Description("Short Name")>
  Public Overridable ReadOnly Property ShortName As String Implements CALNENIX.API.WebInfo.IWebProductInfo.ShortName
    Get
      Return DirectCast(Getter("ShortName"), String)
    End Get
  End Property

  <Global.System.ComponentModel.DisplayName("Long Name")>
  <Global.System.ComponentModel.Description("Long Name")>
  Public Overridable ReadOnly Property LongName As String Implements CALNENIX.API.WebInfo.IWebProductInfo.LongName
    Get
      Return DirectCast(Getter("LongName"), String)
    End Get
  End Property

  ''' <summary>
  ''' The code-object form of the product type; ProductTypeCodeString below reads the same key
  ''' through the two-argument Getter overload.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Product Type")>
  <Global.System.ComponentModel.Description("Signifies the Type of product (Subscription or Marketing Program or Event)")>
  Public Overridable ReadOnly Property ProductTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.IWebProductInfo.ProductTypeCode
    Get
      ' The stored value must implement CALNENIX.API.Core.ICode or the cast throws; Nothing passes
      ' through unchanged.
      Return DirectCast(Getter("ProductTypeCode"), CALNENIX.API.Core.ICode)
    End Get
  End Property

  ''' <summary>
  ''' Shares both DisplayName and Description with ProductTypeCode, so a property grid shows two
  ''' rows labelled "Product Type", one for the code object and one for its text.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Product Type")>
  <Global.System.ComponentModel.Description("Signifies the Type of product (Subscription or Marketing Program or Event)")>
  Public Readonly Property ProductTypeCodeString As String
    Get
      ' The extra True argument selects the other Getter overload for the same "ProductTypeCode"
      ' key, and its result must be a String or Nothing for the cast to succeed.
      Return DirectCast(Getter("ProductTypeCode", True), String)
    End Get
  End Property

  ''' <summary>
  ''' Code-object form of the product class; ProductClassCodeString below is its text companion and
  ''' follows the same two-getter pattern as the product type pair.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Product Class")>
  <Global.System.ComponentModel.Description("Used to group products (e.g., all journals within class of E-Journals, all inventory books within Books, etc.). Used for limited marketing program reporting capabilities.")>
  Public Overridable ReadOnly Property ProductClassCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.IWebProductInfo.ProductClassCode
    Get
      ' Throws InvalidCastException if the stored object does not implement ICode.
      Return DirectCast(Getter("ProductClassCode"), CALNENIX.API.Core.ICode)
    End Get
  End Property

  <Global.System.ComponentModel.DisplayName("Product Class")>
  <Global.System.ComponentModel.Description("Used to group products (e.g., all journals within class of E-Journals, all inventory books within Books, etc.). Used for limited marketing program reporting capabilities.")>
  Public Readonly Property ProductClassCodeString As String
    Get
      ' Same key as ProductClassCode, read with True as the second argument and cast to String
      ' instead of ICode.
      Return DirectCast(Getter("ProductClassCode", True), String)
    End Get
  End Property

  ''' <summary>
  ''' CurrencyLockCode is a plain String rather than an ICode, which is why it has no separate
  ''' String companion property like the type, class and status codes.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Currency Lock Code")>
  <Global.System.ComponentModel.Description("A currency can be associated with a product. This currency is then used for all transactions involving that product without respect to current bank conversion rates. The system does, however, track current exchange rates and transactions are posted in home currency based on those then-current rates.")>
  Public Overridable ReadOnly Property CurrencyLockCode As String Implements CALNENIX.API.WebInfo.IWebProductInfo.CurrencyLockCode
    Get
      ' No currency conversion happens here; the getter returns only the stored code text.
      Return DirectCast(Getter("CurrencyLockCode"), String)
    End Get
  End Property

  ''' <summary>
  ''' The "(Yes|No)" in the display name describes how the value is presented; the property itself
  ''' is a Boolean.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Master Product (Yes|No)")>
  <Global.System.ComponentModel.Description("Identifies that this Member type has multiple Products within the same Group. (Primarily for US Business Campaign member situation and mostly obsolete in new stores).")>
  Public Overridable ReadOnly Property MasterProductFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.MasterProductFlag
    Get
      ' Only a boxed Boolean unboxes here: True works, while a boxed Integer 1 or a String "Y"
      ' throws InvalidCastException.
      Return DirectCast(Getter("MasterProductFlag"), Boolean)
    End Get
  End Property

  ''' <summary>
  ''' This flag, AvailableDate and ExpirationDate are returned independently; nothing here combines
  ''' them, so any availability rule must be evaluated by the caller from all three.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Available to Order (Yes|No)")>
  <Global.System.ComponentModel.Description("If set to Yes, means that products are currently available for ordering via any ordering methods.")>
  Public Overridable ReadOnly Property AvailableToOrdersFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.AvailableToOrdersFlag
    Get
      Return DirectCast(Getter("AvailableToOrdersFlag"), Boolean)
    End Get
  End Property

  ''' <summary>
  ''' EcommerceBeginDate further down uses the same "Available Date" display name, so tools show two
  ''' identically labelled rows; they are told apart only by property name.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Available Date")>
  <Global.System.ComponentModel.Description("Date from which the product is available to orders")>
  Public Overridable ReadOnly Property AvailableDate As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.AvailableDate
    Get
      ' The stored value must be a boxed DateTime; a date held as a String throws
      ' InvalidCastException instead of being parsed.
      Return DirectCast(Getter("AvailableDate"), Date)
    End Get
  End Property

  ''' <summary>
  ''' The "Expiration Date" label is reused by EcommerceEndDate, so the same duplicate-label
  ''' situation as AvailableDate applies.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Expiration Date")>
  <Global.System.ComponentModel.Description("After Expiration date, product will not be available to orders.")>
  Public Overridable ReadOnly Property ExpirationDate As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.ExpirationDate
    Get
      Return DirectCast(Getter("ExpirationDate"), Date)
    End Get
  End Property

  ''' <summary>
  ''' The flag is returned as stored; this class performs no membership check before any order.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Members Only (Yes|No)")>
  <Global.System.ComponentModel.Description("Identifies the products to which specific member types (like NGE Books) can place orders. Used for Recruitment Model functionality in the US Membership (e.g to order Nature books, one must be NGE member). For regular subscriptions, value is set to No.")>
  Public Overridable ReadOnly Property MembersOnlyFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.MembersOnlyFlag
    Get
      Return DirectCast(Getter("MembersOnlyFlag"), Boolean)
    End Get
  End Property

  ''' <summary>
  ''' Read-only like the other display flags here, so a web layer cannot switch it through this
  ''' object.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Add to Cart (Yes|No)")>
  <Global.System.ComponentModel.Description("Add to Cart Flag in European stores is currently not used since entire program message is formatted as an Add-to-cart link without a separate OrderNow link/button (in US it is a button).")>
  Public Overridable ReadOnly Property AddToCartFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.AddToCartFlag
    Get
      Return DirectCast(Getter("AddToCartFlag"), Boolean)
    End Get
  End Property

  ''' <summary>
  ''' EcommerceFlag is independent of AvailableToOrdersFlag; both are raw flags, and a product can
  ''' carry any combination of the two.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Ecommerce Product/Service Flag (Yes|No)")>
  <Global.System.ComponentModel.Description("Identifies the products of Events (e.g. Conference) type or marketing program types to appear on the website for ordering")>
  Public Overridable ReadOnly Property EcommerceFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.EcommerceFlag
    Get
      Return DirectCast(Getter("EcommerceFlag"), Boolean)
    End Get
  End Property

  ''' <summary>
  ''' EcommerceBeginDate and EcommerceEndDate form a window, but nothing here checks that the begin
  ''' date precedes the end date or compares either with the current date.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Available Date")>
  <Global.System.ComponentModel.Description("Date on which product becomes available for ordering on the website in US")>
  Public Overridable ReadOnly Property EcommerceBeginDate As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.EcommerceBeginDate
    Get
      Return DirectCast(Getter("EcommerceBeginDate"), Date)
    End Get
  End Property

  <Global.System.ComponentModel.DisplayName("Expiration Date")>
  <Global.System.ComponentModel.Description("Date on which product will not be available for ordering on the website in US")>
  Public Overridable ReadOnly Property EcommerceEndDate As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.EcommerceEndDate
    Get
      Return DirectCast(Getter("EcommerceEndDate"), Date)
    End Get
  End Property

  ''' <summary>
  ''' Only a file name comes back; no path or URL is built here, and the recommended pixel sizes in
  ''' the display name are not enforced.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Small Image File Name (Recomm: 100px x 137px) (dhtml|jpg|gif|)")>
  <Global.System.ComponentModel.Description("Small image is display on Top of Product Page")>
  Public Overridable ReadOnly Property SmallImageFileName As String Implements CALNENIX.API.WebInfo.IWebProductInfo.SmallImageFileName
    Get
      Return DirectCast(Getter("SmallImageFileName"), String)
    End Get
  End Property

  ''' <summary>
  ''' Independent of SmallImageFileName; neither image getter substitutes the other when one is
  ''' empty.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Large Image File Name (Recomm: 220px x 301px) (dhtml|jpg|gif|)")>
  <Global.System.ComponentModel.Description("Large image is displayed on Order Form page")>
  Public Overridable ReadOnly Property LargeImageFileName As String Implements CALNENIX.API.WebInfo.IWebProductInfo.LargeImageFileName
    Get
      Return DirectCast(Getter("LargeImageFileName"), String)
    End Get
  End Property

  ''' <summary>
  ''' SpecialPromoFlag is read from the Getter source, whereas IsPromotional further down comes from
  ''' a Friend field, so the two can disagree unless the code that fills the field derives it from
  ''' this flag.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Special Promotion Flag (Yes|No)")>
  <Global.System.ComponentModel.Description("If the Promotional Messages are enabled for the Product")>
  Public Overridable ReadOnly Property SpecialPromoFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.SpecialPromoFlag
    Get
      Return DirectCast(Getter("SpecialPromoFlag"), Boolean)
    End Get
  End Property

  ''' <summary>
  ''' Likewise separate from IsFeatured, which is backed by the _IsFeatured field rather than by
  ''' Getter.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Special Feature Flag (Yes|No)")>
  <Global.System.ComponentModel.Description("If the Special Feature Flag is enabled")>
  Public Overridable ReadOnly Property SpecialFeatureFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.SpecialFeatureFlag
    Get
      Return DirectCast(Getter("SpecialFeatureFlag"), Boolean)
    End Get
  End Property

  ''' <summary>
  ''' Integer sort key; this class does not sort anything itself, so ordering and tie handling
  ''' belong to whoever reads SpecialFeatureSort.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Special Feature Sort")>
  <Global.System.ComponentModel.Description("sort order of Special Promotional Products")>
  Public Overridable ReadOnly Property SpecialFeatureSort As Integer Implements CALNENIX.API.WebInfo.IWebProductInfo.SpecialFeatureSort
    Get
      Return DirectCast(Getter("SpecialFeatureSort"), Integer)
    End Get
  End Property

  ''' <summary>
  ''' Returned as stored; deciding whether to render price alongside the image is left to the
  ''' caller.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Graphic Only (Yes|No)")>
  <Global.System.ComponentModel.Description("Used for web store components with media- some products will have only image while some will have both image and price.")>
  Public Overridable ReadOnly Property GraphicOnlyFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.GraphicOnlyFlag
    Get
      Return DirectCast(Getter("GraphicOnlyFlag"), Boolean)
    End Get
  End Property

  ''' <summary>
  ''' A second, separate sort key for promotions; nothing links it to SpecialFeatureSort, so equal
  ''' or conflicting values are possible.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Special Promotions Sort")>
  <Global.System.ComponentModel.Description("Sort order for products for display and used for special promotional Or special featured")>
  Public Overridable ReadOnly Property SpecialPromoSort As Integer Implements CALNENIX.API.WebInfo.IWebProductInfo.SpecialPromoSort
    Get
      Return DirectCast(Getter("SpecialPromoSort"), Integer)
    End Get
  End Property

  ''' <summary>
  ''' The promotion window is two raw dates, with no check here against SpecialPromoFlag or the
  ''' current date.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Promotional Begin Date")>
  <Global.System.ComponentModel.Description("Date on which the special promotion becomes effective (i.e. the describing copy desplays on the web page)")>
  Public Overridable ReadOnly Property SpecialPromoBeginDate As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.SpecialPromoBeginDate
    Get
      Return DirectCast(Getter("SpecialPromoBeginDate"), Date)
    End Get
  End Property

  <Global.System.ComponentModel.DisplayName("Promotional End Date")>
  <Global.System.ComponentModel.Description("Date on which the special promotion ends to display on WEB page")>
  Public Overridable ReadOnly Property SpecialPromoEndDate As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.SpecialPromoEndDate
    Get
      Return DirectCast(Getter("SpecialPromoEndDate"), Date)
    End Get
  End Property

  ''' <summary>
  ''' The feature window mirrors the promotion window and likewise carries no validation that begin
  ''' precedes end.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Special Feature Begin Date")>
  <Global.System.ComponentModel.Description("Date on which the special featured becomes effective (i.e. the describing copy desplays on the web page)")>
  Public Overridable ReadOnly Property SpecialFeatureBeginDate As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.SpecialFeatureBeginDate
    Get
      Return DirectCast(Getter("SpecialFeatureBeginDate"), Date)
    End Get
  End Property

  <Global.System.ComponentModel.DisplayName("Special Feature End Date")>
  <Global.System.ComponentModel.Description("Date on which the special featured ends to display on WEB page")>
  Public Overridable ReadOnly Property SpecialFeatureEndDate As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.SpecialFeatureEndDate
    Get
      Return DirectCast(Getter("SpecialFeatureEndDate"), Date)
    End Get
  End Property

  ''' <summary>
  ''' The behaviour described for Yes and No is carried out by web ordering code, not here; this
  ''' getter only returns the flag.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Require Login for Purchase (Yes|No)")>
  <Global.System.ComponentModel.Description("If set to Yes, then during web ordering, the system asks Existing members to log-in for offline purchase to be able to enter a customer account number before order can be placed. If set to No, the member is shown a registration form regardless.")>
  Public Overridable ReadOnly Property RequireLoginForPurchaseFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.RequireLoginForPurchaseFlag
    Get
      Return DirectCast(Getter("RequireLoginForPurchaseFlag"), Boolean)
    End Get
  End Property

  ''' <summary>
  ''' The doubled quotes in the Description are VB escaping for a literal quote character inside the
  ''' string.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Allow Bill Me (Yes|No)")>
  <Global.System.ComponentModel.Description("Allow ""Bill Me"" option on checkout for web orders")>
  Public Overridable ReadOnly Property AllowBillmeFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.AllowBillmeFlag
    Get
      Return DirectCast(Getter("AllowBillmeFlag"), Boolean)
    End Get
  End Property

  ''' <summary>
  ''' Code-object form of the status; ProductStatusCodeString gives the same key as text through the
  ''' two-argument Getter.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Product Status Code")>
  <Global.System.ComponentModel.Description("Can be Launch, Prelaunch, Discontinued, Internal, etc.")>
  Public Overridable ReadOnly Property ProductStatusCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.IWebProductInfo.ProductStatusCode
    Get
      ' Fails with InvalidCastException if the stored status object does not implement ICode.
      Return DirectCast(Getter("ProductStatusCode"), CALNENIX.API.Core.ICode)
    End Get
  End Property

  ''' <summary>
  ''' Duplicate display label with ProductStatusCode; this companion is also outside the sorted name
  ''' list and so appears after the listed properties.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Product Status Code")>
  <Global.System.ComponentModel.Description("Can be Launch, Prelaunch, Discontinued, Internal, etc.")>
  Public Readonly Property ProductStatusCodeString As String
    Get
      ' Reads "ProductStatusCode" with True so the text form comes back, cast to String.
      Return DirectCast(Getter("ProductStatusCode", True), String)
    End Get
  End Property

  ''' <summary>
  ''' Holds whatever date was stored with the status; it is not refreshed when ProductStatusCode is
  ''' read.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Product Status Date")>
  <Global.System.ComponentModel.Description("Date when product status changed")>
  Public Overridable ReadOnly Property ProductStatusDate As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.ProductStatusDate
    Get
      Return DirectCast(Getter("ProductStatusDate"), Date)
    End Get
  End Property

  ''' <summary>
  ''' The description text is returned verbatim; no encoding or trimming is applied here.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Web Long Description")>
  <Global.System.ComponentModel.Description("The long Description used for display on the website. Stores Web store descriptions and product code side description (used by Telequotes for quoting)")>
  Public Overridable ReadOnly Property WebLongDescription As String Implements CALNENIX.API.WebInfo.IWebProductInfo.WebLongDescription
    Get
      Return DirectCast(Getter("WebLongDescription"), String)
    End Get
  End Property

  ''' <summary>
  ''' A separate key from WebLongDescription; neither description falls back to the other.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Web Short Description")>
  <Global.System.ComponentModel.Description("The Short Description used on the website for display purposes. Stores short description for Invoices and order documents and some web store short descriptions")>
  Public Overridable ReadOnly Property WebShortDescription As String Implements CALNENIX.API.WebInfo.IWebProductInfo.WebShortDescription
    Get
      Return DirectCast(Getter("WebShortDescription"), String)
    End Get
  End Property

  ''' <summary>
  ''' LanguageLong and LanguageShort are independent strings with no relation enforced between them.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Language Long Text")>
  <Global.System.ComponentModel.Description("Language long description of the Language which is displayed on the website for Event")>
  Public Overridable ReadOnly Property LanguageLong As String Implements CALNENIX.API.WebInfo.IWebProductInfo.LanguageLong
    Get
      Return DirectCast(Getter("LanguageLong"), String)
    End Get
  End Property

  <Global.System.ComponentModel.DisplayName("Language Short Text")>
  <Global.System.ComponentModel.Description("Language short description of the Language which is displayed on the website for Event")>
  Public Overridable ReadOnly Property LanguageShort As String Implements CALNENIX.API.WebInfo.IWebProductInfo.LanguageShort
    Get
      Return DirectCast(Getter("LanguageShort"), String)
    End Get
  End Property

  ''' <summary>
  ''' The flag is reported only; no renewal logic exists in this class.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Renewable Flag (Yes|No)")>
  <Global.System.ComponentModel.Description("If set to Yes, the product is to be renewed , Customers can order property specific to Renewal ")>
  Public Overridable ReadOnly Property RenewableFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.RenewableFlag
    Get
      Return DirectCast(Getter("RenewableFlag"), Boolean)
    End Get
  End Property

  ''' <summary>
  ''' The boxed value must be a Decimal: a Double 10.0 throws InvalidCastException. The getter
  ''' defines no scale, so whether 10 means ten percent is up to the stored data.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Package Discount %")>
  <Global.System.ComponentModel.Description("Value to describe the Package Discount Value (Built for Sweden Product)")>
  Public Overridable ReadOnly Property PackageDiscountPercent As Decimal Implements CALNENIX.API.WebInfo.IWebProductInfo.PackageDiscountPercent
    Get
      Return DirectCast(Getter("PackageDiscountPercent"), Decimal)
    End Get
  End Property

  ''' <summary>
  ''' Code-object form of the package selection; PackageSelectionTypeCodeString is its text
  ''' companion.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Package Selection")>
  <Global.System.ComponentModel.Description("Value to describe the Package Selection Type(Expandable or Automatic) which is Used in Sweden Package Product Only")>
  Public Overridable ReadOnly Property PackageSelectionTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.IWebProductInfo.PackageSelectionTypeCode
    Get
      ' Throws if the stored value does not implement ICode; Nothing is returned as Nothing.
      Return DirectCast(Getter("PackageSelectionTypeCode"), CALNENIX.API.Core.ICode)
    End Get
  End Property

  <Global.System.ComponentModel.DisplayName("Package Selection")>
  <Global.System.ComponentModel.Description("Value to describe the Package Selection Type(Expandable or Automatic) which is Used in Sweden Package Product Only")>
  Public Readonly Property PackageSelectionTypeCodeString As String
    Get
      ' Same "PackageSelectionTypeCode" key read through the True overload and cast to String.
      Return DirectCast(Getter("PackageSelectionTypeCode", True), String)
    End Get
  End Property

  ''' <summary>
  ''' Capacity and MeetingRegistrations are raw counts; no remaining-seat value is derived here, and
  ''' nothing stops registrations from exceeding capacity.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Meeting Capacity")>
  <Global.System.ComponentModel.Description("Total number of seats available for meeting")>
  Public Overridable ReadOnly Property MeetingCapacity As Integer Implements CALNENIX.API.WebInfo.IWebProductInfo.MeetingCapacity
    Get
      Return DirectCast(Getter("MeetingCapacity"), Integer)
    End Get
  End Property

  ''' <summary>
  ''' Compared against MeetingLimitedSeatsThreshold only by callers; this class holds both numbers
  ''' without relating them.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Meeting Registrations")>
  <Global.System.ComponentModel.Description("Total number of registrations in this meeting")>
  Public Overridable ReadOnly Property MeetingRegistrations As Integer Implements CALNENIX.API.WebInfo.IWebProductInfo.MeetingRegistrations
    Get
      Return DirectCast(Getter("MeetingRegistrations"), Integer)
    End Get
  End Property

  ''' <summary>
  ''' MeetingStartDate comes from Getter while MeetingStartTime comes from a Friend field; a caller
  ''' wanting a full timestamp has to join them, for example
  ''' MeetingStartDate.Date.Add(MeetingStartTime) turns a date at midnight plus 9:30 into that date
  ''' at 09:30.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Meeting Start Date")>
  <Global.System.ComponentModel.Description("Date on which meeting starts")>
  Public Overridable ReadOnly Property MeetingStartDate As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.MeetingStartDate
    Get
      Return DirectCast(Getter("MeetingStartDate"), Date)
    End Get
  End Property

  ''' <summary>
  ''' MeetingEndDate pairs with the field-backed MeetingEndTime in the same way as the start values.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Meeting End Date")>
  <Global.System.ComponentModel.Description("Date on which meeting ends")>
  Public Overridable ReadOnly Property MeetingEndDate As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.MeetingEndDate
    Get
      Return DirectCast(Getter("MeetingEndDate"), Date)
    End Get
  End Property

  ''' <summary>
  ''' The enforcement described applies outside this class; the getter only returns the flag.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Enforce Meeting Inventory (Yes|No)")>
  <Global.System.ComponentModel.Description("If set to Yes seat tickets corresponding to the seat has to be present in the meeting")>
  Public Overridable ReadOnly Property EnforceMtgInventoryFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.EnforceMtgInventoryFlag
    Get
      Return DirectCast(Getter("EnforceMtgInventoryFlag"), Boolean)
    End Get
  End Property

  ''' <summary>
  ''' No comparison with MeetingStartDate happens here, so a last registration date after the
  ''' meeting start is not rejected.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Last Registration Date")>
  <Global.System.ComponentModel.Description("meeting last registration date")>
  Public Overridable ReadOnly Property MeetingLastRegistrationDate As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.MeetingLastRegistrationDate
    Get
      Return DirectCast(Getter("MeetingLastRegistrationDate"), Date)
    End Get
  End Property

  ''' <summary>
  ''' Waitlist capacity and waitlist registrations are separate raw Integers with no overflow check
  ''' between them.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Waitlist Capacity")>
  <Global.System.ComponentModel.Description("Total number of wait listed seats")>
  Public Overridable ReadOnly Property MeetingWaitListCapacity As Integer Implements CALNENIX.API.WebInfo.IWebProductInfo.MeetingWaitListCapacity
    Get
      Return DirectCast(Getter("MeetingWaitListCapacity"), Integer)
    End Get
  End Property

  <Global.System.ComponentModel.DisplayName("Waitlist Registrations")>
  <Global.System.ComponentModel.Description("Total number of wait registrations")>
  Public Overridable ReadOnly Property MeetingWaitListRegistrations As Integer Implements CALNENIX.API.WebInfo.IWebProductInfo.MeetingWaitListRegistrations
    Get
      Return DirectCast(Getter("MeetingWaitListRegistrations"), Integer)
    End Get
  End Property

  ''' <summary>
  ''' FacilityMasterCustomer is a String while FacilitySubCustomer is an Integer, so each key's
  ''' stored value must match its own type for the casts to succeed.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Facility Master Customer")>
  <Global.System.ComponentModel.Description("if meetings are organized by company(explicit pricing)")>
  Public Overridable ReadOnly Property FacilityMasterCustomer As String Implements CALNENIX.API.WebInfo.IWebProductInfo.FacilityMasterCustomer
    Get
      Return DirectCast(Getter("FacilityMasterCustomer"), String)
    End Get
  End Property

  ''' <summary>
  ''' Must be a boxed Integer; a numeric String for the sub-customer throws InvalidCastException.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Facility SubCustomer")>
  <Global.System.ComponentModel.Description("Facility SubCustomer")>
  Public Overridable ReadOnly Property FacilitySubCustomer As Integer Implements CALNENIX.API.WebInfo.IWebProductInfo.FacilitySubCustomer
    Get
      Return DirectCast(Getter("FacilitySubCustomer"), Integer)
    End Get
  End Property

  ''' <summary>
  ''' An Integer count with no conversion to TimeSpan; it is unrelated to MeetingStartTime and
  ''' MeetingEndTime, which are stored separately.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Meeting Length")>
  <Global.System.ComponentModel.Description("Number of hours meeting")>
  Public Overridable ReadOnly Property MeetingLength As Integer Implements CALNENIX.API.WebInfo.IWebProductInfo.MeetingLength
    Get
      Return DirectCast(Getter("MeetingLength"), Integer)
    End Get
  End Property

  ''' <summary>
  ''' The per-order maximum is only reported; no order quantity is checked against it here.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Maximum Tickets per Order")>
  <Global.System.ComponentModel.Description("The Maximum number of tickets on that given Meeting Order")>
  Public Overridable ReadOnly Property MaximumTickets As Integer Implements CALNENIX.API.WebInfo.IWebProductInfo.MaximumTickets
    Get
      Return DirectCast(Getter("MaximumTickets"), Integer)
    End Get
  End Property

  ''' <summary>
  ''' The property name and its key both use the lower-case spelling "Facilityname"; the key string
  ''' must keep that exact spelling.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Business Name")>
  <Global.System.ComponentModel.Description("Business Name of the Product")>
  Public Overridable ReadOnly Property Facilityname As String Implements CALNENIX.API.WebInfo.IWebProductInfo.Facilityname
    Get
      Return DirectCast(Getter("Facilityname"), String)
    End Get
  End Property

  ''' <summary>
  ''' InventoryFlag and AllowBackordersFlag are read independently; the backorder rule is not
  ''' applied in this class.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Inventory (Yes|No)")>
  <Global.System.ComponentModel.Description("If inventory is done for that particular product")>
  Public Overridable ReadOnly Property InventoryFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.InventoryFlag
    Get
      Return DirectCast(Getter("InventoryFlag"), Boolean)
    End Get
  End Property

  <Global.System.ComponentModel.DisplayName("Allow Backorder (Yes|No)")>
  <Global.System.ComponentModel.Description("Allow Backorder of the Product,Even though the quantity orderd is more than our Inventory")>
  Public Overridable ReadOnly Property AllowBackordersFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.AllowBackordersFlag
    Get
      Return DirectCast(Getter("AllowBackordersFlag"), Boolean)
    End Get
  End Property

  ''' <summary>
  ''' Must be a boxed Decimal; no unit of weight is defined or converted here.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Unit Weight")>
  <Global.System.ComponentModel.Description("Single unit weight of product")>
  Public Overridable ReadOnly Property InvUnitWeight As Decimal Implements CALNENIX.API.WebInfo.IWebProductInfo.InvUnitWeight
    Get
      Return DirectCast(Getter("InvUnitWeight"), Decimal)
    End Get
  End Property

  ''' <summary>
  ''' The stocking date is returned as stored, with no comparison to today.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Next Stocking Date")>
  <Global.System.ComponentModel.Description("Indicates date on which Next Stocking will happen")>
  Public Overridable ReadOnly Property NextInvReceiptDate As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.NextInvReceiptDate
    Get
      Return DirectCast(Getter("NextInvReceiptDate"), Date)
    End Get
  End Property

  ''' <summary>
  ''' The display name differs from the property name; binding uses Totalavailableinventory with its
  ''' lower-case spelling.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Available to Order Next Stocking")>
  <Global.System.ComponentModel.Description("Indicate the available Inventory for Booking")>
  Public Overridable ReadOnly Property Totalavailableinventory As Integer Implements CALNENIX.API.WebInfo.IWebProductInfo.Totalavailableinventory
    Get
      Return DirectCast(Getter("Totalavailableinventory"), Integer)
    End Get
  End Property

  ''' <summary>
  ''' First of the writable Getter-backed members: the getter and setter pass the same key, and
  ''' changing that string in only one of them would make them address different entries.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("User Defined Field 1")>
  <Global.System.ComponentModel.Description("User defined field at product level")>
  Public Overridable Property UserDefinedField1 As String Implements CALNENIX.API.WebInfo.IWebProductInfo.UserDefinedField1
    Get
      Return DirectCast(Getter("UserDefinedField1"), String)
    End Get
    Set(ByVal Value As String)
      ' The value is handed to Setter without any trimming or length check in this class.
      Setter("UserDefinedField1", Value)
    End Set
  End Property

  <Global.System.ComponentModel.DisplayName("User Defined Field 2")>
  <Global.System.ComponentModel.Description("User defined field at product level")>
  Public Overridable Property UserDefinedField2 As String Implements CALNENIX.API.WebInfo.IWebProductInfo.UserDefinedField2
    Get
      Return DirectCast(Getter("UserDefinedField2"), String)
    End Get
    Set(ByVal Value As String)
      Setter("UserDefinedField2", Value)
    End Set
  End Property

  <Global.System.ComponentModel.DisplayName("User Defined Field 3")>
  <Global.System.ComponentModel.Description("User defined field at product level")>
  Public Overridable Property UserDefinedField3 As String Implements CALNENIX.API.WebInfo.IWebProductInfo.UserDefinedField3
    Get
      Return DirectCast(Getter("UserDefinedField3"), String)
    End Get
    Set(ByVal Value As String)
      Setter("UserDefinedField3", Value)
    End Set
  End Property

  ''' <summary>
  ''' List goes through Getter and Setter, while ListPrice further down is stored in the _ListPrice
  ''' field; setting one never changes the other.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("List")>
  <Global.System.ComponentModel.Description("List Price for this Product")>
  Public Overridable Property List As Decimal Implements CALNENIX.API.WebInfo.IWebProductInfo.List
    Get
      ' Must unbox as Decimal; a Double price throws InvalidCastException.
      Return DirectCast(Getter("List"), Decimal)
    End Get
    Set(ByVal Value As Decimal)
      ' The Decimal is passed to Setter as Object under the "List" key, the same key the getter
      ' reads.
      Setter("List", Value)
    End Set
  End Property

  ''' <summary>
  ''' Member and MemberPrice follow the same split: this one is Getter/Setter-backed, MemberPrice
  ''' lives in _MemberPrice.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Member")>
  <Global.System.ComponentModel.Description("Member Price for this Product")>
  Public Overridable Property Member As Decimal Implements CALNENIX.API.WebInfo.IWebProductInfo.Member
    Get
      Return DirectCast(Getter("Member"), Decimal)
    End Get
    Set(ByVal Value As Decimal)
      Setter("Member", Value)
    End Set
  End Property

  ''' <summary>
  ''' Note the lower-case "p" in Yourprice; the key string matches that spelling, and it is
  ''' unrelated to the field-backed YourPrice* properties below.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Your Price")>
  <Global.System.ComponentModel.Description("Your Price for this Product")>
  Public Overridable Property Yourprice As Decimal Implements CALNENIX.API.WebInfo.IWebProductInfo.Yourprice
    Get
      Return DirectCast(Getter("Yourprice"), Decimal)
    End Get
    Set(ByVal Value As Decimal)
      Setter("Yourprice", Value)
    End Set
  End Property

  ''' <summary>
  ''' Read-only; the recurring-gift flag cannot be changed through this object.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Allow Recurring Gift")>
  <Global.System.ComponentModel.Description("Indicate if membership gift  with recurring billing")>
  Public Overridable ReadOnly Property AllowRecurringGiftFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.AllowRecurringGiftFlag
    Get
      Return DirectCast(Getter("AllowRecurringGiftFlag"), Boolean)
    End Get
  End Property

  ''' <summary>
  ''' The audit properties have no setters, so this class never updates who or when; their values
  ''' come only from the Getter source.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Added By")>
  <Global.System.ComponentModel.Description("User ID who created the Product Information")>
  Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.WebInfo.IWebProductInfo.AddedBy
    Get
      Return DirectCast(Getter("AddedBy"), String)
    End Get
  End Property

  <Global.System.ComponentModel.DisplayName("Added On")>
  <Global.System.ComponentModel.Description("Date and Time on which the Record was inserted first")>
  Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.AddedOn
    Get
      Return DirectCast(Getter("AddedOn"), Date)
    End Get
  End Property

  <Global.System.ComponentModel.DisplayName("Changed By")>
  <Global.System.ComponentModel.Description("User Id who changed the data in the record")>
  Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.WebInfo.IWebProductInfo.ChangedBy
    Get
      Return DirectCast(Getter("ChangedBy"), String)
    End Get
  End Property

  <Global.System.ComponentModel.DisplayName("Changed On")>
  <Global.System.ComponentModel.Description("Date and Time on which last updation was done in the Record")>
  Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.ChangedOn
    Get
      Return DirectCast(Getter("ChangedOn"), Date)
    End Get
  End Property

  ''' <summary>
  ''' A Long, so the boxed value must be Int64; it is read-only here and cannot be bumped through
  ''' this class.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Concurrency Number")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.WebInfo.IWebProductInfo.ConcurrencyId
    Get
      Return DirectCast(Getter("ConcurrencyId"), Long)
    End Get
  End Property

  ''' <summary>
  ''' A Friend field is writable by any code in this assembly, which is the only way IsFeatured
  ''' changes; until it is set it reads False.
  ''' </summary>
  Friend _IsFeatured As Boolean
  <Global.System.ComponentModel.DisplayName("IsFeatured")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property IsFeatured As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.IsFeatured
    Get
      Return _IsFeatured
    End Get
  End Property

  ''' <summary>
  ''' Same pattern as _IsFeatured: default False, filled only from inside the assembly, independent
  ''' of SpecialPromoFlag.
  ''' </summary>
  Friend _IsPromotional As Boolean
  <Global.System.ComponentModel.DisplayName("IsPromotional")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property IsPromotional As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.IsPromotional
    Get
      Return _IsPromotional
    End Get
  End Property

  ''' <summary>
  ''' Starts at 0D and can be set either through this Friend field or through the public ListPrice
  ''' setter; both write the same field.
  ''' </summary>
  Friend _ListPrice As Decimal
  <Global.System.ComponentModel.DisplayName("ListPrice")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property ListPrice As Decimal Implements CALNENIX.API.WebInfo.IWebProductInfo.ListPrice
    Get
      Return _ListPrice
    End Get
    Set(ByVal Value As Decimal)
      _ListPrice = Value
    End Set
  End Property

  ''' <summary>
  ''' No conversion links this to ListPrice: setting ListPrice to 20 leaves ListPriceInBaseCurrency
  ''' at 0 until it is assigned separately.
  ''' </summary>
  Friend _ListPriceInBaseCurrency As Decimal
  <Global.System.ComponentModel.DisplayName("ListPriceInBaseCurrency")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property ListPriceInBaseCurrency As Decimal Implements CALNENIX.API.WebInfo.IWebProductInfo.ListPriceInBaseCurrency
    Get
      Return _ListPriceInBaseCurrency
    End Get
    Set(ByVal Value As Decimal)
      _ListPriceInBaseCurrency = Value
    End Set
  End Property

  ''' <summary>
  ''' TimeSpan defaults to TimeSpan.Zero, so an unset end time reads as 00:00:00 and cannot be told
  ''' apart from a real midnight.
  ''' </summary>
  Friend _MeetingEndTime As Global.System.TimeSpan
  <Global.System.ComponentModel.DisplayName("MeetingEndTime")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property MeetingEndTime As Global.System.TimeSpan Implements CALNENIX.API.WebInfo.IWebProductInfo.MeetingEndTime
    Get
      ' Read-only publicly; only code in the assembly can set _MeetingEndTime.
      Return _MeetingEndTime
    End Get
  End Property

  ''' <summary>
  ''' Getter-backed but absent from the PropertyDescriptors name list, so its descriptor sorts after
  ''' the listed ones.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("MeetingProducts")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property MeetingProducts As CALNENIX.API.MeetingInfo.IMeetingProducts Implements CALNENIX.API.WebInfo.IWebProductInfo.MeetingProducts
    Get
      ' The stored object must implement IMeetingProducts or the cast throws; Nothing passes
      ' through.
      Return DirectCast(Getter("MeetingProducts"), CALNENIX.API.MeetingInfo.IMeetingProducts)
    End Get
  End Property

  ''' <summary>
  ''' Also Getter-backed and unlisted in PropertyDescriptors; read-only, so the track collection
  ''' cannot be replaced through this property.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("MeetingSessionProductTracks")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property MeetingSessionProductTracks As CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks Implements CALNENIX.API.WebInfo.IWebProductInfo.MeetingSessionProductTracks
    Get
      Return DirectCast(Getter("MeetingSessionProductTracks"), CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks)
    End Get
  End Property

  ''' <summary>
  ''' Although declared among the unlisted members, MeetingSessionTrackCode is in the
  ''' PropertyDescriptors list at index 73, so it sorts in that position.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("MeetingSessionTrackCode")>
  <Global.System.ComponentModel.Description("Enknowee Key to store SessionSubTracks specific to a product")>
  Public Overridable ReadOnly Property MeetingSessionTrackCode As String Implements CALNENIX.API.WebInfo.IWebProductInfo.MeetingSessionTrackCode
    Get
      Return DirectCast(Getter("MeetingSessionTrackCode"), String)
    End Get
  End Property

  ''' <summary>
  ''' Defaults to TimeSpan.Zero like _MeetingEndTime; the two time fields are set independently and
  ''' never checked for start before end.
  ''' </summary>
  Friend _MeetingStartTime As Global.System.TimeSpan
  <Global.System.ComponentModel.DisplayName("MeetingStartTime")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property MeetingStartTime As Global.System.TimeSpan Implements CALNENIX.API.WebInfo.IWebProductInfo.MeetingStartTime
    Get
      Return _MeetingStartTime
    End Get
  End Property

  ''' <summary>
  ''' Separate from the Getter-backed Member price; defaults to 0D until assigned.
  ''' </summary>
  Friend _MemberPrice As Decimal
  <Global.System.ComponentModel.DisplayName("MemberPrice")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property MemberPrice As Decimal Implements CALNENIX.API.WebInfo.IWebProductInfo.MemberPrice
    Get
      Return _MemberPrice
    End Get
    Set(ByVal Value As Decimal)
      _MemberPrice = Value
    End Set
  End Property

  ''' <summary>
  ''' Independent of MemberPrice; no conversion between the two is performed here.
  ''' </summary>
  Friend _MemberPriceInBaseCurrency As Decimal
  <Global.System.ComponentModel.DisplayName("MemberPriceInBaseCurrency")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property MemberPriceInBaseCurrency As Decimal Implements CALNENIX.API.WebInfo.IWebProductInfo.MemberPriceInBaseCurrency
    Get
      Return _MemberPriceInBaseCurrency
    End Get
    Set(ByVal Value As Decimal)
      _MemberPriceInBaseCurrency = Value
    End Set
  End Property

  ''' <summary>
  ''' Read-only Getter-backed collection outside the sorted name list; the cast requires
  ''' IProductRelatedCustomers.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("RelatedCustomers")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property RelatedCustomers As CALNENIX.API.ProductInfo.IProductRelatedCustomers Implements CALNENIX.API.WebInfo.IWebProductInfo.RelatedCustomers
    Get
      Return DirectCast(Getter("RelatedCustomers"), CALNENIX.API.ProductInfo.IProductRelatedCustomers)
    End Get
  End Property

  ''' <summary>
  ''' Defaults to Date.MinValue until code in the assembly assigns it; it is not linked to
  ''' AvailableDate, EcommerceBeginDate or MeetingStartDate.
  ''' </summary>
  Friend _StartDate As Date
  <Global.System.ComponentModel.DisplayName("StartDate")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property StartDate As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.StartDate
    Get
      Return _StartDate
    End Get
  End Property

  ''' <summary>
  ''' Read-only, so callers cannot replace the sub-product list through this property.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("SubProducts")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property SubProducts As CALNENIX.API.WebInfo.ICalmedorWebProductViewList Implements CALNENIX.API.WebInfo.IWebProductInfo.SubProducts
    Get
      ' The result must implement ICalmedorWebProductViewList or the cast throws. This property is
      ' not in the fixed name order.
      Return DirectCast(Getter("SubProducts"), CALNENIX.API.WebInfo.ICalmedorWebProductViewList)
    End Get
  End Property

  ''' <summary>
  ''' Initialising to String.Empty makes a read before any assignment return "" rather than Nothing;
  ''' the setter still accepts Nothing, after which the getter returns Nothing.
  ''' </summary>
  Friend _YourPriceCurrencyCode As String = String.Empty
  <Global.System.ComponentModel.DisplayName("YourPriceCurrencyCode")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property YourPriceCurrencyCode As String Implements CALNENIX.API.WebInfo.IWebProductInfo.YourPriceCurrencyCode
    Get
      Return _YourPriceCurrencyCode
    End Get
    Set(ByVal Value As String)
      _YourPriceCurrencyCode = Value
    End Set
  End Property

  ''' <summary>
  ''' Defaults to 0D; not derived from Yourprice or any other price here.
  ''' </summary>
  Friend _YourPriceInBaseCurrency As Decimal
  <Global.System.ComponentModel.DisplayName("YourPriceInBaseCurrency")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property YourPriceInBaseCurrency As Decimal Implements CALNENIX.API.WebInfo.IWebProductInfo.YourPriceInBaseCurrency
    Get
      Return _YourPriceInBaseCurrency
    End Get
    Set(ByVal Value As Decimal)
      _YourPriceInBaseCurrency = Value
    End Set
  End Property

  ''' <summary>
  ''' An Integer starting at 0; nothing limits it to non-negative values.
  ''' </summary>
  Friend _YourPriceMaxBadges As Integer
  <Global.System.ComponentModel.DisplayName("YourPriceMaxBadges")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property YourPriceMaxBadges As Integer Implements CALNENIX.API.WebInfo.IWebProductInfo.YourPriceMaxBadges
    Get
      Return _YourPriceMaxBadges
    End Get
    Set(ByVal Value As Integer)
      _YourPriceMaxBadges = Value
    End Set
  End Property

  ''' <summary>
  ''' Starts as String.Empty like the other YourPrice* strings, so unset reads are "" rather than
  ''' Nothing.
  ''' </summary>
  Friend _YourPriceRateCode As String = String.Empty
  <Global.System.ComponentModel.DisplayName("YourPriceRateCode")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property YourPriceRateCode As String Implements CALNENIX.API.WebInfo.IWebProductInfo.YourPriceRateCode
    Get
      Return _YourPriceRateCode
    End Get
    Set(ByVal Value As String)
      _YourPriceRateCode = Value
    End Set
  End Property

  ''' <summary>
  ''' Empty until assigned; no format is checked on the rate structure text.
  ''' </summary>
  Friend _YourPriceRateStructure As String = String.Empty
  <Global.System.ComponentModel.DisplayName("YourPriceRateStructure")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property YourPriceRateStructure As String Implements CALNENIX.API.WebInfo.IWebProductInfo.YourPriceRateStructure
    Get
      Return _YourPriceRateStructure
    End Get
    Set(ByVal Value As String)
      _YourPriceRateStructure = Value
    End Set
  End Property

  ''' <summary>
  ''' Held as a String, unlike the numeric identifiers, so no conversion happens when it is set.
  ''' </summary>
  Friend _YourPriceScheduleId As String = String.Empty
  <Global.System.ComponentModel.DisplayName("YourPriceScheduleId")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property YourPriceScheduleId As String Implements CALNENIX.API.WebInfo.IWebProductInfo.YourPriceScheduleId
    Get
      Return _YourPriceScheduleId
    End Get
    Set(ByVal Value As String)
      _YourPriceScheduleId = Value
    End Set
  End Property

  ''' <summary>
  ''' The alternate image names are read-only here, whereas their alt texts further down are
  ''' writable through Setter.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("Alt1LargeImageFileName")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property Alt1LargeImageFileName As String Implements CALNENIX.API.WebInfo.IWebProductInfo.Alt1LargeImageFileName
    Get
      Return DirectCast(Getter("Alt1LargeImageFileName"), String)
    End Get
  End Property

  <Global.System.ComponentModel.DisplayName("Alt1SmallImageFileName")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property Alt1SmallImageFileName As String Implements CALNENIX.API.WebInfo.IWebProductInfo.Alt1SmallImageFileName
    Get
      Return DirectCast(Getter("Alt1SmallImageFileName"), String)
    End Get
  End Property

  <Global.System.ComponentModel.DisplayName("Alt2LargeImageFileName")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property Alt2LargeImageFileName As String Implements CALNENIX.API.WebInfo.IWebProductInfo.Alt2LargeImageFileName
    Get
      Return DirectCast(Getter("Alt2LargeImageFileName"), String)
    End Get
  End Property

  <Global.System.ComponentModel.DisplayName("Alt2SmallImageFileName")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property Alt2SmallImageFileName As String Implements CALNENIX.API.WebInfo.IWebProductInfo.Alt2SmallImageFileName
    Get
      Return DirectCast(Getter("Alt2SmallImageFileName"), String)
    End Get
  End Property

  ''' <summary>
  ''' Returned as stored; nothing compares it with the current date or with SpecialPromoEndDate.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("GroupSaleEndDate")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property GroupSaleEndDate As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.GroupSaleEndDate
    Get
      Return DirectCast(Getter("GroupSaleEndDate"), Date)
    End Get
  End Property

  ''' <summary>
  ''' Read-only flag; the group price display decision is made by callers.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("DisplayGroupSalePriceFlag")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property DisplayGroupSalePriceFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.DisplayGroupSalePriceFlag
    Get
      Return DirectCast(Getter("DisplayGroupSalePriceFlag"), Boolean)
    End Get
  End Property

  ''' <summary>
  ''' The minimum and maximum comparison prices are separate keys; nothing checks that the minimum
  ''' does not exceed the maximum.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("MinimumGroupListComparisonPrice")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property MinimumGroupListComparisonPrice As Decimal Implements CALNENIX.API.WebInfo.IWebProductInfo.MinimumGroupListComparisonPrice
    Get
      Return DirectCast(Getter("MinimumGroupListComparisonPrice"), Decimal)
    End Get
  End Property

  <Global.System.ComponentModel.DisplayName("MaximumGroupListComparisonPrice")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property MaximumGroupListComparisonPrice As Decimal Implements CALNENIX.API.WebInfo.IWebProductInfo.MaximumGroupListComparisonPrice
    Get
      Return DirectCast(Getter("MaximumGroupListComparisonPrice"), Decimal)
    End Get
  End Property

  ''' <summary>
  ''' Same unchecked minimum/maximum pairing for member comparison prices; all four must unbox as
  ''' Decimal.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("MinimumGroupMemberComparisonPrice")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property MinimumGroupMemberComparisonPrice As Decimal Implements CALNENIX.API.WebInfo.IWebProductInfo.MinimumGroupMemberComparisonPrice
    Get
      Return DirectCast(Getter("MinimumGroupMemberComparisonPrice"), Decimal)
    End Get
  End Property

  <Global.System.ComponentModel.DisplayName("MaximumGroupMemberComparisonPrice")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property MaximumGroupMemberComparisonPrice As Decimal Implements CALNENIX.API.WebInfo.IWebProductInfo.MaximumGroupMemberComparisonPrice
    Get
      Return DirectCast(Getter("MaximumGroupMemberComparisonPrice"), Decimal)
    End Get
  End Property

  ''' <summary>
  ''' Code-object form of the shipping message; its text companion follows.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("WebShippingMessageCode")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property WebShippingMessageCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.IWebProductInfo.WebShippingMessageCode
    Get
      Return DirectCast(Getter("WebShippingMessageCode"), CALNENIX.API.Core.ICode)
    End Get
  End Property

  ''' <summary>
  ''' Shares its display name with WebShippingMessageCode and is outside the sorted name list.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("WebShippingMessageCode")>
  <Global.System.ComponentModel.Description("")>
  Public Readonly Property WebShippingMessageCodeString As String
    Get
      ' Reads the same key with True and casts the result to String.
      Return DirectCast(Getter("WebShippingMessageCode", True), String)
    End Get
  End Property

  ''' <summary>
  ''' Returned as stored, with no check against AvailableDate.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("PreorderAvailableDate")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property PreorderAvailableDate As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.PreorderAvailableDate
    Get
      Return DirectCast(Getter("PreorderAvailableDate"), Date)
    End Get
  End Property

  ''' <summary>
  ''' Writable Integer threshold; the setter does not validate against MeetingCapacity or reject
  ''' negatives.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("MeetingLimitedSeatsThreshold")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property MeetingLimitedSeatsThreshold As Integer Implements CALNENIX.API.WebInfo.IWebProductInfo.MeetingLimitedSeatsThreshold
    Get
      Return DirectCast(Getter("MeetingLimitedSeatsThreshold"), Integer)
    End Get
    Set(ByVal Value As Integer)
      Setter("MeetingLimitedSeatsThreshold", Value)
    End Set
  End Property

  ''' <summary>
  ''' Same pattern for inventory: no comparison with Totalavailableinventory happens here.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("InventoryLimitedQuantityThreshold")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property InventoryLimitedQuantityThreshold As Integer Implements CALNENIX.API.WebInfo.IWebProductInfo.InventoryLimitedQuantityThreshold
    Get
      Return DirectCast(Getter("InventoryLimitedQuantityThreshold"), Integer)
    End Get
    Set(ByVal Value As Integer)
      Setter("InventoryLimitedQuantityThreshold", Value)
    End Set
  End Property

  ''' <summary>
  ''' The Boolean is passed to Setter as Object; the getter then requires a boxed Boolean under the
  ''' same key.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("InventoryWebDisplayOutOfStockFlag")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property InventoryWebDisplayOutOfStockFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.InventoryWebDisplayOutOfStockFlag
    Get
      Return DirectCast(Getter("InventoryWebDisplayOutOfStockFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("InventoryWebDisplayOutOfStockFlag", Value)
    End Set
  End Property

  ''' <summary>
  ''' SubscriptionPrintEditionFlag and SubscriptionDigitalEditionFlag are independent, so both True
  ''' or both False are possible.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("SubscriptionPrintEditionFlag")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property SubscriptionPrintEditionFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.SubscriptionPrintEditionFlag
    Get
      Return DirectCast(Getter("SubscriptionPrintEditionFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("SubscriptionPrintEditionFlag", Value)
    End Set
  End Property

  <Global.System.ComponentModel.DisplayName("SubscriptionDigitalEditionFlag")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property SubscriptionDigitalEditionFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.SubscriptionDigitalEditionFlag
    Get
      Return DirectCast(Getter("SubscriptionDigitalEditionFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("SubscriptionDigitalEditionFlag", Value)
    End Set
  End Property

  ''' <summary>
  ''' Read-only string; no parsing into a number or interval is done here.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("SubscriptionFrequency")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property SubscriptionFrequency As String Implements CALNENIX.API.WebInfo.IWebProductInfo.SubscriptionFrequency
    Get
      Return DirectCast(Getter("SubscriptionFrequency"), String)
    End Get
  End Property

  ''' <summary>
  ''' InventoryIsbn and DigitalContentDeliveryIsbn are separate keys; neither is format-checked.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("InventoryIsbn")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property InventoryIsbn As String Implements CALNENIX.API.WebInfo.IWebProductInfo.InventoryIsbn
    Get
      Return DirectCast(Getter("InventoryIsbn"), String)
    End Get
    Set(ByVal Value As String)
      Setter("InventoryIsbn", Value)
    End Set
  End Property

  <Global.System.ComponentModel.DisplayName("DigitalContentDeliveryIsbn")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property DigitalContentDeliveryIsbn As String Implements CALNENIX.API.WebInfo.IWebProductInfo.DigitalContentDeliveryIsbn
    Get
      Return DirectCast(Getter("DigitalContentDeliveryIsbn"), String)
    End Get
    Set(ByVal Value As String)
      Setter("DigitalContentDeliveryIsbn", Value)
    End Set
  End Property

  ''' <summary>
  ''' Read-only text returned as stored.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("ShoppingCartTag")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable ReadOnly Property ShoppingCartTag As String Implements CALNENIX.API.WebInfo.IWebProductInfo.ShoppingCartTag
    Get
      Return DirectCast(Getter("ShoppingCartTag"), String)
    End Get
  End Property

  ''' <summary>
  ''' ProductURL is set directly; it is not built from PageUrlMask or ProductCode in this class.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("ProductURL")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property ProductURL As String Implements CALNENIX.API.WebInfo.IWebProductInfo.ProductURL
    Get
      Return DirectCast(Getter("ProductURL"), String)
    End Get
    Set(ByVal Value As String)
      Setter("ProductURL", Value)
    End Set
  End Property

  ''' <summary>
  ''' Writable flag with no tie to InventoryFlag or the shipping message code.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("EligibleForFreeShipping")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property EligibleForFreeShipping As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.EligibleForFreeShipping
    Get
      Return DirectCast(Getter("EligibleForFreeShipping"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("EligibleForFreeShipping", Value)
    End Set
  End Property

  ''' <summary>
  ''' The flag is stored and returned; no access rule is applied by this class.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("ShowEmployeesToNonManagersFlag")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property ShowEmployeesToNonManagersFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.ShowEmployeesToNonManagersFlag
    Get
      Return DirectCast(Getter("ShowEmployeesToNonManagersFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("ShowEmployeesToNonManagersFlag", Value)
    End Set
  End Property

  ''' <summary>
  ''' Writable and independent of MeetingSessionProductTracks; nothing keeps the flag consistent
  ''' with the track collection.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("HasSessionsFlag")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property HasSessionsFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.HasSessionsFlag
    Get
      Return DirectCast(Getter("HasSessionsFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("HasSessionsFlag", Value)
    End Set
  End Property

  <Global.System.ComponentModel.DisplayName("AllowRegistrationOfOthersFlag")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property AllowRegistrationOfOthersFlag As Boolean Implements CALNENIX.API.WebInfo.IWebProductInfo.AllowRegistrationOfOthersFlag
    Get
      Return DirectCast(Getter("AllowRegistrationOfOthersFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("AllowRegistrationOfOthersFlag", Value)
    End Set
  End Property

  ''' <summary>
  ''' The SEO strings are stored as given, with no length limit or encoding here.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("SEOTitleContent")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property SEOTitleContent As String Implements CALNENIX.API.WebInfo.IWebProductInfo.SEOTitleContent
    Get
      Return DirectCast(Getter("SEOTitleContent"), String)
    End Get
    Set(ByVal Value As String)
      Setter("SEOTitleContent", Value)
    End Set
  End Property

  <Global.System.ComponentModel.DisplayName("SEODescriptionContent")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property SEODescriptionContent As String Implements CALNENIX.API.WebInfo.IWebProductInfo.SEODescriptionContent
    Get
      Return DirectCast(Getter("SEODescriptionContent"), String)
    End Get
    Set(ByVal Value As String)
      Setter("SEODescriptionContent", Value)
    End Set
  End Property

  <Global.System.ComponentModel.DisplayName("SEOTwitterUsername")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property SEOTwitterUsername As String Implements CALNENIX.API.WebInfo.IWebProductInfo.SEOTwitterUsername
    Get
      Return DirectCast(Getter("SEOTwitterUsername"), String)
    End Get
    Set(ByVal Value As String)
      Setter("SEOTwitterUsername", Value)
    End Set
  End Property

  <Global.System.ComponentModel.DisplayName("SEOKeywordsContent")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property SEOKeywordsContent As String Implements CALNENIX.API.WebInfo.IWebProductInfo.SEOKeywordsContent
    Get
      Return DirectCast(Getter("SEOKeywordsContent"), String)
    End Get
    Set(ByVal Value As String)
      Setter("SEOKeywordsContent", Value)
    End Set
  End Property

  ''' <summary>
  ''' The three alt texts are writable while the alternate image file names are read-only, so a
  ''' caller can change text without changing images.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("DefaultImageAltText")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property DefaultImageAltText As String Implements CALNENIX.API.WebInfo.IWebProductInfo.DefaultImageAltText
    Get
      Return DirectCast(Getter("DefaultImageAltText"), String)
    End Get
    Set(ByVal Value As String)
      Setter("DefaultImageAltText", Value)
    End Set
  End Property

  <Global.System.ComponentModel.DisplayName("Alt1ImageAltText")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property Alt1ImageAltText As String Implements CALNENIX.API.WebInfo.IWebProductInfo.Alt1ImageAltText
    Get
      Return DirectCast(Getter("Alt1ImageAltText"), String)
    End Get
    Set(ByVal Value As String)
      Setter("Alt1ImageAltText", Value)
    End Set
  End Property

  <Global.System.ComponentModel.DisplayName("Alt2ImageAltText")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property Alt2ImageAltText As String Implements CALNENIX.API.WebInfo.IWebProductInfo.Alt2ImageAltText
    Get
      Return DirectCast(Getter("Alt2ImageAltText"), String)
    End Get
    Set(ByVal Value As String)
      Setter("Alt2ImageAltText", Value)
    End Set
  End Property

  ''' <summary>
  ''' Stored as plain text; no substitution is performed on the mask in this class.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("PageUrlMask")>
  <Global.System.ComponentModel.Description("")>
  Public Overridable Property PageUrlMask As String Implements CALNENIX.API.WebInfo.IWebProductInfo.PageUrlMask
    Get
      Return DirectCast(Getter("PageUrlMask"), String)
    End Get
    Set(ByVal Value As String)
      Setter("PageUrlMask", Value)
    End Set
  End Property

  ''' <summary>
  ''' The Description speaks of showing or hiding elements, but the value is a Date; the trailing
  ''' underscore is just a VB line continuation after the attribute.
  ''' </summary>
  <Global.System.ComponentModel.DisplayName("DCDPreorderAvailableDate")>
  <Global.System.ComponentModel.Description("To Show or hide the Digital Content Delivery Elements to the Member/Admin")> _
  Public Overridable ReadOnly Property DCDPreorderAvailableDate As Date Implements CALNENIX.API.WebInfo.IWebProductInfo.DCDPreorderAvailableDate
    Get
      ' The boxed value must be a DateTime or the cast throws.
      Return DirectCast(Getter("DCDPreorderAvailableDate"), Date)
    End Get
  End Property


  ''' <summary>
  ''' Shared Shadows hides a same-named base member; because Shared calls bind to the type named in
  ''' the call, BusinessObject.PropertyDescriptors() still reaches the base version.
  ''' </summary>
  Public Shared Shadows Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection
    ' VB array bounds are inclusive, so (108) gives 109 slots, indices 0 through 108; adding a
    ' name means raising this bound and appending an assignment.
    Dim __names(108) As String
    ' A single slot, holding only the BindableAttribute set below.
    Dim __attributes(0) As Global.System.Attribute
    ' The index order here is the display order: ProductInfoId is first and
    ' DCDPreorderAvailableDate is the 109th.
    __names(0) = "ProductInfoId"
    __names(1) = "ProductId"
    __names(2) = "OrganizationId"
    __names(3) = "OrganizationUnitId"
    __names(4) = "ProductCode"
    __names(5) = "ParentProduct"
    __names(6) = "Subsystem"
    __names(7) = "ShortName"
    __names(8) = "LongName"
    ' Only the ICode property is named, so ProductTypeCodeString is not placed here and lands
    ' after the listed names.
    __names(9) = "ProductTypeCode"
    __names(10) = "ProductClassCode"
    __names(11) = "CurrencyLockCode"
    __names(12) = "MasterProductFlag"
    __names(13) = "AvailableToOrdersFlag"
    __names(14) = "AvailableDate"
    __names(15) = "ExpirationDate"
    __names(16) = "MembersOnlyFlag"
    __names(17) = "AddToCartFlag"
    __names(18) = "EcommerceFlag"
    __names(19) = "EcommerceBeginDate"
    __names(20) = "EcommerceEndDate"
    __names(21) = "SmallImageFileName"
    __names(22) = "LargeImageFileName"
    __names(23) = "SpecialPromoFlag"
    __names(24) = "SpecialFeatureFlag"
    __names(25) = "SpecialFeatureSort"
    __names(26) = "GraphicOnlyFlag"
    __names(27) = "SpecialPromoSort"
    __names(28) = "SpecialPromoBeginDate"
    __names(29) = "SpecialPromoEndDate"
    __names(30) = "SpecialFeatureBeginDate"
    __names(31) = "SpecialFeatureEndDate"
    __names(32) = "RequireLoginForPurchaseFlag"
    __names(33) = "AllowBillmeFlag"
    __names(34) = "ProductStatusCode"
    __names(35) = "ProductStatusDate"
    __names(36) = "WebLongDescription"
    __names(37) = "WebShortDescription"
    __names(38) = "LanguageLong"
    __names(39) = "LanguageShort"
    __names(40) = "RenewableFlag"
    __names(41) = "PackageDiscountPercent"
    __names(42) = "PackageSelectionTypeCode"
    __names(43) = "MeetingCapacity"
    __names(44) = "MeetingRegistrations"
    __names(45) = "MeetingStartDate"
    __names(46) = "MeetingEndDate"
    __names(47) = "EnforceMtgInventoryFlag"
    __names(48) = "MeetingLastRegistrationDate"
    __names(49) = "MeetingWaitListCapacity"
    __names(50) = "MeetingWaitListRegistrations"
    __names(51) = "FacilityMasterCustomer"
    __names(52) = "FacilitySubCustomer"
    __names(53) = "MeetingLength"
    __names(54) = "MaximumTickets"
    __names(55) = "Facilityname"
    __names(56) = "InventoryFlag"
    __names(57) = "AllowBackordersFlag"
    __names(58) = "InvUnitWeight"
    __names(59) = "NextInvReceiptDate"
    __names(60) = "Totalavailableinventory"
    __names(61) = "UserDefinedField1"
    __names(62) = "UserDefinedField2"
    __names(63) = "UserDefinedField3"
    ' List, Member and Yourprice are listed, but the field-backed ListPrice, MemberPrice and their
    ' base-currency variants are not, so those sort to the tail.
    __names(64) = "List"
    __names(65) = "Member"
    __names(66) = "Yourprice"
    __names(67) = "AllowRecurringGiftFlag"
    __names(68) = "AddedBy"
    __names(69) = "AddedOn"
    __names(70) = "ChangedBy"
    __names(71) = "ChangedOn"
    __names(72) = "ConcurrencyId"
    ' Index 73 follows ConcurrencyId even though the property is declared among the unlisted
    ' members.
    __names(73) = "MeetingSessionTrackCode"
    __names(74) = "Alt1LargeImageFileName"
    __names(75) = "Alt1SmallImageFileName"
    __names(76) = "Alt2LargeImageFileName"
    __names(77) = "Alt2SmallImageFileName"
    __names(78) = "GroupSaleEndDate"
    __names(79) = "DisplayGroupSalePriceFlag"
    __names(80) = "MinimumGroupListComparisonPrice"
    __names(81) = "MaximumGroupListComparisonPrice"
    __names(82) = "MinimumGroupMemberComparisonPrice"
    __names(83) = "MaximumGroupMemberComparisonPrice"
    ' The shipping code is listed by its ICode property name; its String companion is not.
    __names(84) = "WebShippingMessageCode"
    __names(85) = "PreorderAvailableDate"
    __names(86) = "MeetingLimitedSeatsThreshold"
    __names(87) = "InventoryLimitedQuantityThreshold"
    __names(88) = "InventoryWebDisplayOutOfStockFlag"
    __names(89) = "SubscriptionPrintEditionFlag"
    __names(90) = "SubscriptionDigitalEditionFlag"
    __names(91) = "SubscriptionFrequency"
    __names(92) = "InventoryIsbn"
    __names(93) = "DigitalContentDeliveryIsbn"
    __names(94) = "ShoppingCartTag"
    __names(95) = "ProductURL"
    __names(96) = "EligibleForFreeShipping"
    __names(97) = "ShowEmployeesToNonManagersFlag"
    __names(98) = "HasSessionsFlag"
    __names(99) = "AllowRegistrationOfOthersFlag"
    __names(100) = "SEOTitleContent"
    __names(101) = "SEODescriptionContent"
    __names(102) = "SEOTwitterUsername"
    __names(103) = "SEOKeywordsContent"
    __names(104) = "DefaultImageAltText"
    __names(105) = "Alt1ImageAltText"
    __names(106) = "Alt2ImageAltText"
    __names(107) = "PageUrlMask"
    ' Index 108 is the upper bound declared for __names, so every slot is filled.
    __names(108) = "DCDPreorderAvailableDate"
    ' BindableAttribute(True) is the single attribute handed over with the type.
    __attributes(0) = New Global.System.ComponentModel.BindableAttribute(True)
    ' The type is resolved from IWebProductInfo through App.GetAPITypeForInterface rather than
    ' from GetType(WebProductInfo). PropertyDescriptorCollection.Sort(String()) puts descriptors
    ' whose names appear in __names first, in array order, and the remaining ones after them in
    ' the default, usually alphabetical, order, so IsFeatured, ListPrice, SubProducts and the
    ' String companions follow DCDPreorderAvailableDate.
    Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebProductInfo)), __attributes).Sort(__names)
  End Function

End Class
End Namespace
