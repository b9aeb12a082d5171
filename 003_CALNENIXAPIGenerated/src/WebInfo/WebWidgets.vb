' Defines a business-object collection for widget records held in the WEB_WIDGET table, and the
' item class that exposes each record's columns as typed properties. The collection resolves its
' concrete list and item types through Global.App. It then builds a schema whose property names
' match the strings each item passes to Getter and Setter. Fill(WidgetId) swaps in a single
' WidgetId filter before running the parameterless Fill. Each item's WebWidgets list links
' WidgetId to WidgetParentId, so widgets nest under other widgets, and both classes supply binding
' descriptors in a fixed column order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace WebInfo

''' <summary>
''' Typed list of widget items that narrows the untyped base collection members to
''' API.WebInfo.IWebWidget.
''' </summary>
<Serializable()>
<ListBindable(True)>
<Bindable(True)>
<Description("A collection of WebWidget objects.")>
Public Class WebWidgets
	Inherits BusinessObjectCollection
	Implements API.WebInfo.IWebWidgets

#Region "Constructors"

	Public Sub New()
		MyBase.New()
	End Sub

	Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.new(OrgId, OrgUnitId)
	End Sub

	Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.new(Name, ParentObject)
	End Sub

	''' <summary>
	''' Deserialization constructor; it hands the serialized state straight to the base collection.
	''' </summary>
	Public Sub New(info As SerializationInfo, context As StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

	''' <summary>
	''' The list and item types are looked up from their interfaces through Global.App rather than
	''' naming WebWidgets and WebWidget directly. The default name "WebWidgets" is applied only when
	''' Name is empty, so a name given to the (Name, ParentObject) constructor is kept.
	''' </summary>
	Protected Overrides Sub InitializeClass()
		If Me.Name.Length = 0 Then Me.Name = "WebWidgets"
		CALNENIXNamespace = NamespaceEnum.WebInfo
		_ListInterface = GetType(API.WebInfo.IWebWidgets)
		_ListType = Global.App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(API.WebInfo.IWebWidget)
		_ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
	End Sub

	''' <summary>
	''' Shadows the base indexer to return the widget interface. An index outside 0 to Items.Count -
	''' 1 returns Nothing instead of throwing; with three items, indexes -1 and 3 both give Nothing.
	''' </summary>
	Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.WebInfo.IWebWidget
		Get
			If nIndex >= 0 And nIndex < Items.Count Then
				Return DirectCast(MyBase.Item(nIndex), API.WebInfo.IWebWidget)
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Reset runs first so conditions from an earlier fill do not combine with the new one. The id
	''' is added as text, so 42 becomes the filter value "42".
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal WidgetId As Long) Implements API.WebInfo.IWebWidgets.Fill
		Filter.Reset()
		Filter.Add("WidgetId", CStr(WidgetId))
		Fill()
	End Sub

	''' <summary>
	''' Returns Count - 1 after the add, read as the index of the new item on the basis that it went
	''' last; adding to a list of three returns 3.
	''' </summary>
	Public Function Add(ByVal Item As API.WebInfo.IWebWidget) As Integer Implements API.WebInfo.IWebWidgets.Add
		MyBase.Add(Item)
		Return Count - 1
	End Function

	Public Shadows Function AddNew() As API.WebInfo.IWebWidget Implements API.WebInfo.IWebWidgets.AddNew
		Return DirectCast(MyBase.AddNew(), API.WebInfo.IWebWidget)
	End Function

	''' <summary>
	''' Builds the object through BaseCreateNew and marks it new. Unlike Add, this method does not
	''' itself put the object into the list.
	''' </summary>
	Public Shadows Function CreateNew() As API.WebInfo.IWebWidget Implements API.WebInfo.IWebWidgets.CreateNew
		Dim ret As IBusinessObject = MyBase.BaseCreateNew()
		ret.IsNewObjectFlag = True
		Return DirectCast(ret, API.WebInfo.IWebWidget)
	End Function

	Public Sub Remove(ByVal Item As API.WebInfo.IWebWidget) Implements API.WebInfo.IWebWidgets.Remove
		MyBase.Remove(Item)
	End Sub

	''' <summary>
	''' One schema describes the WEB_WIDGET table and is keyed by the list interface's full name.
	''' WidgetId is the only property given a KeyPosition, so it alone forms the key. Every column
	''' here has a ReadOnly access modifier.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim objSchema As ISchema = New Schema()
		Dim pi As PropertyInfo

		objSchema.Name = _ListInterface.FullName
		objSchema.ItemCaption = "Web Widget"
		objSchema.TableName = "WEB_WIDGET"
		objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		'Primary Key Field Properties...
		pi = New LongValuePropertyInfo() With {.Name = "WidgetId",
			.ColumnName = "WIDGET_ID",
			.Type = GetType(Long),
			.PropertyType = PropertyTypeEnum.DataProperty,
			.Caption = "Widget ID",
			.Description = "Widget ID",
			.IsValueType = True,
			.IsRequired = True,
			.KeyPosition = 1,
			.DefaultValue = 0,
			.MinValue = 0L,
			.MaxValue = 999999999999L,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "NUMERIC_ID"}
		' WidgetId accepts 0 to 999999999999, the largest twelve-digit number, and defaults to 0.
		objSchema.Add(pi)

		pi = New LongValuePropertyInfo() With {.Name = "WidgetParentId",
			.ColumnName = "WIDGET_PARENT_ID",
			.Type = GetType(Long),
			.PropertyType = PropertyTypeEnum.DataProperty,
			.Caption = "Widget Parent ID",
			.Description = "Widget Parent ID",
			.IsValueType = True,
			.IsRequired = True,
			.DefaultValue = 0,
			.MinValue = 0L,
			.MaxValue = 999999999999L,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "NUMERIC_ID"}
		' WidgetParentId shares WidgetId's range and default, and is required like the key.
		objSchema.Add(pi)

		pi = New StringValuePropertyInfo() With {.Name = "WidgetName",
			.ColumnName = "WIDGET_NAME",
			.Type = GetType(String),
			.PropertyType = PropertyTypeEnum.DataProperty,
			.Caption = "Widget",
			.Description = "Widget",
			.IsValueType = True,
			.IsRequired = True,
			.MaxLength = 50,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "MEDIUM_DESCRIPTION"}
		' WidgetName is required and limited to 50 characters.
		objSchema.Add(pi)

		pi = New BooleanValuePropertyInfo() With {.Name = "ActiveFlag",
			.ColumnName = "ACTIVE_FLAG",
			.Type = GetType(Boolean),
			.PropertyType = PropertyTypeEnum.DataProperty,
			.Caption = "Active",
			.Description = "Active",
			.IsValueType = True,
			.DefaultValue = False,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "YES_NO"}
		objSchema.Add(pi)

		pi = New StringValuePropertyInfo() With {.Name = "WidgetScript",
			.ColumnName = "WIDGET_SCRIPT",
			.Type = GetType(String),
			.PropertyType = PropertyTypeEnum.DataProperty,
			.Caption = "Widget Script",
			.Description = "Widget Script",
			.IsValueType = True,
			.MaxLength = 2000,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "COMMENTS_LONG"}
		' WidgetScript is optional and may hold up to 2000 characters.
		objSchema.Add(pi)

		'Base Object Audit Fields...
		pi = New StringValuePropertyInfo() With {.Name = "AddedBy", .ColumnName = "ADDOPER", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Added By", .Description = "Added By", .IsValueType = True, .IsRequired = True, .MaxLength = 20, .Capitalization = CapitalizationRuleEnum.Uppercase, .AccessModifier = AccessModifiers.ReadOnly, .TypeRef = "USER_ID"}
		' Audit columns map to ADDOPER, ADDDATE, MODOPER and MODDATE. Of the four, only AddedBy is
		' marked required, and both user-id columns are limited to 20 characters and uppercased.
		objSchema.Add(pi)

		pi = New DateValuePropertyInfo() With {.Name = "AddedOn", .ColumnName = "ADDDATE", .Type = GetType(DateTime), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Added On", .Description = "Added On", .IsValueType = True, .AccessModifier = AccessModifiers.ReadOnly, .TypeRef = "datetime"}
		objSchema.Add(pi)

		pi = New StringValuePropertyInfo() With {.Name = "ChangedBy", .ColumnName = "MODOPER", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Modified By", .Description = "Modified By", .IsValueType = True, .MaxLength = 20, .Capitalization = CapitalizationRuleEnum.Uppercase, .AccessModifier = AccessModifiers.ReadOnly, .TypeRef = "USER_ID"}
		objSchema.Add(pi)

		pi = New DateValuePropertyInfo() With {.Name = "ChangedOn", .ColumnName = "MODDATE", .Type = GetType(DateTime), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Modified On", .Description = "Modified On", .IsValueType = True, .AccessModifier = AccessModifiers.ReadOnly, .TypeRef = "datetime"}
		objSchema.Add(pi)

		pi = New LongValuePropertyInfo() With {.Name = "ConcurrencyId", .ColumnName = "CONCURRENCY_ID", .Type = GetType(Long), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Concurrency ID", .Description = "Concurrency ID", .IsValueType = True, .DefaultValue = 0, .MinValue = 0L, .MaxValue = 999999999999L, .AccessModifier = AccessModifiers.ReadOnly, .TypeRef = "CONCURRENCY_ID"}
		' ConcurrencyId uses the same numeric range and zero default as the id columns.
		objSchema.Add(pi)

		'List Fields...
		Dim lpi As ListPropertyInfo = New ListPropertyInfo() With {.Name = "WebWidgets",
			.Type = GetType(API.WebInfo.IWebWidgets),
			.PropertyType = PropertyTypeEnum.List,
			.Caption = "Web Widgets",
			.Description = "Web Widgets",
			.IsValueType = False}
		' The child list is the same collection type, which makes the relationship
		' self-referencing. The pair ties this item's WidgetId to each child's WidgetParentId in
		' both directions, so a widget with WidgetParentId 7 belongs under the widget whose
		' WidgetId is 7.
		lpi.Relationship.TargetCollectionInterface = GetType(API.WebInfo.IWebWidgets)
		lpi.Relationship.MinOccurs = 0
		lpi.Relationship.MaxOccurs = 0
		lpi.Relationship.Add(New RelationshipPair("WidgetId", "WidgetParentId", True, ValuePropogationFlags.Bidirectional))
		lpi.AccessModifier = AccessModifiers.ReadOnly
		objSchema.Add(lpi)

		' The schema takes effect only once it is added to Schemas.
		Schemas.Add(objSchema)

	End Sub

	''' <summary>
	''' Looks for a public shared PropertyDescriptors method on whatever type Global.App maps to
	''' IWebWidget. Inherited methods count because of FlattenHierarchy. If one is found it is
	''' invoked with no instance; otherwise TypeDescriptor supplies every property of that type.
	''' When the mapped type is WebWidget, the shared method at the end of this file is the one
	''' called.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' Load Property Descriptors from the current implementation of this type (if any).
		Dim objImplType As Type = Global.App.GetAPITypeForInterface(GetType(API.WebInfo.IWebWidget))
		Dim theMethod As System.Reflection.MethodInfo = objImplType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
		If theMethod Is Nothing Then
			Return ComponentModel.TypeDescriptor.GetProperties(objImplType)
		Else
			Return DirectCast(theMethod.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
		End If
	End Function

End Class

''' <summary>
''' A single widget row. Each property reads or writes a named value through the base Getter and
''' Setter, so each name string must match a schema entry exactly.
''' </summary>
<Serializable()>
<Description("Web Widget")>
Public Class WebWidget
	Inherits BusinessObject
	Implements API.WebInfo.IWebWidget

#Region "Constructors"

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Creates an item owned by a container with no data row behind it yet.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As ISchema)
		MyBase.new(Schema)
	End Sub

	Public Sub New(info As SerializationInfo, context As StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

	''' <summary>
	''' Names the collection type that holds this item.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			Return GetType(WebWidgets)
		End Get
	End Property

	''' <summary>
	''' Converts the stored value with CLng, so a value that cannot convert to Long raises an error
	''' on read.
	''' </summary>
	Public Overridable Property WidgetId() As Long Implements API.WebInfo.IWebWidget.WidgetId
		Get
			Return CLng(Getter("WidgetId"))
		End Get
		Set(value As Long)
			Setter("WidgetId", value)
		End Set
	End Property

	Public Overridable Property WidgetParentId() As Long Implements API.WebInfo.IWebWidget.WidgetParentId
		Get
			Return CLng(Getter("WidgetParentId"))
		End Get
		Set(value As Long)
			Setter("WidgetParentId", value)
		End Set
	End Property

	Public Overridable Property WidgetName() As String Implements API.WebInfo.IWebWidget.WidgetName
		Get
			Return CStr(Getter("WidgetName"))
		End Get
		Set(value As String)
			Setter("WidgetName", value)
		End Set
	End Property

	Public Overridable Property ActiveFlag() As Boolean Implements API.WebInfo.IWebWidget.ActiveFlag
		Get
			Return CBool(Getter("ActiveFlag"))
		End Get
		Set(value As Boolean)
			Setter("ActiveFlag", value)
		End Set
	End Property

	Public Overridable Property WidgetScript() As String Implements API.WebInfo.IWebWidget.WidgetScript
		Get
			Return CStr(Getter("WidgetScript"))
		End Get
		Set(value As String)
			Setter("WidgetScript", value)
		End Set
	End Property

	''' <summary>
	''' The audit and concurrency properties have no setter, so callers can only read them.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements API.WebInfo.IWebWidget.AddedBy
		Get
			Return CStr(Getter("AddedBy"))
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As DateTime Implements API.WebInfo.IWebWidget.AddedOn
		Get
			Return CDate(Getter("AddedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements API.WebInfo.IWebWidget.ChangedBy
		Get
			Return CStr(Getter("ChangedBy"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As DateTime Implements API.WebInfo.IWebWidget.ChangedOn
		Get
			Return CDate(Getter("ChangedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.WebInfo.IWebWidget.ConcurrencyId
		Get
			Return CLng(Getter("ConcurrencyId"))
		End Get
	End Property

	''' <summary>
	''' Returns the child widgets defined by the WidgetId to WidgetParentId relationship in the
	''' schema.
	''' </summary>
	Public Overridable ReadOnly Property WebWidgets() As API.WebInfo.IWebWidgets Implements API.WebInfo.IWebWidget.WebWidgets
		Get
			Return DirectCast(Getter("WebWidgets"), API.WebInfo.IWebWidgets)
		End Get
	End Property

	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' strNames(9) declares ten slots, indexes 0 to 9, one for each scalar column; the
		' WebWidgets list is not among them.
		Dim strNames(9) As String
		Dim attrs(0) As Attribute
		strNames(0) = "WidgetId"
		strNames(1) = "WidgetParentId"
		strNames(2) = "WidgetName"
		strNames(3) = "ActiveFlag"
		strNames(4) = "WidgetScript"
		strNames(5) = "AddedBy"
		strNames(6) = "AddedOn"
		strNames(7) = "ChangedBy"
		strNames(8) = "ChangedOn"
		strNames(9) = "ConcurrencyId"
		attrs(0) = New BindableAttribute(True)
		' Only properties carrying BindableAttribute(True) are fetched, and the lookup goes
		' through the type Global.App maps to IWebWidget.
		Dim props As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(API.WebInfo.IWebWidget)), attrs)
		' Sort places the listed names first in array order, with WidgetId first and ConcurrencyId
		' tenth. Any other returned properties follow in alphabetical order.
		Return props.Sort(strNames)
	End Function

End Class

End Namespace
