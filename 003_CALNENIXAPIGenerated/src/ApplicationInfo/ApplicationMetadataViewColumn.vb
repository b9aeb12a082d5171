' Defines one metadata row that ties a view column to an application. Each value property reads
' and writes through the inherited Getter and Setter, keyed by the property name that
' ApplicationMetadataViewColumns registers in its schema. The constructors forward a container, a
' row, a schema or serialization data to BusinessObject, which holds the state behind those calls.
' ContainerType names the matching collection type. PropertyDescriptors gives data binding a
' filtered list of bindable properties in a fixed column order, and the collection's own
' PropertyDescriptors finds and calls it by reflection.
Imports System.Runtime.Serialization

Namespace ApplicationInfo

	<System.Serializable(),
	System.ComponentModel.Description("Application Metadata View Column")>
	Public Class ApplicationMetadataViewColumn
		Inherits Global.CALNENIX.API.Core.BusinessObject
		Implements Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn

    ''' <summary>
    ''' VB calls the base parameterless constructor implicitly, so no container, row or schema is
    ''' supplied.
    ''' </summary>
    Public Sub New()
    End Sub

		Public Sub New(ByVal Container As Global.CALNENIX.API.Core.IBusinessObjectCollection)
			' Casting Nothing to DataRow makes the call bind to the base (collection, DataRow)
			' constructor, so the object belongs to the container but has no backing row yet.
			MyBase.New(Container, CType(Nothing, DataRow))
		End Sub

		''' <summary>
		''' Binds the object to an existing row of the container, such as one produced by a fill.
		''' </summary>
		Public Sub New(ByVal Container As Global.CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Builds the object from a schema alone, with no container.
		''' </summary>
		Public Sub New(ByVal Schema As Global.CALNENIX.API.Core.ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Deserialization constructor that hands the serialized state straight to the base class.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				' Links the item to its typed collection class.
				Return GetType(Global.CALNENIX.API.Generated.ApplicationInfo.ApplicationMetadataViewColumns)
			End Get
		End Property

		'Value Property
		Public Overridable Property Application() As String Implements Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn.Application
			Get
				' The key passed to Getter is the schema property Name ("Application"), not the
				' database column name (APPLICATION). Renaming one side without the other breaks
				' the lookup.
				Return CType(Getter("Application"), String)
			End Get
			Set(ByVal value As String)
				' Setter uses the same key as the getter, so both sides of a property must keep
				' matching strings.
				Setter("Application", value)
			End Set
		End Property

		'Value Property
		Public Overridable Property ViewName() As String Implements Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn.ViewName
			Get
				Return CType(Getter("ViewName"), String)
			End Get
			Set(ByVal value As String)
				Setter("ViewName", value)
			End Set
		End Property

		'Value Property
		Public Overridable Property ColumnKey() As String Implements Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn.ColumnKey
			Get
				Return CType(Getter("ColumnKey"), String)
			End Get
			Set(ByVal value As String)
				Setter("ColumnKey", value)
			End Set
		End Property

		'Value Property
		Public Overridable Property ColumnName() As String Implements Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn.ColumnName
			Get
				Return CType(Getter("ColumnName"), String)
			End Get
			Set(ByVal value As String)
				Setter("ColumnName", value)
			End Set
		End Property

		'Value Property
		Public Overridable Property TestData() As String Implements Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn.TestData
			Get
				Return CType(Getter("TestData"), String)
			End Get
			Set(ByVal value As String)
				Setter("TestData", value)
			End Set
		End Property

		'Value Property
		Public Overridable Property DisplayOrder() As Integer Implements Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn.DisplayOrder
			Get
				' If Getter returns Nothing, CType gives 0 for this Integer, and AddedOn,
				' ChangedOn and ConcurrencyId below fall back to their type defaults the same way.
				Return CType(Getter("DisplayOrder"), Integer)
			End Get
			Set(ByVal value As Integer)
				Setter("DisplayOrder", value)
			End Set
		End Property

		'Value Property
		Public Overridable ReadOnly Property AddedBy() As String Implements Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn.AddedBy
			Get
				' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter in this
				' class, so callers going through this type or its interface can only read them.
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property

		'Value Property
		Public Overridable ReadOnly Property AddedOn() As Date Implements Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn.AddedOn
			Get
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property

		'Value Property
		Public Overridable ReadOnly Property ChangedBy() As String Implements Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property

		'Value Property
		Public Overridable ReadOnly Property ChangedOn() As Date Implements Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property

		'Value Property
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

		'Value Property
		Public Overridable Property CustomerColumnKey() As String Implements Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn.CustomerColumnKey
			Get
				Return CType(Getter("CustomerColumnKey"), String)
			End Get
			Set(ByVal value As String)
				Setter("CustomerColumnKey", value)
			End Set
		End Property

		'Value Property
		Public Overridable Property CustomerColumnName() As String Implements Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn.CustomerColumnName
			Get
				Return CType(Getter("CustomerColumnName"), String)
			End Get
			Set(ByVal value As String)
				Setter("CustomerColumnName", value)
			End Set
		End Property

		'Value Property
		Public Overridable Property CustomerAPIPropertyName() As String Implements Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn.CustomerAPIPropertyName
			Get
				Return CType(Getter("CustomerAPIPropertyName"), String)
			End Get
			Set(ByVal value As String)
				Setter("CustomerAPIPropertyName", value)
			End Set
		End Property

		'Value Property
		Public Overridable Property APIPropertyName() As String Implements Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn.APIPropertyName
			Get
				Return CType(Getter("APIPropertyName"), String)
			End Get
			Set(ByVal value As String)
				Setter("APIPropertyName", value)
			End Set
		End Property

		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' This array sets the order in which binding shows the properties. A new property left
			' out of it is placed after these names instead of in its intended position.
			Dim propertyNames() As String = {"Application", "ViewName", "ColumnKey", "ColumnName", "TestData", "DisplayOrder", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "CustomerColumnKey", "CustomerColumnName", "CustomerAPIPropertyName", "APIPropertyName"}
			Dim attributes(0) As Attribute
			' Only properties marked Bindable(True) are returned, so anything not marked that way
			' is hidden from binding.
			attributes(0) = New System.ComponentModel.BindableAttribute(True)
			Dim propertyDescs As System.ComponentModel.PropertyDescriptorCollection
			' The properties come from the concrete type registered for the interface, which may
			' differ from this class, and TypeCache looks them up.
			propertyDescs = CALNENIX.Global.App.TypeCache.GetProperties(CALNENIX.Global.App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn)), attributes)
			' PropertyDescriptorCollection.Sort returns a new collection with the listed names
			' first in array order and any remaining properties after them in alphabetical order.
			Return propertyDescs.Sort(propertyNames)
		End Function

	End Class

End Namespace
