' Wraps one product-role record as a typed business object whose properties read and write named
' fields through the BusinessObject base class's Getter and Setter. The constructors only forward
' to that base class, and ContainerType ties each item to its ProductRelatedRoles collection.
' PropertyDescriptors gives data-binding code the bindable properties in a fixed display order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo.MetaData
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Shared.ExtensionMethods

Namespace ProductInfo
	''' <summary>
	''' One role tied to a product: one row of PRODUCT_RELATED_ROLE as defined by the
	''' ProductRelatedRoles schema.
	''' </summary>
	<Serializable(), _
    Description("Product Related Role")> _
    Public Class ProductRelatedRole
        Inherits BusinessObject
        Implements IProductRelatedRole
#Region " Constructors "
		''' <summary>
		''' Each constructor only passes its arguments to BusinessObject, so how an item attaches to
		''' a container, a DataRow or a schema is decided there.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, byVal Row as DataRow)
			MyBase.New(Container, Row)
		End Sub
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Binary serialization calls this info and context signature to rebuild an object, which
		''' matches the Serializable attribute on the class.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region
#Region " Overrides "
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Links an item to its collection type, ProductRelatedRoles, which supplies the
                ' schema.
                Return GetType(ProductRelatedRoles)
            End Get
        End Property
#End Region
#Region " Properties "
		''' <summary>
		''' ProductId and RoleCode form the key, and the schema marks both read-only on update.
		''' </summary>
		<System.ComponentModel.DisplayName("ProductId")>  _
		Overridable Property ProductId As Long Implements IProductRelatedRole.ProductId
			Get
				' CLng converts the boxed field value to Long. Nothing becomes 0, but a DBNull
				' value would throw InvalidCastException.
				Return CLng(Getter("ProductId"))
			End Get
			Set(ByVal Value As Long)
				' The field name passed to Setter must be spelled exactly as in the matching
				' Getter call, or reads and writes would go to different fields.
				Setter("ProductId", Value)
			End Set
		End Property

		<System.ComponentModel.DisplayName("RoleCode")>  _
		Overridable Property RoleCode As String Implements IProductRelatedRole.RoleCode
			Get
				' CStr passes Nothing through as Nothing, while DBNull would throw.
				Return CStr(Getter("RoleCode"))
			End Get
			Set(ByVal Value As String)
				Setter("RoleCode", Value)
			End Set
		End Property

		<System.ComponentModel.DisplayName("Description")>  _
		Overridable Property Description As String Implements IProductRelatedRole.Description
			Get
				Return CStr(Getter("Description"))
			End Get
			Set(ByVal Value As String)
				Setter("Description", Value)
			End Set
		End Property

		''' <summary>
		''' These audit fields have no setter here. AddedOn defaults to the day the schema was
		''' built.
		''' </summary>
		<System.ComponentModel.DisplayName("AddedBy")>  _
		Overridable ReadOnly Property AddedBy As String Implements IProductRelatedRole.AddedBy
			Get
				Return CStr(Getter("AddedBy"))
			End Get
		End Property

		<System.ComponentModel.DisplayName("AddedOn")>  _
		Overridable ReadOnly Property AddedOn As DateTime Implements IProductRelatedRole.AddedOn
			Get
				' CDate turns Nothing into the default DateTime rather than failing.
				Return CDate(Getter("AddedOn"))
			End Get
		End Property

		<System.ComponentModel.DisplayName("ChangedBy")>  _
		Overridable ReadOnly Property ChangedBy As String Implements IProductRelatedRole.ChangedBy
			Get
				Return CStr(Getter("ChangedBy"))
			End Get
		End Property

		<System.ComponentModel.DisplayName("ChangedOn")>  _
		Overridable ReadOnly Property ChangedOn As DateTime Implements IProductRelatedRole.ChangedOn
			Get
				Return CDate(Getter("ChangedOn"))
			End Get
		End Property

		''' <summary>
		''' Defaults to 0 in the schema.
		''' </summary>
		<System.ComponentModel.DisplayName("ConcurrencyId")>  _
		Overridable ReadOnly Property ConcurrencyId As Long Implements IProductRelatedRole.ConcurrencyId
			Get
				Return CLng(Getter("ConcurrencyId"))
			End Get
		End Property

#End Region
#Region " Methods "
        ''' <summary>
        ''' Builds the descriptor list that binding code uses for this type, with columns in key,
        ''' description, audit, concurrency order.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' orderedNames(7) allocates 8 slots, one for each bindable property below.
            Dim orderedNames(7) As String, baseAttributes(0) As Attribute, returnValues As PropertyDescriptorCollection
            orderedNames(0) = "ProductId"
            orderedNames(1) = "RoleCode"
            orderedNames(2) = "Description"
            orderedNames(3) = "AddedBy"
            orderedNames(4) = "AddedOn"
            orderedNames(5) = "ChangedBy"
            orderedNames(6) = "ChangedOn"
            orderedNames(7) = "ConcurrencyId"
            ' Passing this attribute to GetProperties keeps only properties marked Bindable(True).
            baseAttributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' The properties are read from the type App maps to IProductRelatedRole, not from a
            ' fixed class name.
            returnValues = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IProductRelatedRole)), baseAttributes)
            ' Sort places the eight named descriptors first, in array order, and orders any others
            ' alphabetically after them. So Description stays third rather than falling before
            ' ProductId.
            Return returnValues.Sort(orderedNames)
        End Function
#End Region
	End Class
End Namespace
