' Represents one product related link record as a bindable business object. The class holds no
' fields of its own: every column value is read and written through the inherited Getter and
' Setter, keyed by field name. UrlType, PlacementCode and Subsystem each hold an ICode, and each
' has a String companion that reads the same field as text and writes by resolving text through
' the current code's List. The audit and concurrency columns can only be read. PropertyDescriptors
' supplies a fixed column order for data binding, and both sort-order moves always throw.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo.MetaData
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Shared.ExtensionMethods

Namespace ProductInfo
	''' <summary>
	''' ContainerType names ProductRelatedLinks as the owning collection type. The constructors that
	''' take an IBusinessObjectCollection pass that owner to BusinessObject, and the DataRow
	''' overload passes the row as well.
	''' </summary>
	<Serializable(), Description("Product Related Link")> _
    Public Class ProductRelatedLink
        Inherits BusinessObject
        Implements IProductRelatedLink
#Region " Constructors "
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
		''' The .NET serialization runtime calls this when the Serializable object is deserialized;
		''' it forwards info and context unchanged to BusinessObject.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region
#Region " Overrides "
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(ProductRelatedLinks)
            End Get
        End Property
#End Region
#Region " Properties "
		<System.ComponentModel.DisplayName("ProductRelatedLinkId")>  _
		Overridable Property ProductRelatedLinkId As Long Implements IProductRelatedLink.ProductRelatedLinkId
			Get
				' Getter returns an untyped value and CLng converts it. The name string must match
				' the field name exactly, because nothing checks it at compile time.
				Return CLng(Getter("ProductRelatedLinkId"))
			End Get
			Set(ByVal Value As Long)
				Setter("ProductRelatedLinkId", Value)
			End Set
		End Property

		<System.ComponentModel.DisplayName("ProductId")>  _
		Overridable Property ProductId As Long Implements IProductRelatedLink.ProductId
			Get
				Return CLng(Getter("ProductId"))
			End Get
			Set(ByVal Value As Long)
				Setter("ProductId", Value)
			End Set
		End Property

		<System.ComponentModel.DisplayName("UrlType")>  _
		Overridable Property UrlType As ICode Implements IProductRelatedLink.UrlType
			Get
				' CType only casts, so the value Getter returns for this field must already
				' implement ICode or be Nothing.
				Return CType(Getter("UrlType"),ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("UrlType", Value)
			End Set
		End Property

		<System.ComponentModel.DisplayName("UrlType")>  _
		Property UrlTypeString As String
			Get
				' This shares the UrlType display name with the typed property but passes an extra
				' True argument to Getter and converts the result with CStr, giving a text form of
				' the same field.
				Return CStr(Getter("UrlType", True))
			End Get
			Set(ByVal Value As String)
				' Value is looked up in the List carried by the current UrlType, turned into a
				' code with ToCodeObject, and assigned through the typed property. A UrlType code
				' object must therefore already be present before this setter runs.
				UrlType = UrlType.List.Item(Value).ToCodeObject
			End Set
		End Property

		<System.ComponentModel.DisplayName("DisplayLabel")>  _
		Overridable Property DisplayLabel As String Implements IProductRelatedLink.DisplayLabel
			Get
				Return CStr(Getter("DisplayLabel"))
			End Get
			Set(ByVal Value As String)
				Setter("DisplayLabel", Value)
			End Set
		End Property

		<System.ComponentModel.DisplayName("Description")>  _
		Overridable Property Description As String Implements IProductRelatedLink.Description
			Get
				Return CStr(Getter("Description"))
			End Get
			Set(ByVal Value As String)
				Setter("Description", Value)
			End Set
		End Property

		<System.ComponentModel.DisplayName("UrlPath")>  _
		Overridable Property UrlPath As String Implements IProductRelatedLink.UrlPath
			Get
				Return CStr(Getter("UrlPath"))
			End Get
			Set(ByVal Value As String)
				Setter("UrlPath", Value)
			End Set
		End Property

		<System.ComponentModel.DisplayName("WebEnabledFlag")>  _
		Overridable Property WebEnabledFlag As Boolean Implements IProductRelatedLink.WebEnabledFlag
			Get
				Return CBool(Getter("WebEnabledFlag"))
			End Get
			Set(ByVal Value As Boolean)
				Setter("WebEnabledFlag", Value)
			End Set
		End Property

		<System.ComponentModel.DisplayName("PlacementCode")>  _
		Overridable Property PlacementCode As ICode Implements IProductRelatedLink.PlacementCode
			Get
				Return CType(Getter("PlacementCode"),ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("PlacementCode", Value)
			End Set
		End Property

		<System.ComponentModel.DisplayName("PlacementCode")>  _
		Property PlacementCodeString As String
			Get
				Return CStr(Getter("PlacementCode", True))
			End Get
			Set(ByVal Value As String)
				' This uses the same pattern as UrlTypeString: the current PlacementCode supplies
				' the List used to resolve Value.
				PlacementCode = PlacementCode.List.Item(Value).ToCodeObject
			End Set
		End Property

		<System.ComponentModel.DisplayName("AddedBy")>  _
		Overridable ReadOnly Property AddedBy As String Implements IProductRelatedLink.AddedBy
			Get
				' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setters, so
				' their values change only through the underlying data that Getter reads.
				Return CStr(Getter("AddedBy"))
			End Get
		End Property

		<System.ComponentModel.DisplayName("AddedOn")>  _
		Overridable ReadOnly Property AddedOn As DateTime Implements IProductRelatedLink.AddedOn
			Get
				Return CDate(Getter("AddedOn"))
			End Get
		End Property

		<System.ComponentModel.DisplayName("ChangedBy")>  _
		Overridable ReadOnly Property ChangedBy As String Implements IProductRelatedLink.ChangedBy
			Get
				Return CStr(Getter("ChangedBy"))
			End Get
		End Property

		<System.ComponentModel.DisplayName("ChangedOn")>  _
		Overridable ReadOnly Property ChangedOn As DateTime Implements IProductRelatedLink.ChangedOn
			Get
				Return CDate(Getter("ChangedOn"))
			End Get
		End Property

		<System.ComponentModel.DisplayName("ConcurrencyId")>  _
		Overridable ReadOnly Property ConcurrencyId As String Implements IProductRelatedLink.ConcurrencyId
			Get
				Return CStr(Getter("ConcurrencyId"))
			End Get
		End Property

		<System.ComponentModel.DisplayName("SortOrder")>  _
		Overridable Property SortOrder As Integer Implements IProductRelatedLink.SortOrder
			Get
				Return CInt(Getter("SortOrder"))
			End Get
			Set(ByVal Value As Integer)
				Setter("SortOrder", Value)
			End Set
		End Property

		<System.ComponentModel.DisplayName("ActiveFlag")>  _
		Overridable Property ActiveFlag As Boolean Implements IProductRelatedLink.ActiveFlag
			Get
				Return CBool(Getter("ActiveFlag"))
			End Get
			Set(ByVal Value As Boolean)
				Setter("ActiveFlag", Value)
			End Set
		End Property

		<System.ComponentModel.DisplayName("Subsystem")>  _
		Overridable Property Subsystem As ICode Implements IProductRelatedLink.Subsystem
			Get
				Return CType(Getter("Subsystem"),ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("Subsystem", Value)
			End Set
		End Property

		<System.ComponentModel.DisplayName("Subsystem")>  _
		Property SubsystemString As String
			Get
				Return CStr(Getter("Subsystem", True))
			End Get
			Set(ByVal Value As String)
				' This needs an existing Subsystem code, whose List resolves Value.
				Subsystem = Subsystem.List.Item(Value).ToCodeObject
			End Set
		End Property

#End Region
#Region " Methods "
		Public Overridable Sub MoveSortOrderDown() Implements IProductRelatedLink.MoveSortOrderDown
			' This always throws NotImplementedException, as does MoveSortOrderUp. A call succeeds
			' only through an override, such as the base layer method the message names.
			Throw New NotImplementedException(" MoveSortOrderDown is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		Public Overridable Sub MoveSortOrderUp() Implements IProductRelatedLink.MoveSortOrderUp
			Throw New NotImplementedException(" MoveSortOrderUp is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' orderedNames(15) declares 16 slots, indices 0 through 15, one per interface
            ' property. The String companion properties are not among them.
            Dim orderedNames(15) As String, baseAttributes(0) As Attribute, returnValues As PropertyDescriptorCollection
            orderedNames(0) = "ProductRelatedLinkId"
            orderedNames(1) = "ProductId"
            orderedNames(2) = "UrlType"
            orderedNames(3) = "DisplayLabel"
            orderedNames(4) = "Description"
            orderedNames(5) = "UrlPath"
            orderedNames(6) = "WebEnabledFlag"
            orderedNames(7) = "PlacementCode"
            orderedNames(8) = "AddedBy"
            orderedNames(9) = "AddedOn"
            orderedNames(10) = "ChangedBy"
            orderedNames(11) = "ChangedOn"
            orderedNames(12) = "ConcurrencyId"
            orderedNames(13) = "SortOrder"
            orderedNames(14) = "ActiveFlag"
            orderedNames(15) = "Subsystem"
            baseAttributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' This asks the application's type cache for the properties of the concrete type
            ' registered for IProductRelatedLink that carry BindableAttribute(True). The result
            ' therefore describes that mapped type.
            returnValues = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IProductRelatedLink)), baseAttributes)
            ' PropertyDescriptorCollection.Sort returns a new collection with the named
            ' descriptors first, in array order: ProductRelatedLinkId, then ProductId, then
            ' UrlType, and so on. Any descriptor not named in the array follows in default name
            ' order.
            Return returnValues.Sort(orderedNames)
        End Function
#End Region
	End Class
End Namespace
