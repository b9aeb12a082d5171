' Exposes one read-only customer-product relationship record as a BusinessObject, with each
' property reading a named field through the base class's Getter and casting it to the declared
' type. The constructors hand their arguments straight to the base class, so a record can be
' created empty, attached to a collection with or without a DataRow, built from a schema, or
' rebuilt from serialized data. ContainerType names the list type that groups these records, and
' the shared PropertyDescriptors builds the bindable property list in a fixed order.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
	''' <summary>
	''' Serializable pairs with the SerializationInfo constructor below, which leaves all restoring
	''' of state to the base class.
	''' </summary>
	<Serializable()> _
	<Description("Customer Product Relationships View")> _
	Public Class CustomerProductRelationshipsView
		Inherits BusinessObject
		Implements ICustomerProductRelationshipsView
		#Region "Constructors"
		Public Sub New()
			MyBase.New()
		End Sub
		
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Passes Nothing as the row, so the record joins the collection with no backing data
			' row.
			MyBase.New(Container, Nothing)
		End Sub
		
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub
		
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub
		
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
		#End Region

		#Region "Type Cache"
		''' <summary>
		''' Tells the base class which collection type holds these records.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				Return GetType(CustomerProductRelationshipsViewList)
			End Get
		End Property
		#End Region

		#Region "Properties"
		'Product Id
		Public Overridable ReadOnly Property ProductId() As Long Implements ICustomerProductRelationshipsView.ProductId
			Get
				' Each Getter key equals its property name, the same strings listed in the sort
				' list of PropertyDescriptors, so renaming a field means changing both places; if
				' Getter returns Nothing, CType yields 0 here instead of throwing.
				Return CType(Getter("ProductId"),Long)
			End Get
		End Property

		
		'Parent Product
		Public Overridable ReadOnly Property ParentProduct() As String Implements ICustomerProductRelationshipsView.ParentProduct
			Get
				Return CType(Getter("ParentProduct"),String)
			End Get
		End Property

		
		'Short Name
		Public Overridable ReadOnly Property ShortName() As String Implements ICustomerProductRelationshipsView.ShortName
			Get
				Return CType(Getter("ShortName"),String)
			End Get
		End Property

		
		'Subsystem
		Public Overridable ReadOnly Property Subsystem() As String Implements ICustomerProductRelationshipsView.Subsystem
			Get
				Return CType(Getter("Subsystem"),String)
			End Get
		End Property

		
		'Product Code
		Public Overridable ReadOnly Property ProductCode() As String Implements ICustomerProductRelationshipsView.ProductCode
			Get
				Return CType(Getter("ProductCode"),String)
			End Get
		End Property

		
		'Master Customer Id
		Public Overridable ReadOnly Property MasterCustomerId() As String Implements ICustomerProductRelationshipsView.MasterCustomerId
			Get
				Return CType(Getter("MasterCustomerId"),String)
			End Get
		End Property

		
		'Sub Customer Id
		Public Overridable ReadOnly Property SubCustomerId() As Integer Implements ICustomerProductRelationshipsView.SubCustomerId
			Get
				' Cast to Integer, unlike ProductId, which is read as Long.
				Return CType(Getter("SubCustomerId"),Integer)
			End Get
		End Property

		
		'Relationship Code
		Public Overridable ReadOnly Property CusrelationCode() As ICode Implements ICustomerProductRelationshipsView.CusrelationCode
			Get
				' Cast to ICode, so a field holding any other object type raises
				' InvalidCastException.
				Return CType(Getter("CusrelationCode"),ICode)
			End Get
		End Property

		Public ReadOnly Property CusrelationCodeString() As String
			Get
				' Reads the same field with the extra True argument and casts it to String rather
				' than ICode; it is neither Overridable nor part of the interface, so callers
				' reach it only through this class.
				Return CType(Getter("CusrelationCode",True),String)
			End Get
		End Property

		
		'Evaluation
		Public Overridable ReadOnly Property Evaluation() As String Implements ICustomerProductRelationshipsView.Evaluation
			Get
				Return CType(Getter("Evaluation"),String)
			End Get
		End Property

		
		'Relationship Status Code
		Public Overridable ReadOnly Property RelationStatusCode() As ICode Implements ICustomerProductRelationshipsView.RelationStatusCode
			Get
				Return CType(Getter("RelationStatusCode"),ICode)
			End Get
		End Property

		Public ReadOnly Property RelationStatusCodeString() As String
			Get
				' String counterpart of RelationStatusCode, read the same way as
				' CusrelationCodeString.
				Return CType(Getter("RelationStatusCode",True),String)
			End Get
		End Property

		
		'Grade
		Public Overridable ReadOnly Property GradeCode() As ICode Implements ICustomerProductRelationshipsView.GradeCode
			Get
				Return CType(Getter("GradeCode"),ICode)
			End Get
		End Property

		Public ReadOnly Property GradeCodeString() As String
			Get
				' String counterpart of GradeCode, again using the True argument.
				Return CType(Getter("GradeCode",True),String)
			End Get
		End Property

		
		'Organization Id
		Public Overridable ReadOnly Property OrganizationId() As String Implements ICustomerProductRelationshipsView.OrganizationId
			Get
				Return CType(Getter("OrganizationId"),String)
			End Get
		End Property

		
		'Organization Unit Id
		Public Overridable ReadOnly Property OrganizationUnitId() As String Implements ICustomerProductRelationshipsView.OrganizationUnitId
			Get
				Return CType(Getter("OrganizationUnitId"),String)
			End Get
		End Property

		
		#End Region

		#Region "Schema"
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' One-element filter array, so only properties marked Bindable(True) are returned.
			Dim attributesArray As Attribute() = New Attribute(0){}
			' In VB, New String(12) gives 13 slots, indexes 0 to 12, one per property; adding a
			' property needs a larger bound and a new entry.
			Dim sorts As String() = New String(12){}
			sorts(0) = "ProductId"
			sorts(1) = "ParentProduct"
			sorts(2) = "ShortName"
			sorts(3) = "Subsystem"
			sorts(4) = "ProductCode"
			sorts(5) = "MasterCustomerId"
			sorts(6) = "SubCustomerId"
			sorts(7) = "CusrelationCode"
			sorts(8) = "Evaluation"
			sorts(9) = "RelationStatusCode"
			sorts(10) = "GradeCode"
			sorts(11) = "OrganizationId"
			sorts(12) = "OrganizationUnitId"
			attributesArray(0) = New BindableAttribute(True)
			' Finds the API type for the interface through the global type cache, takes its
			' bindable properties, then sorts them so the named ones come first in the listed
			' order.
			Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(ICustomerProductRelationshipsView)), attributesArray).Sort(sorts)
		End Function
		#End Region

	End Class
End Namespace
