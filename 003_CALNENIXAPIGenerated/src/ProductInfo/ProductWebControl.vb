' Represents one product's web-display and e-commerce settings as a business object whose
' column-backed properties read and write through the inherited Getter and Setter by field name,
' converting each result with CType. Alongside those, a set of Friend fields holds values that
' never pass through Getter or Setter: image update and delete flags, full image paths, raw image
' bytes for the default, Alt1 and Alt2 images, and a default rate structure and code. The class
' reports ProductWebControls as its container type. The shared PropertyDescriptors method exposes
' the bindable properties in a fixed display order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace ProductInfo
''' <summary>
''' Serializable is paired with the (info, context) constructor below, which forwards
''' deserialization to BusinessObject.
''' </summary>
<Serializable()> _
<Description("Product Web Control")> _
Public Class ProductWebControl
	Inherits BusinessObject
	Implements IProductWebControl

	''' <summary>
	''' These are held only in this object and exposed read-only through DefaultRateStructure and
	''' DefaultRateCode. Nothing in this class assigns them after the String.Empty initialisers, so
	''' they stay empty unless other code in the same assembly writes them through Friend access.
	''' </summary>
	Friend _DefaultRateStructure As String = String.Empty
	Friend _DefaultRateCode As String = String.Empty
	''' <summary>
	''' These four flags are plain in-memory state and are not routed through Setter, so setting
	''' them changes no named field. They are False on construction.
	''' </summary>
	Friend _IsLargeImageUpdateRequired As Boolean
	Friend _IsSmallImageUpdateRequired As Boolean
	Friend _IsLargeImageDeleteRequired As Boolean
	Friend _IsSmallImageDeleteRequired As Boolean
	''' <summary>
	''' Full image paths start as String.Empty rather than Nothing, so reading SmallImageFullPath or
	''' LargeImageFullPath before any assignment yields an empty string.
	''' </summary>
	Friend _SmallImageFullPath As String = String.Empty
	Friend _LargeImageFullPath As String = String.Empty
	''' <summary>
	''' Image byte arrays start as Nothing and are stored and returned by reference. A caller that
	''' changes an array after assigning or reading it therefore changes the array this object
	''' holds.
	''' </summary>
	Friend _DefaultLargeImageBytes() As Byte
	Friend _DefaultSmallImageBytes() As Byte
	Friend _Alt1LargeImageBytes() As Byte
	Friend _Alt1SmallImageBytes() As Byte
	Friend _Alt2LargeImageBytes() As Byte
	Friend _Alt2SmallImageBytes() As Byte
#Region " Constructors "
	''' <summary>
	''' Calls the parameterless base constructor; no container or row is passed here.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Passes Nothing as the row, so the object is tied to a container without a source DataRow.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	''' <summary>
	''' Same as the previous overload, but forwards a real DataRow instead of Nothing.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	''' <summary>
	''' Builds the object from a schema alone, with no container or row passed.
	''' </summary>
	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' This has the SerializationInfo and StreamingContext signature that .NET serialization calls
	''' for types implementing ISerializable. It forwards both arguments unchanged to
	''' BusinessObject.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
#End Region

	''' <summary>
	''' Overrides the base member to report ProductWebControls as the collection type for this
	''' object.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(ProductWebControls)
		End Get
	End Property

#Region " Properties "
	''' <summary>
	''' Every column-backed getter follows this shape: Getter returns an Object looked up by the
	''' quoted name, and CType converts it. When Getter returns Nothing, the conversion yields the
	''' type's default: 0 here, False for Boolean properties and DateTime.MinValue for dates. Setter
	''' receives the same name, so the getter and setter stay paired only while both strings agree.
	''' </summary>
	Public Overridable Property ProductId() As Long Implements IProductWebControl.ProductId
		Get
			Return CType(Getter("ProductId"), Long)
		End Get
		Set(ByVal Value As Long)
			Setter("ProductId", Value)
		End Set
	End Property

	Public Overridable Property ActiveFlag() As Boolean Implements IProductWebControl.ActiveFlag
		Get
			Return CType(Getter("ActiveFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("ActiveFlag", Value)
		End Set
	End Property

	Public Overridable Property TaxableFlag() As Boolean Implements IProductWebControl.TaxableFlag
		Get
			Return CType(Getter("TaxableFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("TaxableFlag", Value)
		End Set
	End Property

	Public Overridable Property AddToCartFlag() As Boolean Implements IProductWebControl.AddToCartFlag
		Get
			Return CType(Getter("AddToCartFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("AddToCartFlag", Value)
		End Set
	End Property

	Public Overridable Property EcommerceFlag() As Boolean Implements IProductWebControl.EcommerceFlag
		Get
			Return CType(Getter("EcommerceFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("EcommerceFlag", Value)
		End Set
	End Property

	''' <summary>
	''' Begin and end dates are independent properties. Nothing here checks the order of the two, so
	''' an end date earlier than the begin date is stored as given.
	''' </summary>
	Public Overridable Property EcommerceBeginDate() As DateTime Implements IProductWebControl.EcommerceBeginDate
		Get
			Return CType(Getter("EcommerceBeginDate"), DateTime)
		End Get
		Set(ByVal Value As DateTime)
			Setter("EcommerceBeginDate", Value)
		End Set
	End Property

	Public Overridable Property EcommerceEndDate() As DateTime Implements IProductWebControl.EcommerceEndDate
		Get
			Return CType(Getter("EcommerceEndDate"), DateTime)
		End Get
		Set(ByVal Value As DateTime)
			Setter("EcommerceEndDate", Value)
		End Set
	End Property

	''' <summary>
	''' Holds only the id of the long text; the related object itself is read separately through
	''' WebLongText.
	''' </summary>
	Public Overridable Property WebLongTextId() As Long Implements IProductWebControl.WebLongTextId
		Get
			Return CType(Getter("WebLongTextId"), Long)
		End Get
		Set(ByVal Value As Long)
			Setter("WebLongTextId", Value)
		End Set
	End Property

	Public Overridable Property WebShortTextId() As Long Implements IProductWebControl.WebShortTextId
		Get
			Return CType(Getter("WebShortTextId"), Long)
		End Get
		Set(ByVal Value As Long)
			Setter("WebShortTextId", Value)
		End Set
	End Property

	''' <summary>
	''' Stores just the file name. The matching full path is kept separately in SmallImageFullPath,
	''' which is not written through Setter.
	''' </summary>
	Public Overridable Property SmallImageFileName() As String Implements IProductWebControl.SmallImageFileName
		Get
			Return CType(Getter("SmallImageFileName"), String)
		End Get
		Set(ByVal Value As String)
			Setter("SmallImageFileName", Value)
		End Set
	End Property

	Public Overridable Property LargeImageFileName() As String Implements IProductWebControl.LargeImageFileName
		Get
			Return CType(Getter("LargeImageFileName"), String)
		End Get
		Set(ByVal Value As String)
			Setter("LargeImageFileName", Value)
		End Set
	End Property

	''' <summary>
	''' AddedBy, AddedOn, ChangedBy and ChangedOn have no setters, so this class only exposes the
	''' values already held by the base object and never assigns them.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements IProductWebControl.AddedBy
		Get
			Return CType(Getter("AddedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As DateTime Implements IProductWebControl.AddedOn
		Get
			Return CType(Getter("AddedOn"), DateTime)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements IProductWebControl.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IProductWebControl.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), DateTime)
		End Get
	End Property

	''' <summary>
	''' ConcurrencyId is read-only as well, so callers cannot change it through this class.
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IProductWebControl.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"), Long)
		End Get
	End Property

	Public Overridable Property MembersOnlyFlag() As Boolean Implements IProductWebControl.MembersOnlyFlag
		Get
			Return CType(Getter("MembersOnlyFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("MembersOnlyFlag", Value)
		End Set
	End Property

	Public Overridable Property ProductUrl() As String Implements IProductWebControl.ProductUrl
		Get
			Return CType(Getter("ProductUrl"), String)
		End Get
		Set(ByVal Value As String)
			Setter("ProductUrl", Value)
		End Set
	End Property

	''' <summary>
	''' Returns the Friend field directly rather than a Getter value. It is also absent from the
	''' PropertyDescriptors order list.
	''' </summary>
	Public Overridable ReadOnly Property DefaultRateStructure() As String Implements IProductWebControl.DefaultRateStructure
		Get
			Return _DefaultRateStructure
		End Get
	End Property

	Public Overridable ReadOnly Property DefaultRateCode() As String Implements IProductWebControl.DefaultRateCode
		Get
			Return _DefaultRateCode
		End Get
	End Property

	Public Overridable Property SpecialPromoBeginDate() As DateTime Implements IProductWebControl.SpecialPromoBeginDate
		Get
			Return CType(Getter("SpecialPromoBeginDate"), DateTime)
		End Get
		Set(ByVal Value As DateTime)
			Setter("SpecialPromoBeginDate", Value)
		End Set
	End Property

	Public Overridable Property SpecialPromoEndDate() As DateTime Implements IProductWebControl.SpecialPromoEndDate
		Get
			Return CType(Getter("SpecialPromoEndDate"), DateTime)
		End Get
		Set(ByVal Value As DateTime)
			Setter("SpecialPromoEndDate", Value)
		End Set
	End Property

	Public Overridable Property SpecialFeatureBeginDate() As DateTime Implements IProductWebControl.SpecialFeatureBeginDate
		Get
			Return CType(Getter("SpecialFeatureBeginDate"), DateTime)
		End Get
		Set(ByVal Value As DateTime)
			Setter("SpecialFeatureBeginDate", Value)
		End Set
	End Property

	Public Overridable Property SpecialFeatureEndDate() As DateTime Implements IProductWebControl.SpecialFeatureEndDate
		Get
			Return CType(Getter("SpecialFeatureEndDate"), DateTime)
		End Get
		Set(ByVal Value As DateTime)
			Setter("SpecialFeatureEndDate", Value)
		End Set
	End Property

	Public Overridable Property SpecialPromoFlag() As Boolean Implements IProductWebControl.SpecialPromoFlag
		Get
			Return CType(Getter("SpecialPromoFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("SpecialPromoFlag", Value)
		End Set
	End Property

	''' <summary>
	''' Sort values are plain Integers with no range check here, so any value, including 0 or a
	''' negative, is passed to Setter as given.
	''' </summary>
	Public Overridable Property SpecialPromoSort() As Integer Implements IProductWebControl.SpecialPromoSort
		Get
			Return CType(Getter("SpecialPromoSort"), Integer)
		End Get
		Set(ByVal Value As Integer)
			Setter("SpecialPromoSort", Value)
		End Set
	End Property

	Public Overridable Property SpecialFeatureFlag() As Boolean Implements IProductWebControl.SpecialFeatureFlag
		Get
			Return CType(Getter("SpecialFeatureFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("SpecialFeatureFlag", Value)
		End Set
	End Property

	Public Overridable Property SpecialFeatureSort() As Integer Implements IProductWebControl.SpecialFeatureSort
		Get
			Return CType(Getter("SpecialFeatureSort"), Integer)
		End Get
		Set(ByVal Value As Integer)
			Setter("SpecialFeatureSort", Value)
		End Set
	End Property

	Public Overridable Property GraphicOnlyFlag() As Boolean Implements IProductWebControl.GraphicOnlyFlag
		Get
			Return CType(Getter("GraphicOnlyFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("GraphicOnlyFlag", Value)
		End Set
	End Property

	Public Overridable Property RandomDisplayCounter() As Integer Implements IProductWebControl.RandomDisplayCounter
		Get
			Return CType(Getter("RandomDisplayCounter"), Integer)
		End Get
		Set(ByVal Value As Integer)
			Setter("RandomDisplayCounter", Value)
		End Set
	End Property

	Public Overridable Property RequireLoginForPurchase() As Boolean Implements IProductWebControl.RequireLoginForPurchase
		Get
			Return CType(Getter("RequireLoginForPurchase"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("RequireLoginForPurchase", Value)
		End Set
	End Property

	Public Overridable Property AllowBillMeFlag() As Boolean Implements IProductWebControl.AllowBillMeFlag
		Get
			Return CType(Getter("AllowBillMeFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("AllowBillMeFlag", Value)
		End Set
	End Property

	''' <summary>
	''' Reads a related object by name and casts it to IProductText. A Nothing result passes through
	''' as Nothing, while an object that does not implement the interface makes CType throw
	''' InvalidCastException.
	''' </summary>
	Public Overridable ReadOnly Property WebShortText() As IProductText Implements IProductWebControl.WebShortText
		Get
			Return CType(Getter("WebShortText"), IProductText)
		End Get
	End Property

	Public Overridable ReadOnly Property Product() As IProduct Implements IProductWebControl.Product
		Get
			Return CType(Getter("Product"), IProduct)
		End Get
	End Property

	Public Overridable ReadOnly Property WebLongText() As IProductText Implements IProductWebControl.WebLongText
		Get
			Return CType(Getter("WebLongText"), IProductText)
		End Get
	End Property

	''' <summary>
	''' The getter and setter touch only the Friend field, so this flag is not read from or written
	''' to any named field.
	''' </summary>
	Public Overridable Property IsLargeImageUpdateRequired() As Boolean Implements IProductWebControl.IsLargeImageUpdateRequired
		Get
			Return _IsLargeImageUpdateRequired
		End Get
		Set(ByVal Value As Boolean)
			_IsLargeImageUpdateRequired = Value
		End Set
	End Property

	Public Overridable Property IsSmallImageUpdateRequired() As Boolean Implements IProductWebControl.IsSmallImageUpdateRequired
		Get
			Return _IsSmallImageUpdateRequired
		End Get
		Set(ByVal Value As Boolean)
			_IsSmallImageUpdateRequired = Value
		End Set
	End Property

	Public Overridable Property IsLargeImageDeleteRequired() As Boolean Implements IProductWebControl.IsLargeImageDeleteRequired
		Get
			Return _IsLargeImageDeleteRequired
		End Get
		Set(ByVal Value As Boolean)
			_IsLargeImageDeleteRequired = Value
		End Set
	End Property

	Public Overridable Property IsSmallImageDeleteRequired() As Boolean Implements IProductWebControl.IsSmallImageDeleteRequired
		Get
			Return _IsSmallImageDeleteRequired
		End Get
		Set(ByVal Value As Boolean)
			_IsSmallImageDeleteRequired = Value
		End Set
	End Property

	''' <summary>
	''' Paths may be set to any string, including Nothing, and no check is made that the file
	''' exists.
	''' </summary>
	Public Overridable Property SmallImageFullPath() As String Implements IProductWebControl.SmallImageFullPath
		Get
			Return _SmallImageFullPath
		End Get
		Set(ByVal Value As String)
			_SmallImageFullPath = Value
		End Set
	End Property

	Public Overridable Property LargeImageFullPath() As String Implements IProductWebControl.LargeImageFullPath
		Get
			Return _LargeImageFullPath
		End Get
		Set(ByVal Value As String)
			_LargeImageFullPath = Value
		End Set
	End Property

	Public Overridable Property DisplayGroupSalePriceFlag() As Boolean Implements IProductWebControl.DisplayGroupSalePriceFlag
		Get
			Return CType(Getter("DisplayGroupSalePriceFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("DisplayGroupSalePriceFlag", Value)
		End Set
	End Property

	''' <summary>
	''' Minimum and maximum prices are separate properties with no check that the minimum stays at
	''' or below the maximum; each is stored as given.
	''' </summary>
	Public Overridable Property MinimumGroupListComparisonPrice() As Decimal Implements IProductWebControl.MinimumGroupListComparisonPrice
		Get
			Return CType(Getter("MinimumGroupListComparisonPrice"), Decimal)
		End Get
		Set(ByVal Value As Decimal)
			Setter("MinimumGroupListComparisonPrice", Value)
		End Set
	End Property

	Public Overridable Property MaximumGroupListComparisonPrice() As Decimal Implements IProductWebControl.MaximumGroupListComparisonPrice
		Get
			Return CType(Getter("MaximumGroupListComparisonPrice"), Decimal)
		End Get
		Set(ByVal Value As Decimal)
			Setter("MaximumGroupListComparisonPrice", Value)
		End Set
	End Property

	Public Overridable Property MinimumGroupMemberComparisonPrice() As Decimal Implements IProductWebControl.MinimumGroupMemberComparisonPrice
		Get
			Return CType(Getter("MinimumGroupMemberComparisonPrice"), Decimal)
		End Get
		Set(ByVal Value As Decimal)
			Setter("MinimumGroupMemberComparisonPrice", Value)
		End Set
	End Property

	Public Overridable Property MaximumGroupMemberComparisonPrice() As Decimal Implements IProductWebControl.MaximumGroupMemberComparisonPrice
		Get
			Return CType(Getter("MaximumGroupMemberComparisonPrice"), Decimal)
		End Get
		Set(ByVal Value As Decimal)
			Setter("MaximumGroupMemberComparisonPrice", Value)
		End Set
	End Property

	Public Overridable Property GroupSaleEndDate() As DateTime Implements IProductWebControl.GroupSaleEndDate
		Get
			Return CType(Getter("GroupSaleEndDate"), DateTime)
		End Get
		Set(ByVal Value As DateTime)
			Setter("GroupSaleEndDate", Value)
		End Set
	End Property

	''' <summary>
	''' Typed form of the shipping message code, stored as an ICode object under the same name that
	''' WebShippingMessageCodeString reads.
	''' </summary>
	Public Overridable Property WebShippingMessageCode() As ICode Implements IProductWebControl.WebShippingMessageCode
		Get
			Return CType(Getter("WebShippingMessageCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Setter("WebShippingMessageCode", Value)
		End Set
	End Property

	''' <summary>
	''' String form of the shipping message code. It is not part of IProductWebControl, so it is
	''' reachable only through this class.
	''' </summary>
	Public Property WebShippingMessageCodeString() As String
		Get
			' Uses the two-argument Getter overload with True on the same field name and casts the
			' result to String, rather than converting the ICode object itself.
			Return CType(Getter("WebShippingMessageCode", True), String)
		End Get
		Set(ByVal Value As String)
			' Takes the List of the code currently held in WebShippingMessageCode, looks Value up
			' in it and converts the entry with ToCodeObject. It then assigns through the typed
			' property so the change goes through Setter. This requires WebShippingMessageCode to
			' return an object before the assignment.
			WebShippingMessageCode = WebShippingMessageCode.List(Value).ToCodeObject
		End Set
	End Property

	''' <summary>
	''' Image bytes are not written through Setter and are not in the PropertyDescriptors order
	''' list. Assigning Nothing clears the stored reference.
	''' </summary>
	Public Overridable Property DefaultLargeImageBytes() As Byte() Implements IProductWebControl.DefaultLargeImageBytes
		Get
			Return _DefaultLargeImageBytes
		End Get
		Set(ByVal Value() As Byte)
			_DefaultLargeImageBytes = Value
		End Set
	End Property

	Public Overridable Property DefaultSmallImageBytes() As Byte() Implements IProductWebControl.DefaultSmallImageBytes
		Get
			Return _DefaultSmallImageBytes
		End Get
		Set(ByVal Value() As Byte)
			_DefaultSmallImageBytes = Value
		End Set
	End Property

	Public Overridable Property Alt1LargeImageBytes() As Byte() Implements IProductWebControl.Alt1LargeImageBytes
		Get
			Return _Alt1LargeImageBytes
		End Get
		Set(ByVal Value() As Byte)
			_Alt1LargeImageBytes = Value
		End Set
	End Property

	Public Overridable Property Alt1SmallImageBytes() As Byte() Implements IProductWebControl.Alt1SmallImageBytes
		Get
			Return _Alt1SmallImageBytes
		End Get
		Set(ByVal Value() As Byte)
			_Alt1SmallImageBytes = Value
		End Set
	End Property

	Public Overridable Property Alt2LargeImageBytes() As Byte() Implements IProductWebControl.Alt2LargeImageBytes
		Get
			Return _Alt2LargeImageBytes
		End Get
		Set(ByVal Value() As Byte)
			_Alt2LargeImageBytes = Value
		End Set
	End Property

	Public Overridable Property Alt2SmallImageBytes() As Byte() Implements IProductWebControl.Alt2SmallImageBytes
		Get
			Return _Alt2SmallImageBytes
		End Get
		Set(ByVal Value() As Byte)
			_Alt2SmallImageBytes = Value
		End Set
	End Property

	''' <summary>
	''' Alt1 and Alt2 file names are column-backed like the default ones, while their byte arrays
	''' are held only in Friend fields.
	''' </summary>
	Public Overridable Property Alt1LargeImageFileName() As String Implements IProductWebControl.Alt1LargeImageFileName
		Get
			Return CType(Getter("Alt1LargeImageFileName"), String)
		End Get
		Set(ByVal Value As String)
			Setter("Alt1LargeImageFileName", Value)
		End Set
	End Property

	Public Overridable Property Alt1SmallImageFileName() As String Implements IProductWebControl.Alt1SmallImageFileName
		Get
			Return CType(Getter("Alt1SmallImageFileName"), String)
		End Get
		Set(ByVal Value As String)
			Setter("Alt1SmallImageFileName", Value)
		End Set
	End Property

	Public Overridable Property Alt2LargeImageFileName() As String Implements IProductWebControl.Alt2LargeImageFileName
		Get
			Return CType(Getter("Alt2LargeImageFileName"), String)
		End Get
		Set(ByVal Value As String)
			Setter("Alt2LargeImageFileName", Value)
		End Set
	End Property

	Public Overridable Property Alt2SmallImageFileName() As String Implements IProductWebControl.Alt2SmallImageFileName
		Get
			Return CType(Getter("Alt2SmallImageFileName"), String)
		End Get
		Set(ByVal Value As String)
			Setter("Alt2SmallImageFileName", Value)
		End Set
	End Property

	Public Overridable Property ShippableFlag() As Boolean Implements IProductWebControl.ShippableFlag
		Get
			Return CType(Getter("ShippableFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("ShippableFlag", Value)
		End Set
	End Property

	Public Overridable Property AllowGroupPurchase() As Boolean Implements IProductWebControl.AllowGroupPurchase
		Get
			Return CType(Getter("AllowGroupPurchase"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("AllowGroupPurchase", Value)
		End Set
	End Property

	Public Overridable Property ShowEmployeesToNonManagersFlag() As Boolean Implements IProductWebControl.ShowEmployeesToNonManagersFlag
		Get
			Return CType(Getter("ShowEmployeesToNonManagersFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("ShowEmployeesToNonManagersFlag", Value)
		End Set
	End Property

	''' <summary>
	''' Alt text is stored separately for each of the three images: default, Alt1 and Alt2.
	''' </summary>
	Public Overridable Property DefaultImageAltText() As String Implements IProductWebControl.DefaultImageAltText
		Get
			Return CType(Getter("DefaultImageAltText"), String)
		End Get
		Set(ByVal Value As String)
			Setter("DefaultImageAltText", Value)
		End Set
	End Property

	Public Overridable Property Alt1ImageAltText() As String Implements IProductWebControl.Alt1ImageAltText
		Get
			Return CType(Getter("Alt1ImageAltText"), String)
		End Get
		Set(ByVal Value As String)
			Setter("Alt1ImageAltText", Value)
		End Set
	End Property

	Public Overridable Property Alt2ImageAltText() As String Implements IProductWebControl.Alt2ImageAltText
		Get
			Return CType(Getter("Alt2ImageAltText"), String)
		End Get
		Set(ByVal Value As String)
			Setter("Alt2ImageAltText", Value)
		End Set
	End Property

#End Region

#Region " Methods "
	Public Overridable Function AddShortText(ByVal Text As String) As IProductText Implements IProductWebControl.AddShortText
		Throw New System.NotImplementedException(" AddShortText is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

	Public Overridable Function AddLongText(ByVal Text As String) As IProductText Implements IProductWebControl.AddLongText
		Throw New System.NotImplementedException(" AddLongText is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

	Public Overridable Function SetProductImage(ByVal ImagePath As String, ByVal ImageType As ProductImageType) As Boolean Implements IProductWebControl.SetProductImage
		Throw New System.NotImplementedException(" SetProductImage is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

	Public Overridable Function ClearProductImage(ByVal ImageType As ProductImageType) As Boolean Implements IProductWebControl.ClearProductImage
		Throw New System.NotImplementedException(" ClearProductImage is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

	Public Overridable Function LoadImageBytes() As Boolean Implements IProductWebControl.LoadImageBytes
		Throw New System.NotImplementedException(" LoadImageBytes is not implemeted in the generated layer.  Please use the base layer method.")
	End Function
#End Region

#Region " Generated Property Descriptors "
	''' <summary>
	''' Shared, so it can be called without an instance. It asks App.TypeCache for the properties of
	''' the API type registered for IProductWebControl, passing BindableAttribute(True) as the only
	''' attribute, and then sorts the result by the name list.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		' PropertyDescriptorCollection.Sort places the named properties first, in exactly the
		' listed order, and sorts any remaining properties after them. For example, ProductId
		' comes first and Alt2ImageAltText last among the named entries. A returned property that
		' is not listed, such as DefaultRateCode, would follow them. To change the display order,
		' edit this list and keep each name identical to its property.
		Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IProductWebControl)), {
		 New System.ComponentModel.BindableAttribute(True)
		}).Sort(New String() {"ProductId", _
				"ActiveFlag", _
				"TaxableFlag", _
				"AddToCartFlag", _
				"EcommerceFlag", _
				"EcommerceBeginDate", _
				"EcommerceEndDate", _
				"WebLongTextId", _
				"WebShortTextId", _
				"SmallImageFileName", _
				"LargeImageFileName", _
				"AddedBy", _
				"AddedOn", _
				"ChangedBy", _
				"ChangedOn", _
				"ConcurrencyId", _
				"MembersOnlyFlag", _
				"ProductUrl", _
				"SpecialPromoBeginDate", _
				"SpecialPromoEndDate", _
				"SpecialFeatureBeginDate", _
				"SpecialFeatureEndDate", _
				"SpecialPromoFlag", _
				"SpecialPromoSort", _
				"SpecialFeatureFlag", _
				"SpecialFeatureSort", _
				"GraphicOnlyFlag", _
				"RandomDisplayCounter", _
				"RequireLoginForPurchase", _
				"AllowBillMeFlag", _
				"DisplayGroupSalePriceFlag", _
				"MinimumGroupListComparisonPrice", _
				"MaximumGroupListComparisonPrice", _
				"MinimumGroupMemberComparisonPrice", _
				"MaximumGroupMemberComparisonPrice", _
				"GroupSaleEndDate", _
				"WebShippingMessageCode", _
				"Alt1LargeImageFileName", _
				"Alt1SmallImageFileName", _
				"Alt2LargeImageFileName", _
				"Alt2SmallImageFileName", _
				"ShippableFlag", _
				"AllowGroupPurchase", _
				"ShowEmployeesToNonManagersFlag", _
				"DefaultImageAltText", _
				"Alt1ImageAltText", _
				"Alt2ImageAltText"})
	End Function
#End Region

End Class
End Namespace
