' Exposes one product mobile image record as a bindable business object whose properties read and
' write named values through the inherited Getter and Setter. The keys match the property names
' that ProductMobileImages declares in its schema. ContainerType ties each item to that
' collection, and PropertyDescriptors returns the eight bindable properties in a fixed order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations

Namespace ProductInfo

	<Serializable, Description("Product Mobile Image")> _
	Public Class ProductMobileImage

		Inherits BusinessObject

		Implements IProductMobileImage

		Public Sub New()

			MyBase.New()

		End Sub

		Public Sub New(Container As IBusinessObjectCollection)

			' Nothing is cast to DataRow so the base overload taking a container and a row is
			' chosen, leaving the object in the container with no row yet.
			MyBase.New(Container, CType(Nothing, DataRow))

		End Sub

		Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)

			MyBase.New(Container, Row)

		End Sub

		Public Sub New(Schema As ISchema)

			MyBase.New(Schema)

		End Sub

		Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)

		End Sub

		Public Overrides ReadOnly Property ContainerType As Type
			Get
				' Names the collection type for this item; ProductMobileImages in turn registers
				' IProductMobileImage as its item interface.
				Return GetType(ProductMobileImages)
			End Get
		End Property

		<Bindable(True)> Public Overridable Property ProductId As Long Implements CALNENIX.API.ProductInfo.IProductMobileImage.ProductId
			Get
				Return CType(Me.Getter("ProductId"), Long)
			End Get
			Set(ByVal Value As Long)
				Me.Setter("ProductId", Value)
			End Set
		End Property

		''' <summary>
		''' The schema in ProductMobileImages marks this column as required with a MaxLength of 16,
		''' and this property does no checking of its own before calling Setter.
		''' </summary>
		<Bindable(True)> Public Overridable Property BitmapSmallImage As String Implements CALNENIX.API.ProductInfo.IProductMobileImage.BitmapSmallImage
			Get
				Return CType(Me.Getter("BitmapSmallImage"), String)
			End Get
			Set(ByVal Value As String)
				Me.Setter("BitmapSmallImage", Value)
			End Set
		End Property

		<Bindable(True)> Public Overridable Property BitmapLargeImage As String Implements CALNENIX.API.ProductInfo.IProductMobileImage.BitmapLargeImage
			Get
				Return CType(Me.Getter("BitmapLargeImage"), String)
			End Get
			Set(ByVal Value As String)
				Me.Setter("BitmapLargeImage", Value)
			End Set
		End Property

		''' <summary>
		''' The audit and concurrency values have no setter here, so they can only be read through
		''' this class.
		''' </summary>
		<Bindable(True)> Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ProductInfo.IProductMobileImage.AddedBy
			Get
				Return CType(Me.Getter("AddedBy"), String)
			End Get
		End Property

		<Bindable(True)> Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.ProductInfo.IProductMobileImage.AddedOn
			Get
				Return CType(Me.Getter("AddedOn"), Date)
			End Get
		End Property

		<Bindable(True)> Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.ProductInfo.IProductMobileImage.ChangedBy
			Get
				Return CType(Me.Getter("ChangedBy"), String)
			End Get
		End Property

		<Bindable(True)> Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.ProductInfo.IProductMobileImage.ChangedOn
			Get
				Return CType(Me.Getter("ChangedOn"), Date)
			End Get
		End Property

		<Bindable(True)> Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.ProductInfo.IProductMobileImage.ConcurrencyId
			Get
				Return CType(Me.Getter("ConcurrencyId"), Long)
			End Get
		End Property

		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			' An upper bound of 7 gives eight slots, one per name below; the array has to grow if
			' a name is added.
			Dim orderOfProperties(7) As String
			Dim properties As PropertyDescriptorCollection
			Dim attributes() As Attribute = Nothing

			ReDim attributes(0)
			orderOfProperties(0) = "ProductId"
			orderOfProperties(1) = "BitmapSmallImage"
			orderOfProperties(2) = "BitmapLargeImage"
			orderOfProperties(3) = "AddedBy"
			orderOfProperties(4) = "AddedOn"
			orderOfProperties(5) = "ChangedBy"
			orderOfProperties(6) = "ChangedOn"
			orderOfProperties(7) = "ConcurrencyId"
			attributes(0) = New BindableAttribute(True)
			properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IProductMobileImage)), attributes)
			' Sort puts these eight names first, in the listed order. The type cache is given the
			' type registered for IProductMobileImage and a Bindable(True) attribute.
			Return properties.Sort(orderOfProperties)

		End Function

	End Class

End Namespace
