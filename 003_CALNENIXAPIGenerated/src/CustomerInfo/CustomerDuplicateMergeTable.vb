' Defines a collection and item class for customer duplicate merge table records, mapped to the
' CUS_DUP_MERGE_TABLE table. The collection's InitializeClass resolves the concrete list and item
' types from their interfaces through App.GetAPITypeForInterface. InitializeSchema then builds the
' schema that maps each property to a column and links a child Columns list on TableName. Each
' item reads and writes its values through the base Getter and Setter by property name, so every
' name string must match a Name declared in that schema. Filling by table name clears the filter,
' adds a TableName condition and then runs the base Fill.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports System.ComponentModel
Namespace CustomerInfo
<Serializable, _
ListBindable(True), _
Bindable(True), _
Description("A collection of CustomerDuplicateMergeTable objects.")>
Public Class CustomerDuplicateMergeTables
     Inherits BusinessObjectCollection
	Implements ICustomerDuplicateMergeTables

	Public Sub New()
		MyBase.New ()
	End Sub
	Public Sub New (OrgId as String, OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub
	Public Sub New(Name As String, ParentObject as IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub
	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

    Protected Overrides Sub InitializeClass()
        ' A default name is set only when none was given, so a name passed to the (Name,
        ' ParentObject) constructor is kept.
        If Me.Name.Length = 0 Then Me.Name = "CustomerDuplicateMergeTables"
        CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
        _ListInterface = GetType(ICustomerDuplicateMergeTables)
        ' The concrete list and item types are looked up from the interfaces rather than written
        ' in. Whatever type App maps to each interface is the type this collection works with.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(ICustomerDuplicateMergeTable)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#Region " Interface Class Wrapper for Strongly Typed Items"
    Public Shadows Default ReadOnly Property Item(nIndex As Integer) As ICustomerDuplicateMergeTable
        Get
            ' An out-of-range index returns Nothing instead of throwing. With 3 items, indexes 0
            ' to 2 return an item, while -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), ICustomerDuplicateMergeTable)
            Return Nothing
        End Get
    End Property
    Public Overridable Shadows Sub Fill(TableName As String)
        ' The filter is reset first so that conditions from an earlier fill do not combine with
        ' the new TableName condition.
        Filter.Reset
        Filter.Add("TableName", TableName)
        MyBase.Fill
    End Sub
    Public Shadows Function Add(Item As ICustomerDuplicateMergeTable) As Integer
        MyBase.Add(CType(Item, IBusinessObject))
        ' The returned index is Count - 1 after the add, which is the last position. With 2 items
        ' already present, the result is 2.
        Return Count - 1
    End Function
    Public Shadows Function AddNew As ICustomerDuplicateMergeTable
        Return MyBase.AddNew()
    End Function
    Public Shadows Function CreateNew As ICustomerDuplicateMergeTable
        ' The item comes from BaseCreateNew instead of the base AddNew, and it is explicitly
        ' flagged as new before it is returned.
        Dim item As IBusinessObject = BaseCreateNew()
        item.IsNewObjectFlag = True
        Return item
    End Function
    Public Shadows Sub Remove(Item As ICustomerDuplicateMergeTable)
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub
#End Region
	
	''' <summary>
	''' The schema is built on every call and appended to Schemas. Property names given here are the
	''' keys that the item's Getter and Setter calls use.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim oSchema As ISchema = New Schema
		oSchema.Name = _ListInterface.FullName
		oSchema.ItemCaption = "Customer Duplicate Merge Table"
		oSchema.TableName = "CUS_DUP_MERGE_TABLE"
		oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		Dim oStringPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo
		With oStringPropertyInfo
			.Name = "TableName"
			.ColumnName = "TABLE_NAME"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Table Name"
			.Description = "This value property displays the table name."
			.IsValueType = True
			.IsRequired = True
			' KeyPosition 1 makes TableName the first key part. It is also the only condition the
			' collection's Fill(TableName) applies.
			.KeyPosition = 1
			.MaxLength = 128
			.AccessModifier = 1
			.TypeRef = "varchar"
		End With
		oSchema.Add(oStringPropertyInfo)

		Dim oIntegerPropertyInfo As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
		With oIntegerPropertyInfo
			.Name = "MergeOrder"
			.ColumnName = "MERGE_ORDER"
			.Type = GetType(Integer)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Merge Order"
			.Description = "This value property displays the merge order."
			.IsValueType = True
			.IsRequired = True
			' MergeOrder defaults to 0, which lies inside the allowed range of -999 to 999 set
			' just below.
			.DefaultValue = 0
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier = 1
			.TypeRef = "SORT_ORDER"
            .IsAvailableforAdvancedSearch = True
		End With
		oSchema.Add(oIntegerPropertyInfo)

		Dim oBooleanPropertyInfo As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
		With oBooleanPropertyInfo
			.Name = "ActiveFlag"
			.ColumnName = "ACTIVE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Active"
			.Description = "This value property allows setting the ActiveFlag."
			.IsValueType = True
			' ActiveFlag is not marked required, and it defaults to False.
			.DefaultValue = False
			.AccessModifier = 1
			.TypeRef = "YES_NO"
		End With
		oSchema.Add(oBooleanPropertyInfo)

		Dim oStringPropertyInfo2 As StringValuePropertyInfo = New StringValuePropertyInfo
		With oStringPropertyInfo2
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Added by"
			.Description = "This value property displays the name of the person that created the record."
			.IsValueType = True
			' AddedBy is required, while ChangedBy is not. Both are limited to 20 characters and
			' forced to upper case.
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = Enumerations.CapitalizationRuleEnum.UCase
			.AccessModifier = 1
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(oStringPropertyInfo2)

		Dim oDateTimePropertyInfo As DateValuePropertyInfo = New DateValuePropertyInfo
		With oDateTimePropertyInfo
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Added on"
			.Description = "This value property displays the date that the record was added."
			.IsValueType = True
			.AccessModifier = 1
			.TypeRef = "datetime"
		End With
		oSchema.Add(oDateTimePropertyInfo)

		Dim oStringPropertyInfo3 As StringValuePropertyInfo = New StringValuePropertyInfo
		With oStringPropertyInfo3
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Modified by"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = Enumerations.CapitalizationRuleEnum.UCase
			.AccessModifier = 1
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(oStringPropertyInfo3)

		Dim oDateTimePropertyInfo2 As DateValuePropertyInfo = New DateValuePropertyInfo
		With oDateTimePropertyInfo2
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Modified on"
			.Description = "This value property displays the date that the record was last modified."
			.IsValueType = True
			.AccessModifier = 1
			.TypeRef = "datetime"
		End With
		oSchema.Add(oDateTimePropertyInfo2)

		Dim oLongPropertyInfo As LongValuePropertyInfo = New LongValuePropertyInfo
		With oLongPropertyInfo
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Concurrency ID"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.DefaultValue = 0
			' ConcurrencyId is limited to the range 0 to 999999999999 and defaults to 0.
			.MinValue = 0L
			.MaxValue = 999999999999L
			.AccessModifier = 1
			.TypeRef = "CONCURRENCY_ID"
		End With
		oSchema.Add(oLongPropertyInfo)

		Dim oListPropertyInfo As ListPropertyInfo = New ListPropertyInfo
		With oListPropertyInfo
			.Name = "Columns"
			.Type = GetType(ICustomerDuplicateMergeColumns)
			.PropertyType = Enumerations.PropertyTypeEnum.List
			.Caption = ""
			.Description = "This list property displays the columns."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(ICustomerDuplicateMergeColumns)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			' The pair ties this record's TableName to the TableName of each child column record.
			' As a result, Columns holds the column records whose TableName matches this table.
			.Relationship.Add(New RelationshipPair("TableName", "TableName", True, Enumerations.ValuePropogationFlags.NoSee))
			.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Child
			.AccessModifier = 1
		End With
		oSchema.Add(oListPropertyInfo)
		' Only after this Add is the finished schema registered. The item properties and
		' descriptors all rely on the names set above.
		Schemas.Add(oSchema)

	End Sub
    ''' <summary>
    ''' The item type's public static PropertyDescriptors is used when one exists. FlattenHierarchy
    ''' lets an inherited static method count too. If no such method exists, the call falls back to
    ''' TypeDescriptor.GetProperties on the resolved item type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() as PropertyDescriptorCollection
        Dim classType As Type = App.GetAPITypeForInterface(GetType(ICustomerDuplicateMergeTable))
        Dim methodInfo as  System.Reflection.MethodInfo = classType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or  System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If methodInfo Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(classType)
        Else
            ' Both arguments are Nothing: the first because the method is static, the second
            ' because it takes no parameters.
            Return CType(methodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function
End Class

''' <summary>
''' One CUS_DUP_MERGE_TABLE record. Each of its properties stores no field of its own and delegates
''' to the base Getter and Setter by schema property name.
''' </summary>
<Serializable, _
Description("Customer Duplicate Merge Table")>
Public Class CustomerDuplicateMergeTable
	Inherits BusinessObject
	Implements ICustomerDuplicateMergeTable

	Public Sub New ()
		MyBase.New
	End Sub
	Public Sub New ( Container As IBusinessObjectCollection )
		MyBase.New( Container, Nothing )
	End Sub
	Public Sub New ( Container As IBusinessObjectCollection, Row As System.Data.DataRow )
		MyBase.New( Container, Row )
	End Sub

	Public Sub New ( Schema As ISchema )
		MyBase.New( Schema )
	End Sub
	Public Sub New (info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

    ''' <summary>
    ''' Names the collection class that holds items of this type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(CustomerDuplicateMergeTables)
        End Get
    End Property
#Region " CALNENIX Object Model v2.5 Generated Properties and Methods "
#Region " CALNENIX ICustomerDuplicateMergeTable Properties and Methods "

	Public Overridable Property TableName() As String Implements ICustomerDuplicateMergeTable.TableName
		Get
			' Getter returns an untyped value, which CStr converts. A rename here has to match the
			' Name set in InitializeSchema.
			Return CStr(Getter("TableName"))
		End Get
		Set ( Value As String)
			Setter("TableName", Value)
		End Set
	End Property
	
	Public Overridable Property MergeOrder() As Integer Implements ICustomerDuplicateMergeTable.MergeOrder
		Get
			Return CInt(Getter("MergeOrder"))
		End Get
		Set ( Value As Integer)
			Setter("MergeOrder", Value)
		End Set
	End Property
	
	Public Overridable Property ActiveFlag() As Boolean Implements ICustomerDuplicateMergeTable.ActiveFlag
		Get
			Return CBool(Getter("ActiveFlag"))
		End Get
		Set ( Value As Boolean)
			Setter("ActiveFlag", Value)
		End Set
	End Property
	
	''' <summary>
	''' The audit and concurrency properties have no setter here. Code using this class can only
	''' read what Getter returns for them.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements ICustomerDuplicateMergeTable.AddedBy
		Get
			Return CStr(Getter("AddedBy"))
		End Get
	End Property
	
	Public Overridable ReadOnly Property AddedOn() As Date Implements ICustomerDuplicateMergeTable.AddedOn
		Get
			Return CDate(Getter("AddedOn"))
		End Get
	End Property
	
	Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerDuplicateMergeTable.ChangedBy
		Get
			Return CStr(Getter("ChangedBy"))
		End Get
	End Property
	
	Public Overridable ReadOnly Property ChangedOn() As Date Implements ICustomerDuplicateMergeTable.ChangedOn
		Get
			Return CDate(Getter("ChangedOn"))
		End Get
	End Property
	
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICustomerDuplicateMergeTable.ConcurrencyId
		Get
			Return CLng(Getter("ConcurrencyId"))
		End Get
	End Property
	
	''' <summary>
	''' Returns the child collection described by the Columns list property. Its contents follow the
	''' TableName relationship declared in the schema.
	''' </summary>
	Public Overridable ReadOnly Property Columns() As ICustomerDuplicateMergeColumns Implements ICustomerDuplicateMergeTable.Columns
		Get
			Return CType(Getter("Columns"), ICustomerDuplicateMergeColumns)
		End Get
	End Property
	
    Public Shared Function PropertyDescriptors() as PropertyDescriptorCollection
        Dim returnValue As PropertyDescriptorCollection
        ' In VB, Dim x(7) creates 8 slots, indexes 0 to 7, one for each value property. Columns is
        ' left out of the list.
        Dim propertiesToInclude(7) As String
        Dim attributesToInclude(0) As Attribute

        propertiesToInclude(0) = "TableName"
        propertiesToInclude(1) = "MergeOrder"
        propertiesToInclude(2) = "ActiveFlag"
        propertiesToInclude(3) = "AddedBy"
        propertiesToInclude(4) = "AddedOn"
        propertiesToInclude(5) = "ChangedBy"
        propertiesToInclude(6) = "ChangedOn"
        propertiesToInclude(7) = "ConcurrencyId"

        ' Only properties carrying Bindable(True) are requested from the type cache.
        attributesToInclude(0) = New BindableAttribute(True)

        returnValue = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerDuplicateMergeTable)), attributesToInclude)
        ' Sort with a name array puts the descriptors in the order listed above, from TableName
        ' through ConcurrencyId.
        Return returnValue.Sort(propertiesToInclude)
    End Function

#End Region
#End Region
End Class
End Namespace
