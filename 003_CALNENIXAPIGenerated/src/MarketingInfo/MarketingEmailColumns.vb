' Defines a bindable collection of marketing email column records and the record type it holds,
' both mapped to the table MKT_EMAIL_COLUMN. The collection resolves its concrete list and item
' types from their API interfaces in InitializeClass, and InitializeSchema describes the six
' stored columns, with ColumnKey as the only key. Items read and write their values by property
' name through Getter and Setter, and the same names appear in the schema and in the ordering list
' of PropertyDescriptors, so keep all three in step. Fill(ColumnKey) sets a one-key filter before
' the base Fill runs. The collection's PropertyDescriptors hands off to the item type's shared
' method through reflection.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace MarketingInfo
    ''' <summary>
    ''' A collection of MarketingEmailColumn objects based on MKT_EMAIL_COLUMN.
    ''' </summary>
    <Serializable, Bindable(True), Description("A collection of MarketingEmailColumn objects."), ListBindable(True)>
Public Class MarketingEmailColumns
	Inherits BusinessObjectCollection
    Implements API.MarketingInfo.IMarketingEmailColumns
		
#Region " Construction "

    ''' <summary>
    ''' Create a new top level collection.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Create a new organization based collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Create a new sub-collection.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' The constructor used for deserialization.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary> 
    ''' Setup the initial state of the class.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A name that is already set is kept; only an empty name is replaced by the default.
        If Me.Name.Length = 0 Then
            Me.Name = "MarketingEmailColumns"
        End If
        CALNENIXNamespace = NamespaceEnum.MarketingInfo
        ' The concrete types come from App's mapping of each interface at run time rather than
        ' being fixed to the classes in this file, so the collection works with whatever type App
        ' returns for each interface.
        _ListInterface = GetType(API.MarketingInfo.IMarketingEmailColumns)
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(API.MarketingInfo.IMarketingEmailColumn)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region " Public Methods "

	Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.MarketingInfo.IMarketingEmailColumn Implements API.MarketingInfo.IMarketingEmailColumns.Item
		Get
			' An index that is negative or past the end returns Nothing instead of throwing; with
			' three items, index 3 gives Nothing.
			If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
				Return CType(MyBase.Item(nIndex), API.MarketingInfo.IMarketingEmailColumn)
			End If
			Return Nothing
		End Get
	End Property

	   Public Overridable Overloads Sub Fill(ByVal ColumnKey As String)
		    ' Resetting first drops conditions left from earlier calls, so this load is limited to
		    ' the given key alone.
		    Me.Filter.Reset()
            Me.Filter.Add("ColumnKey", ColumnKey)
		    ' The parameterless base Fill runs the load using the filter just prepared.
		    Me.Fill
        End Sub

	''' <summary>
	''' Count - 1 is the new item's position when the base Add appends at the end; adding to a list
	''' of two items returns 2.
	''' </summary>
	Public Overloads Function Add(ByVal Item As API.MarketingInfo.IMarketingEmailColumn) As Integer Implements API.MarketingInfo.IMarketingEmailColumns.Add
		MyBase.Add(Item)
        Return Me.Count - 1
    End Function

	Public Overloads Function AddNew() As API.MarketingInfo.IMarketingEmailColumn Implements API.MarketingInfo.IMarketingEmailColumns.AddNew
		' Going through BindingList's AddNew raises its AddingNew event and adds the item to the
		' list; the result is then converted to the item interface.
		Return CType(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew()
	End Function

	Public Overloads Function CreateNew() As API.MarketingInfo.IMarketingEmailColumn Implements API.MarketingInfo.IMarketingEmailColumns.CreateNew
		' Unlike AddNew, this path marks the object as new explicitly before handing it back.
		Dim obj As IBusinessObject = _
			MyBase.BaseCreateNew
		obj.IsNewObjectFlag = True
		Return obj
	End Function

	Public Overloads Sub Remove(ByVal Item As API.MarketingInfo.IMarketingEmailColumn)
        MyBase.Remove(Item)

    End Sub


    ''' <summary>
    ''' Initialize the schema.  This adds a series of property info objects
    ''' to the list.
    ''' </summary> 
    Protected Overrides Sub InitializeSchema()

        ' Each property info below is added to this schema, which is registered only after the
        ' last one.
        Dim schema As ISchema = New Core.Schema()

        schema.Name = _ListInterface.FullName
        schema.ItemCaption = "Marketing Email Column"
        schema.TableName = "MKT_EMAIL_COLUMN"
        schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' ColumnKey is the only property given a KeyPosition, making it the single-part key, and
        ' it is the column that Fill(ColumnKey) filters on; MaxLength 40 bounds its text.
        Dim column_keyProperty As StringValuePropertyInfo = New StringValuePropertyInfo() _
         With {.Name = "ColumnKey", .ColumnName = "COLUMN_KEY", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Column Key", .Description = "This value property displays the column key.", .IsValueType = True, .IsRequired = True, .KeyPosition = 1, .MaxLength = 40, .AccessModifier = AccessModifiers.PublicReadOnly, .TypeRef = "varchar"}

        schema.Add(column_keyProperty)

        Dim table_nameProperty As StringValuePropertyInfo = New StringValuePropertyInfo() _
         With {.Name = "TableName", .ColumnName = "TABLE_NAME", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Table Name", .Description = "This value property displays the table name.", .IsValueType = True, .IsRequired = True, .MaxLength = 30, .AccessModifier = AccessModifiers.PublicReadOnly, .TypeRef = "varchar"}

        schema.Add(table_nameProperty)

        Dim column_nameProperty As StringValuePropertyInfo = New StringValuePropertyInfo() _
         With {.Name = "ColumnName", .ColumnName = "COLUMN_NAME", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Column Name", .Description = "This value property displays the column name.", .IsValueType = True, .IsRequired = True, .MaxLength = 30, .AccessModifier = AccessModifiers.PublicReadOnly, .TypeRef = "varchar"}

        schema.Add(column_nameProperty)

        ' TestData is the only string column here that is not required, and its TypeRef names a
        ' domain rather than varchar.
        Dim test_dataProperty As StringValuePropertyInfo = New StringValuePropertyInfo() _
         With {.Name = "TestData", .ColumnName = "TEST_DATA", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Test Data", .Description = "This value property displays the test data.", .IsValueType = True, .MaxLength = 50, .AccessModifier = AccessModifiers.PublicReadOnly, .TypeRef = "COLUMN_TEST_DATA"}

        schema.Add(test_dataProperty)

        ' The property name AddedBy maps to the database column ADDOPER through ColumnName, and
        ' the capitalization rule asks for upper-case values.
        Dim added_byProperty As StringValuePropertyInfo = New StringValuePropertyInfo() _
         With {.Name = "AddedBy", .ColumnName = "ADDOPER", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Added by", .Description = "This value property displays the name of the person who added the record.", .IsValueType = True, .IsRequired = True, .MaxLength = 20, .Capitalization = CapitalizationRuleEnum.UpperCase, .AccessModifier = AccessModifiers.PublicReadOnly, .TypeRef = "USER_ID"}

        schema.Add(added_byProperty)

        ' Dates use DateValuePropertyInfo rather than the string variant used by the other
        ' properties.
        Dim added_onProperty As DateValuePropertyInfo = New DateValuePropertyInfo() _
         With {.Name = "AddedOn", .ColumnName = "ADDDATE", .Type = GetType(DateTime), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Added on", .Description = "This value property displays the date the record was added.", .IsValueType = True, .IsRequired = True, .AccessModifier = AccessModifiers.PublicReadOnly, .TypeRef = "datetime"}

        schema.Add(added_onProperty)

    
        ' The schema is added to Schemas only after it is complete, so it is never registered with
        ' only some of its properties.
        Schemas.Add(schema)

    End Sub

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

	
		' FlattenHierarchy lets the lookup find a public shared PropertyDescriptors declared on a
		' base class of the resolved item type as well as on the type itself.
		Dim objectType As System.Type = Global.App.GetAPITypeForInterface(GetType(API.MarketingInfo.IMarketingEmailColumn))
		Dim mi As System.Reflection.MethodInfo = objectType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

		' When the item type has no such method, the fallback is TypeDescriptor's full property
		' list, with no bindable filter and no custom order.
		If mi Is Nothing Then
            Return TypeDescriptor.GetProperties(objectType)
        Else
		    ' The target is Nothing because the method is shared, and the second Nothing means it
		    ' is called with no arguments.
		    Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End If
    End Function

#End Region

End Class

    ''' <summary>
    ''' One row of MKT_EMAIL_COLUMN; its values are held by the base object and reached by name
    ''' through Getter and Setter.
    ''' </summary>
    <Serializable, ComponentModel.Description("Marketing Email Column")>
    Public Class MarketingEmailColumn
	Inherits BusinessObject
	Implements API.MarketingInfo.IMarketingEmailColumn
		
#Region " Construction "

    ''' <summary>
    ''' Create a new business object. 
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Create a new business object with the specified parent container.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Create a new business object based on the specified data row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Create a new business object based on a schema.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' The constructor used for deserialization.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Private Methods "
    

#End Region

#Region " Public Methods "
    


#End Region

#Region " API Properties "

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' The base object is told which collection type holds items of this kind.
            Return GetType(MarketingEmailColumns)
        End Get
    End Property

    Public Overridable Property ColumnKey() As String Implements API.MarketingInfo.IMarketingEmailColumn.ColumnKey
		Get
			' Getter looks the value up by the schema property name, and the result is converted
			' to String on return.
			Return Getter("ColumnKey")
		End Get
		Set(Value As String)
			Setter("ColumnKey", Value)
		End Set
	End Property

	Public Overridable Property TableName() As String Implements API.MarketingInfo.IMarketingEmailColumn.TableName
		Get
			Return Getter("TableName")
		End Get
		Set(Value As String)
			Setter("TableName", Value)
		End Set
	End Property

	Public Overridable Property ColumnName() As String Implements API.MarketingInfo.IMarketingEmailColumn.ColumnName
		Get
			Return Getter("ColumnName")
		End Get
		Set(Value As String)
			Setter("ColumnName", Value)
		End Set
	End Property

	Public Overridable Property TestData() As String Implements API.MarketingInfo.IMarketingEmailColumn.TestData
		Get
			Return Getter("TestData")
		End Get
		Set(Value As String)
			Setter("TestData", Value)
		End Set
	End Property

	''' <summary>
	''' AddedBy and AddedOn expose only getters, so callers can read these audit values but cannot
	''' assign them through this class.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements API.MarketingInfo.IMarketingEmailColumn.AddedBy
		Get
			Return Getter("AddedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As DateTime Implements API.MarketingInfo.IMarketingEmailColumn.AddedOn
		Get
			Return Getter("AddedOn")
		End Get
	End Property

	
#End Region

#Region " API Shared Methods "

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
	
		' The order of this array sets the order of the columns; it names all six properties, so
		' none falls back to the default ordering.
		Dim orderedProperties As String() = New String() { _
			"ColumnKey", _
		"TableName", _
		"ColumnName", _
		"TestData", _
		"AddedBy", _
		"AddedOn" _
		}
	
		' The single BindableAttribute(True) is passed to the type cache as a filter on the
		' properties it returns.
		Dim attributeList(0) As System.Attribute
        attributeList(0) = New System.ComponentModel.BindableAttribute(True)
		Dim baseCollection As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(API.MarketingInfo.IMarketingEmailColumn)), attributeList)
		
		' Sort puts the named properties first in the array's order and places any others after
		' them in the collection's default order.
		Return baseCollection.Sort(orderedProperties)

	End Function
#End Region

End Class

End Namespace
