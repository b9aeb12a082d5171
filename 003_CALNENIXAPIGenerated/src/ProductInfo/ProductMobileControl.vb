' Exposes one product mobile control record as a bindable business object: most properties read
' and write named values through the inherited Getter and Setter, so each string key has to match
' a property name in the container's schema. ContainerType names ProductMobileControls as the
' collection type for these objects, and MobileImage and Product return related objects through
' the same Getter. The four image size properties instead return Friend fields that Getter never
' touches. PropertyDescriptors supplies the bindable properties in a fixed order for data binding.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations

Namespace ProductInfo

	<Serializable, Description("Product Mobile Control")> _
	Public Class ProductMobileControl

		Inherits BusinessObject

		Implements IProductMobileControl

		Public Sub New()

			MyBase.New()

		End Sub

		Public Sub New(Container As IBusinessObjectCollection)

			' CType pins Nothing to DataRow so the call binds to the base overload taking a
			' container and a row, giving an object tied to the container but with no row yet.
			MyBase.New(Container, CType(Nothing, DataRow))

		End Sub

		Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)

			MyBase.New(Container, Row)

		End Sub

		Public Sub New(Schema As ISchema)

			MyBase.New(Schema)

		End Sub

		''' <summary>
		''' The (SerializationInfo, StreamingContext) signature is the one the runtime formatters
		''' look for when rebuilding a Serializable object; both arguments go straight to the base.
		''' </summary>
		Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)

		End Sub

		Public Overrides ReadOnly Property ContainerType As Type
			Get
				' Names the collection type for this item, in the same way that ProductMobileImage
				' names ProductMobileImages.
				Return GetType(ProductMobileControls)
			End Get
		End Property

		<Bindable(True)> Public Overridable Property ProductId As Long Implements CALNENIX.API.ProductInfo.IProductMobileControl.ProductId
			Get
				' The Getter result is cast to Long, and CType turns Nothing into 0 rather than
				' throwing, so a Nothing from Getter reads as 0.
				Return CType(Me.Getter("ProductId"), Long)
			End Get
			Set(ByVal Value As Long)
				Me.Setter("ProductId", Value)
			End Set
		End Property

		<Bindable(True)> Public Overridable Property MobileBeginDate As Date Implements CALNENIX.API.ProductInfo.IProductMobileControl.MobileBeginDate
			Get
				Return CType(Me.Getter("MobileBeginDate"), Date)
			End Get
			Set(ByVal Value As Date)
				Me.Setter("MobileBeginDate", Value)
			End Set
		End Property

		<Bindable(True)> Public Overridable Property MobileEndDate As Date Implements CALNENIX.API.ProductInfo.IProductMobileControl.MobileEndDate
			Get
				Return CType(Me.Getter("MobileEndDate"), Date)
			End Get
			Set(ByVal Value As Date)
				Me.Setter("MobileEndDate", Value)
			End Set
		End Property

		<Bindable(True)> Public Overridable Property MobileLongText As String Implements CALNENIX.API.ProductInfo.IProductMobileControl.MobileLongText
			Get
				Return CType(Me.Getter("MobileLongText"), String)
			End Get
			Set(ByVal Value As String)
				Me.Setter("MobileLongText", Value)
			End Set
		End Property

		<Bindable(True)> Public Overridable Property MobileShortText As String Implements CALNENIX.API.ProductInfo.IProductMobileControl.MobileShortText
			Get
				Return CType(Me.Getter("MobileShortText"), String)
			End Get
			Set(ByVal Value As String)
				Me.Setter("MobileShortText", Value)
			End Set
		End Property

		<Bindable(True)> Public Overridable Property ProductUrl As String Implements CALNENIX.API.ProductInfo.IProductMobileControl.ProductUrl
			Get
				Return CType(Me.Getter("ProductUrl"), String)
			End Get
			Set(ByVal Value As String)
				Me.Setter("ProductUrl", Value)
			End Set
		End Property

		''' <summary>
		''' This and the audit and concurrency properties below have no setter, so callers can only
		''' read them through this class.
		''' </summary>
		<Bindable(True)> Public Overridable ReadOnly Property ActiveFlag As String Implements CALNENIX.API.ProductInfo.IProductMobileControl.ActiveFlag
			Get
				Return CType(Me.Getter("ActiveFlag"), String)
			End Get
		End Property

		<Bindable(True)> Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ProductInfo.IProductMobileControl.AddedBy
			Get
				Return CType(Me.Getter("AddedBy"), String)
			End Get
		End Property

		<Bindable(True)> Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.ProductInfo.IProductMobileControl.AddedOn
			Get
				Return CType(Me.Getter("AddedOn"), Date)
			End Get
		End Property

		<Bindable(True)> Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.ProductInfo.IProductMobileControl.ChangedBy
			Get
				Return CType(Me.Getter("ChangedBy"), String)
			End Get
		End Property

		<Bindable(True)> Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.ProductInfo.IProductMobileControl.ChangedOn
			Get
				Return CType(Me.Getter("ChangedOn"), Date)
			End Get
		End Property

		<Bindable(True)> Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.ProductInfo.IProductMobileControl.ConcurrencyId
			Get
				Return CType(Me.Getter("ConcurrencyId"), Long)
			End Get
		End Property

		''' <summary>
		''' CType throws InvalidCastException if Getter returns an object that does not implement
		''' IProductMobileImage.
		''' </summary>
		<Bindable(True)> Public Overridable ReadOnly Property MobileImage As IProductMobileImage Implements CALNENIX.API.ProductInfo.IProductMobileControl.MobileImage
			Get
				Return CType(Me.Getter("MobileImage"), IProductMobileImage)
			End Get
		End Property

		''' <summary>
		''' This is a plain field rather than a Getter key, so it is never read from the row. It
		''' stays 0 until code in this assembly assigns it, and nothing in this class does.
		''' </summary>
		Friend _SmallImageHeight As Integer

		<Bindable(True)> Public Overridable ReadOnly Property SmallImageHeight As Integer Implements CALNENIX.API.ProductInfo.IProductMobileControl.SmallImageHeight
			Get
				Return _SmallImageHeight
			End Get
		End Property

		Friend _SmallImageWidth As Integer

		<Bindable(True)> Public Overridable ReadOnly Property SmallImageWidth As Integer Implements CALNENIX.API.ProductInfo.IProductMobileControl.SmallImageWidth
			Get
				Return _SmallImageWidth
			End Get
		End Property

		Friend _LargeImageHeight As Integer

		<Bindable(True)> Public Overridable ReadOnly Property LargeImageHeight As Integer Implements CALNENIX.API.ProductInfo.IProductMobileControl.LargeImageHeight
			Get
				Return _LargeImageHeight
			End Get
		End Property

		Friend _LargeImageWidth As Integer

		<Bindable(True)> Public Overridable ReadOnly Property LargeImageWidth As Integer Implements CALNENIX.API.ProductInfo.IProductMobileControl.LargeImageWidth
			Get
				Return _LargeImageWidth
			End Get
		End Property

		<Bindable(True)> Public Overridable ReadOnly Property Product As IProduct Implements CALNENIX.API.ProductInfo.IProductMobileControl.Product
			Get
				Return CType(Me.Getter("Product"), IProduct)
			End Get
		End Property

		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			' Dim orderOfProperties(11) sets an upper bound of 11, giving twelve slots, one for
			' each name assigned below. Adding a name means raising the bound.
			Dim orderOfProperties(11) As String
			Dim properties As PropertyDescriptorCollection
			Dim attributes() As Attribute = Nothing

			ReDim attributes(0)
			orderOfProperties(0) = "ProductId"
			orderOfProperties(1) = "MobileBeginDate"
			orderOfProperties(2) = "MobileEndDate"
			orderOfProperties(3) = "MobileLongText"
			orderOfProperties(4) = "MobileShortText"
			orderOfProperties(5) = "ProductUrl"
			orderOfProperties(6) = "ActiveFlag"
			orderOfProperties(7) = "AddedBy"
			orderOfProperties(8) = "AddedOn"
			orderOfProperties(9) = "ChangedBy"
			orderOfProperties(10) = "ChangedOn"
			orderOfProperties(11) = "ConcurrencyId"
			attributes(0) = New BindableAttribute(True)
			' The type cache receives the type registered for IProductMobileControl rather than
			' this class directly, together with a single Bindable(True) attribute.
			properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IProductMobileControl)), attributes)
			' PropertyDescriptorCollection.Sort places the twelve listed names first, in this
			' order. Any other returned properties, such as MobileImage, Product or the image
			' sizes, follow in the default order.
			Return properties.Sort(orderOfProperties)

		End Function

	End Class

End Namespace
