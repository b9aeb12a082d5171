' Exposes one alternative product row in a membership renewal as a business object. Most read-only
' properties pull a named column through the base class's Getter and convert it to the declared
' type. Selection state, rate structure, order details and the related-product flags live in
' Friend fields instead, so other code in the same assembly has to fill them. The shared
' PropertyDescriptors function gives data binding the bindable properties in a fixed column order.
Option Strict On
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.WebInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace WebInfo

	''' <summary>
	''' Serializable works together with the SerializationInfo constructor below, which passes
	''' restoration on to BusinessObject.
	''' </summary>
	<Serializable()> _
	<Description("Web Membership Renewal Prod Alt View")> _
	Public Class WebMembershipRenewalProdAltView
	Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView


		''' <summary>
		''' Held only in memory, not read from the row. Friend access lets assembly code set it
		''' directly and skip the IsSelected setter's SetReadOnlyProps check.
		''' </summary>
		Friend _IsSelected As Boolean
		Friend _BestRateStructure As String = String.Empty
		''' <summary>
		''' Neither list is created in this class, so QualifiedRateStructures and SelectedItems
		''' return Nothing until assembly code assigns a list here.
		''' </summary>
		Friend _QualifiedRateStructures As System.Collections.ArrayList
		Friend _SelectedItems As System.Collections.ArrayList
		Friend _OrderNo As String = String.Empty
		Friend _OrderLineNo As Integer
		Friend _OrderSummary As String = String.Empty
		Friend _HasRelatedSubscriptions As Boolean
		Friend _HasRelatedMiscProducts As Boolean
		Friend _HasRelatedProducts As Boolean
		''' <summary>
		''' When True, assignments through the IsSelected setter are dropped silently, with no
		''' exception.
		''' </summary>
		Friend SetReadOnlyProps As Boolean

		#Region " Constructors "
		
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub
		
		''' <summary>
		''' Builds the object over an existing DataRow inside a collection; the Getter-based
		''' properties then read their values from that row by column name.
		''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		#End Region

		''' <summary>
		''' Tells the base class which collection type holds instances of this object.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Type
	  Get
		  Return GetType(WebMembershipRenewalProdAltViewList)
	  End Get
		End Property
		
		''' <summary>
		''' Getter returns an Object looked up by name. Option Strict forces the explicit CType, and
		''' if Getter yields Nothing the conversion gives 0 for this Long.
		''' </summary>
		Public Overridable ReadOnly Property RelatedProductId() As Long Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.RelatedProductId
	  Get
		  Return CType(Getter("RelatedProductId"), Long)
	  End Get
		End Property
		
		Public Overridable ReadOnly Property ProductId() As Long Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.ProductId
	  Get
		  Return CType(Getter("ProductId"), Long)
	  End Get
		End Property
		
		''' <summary>
		''' For String columns a Nothing from Getter passes through unchanged, so callers may get
		''' Nothing rather than an empty string.
		''' </summary>
		Public Overridable ReadOnly Property ProductCode() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.ProductCode
	  Get
		  Return CType(Getter("ProductCode"), String)
	  End Get
		End Property
		
		Public Overridable ReadOnly Property ShortName() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.ShortName
	  Get
		  Return CType(Getter("ShortName"), String)
	  End Get
		End Property
		
		Public Overridable ReadOnly Property CurrencyCode() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.CurrencyCode
	  Get
		  Return CType(Getter("CurrencyCode"), String)
	  End Get
		End Property
		
		Public Overridable Property IsSelected() As Boolean Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.IsSelected
	  Get
		  Return _IsSelected
	  End Get
		Set
		  ' Exit Property leaves the stored value unchanged, so a caller cannot tell that the
		  ' write was refused.
		  If Me.SetReadOnlyProps Then Exit Property
		  _IsSelected = Value
		End Set
		End Property
		
		''' <summary>
		''' Comes from the Friend field, not the row, and stays String.Empty until assembly code
		''' assigns it.
		''' </summary>
		Public Overridable ReadOnly Property BestRateStructure() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.BestRateStructure
	  Get
		  Return _BestRateStructure
	  End Get
		End Property
		
		Public Overridable ReadOnly Property ParentProduct() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.ParentProduct
	  Get
		  Return CType(Getter("ParentProduct"), String)
	  End Get
		End Property
		
		Public Overridable ReadOnly Property UserDefinedField1() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.UserDefinedField1
	  Get
		  Return CType(Getter("UserDefinedField1"), String)
	  End Get
		End Property
		
		Public Overridable ReadOnly Property UserDefinedField2() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.UserDefinedField2
	  Get
		  Return CType(Getter("UserDefinedField2"), String)
	  End Get
		End Property
		
		Public Overridable ReadOnly Property UserDefinedField3() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.UserDefinedField3
	  Get
		  Return CType(Getter("UserDefinedField3"), String)
	  End Get
		End Property
		
		Public Overridable ReadOnly Property UserDefinedField4() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.UserDefinedField4
	  Get
		  Return CType(Getter("UserDefinedField4"), String)
	  End Get
		End Property
		
		Public Overridable ReadOnly Property UserDefinedField5() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.UserDefinedField5
	  Get
		  Return CType(Getter("UserDefinedField5"), String)
	  End Get
		End Property
		
		Public Overridable ReadOnly Property SortOrder1() As Integer Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.SortOrder1
	  Get
		  Return CType(Getter("SortOrder1"), Integer)
	  End Get
		End Property
		
		''' <summary>
		''' Unlike SortOrder1, this column is converted to Decimal. Code that sorts on both must
		''' compare them as different types.
		''' </summary>
		Public Overridable ReadOnly Property SortOrder2() As Decimal Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.SortOrder2
	  Get
		  Return CType(Getter("SortOrder2"), Decimal)
	  End Get
		End Property
		
		Public Overridable ReadOnly Property QualifiedRateStructures() As System.Collections.ArrayList Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.QualifiedRateStructures
	  Get
		  Return _QualifiedRateStructures
	  End Get
		End Property
		
		Public Overridable ReadOnly Property SmallImageFileName() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.SmallImageFileName
	  Get
		  Return CType(Getter("SmallImageFileName"), String)
	  End Get
		End Property
		
		Public Overridable ReadOnly Property LargeImageFileName() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.LargeImageFileName
	  Get
		  Return CType(Getter("LargeImageFileName"), String)
	  End Get
		End Property
		
		''' <summary>
		''' The value from Getter must implement the price list interface, or CType throws
		''' InvalidCastException. A Nothing value converts to Nothing.
		''' </summary>
		Public Overridable ReadOnly Property PricingInfo() As CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceViewList Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.PricingInfo
	  Get
		  Return CType(Getter("PricingInfo"), CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceViewList)
	  End Get
		End Property
		
		''' <summary>
		''' RelatedSubscriptions and RelatedMiscProducts share one list interface and differ only in
		''' the column name passed to Getter.
		''' </summary>
		Public Overridable ReadOnly Property RelatedSubscriptions() As CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductViewList Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.RelatedSubscriptions
	  Get
		  Return CType(Getter("RelatedSubscriptions"), CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductViewList)
	  End Get
		End Property
		
		Public Overridable ReadOnly Property RelatedMiscProducts() As CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductViewList Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.RelatedMiscProducts
	  Get
		  Return CType(Getter("RelatedMiscProducts"), CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductViewList)
	  End Get
		End Property
		
		''' <summary>
		''' Returns the stored ArrayList itself, so changes a caller makes to the list show up in
		''' this object.
		''' </summary>
		Public Overridable ReadOnly Property SelectedItems() As System.Collections.ArrayList Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.SelectedItems
	  Get
		  Return _SelectedItems
	  End Get
		End Property
		
		''' <summary>
		''' OrderNo, OrderLineNo and OrderSummary are read only from outside. Their values come only
		''' from assembly code writing the Friend fields.
		''' </summary>
		Public Overridable ReadOnly Property OrderNo() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.OrderNo
	  Get
		  Return _OrderNo
	  End Get
		End Property
		
		Public Overridable ReadOnly Property OrderLineNo() As Integer Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.OrderLineNo
	  Get
		  Return _OrderLineNo
	  End Get
		End Property
		
		Public Overridable ReadOnly Property ShortDescription() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.ShortDescription
	  Get
		  Return CType(Getter("ShortDescription"), String)
	  End Get
		End Property
		
		Public Overridable ReadOnly Property OrderSummary() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.OrderSummary
	  Get
		  Return _OrderSummary
	  End Get
		End Property
		
		''' <summary>
		''' The three Has* flags are separate fields and are not worked out from the
		''' RelatedSubscriptions or RelatedMiscProducts lists, so they can disagree with them.
		''' </summary>
		Public Overridable ReadOnly Property HasRelatedSubscriptions() As Boolean Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.HasRelatedSubscriptions
	  Get
		  Return _HasRelatedSubscriptions
	  End Get
		End Property
		
		Public Overridable ReadOnly Property HasRelatedMiscProducts() As Boolean Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.HasRelatedMiscProducts
	  Get
		  Return _HasRelatedMiscProducts
	  End Get
		End Property
		
		Public Overridable ReadOnly Property HasRelatedProducts() As Boolean Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.HasRelatedProducts
	  Get
		  Return _HasRelatedProducts
	  End Get
		End Property
		
		Public Overridable Function SetRelatedProductSelections(ByVal arrSelectedKeys As System.Collections.ArrayList) As Boolean Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView.SetRelatedProductSelections
			Throw New System.NotImplementedException(" SetRelatedProductSelections is not implemeted in the generated layer.  Please use the base layer method.")
		End Function
		
	  ''' <summary>
	  ''' Shared Shadows hides any PropertyDescriptors declared on the base class, so calls made
	  ''' through this type use this list.
	  ''' </summary>
	  Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' VB array bounds are inclusive, so orderProps(15) holds 16 names, indices 0 through 15,
		' one per line below.
		Dim orderProps(15)		As String
		Dim attributes()		As Attribute
	  
		' One attribute is used as the filter: a property must be marked Bindable(True) to be
		' returned.
		attributes = New Attribute(0) {}
		orderProps(0) = "RelatedProductId"
		orderProps(1) = "ProductId"
		orderProps(2) = "ProductCode"
		orderProps(3) = "ShortName"
		orderProps(4) = "CurrencyCode"
		orderProps(5) = "ParentProduct"
		orderProps(6) = "UserDefinedField1"
		orderProps(7) = "UserDefinedField2"
		orderProps(8) = "UserDefinedField3"
		orderProps(9) = "UserDefinedField4"
		orderProps(10) = "UserDefinedField5"
		orderProps(11) = "SortOrder1"
		orderProps(12) = "SortOrder2"
		orderProps(13) = "SmallImageFileName"
		orderProps(14) = "LargeImageFileName"
		orderProps(15) = "ShortDescription"
		attributes(0) = New BindableAttribute(True)
		' The concrete type comes from the interface mapping in Global.App, so the descriptors
		' describe whatever type is registered for IWebMembershipRenewalProdAltView. That type is
		' not necessarily this class.
		Dim col As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IWebMembershipRenewalProdAltView)), attributes)
		' PropertyDescriptorCollection.Sort puts the listed names first, in array order, and then
		' any remaining bindable properties alphabetically. For example, a bindable IsSelected,
		' which is not in the list, would come after ShortDescription. Names in the list with no
		' matching property are skipped.
		Return col.Sort(orderProps)
	  End Function

	End Class

End Namespace
