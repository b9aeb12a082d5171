' Exposes one product revenue distribution master record as a typed business object whose values
' are held by the BusinessObject base class. Each property reads through Getter under a field name
' and casts the result, and each settable one writes through Setter under the same name, so these
' strings must match the names the base class knows. Audit, concurrency and related-object
' properties are read-only. A shared helper returns bindable property descriptors in a fixed
' column order.
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Namespace ProductInfo
<Serializable()> _
<System.ComponentModel.Description("Product Revenue Distribution Master")> _
Public Class ProductRevenueDistributionMaster
	Inherits BusinessObject
	Implements IProductRevenueDistributionMaster

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(Container As IBusinessObjectCollection)
		' Passes Nothing as the row, so the object is tied to a container without any source data
		' row.
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
		MyBase.new(Container, Row)
	End Sub

	Public Sub New(Schema As ISchema)
		MyBase.new(Schema)
	End Sub

	''' <summary>
	''' Serialization constructor required by the Serializable attribute, so state is rebuilt
	''' through the base class on deserialization.
	''' </summary>
	Public Sub New(info As System.Runtime.Serialization.SerializationInfo,ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	Public Overrides ReadOnly Property ContainerType As Type
		Get
			' Names the collection class that holds records of this type.
			Return GetType(ProductRevenueDistributionMasters)
		End Get
	End Property

	Public Overridable Property ProductId As Long Implements IProductRevenueDistributionMaster.ProductId
		Get
			Return CType(Getter("ProductId"), Long)
		End Get
		Set(Value As Long)
			Setter("ProductId", Value)
		End Set
	End Property

	Public Overridable Property EffectiveBeginDate As Date Implements IProductRevenueDistributionMaster.EffectiveBeginDate
		Get
			' If Getter returns Nothing, CType gives Date's default value instead of raising an
			' error; the other date getters behave the same way.
			Return CType(Getter("EffectiveBeginDate"), DateTime) 
		End Get
		Set(Value As Date)
			Setter("EffectiveBeginDate", Value)
		End Set
	End Property

	Public Overridable Property LinkedProductId As Long Implements IProductRevenueDistributionMaster.LinkedProductId
		Get
			Return CType(Getter("LinkedProductId"), Long)
		End Get
		Set(Value As Long)
			Setter("LinkedProductId", Value)
		End Set
	End Property

	Public Overridable Property EffectiveEndDate As Date Implements IProductRevenueDistributionMaster.EffectiveEndDate
		Get
			Return CType(Getter("EffectiveEndDate"), DateTime) 
		End Get
		Set(Value As Date)
			Setter("EffectiveEndDate", Value)
		End Set
	End Property

	Public Overridable Property DistributionMethodCode As CALNENIX.API.Core.ICode Implements IProductRevenueDistributionMaster.DistributionMethodCode
		Get
			Return CType(Getter("DistributionMethodCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(Value As CALNENIX.API.Core.ICode)
			Setter("DistributionMethodCode", Value)
		End Set
	End Property
	Public Property DistributionMethodCodeString As String Implements IProductRevenueDistributionMaster.DistributionMethodCodeString
		Get
			' Reads the same DistributionMethodCode field as the ICode property, but passes the
			' extra True argument and converts the result with CStr instead of casting to ICode.
			Return CStr(Getter("DistributionMethodCode", True))
		End Get
		Set(Value As String)
			' Looks up Value in the list reached from the current code and assigns the resulting
			' code object back through the ICode property, so a code must already be set before
			' this setter can run.
			DistributionMethodCode = DistributionMethodCode.List(Value).ToCodeObject
		End Set
	End Property

	Public Overridable ReadOnly Property AddedBy As String Implements IProductRevenueDistributionMaster.AddedBy
		Get
			Return CType(Getter("AddedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn As Date Implements IProductRevenueDistributionMaster.AddedOn
		Get
			Return CType(Getter("AddedOn"), DateTime) 
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy As String Implements IProductRevenueDistributionMaster.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn As Date Implements IProductRevenueDistributionMaster.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), DateTime) 
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId As Long Implements IProductRevenueDistributionMaster.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"), Long)
		End Get
	End Property

	''' <summary>
	''' Child distribution rows are exposed without a setter; the Getter key names the relation, not
	''' a stored column.
	''' </summary>
	Public Overridable ReadOnly Property RevenueAccounts As IProductRevenueDistributions Implements IProductRevenueDistributionMaster.RevenueAccounts
		Get
			Return CType(Getter("RevenueAccounts"), IProductRevenueDistributions)
		End Get
	End Property

	Public Overridable ReadOnly Property LinkedProduct As IProduct Implements IProductRevenueDistributionMaster.LinkedProduct
		Get
			Return CType(Getter("LinkedProduct"), IProduct)
		End Get
	End Property

	Public Overridable ReadOnly Property ProductInfo As IProduct Implements IProductRevenueDistributionMaster.ProductInfo
		Get
			Return CType(Getter("ProductInfo"), IProduct)
		End Get
	End Property

	Public Overridable ReadOnly Property OrdersForAccount As IOrderDetails Implements IProductRevenueDistributionMaster.OrdersForAccount
		Get
			Return CType(Getter("OrdersForAccount"), IOrderDetails)
		End Get
	End Property


    Public Shared Function [PropertyDescriptors]() As System.ComponentModel.PropertyDescriptorCollection
	    ' Dim _list(9) gives ten slots, indexes 0 to 9, one for each name filled in below.
	    Dim _list(9) As String
	    Dim _attributes() As Attribute
		Dim _returnList As System.ComponentModel.PropertyDescriptorCollection

		_list(0) = "ProductId"
		_list(1) = "EffectiveBeginDate"
		_list(2) = "LinkedProductId"
		_list(3) = "EffectiveEndDate"
		_list(4) = "DistributionMethodCode"
		_list(5) = "AddedBy"
		_list(6) = "AddedOn"
		_list(7) = "ChangedBy"
		_list(8) = "ChangedOn"
		_list(9) = "ConcurrencyId"

		' A one-element array holding only BindableAttribute(true), passed below as the attribute
		' filter.
		ReDim _attributes(0)
		_attributes(0) = new System.ComponentModel.BindableAttribute(true)
		' Maps the interface to its registered API type first, then asks the shared type cache for
		' that type's properties.
		_returnList = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(getType(IProductRevenueDistributionMaster)), _attributes)
		' Sort with a name array puts the listed names first in array order, for example ProductId
		' before EffectiveBeginDate, and any remaining descriptors follow alphabetically.
		return _returnList.Sort(_list)

    End Function

End Class

End Namespace
