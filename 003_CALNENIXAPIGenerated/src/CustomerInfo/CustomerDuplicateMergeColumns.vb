' Provides the collection of duplicate-merge column records. It sets its name, its namespace, and
' the API list and item types, describes the CUS_DUP_MERGE_COLUMN table in a schema, and wraps the
' base collection with typed Item, Add, AddNew, CreateNew and Remove members. The schema declares
' a three-part key of TableName, MasterCustomerColumn and SubCustomerColumn, and the keyed Fill
' filters on those same three properties before calling the base Fill. InitializeSchema reads
' _ListInterface, so it depends on InitializeClass having set that field first. The shared
' PropertyDescriptors hands off to the item type's own static method when one is found.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

Namespace CustomerInfo

<Serializable> _
<ListBindable(True)>
<Bindable(True)>
<Description("A collection of CustomerDuplicateMergeColumn objects.")>
Public Class CustomerDuplicateMergeColumns
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumns

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	#Region "Class Implementation"
	Protected Overrides Sub InitializeClass()
		' A name given through the (Name, ParentObject) constructor is kept; only an empty name is
		' replaced with the default.
		If Me.Name.Length = 0 Then Me.Name = "CustomerDuplicateMergeColumns"
		Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
		_ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumns)
		' The concrete list and item types are resolved from their interfaces through App, not
		' named directly, so a different implementation mapped to the interface is used instead.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub
	#End Region

	#Region "Items"
	Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumns.Item
		Get
			' An out-of-range index, whether negative or equal to or greater than the count,
			' returns Nothing instead of raising an error.
			If nIndex < 0 OrElse nIndex >= MyBase.Items.Count Then Return Nothing
			Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn)
		End Get
	End Property
	#End Region

	#Region "Fill"
	Public Overridable Overloads Sub Fill(ByVal TableName As String, ByVal MasterCustomerColumn As String, ByVal SubCustomerColumn As String) Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumns.Fill
		' Reset clears any earlier criteria, so the three filters below replace them rather than
		' adding to them.
		Me.Filter.Reset()
		' The three filters match key positions 1, 2 and 3 in the schema, so the fill targets a
		' single key combination.
		Me.Filter.Add("TableName", TableName)
		Me.Filter.Add("MasterCustomerColumn", MasterCustomerColumn)
		Me.Filter.Add("SubCustomerColumn", SubCustomerColumn)
		Me.Fill()
	End Sub
	#End Region

	#Region "Add"
	Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumns.Add
		MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
		' Returns the position of the last item once the base Add has run. For example, if the
		' collection held 3 items and now holds 4, this returns 3.
		Return Count - 1
	End Function
	#End Region

	#Region "AddNew"
	Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumns.AddNew
		Return CType(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn)
	End Function
	#End Region

	#Region "CreateNew"
	Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumns.CreateNew
		Dim o As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
		' The object comes from BaseCreateNew and is marked as new here. AddNew above only casts
		' what the base AddNew returns.
		o.IsNewObjectFlag = True
		Return CType(o, CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn)
	End Function
	#End Region

	#Region "Remove"
	Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn) Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumns.Remove
		MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
	End Sub
	#End Region

	#Region "Schema"
	Protected Overrides Sub InitializeSchema()
		Dim s As ISchema = New Schema()
		' The schema is named after the list interface's full name, which InitializeClass has
		' already set.
		s.Name = _ListInterface.FullName
		s.ItemCaption = "Customer Duplicate Merge Column"
		s.TableName = "CUS_DUP_MERGE_COLUMN"
		s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		Dim pi As StringValuePropertyInfo = New StringValuePropertyInfo()
		With pi
			.Name = "TableName"
			.ColumnName = "TABLE_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Table Name"
			.Description = "This value property displays the table name."
			.IsValueType = True
			.IsRequired = True
			' KeyPosition orders the composite key: TableName is 1, MasterCustomerColumn is 2 and
			' SubCustomerColumn is 3.
			.KeyPosition = 1
			.MaxLength = 128
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		s.Add(pi)

		pi = New StringValuePropertyInfo()
		With pi
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Added by"
			.Description = "This value property displays the person who created the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			' The audit user fields are capped at 20 characters and use the UpperCase
			' capitalization rule.
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		s.Add(pi)

		Dim dpi As DateValuePropertyInfo = New DateValuePropertyInfo()
		With dpi
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Added on"
			.Description = "This value property displays the date the record was added."
			.IsValueType = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		s.Add(dpi)

		pi = New StringValuePropertyInfo()
		With pi
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Modified by"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		s.Add(pi)

		dpi = New DateValuePropertyInfo()
		With dpi
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Modified on"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		s.Add(dpi)

		Dim lpi As LongValuePropertyInfo = New LongValuePropertyInfo()
		With lpi
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Concurrency ID"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			' A new record starts at concurrency 0, and values must stay within 0 to 999999999999.
			.DefaultValue = 0
			.MinValue = 0L
			.MaxValue = 999999999999L
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "CONCURRENCY_ID"
		End With
		s.Add(lpi)

		Dim cp As CodePropertyInfo
		cp = New CodePropertyInfo()
		With cp
			.Name = "MergeFailActionCode"
			.ColumnName = "MERGE_FAIL_ACTION_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(CALNENIX.API.Core.AppCode)
			.Caption = "Merge Fail Action"
			.Description = "This code property displays the Merge Fail Action code."
			.IsRequired = True
			.AccessModifier = AccessModifiers.Public
			' These two parameters select the merge-fail action codes, subsystem "CUS" and type
			' "MERGE_FAIL_ACTION", that the code property draws from.
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "MERGE_FAIL_ACTION", False))
		End With
		s.Add(cp)

		cp = New CodePropertyInfo()
		With cp
			.Name = "MasterCustomerColumn"
			.ColumnName = "MAST_CUST_COLUMN"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			' The column choices come from MasterCustomerColumnList. The sub column below uses the
			' same list type.
			.Type = GetType(CALNENIX.API.Core.MasterCustomerColumnList)
			.Caption = "Customer ID"
			.Description = "This code property displays the Master Customer ID Column."
			.KeyPosition = 2
			.IsRequired = True
			.AccessModifier = AccessModifiers.Public
			' Unlike the fixed parameters above, this one is built with True and refers to
			' TABLE_NAME, the column name of the TableName property. The column choices are
			' therefore tied to the record's own table name.
			.Parameters.Add(New CodeParameter("TableName", "TABLE_NAME", True))
		End With
		s.Add(cp)

		cp = New CodePropertyInfo()
		With cp
			.Name = "SubCustomerColumn"
			.ColumnName = "SUB_CUST_COLUMN"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(CALNENIX.API.Core.MasterCustomerColumnList)
			.Caption = "Sub ID"
			.Description = "This code property displays the Sub Customer ID Column."
			.KeyPosition = 3
			.IsRequired = True
			.AccessModifier = AccessModifiers.Public
			.Parameters.Add(New CodeParameter("TableName", "TABLE_NAME", True))
		End With
		s.Add(cp)

		' Schemas.Add is called only after all nine property entries are in place, so the
		' registered schema is complete.
		Schemas.Add(s)
	End Sub

	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim t As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn))
		' FlattenHierarchy with Static and Public also finds a public shared PropertyDescriptors
		' declared on a base class of the item type.
		Dim m As Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
		If m Is Nothing Then
			' When no such method exists, the collection falls back to
			' TypeDescriptor.GetProperties. That result is unfiltered and unsorted, so the
			' Bindable filter and fixed order from the item's method are lost.
			Return TypeDescriptor.GetProperties(t)
		Else
			' The method is shared, so it is invoked with no target instance and no arguments.
			Return DirectCast(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If
	End Function
	#End Region
End Class

End Namespace
