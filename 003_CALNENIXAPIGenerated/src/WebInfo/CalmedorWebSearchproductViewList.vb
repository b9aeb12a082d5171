' Loads and holds rows of the CALMEDOR_WEB_SEARCHPRODUCT_VW database view as
' CalmedorWebSearchproductView items. InitializeClass sets the list name and resolves the list and
' item interfaces to their registered concrete types. InitializeSchema then builds the column map
' using _ListInterface, so it depends on that field already being set. The Fill overload narrows
' the query by the view's three key parts (ProductId, Category and Keyword) and then hands off to
' the inherited parameterless Fill. Add, AddNew, CreateNew and Remove wrap the base collection
' members with typed signatures. PropertyDescriptors forwards to the item type's own descriptor
' list when that type has one.
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Enumerations
Namespace WebInfo
''' <remarks>
''' Do not modify this class directly; modify the class in the extensions section; This class is regenerated.
''' This class uses an embedded SQL statement to retrieve data. It relies on a view in the database to define
''' the SQL to retrieve data. Changes to the SQL statement can be made in the databae without having to change
'''  this object. If changes to properties are made, view the scheme and ensure it is correct.
''' </remarks>
<Serializable()>
<System.ComponentModel.Description("A collection of Calmedor Web Searchproduct View objects")>
<System.ComponentModel.ListBindable(True)>
<System.ComponentModel.Bindable(True)>
Public Class CalmedorWebSearchproductViewList
	Inherits BusinessObjectCollection
	Implements ICalmedorWebSearchproductViewList


	Public Sub New()
		Call MyBase.New()
	End Sub
	Public Sub New(OrgId As String, OrgUnitId As String)
		Call MyBase.New(OrgId, OrgUnitId)
	End Sub
	Public Sub New(Name As String, ParentObject As IBusinessObject)
		Call MyBase.New(Name, ParentObject)
	End Sub
	Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
		Call MyBase.New(info, context)
	End Sub

	Protected Overrides Sub InitializeClass()
		' Keeps a name already set; only an empty name falls back to the class name.
		If Name.Length = 0 Then Name = "CalmedorWebSearchproductViewList"
		CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.WebInfo
		_ListInterface = GetType(ICalmedorWebSearchproductViewList)
		' The concrete type comes from the registration for the interface and may be a type other
		' than this class; _ItemType is resolved the same way below.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(ICalmedorWebSearchproductView)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub

	''' <summary>
	''' Default property, so list(i) returns an item typed as the interface.
	''' </summary>
	Default ReadOnly Property Item(nIndex As Integer) As ICalmedorWebSearchproductView Implements ICalmedorWebSearchproductViewList.Item
		Get
			' Out-of-range indexes, including negatives, return Nothing instead of raising; for
			' example, index 5 on a list of 5 items gives Nothing.
			If ((nIndex >= 0) And (nIndex < Me.Items.Count)) Then Return MyBase.Item(nIndex)
			Return Nothing
		End Get
	End Property
	Public Overridable Overloads Sub Fill(ProductId As Int64, Category As String, Keyword As String) Implements ICalmedorWebSearchproductViewList.Fill
		' The filter is reset before the three criteria are added, and the inherited Fill then
		' runs the query with them.
		Filter.Reset()
		' The Int64 id is passed as text, so 1024 becomes "1024"; Category and Keyword are added
		' exactly as given.
		Filter.Add("ProductId", CStr(ProductId))
		Filter.Add("Category", Category)
		Filter.Add("Keyword", Keyword)
		Fill()
	End Sub


	Public Overloads Function Add(Item As ICalmedorWebSearchproductView) As Integer Implements ICalmedorWebSearchproductViewList.Add
		MyBase.Add(Item)
		' Reports the new item's index as Count - 1, which presumes the base Add appends at the
		' end; adding to a list of 3 items returns 3.
		Return (Me.Count - 1)
	End Function
	Public Shadows Function AddNew() As ICalmedorWebSearchproductView Implements ICalmedorWebSearchproductViewList.AddNew
		' Shadows the base AddNew only to return the interface type.
		Return MyBase.AddNew
	End Function
	Public Shadows Function CreateNew() As ICalmedorWebSearchproductView Implements ICalmedorWebSearchproductViewList.CreateNew
		CreateNew = MyBase.BaseCreateNew()
		' Marks the created object as new before returning it; AddNew in this class sets no such
		' flag.
		CreateNew.IsNewObjectFlag = True
	End Function
	Public Overloads Sub Remove(Item As ICalmedorWebSearchproductView) Implements ICalmedorWebSearchproductViewList.Remove
		MyBase.Remove(Item)
	End Sub

	Protected Overrides Sub InitializeSchema()
		Dim Sch As ISchema = New Schema
		' Uses the interface's full name, so InitializeClass must have set _ListInterface before
		' this runs.
		Sch.Name = _ListInterface.FullName
		Sch.ItemCaption = "Calmedor Web Searchproduct View"
		Sch.TableName = "CALMEDOR_WEB_SEARCHPRODUCT_VW"
		' Marks the source as a database view; the item class matches this by exposing the columns
		' read-only.
		Sch.DatabaseObjectType = DatabaseObjectTypeEnum.View


		Dim pdProductId As New LongValuePropertyInfo	' Product Id
		With pdProductId
			.Name = "ProductId"
			.ColumnName = "Product_id"
			.Type = GetType(Int64)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Product Id"
			.Description = "Product Id"
			.IsValueType = True
			.IsRequired = True
			' KeyPosition 1, with Category at 2 and Keyword at 3, forms the three-part key that
			' the Fill overload filters on.
			.KeyPosition = 1
		' Accepts ids from -999999999999 to 999999999999, twelve digits either way.
		.MinValue = -999999999999
		.MaxValue = 999999999999
			.AccessModifier = Enumerations.AccessModifiers.Private
			.TypeRef = "NUMERIC_ID"
		End With
		Sch.Add(pdProductId)
		Dim pdProductCode As New StringValuePropertyInfo	' Product Code
		With pdProductCode
			.Name = "ProductCode"
			.ColumnName = "PRODUCT_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Product Code"
			.Description = "Product Code"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 24
			.AccessModifier = Enumerations.AccessModifiers.Private
			.TypeRef = "PRODUCT_CODE"
		End With
		Sch.Add(pdProductCode)
		Dim pdParentProduct As New StringValuePropertyInfo	' Parent Product
		With pdParentProduct
			.Name = "ParentProduct"
			.ColumnName = "PARENT_PRODUCT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Parent Product"
			.Description = "Parent Product"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 24
			.AccessModifier = Enumerations.AccessModifiers.Private
			.TypeRef = "PRODUCT_CODE"
		End With
		Sch.Add(pdParentProduct)
		Dim pdSubsystem As New StringValuePropertyInfo	' Subsystem Code
		With pdSubsystem
			.Name = "Subsystem"
			.ColumnName = "Subsystem"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Subsystem"
			.Description = "Subsystem"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 4
			' Subsystem and LanguageShort are the string columns that carry an Uppercase
			' capitalization rule; the other string columns have none.
			.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = Enumerations.AccessModifiers.Private
			.TypeRef = "SUBSYSTEM_CODE"
		End With
		Sch.Add(pdSubsystem)
		Dim pdShortName As New StringValuePropertyInfo	' Short Name
		With pdShortName
			.Name = "ShortName"
			.ColumnName = "Short_Name"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Short Name"
			.Description = "Short Name"
			.IsValueType = True
			.IsRequired = True
			' Length limits by column are 24 for the two product codes, 4 for Subsystem, 6 for
			' LanguageShort, 50 for ShortName, 1000 for LongName and 8000 for the varchar columns.
			.MaxLength = 50
			.AccessModifier = Enumerations.AccessModifiers.Private
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		Sch.Add(pdShortName)
		Dim pdLongName As New StringValuePropertyInfo	' Long Name
		With pdLongName
			.Name = "LongName"
			.ColumnName = "Long_Name"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Long Name"
			.Description = "Long Name"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 1000
			.AccessModifier = Enumerations.AccessModifiers.Private
			.TypeRef = "PRODUCT_LONG_DESCRIPTION"
		End With
		Sch.Add(pdLongName)
		Dim pdAvailableDate As New DateValuePropertyInfo	' Available Date
		With pdAvailableDate
			.Name = "AvailableDate"
			' Among the columns mapped to the view, AvailableDate, WebShortDescription and
			' LanguageShort are the only ones not marked IsRequired.
			.ColumnName = "AvaiLAble_Date"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Available Date"
			.Description = "Available Date"
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Private
			.TypeRef = "datetime"
		End With
		Sch.Add(pdAvailableDate)
		Dim pdWebShortDescription As New StringValuePropertyInfo	' Web Short Description
		With pdWebShortDescription
			.Name = "WebShortDescription"
			.ColumnName = "WEB_SHORT_DESCRIPTION"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Web Short Description"
			.Description = "Web Short Description"
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = Enumerations.AccessModifiers.Private
			.TypeRef = "varchar"
		End With
		Sch.Add(pdWebShortDescription)
		Dim pdLanguageShort As New StringValuePropertyInfo	' Language Short
		With pdLanguageShort
			.Name = "LanguageShort"
			.ColumnName = "LANGUAGE_SHORT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Language Short"
			.Description = "Language Short"
			.IsValueType = True
			.MaxLength = 6
			.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = Enumerations.AccessModifiers.Private
			.TypeRef = "LANGUAGE_CODE"
		End With
		Sch.Add(pdLanguageShort)
		Dim pdKeyword As New StringValuePropertyInfo	' Keyword
		With pdKeyword
			.Name = "Keyword"
			.ColumnName = "Keyword"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Keyword"
			.Description = "Keyword"
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 3
			.MaxLength = 8000
			.AccessModifier = Enumerations.AccessModifiers.Private
			.TypeRef = "varchar"
		End With
		Sch.Add(pdKeyword)
		Dim pdProductClassCode As New CodePropertyInfo	' Product Class Code
		With pdProductClassCode
			.Name = "ProductClassCode"
			.ColumnName = "Product_Class_Code"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
			' Each code column uses AppCode with a Type parameter whose value differs by column:
			' PRODUCT_CLASS, PRODUCT_TYPE or Category. The item exposes each code column both as
			' an ICode and as a String.
			.Type = GetType(AppCode)
			.Caption = "Product Class Code"
			.Description = "Product Class Code"
			.IsRequired = True
			.AccessModifier = Enumerations.AccessModifiers.Private
			.Parameters.Add(New CodeParameter("Type", "PRODUCT_CLASS", False))
		End With
		Sch.Add(pdProductClassCode)
		Dim pdProductTypeCode As New CodePropertyInfo	' Product Type Code
		With pdProductTypeCode
			.Name = "ProductTypeCode"
			.ColumnName = "Product_Type_code"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
			.Type = GetType(AppCode)
			.Caption = "Product Type Code"
			.Description = "Product Type Code"
			.IsRequired = True
			.AccessModifier = Enumerations.AccessModifiers.Private
			.Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False))
		End With
		Sch.Add(pdProductTypeCode)
		Dim pdCategory As New CodePropertyInfo	' Category
		With pdCategory
			.Name = "Category"
			.ColumnName = "Category"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
			.Type = GetType(AppCode)
			.Caption = "Category"
			.Description = "Category"
			' Category is both a code column and the second key part, so it is matched by the
			' Category argument of Fill.
			.KeyPosition = 2
			.IsRequired = True
			.AccessModifier = Enumerations.AccessModifiers.Private
			.Parameters.Add(New CodeParameter("Type", "Category", False))
		End With
		Sch.Add(pdCategory)
		' CategoryList and KeywordList have no ColumnName, which matches the item class keeping
		' them in fields instead of reading them from the row.
		Dim pdCategoryList As New StringValuePropertyInfo	' Category List
		With pdCategoryList
			.Name = "CategoryList"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Category List"
			.Description = "Comma Seperated Category List"
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Private
		End With
		Sch.Add(pdCategoryList)
		Dim pdKeywordList As New StringValuePropertyInfo	' Keyword List
		With pdKeywordList
			.Name = "KeywordList"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Keyword List"
			.Description = "Keyword List"
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Private
		End With
		Sch.Add(pdKeywordList)
		' Registers the schema only after every property definition has been added to it.
		Schemas.Add(Sch)
	End Sub

	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' Resolves the item's concrete type and then looks for a public shared PropertyDescriptors
		' method on it; FlattenHierarchy lets a shared method declared on a base class be found
		' too.
		Dim TheType As Type = App.GetAPITypeForInterface(GetType(ICalmedorWebSearchproductView))
		Dim px = TheType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy Or 	Reflection.BindingFlags.Static)
		' Without such a method, every property of the type is returned through TypeDescriptor,
		' with no Bindable filter and no fixed order.
		If px Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(TheType)
		' Invoke returns an Object, which is converted to a PropertyDescriptorCollection on
		' return; for CalmedorWebSearchproductView this yields its sorted bindable set.
		Return px.Invoke(Nothing, Nothing)
	End Function

End Class
End Namespace
