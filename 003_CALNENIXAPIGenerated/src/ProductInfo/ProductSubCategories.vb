' Holds a typed, bindable list of product sub-category business objects on top of the core
' BusinessObjectCollection. InitializeClass names the list and looks up the concrete list and item
' types from their interfaces. InitializeSchema then uses the list interface to describe the
' PRODUCT_SUB_CATEGORY table, keyed first on category id and then on sub-category code. The typed
' wrappers cast between IProductSubCategory and the base IBusinessObject, so callers work with the
' interface only. Fill narrows a load by rewriting the shared Filter before calling the base Fill.
' PropertyDescriptors passes binding metadata on to the item type when that type supplies its own.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ProductInfo
''' <summary>A collection of ProductSubCategory objects.</summary>
<Serializable()>
<Bindable(True), ListBindable(True), Description("A collection of ProductSubCategory objects.")>
Public Class ProductSubCategories
  Inherits CALNENIX.API.Core.BusinessObjectCollection
  Implements API.ProductInfo.IProductSubCategories

#Region "Constructors"
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Every constructor here only forwards its arguments to the matching base constructor and adds
  ''' no logic of its own.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' The signature follows the .NET deserialization constructor pattern, handing the stream data
  ''' straight to the base class.
  ''' </summary>
  Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

  ''' <summary>
  ''' Sets a default name only when the current one is empty, so a name that is already set is kept.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    If Me.Name.Length = 0 Then Me.Name = "ProductSubCategories"
    Me.CALNENIXNamespace = NamespaceEnum.ProductInfo
    Me._ListInterface = GetType(API.ProductInfo.IProductSubCategories)
    ' The list and item types come from the application's interface-to-type lookup instead of
    ' being named directly, so the concrete classes are whatever that lookup returns for each
    ' interface.
    Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
    Me._ItemInterface = GetType(API.ProductInfo.IProductSubCategory)
    Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
  End Sub

#Region "Properties and Methods"
  ''' <summary>
  ''' Returns Nothing for an index out of range instead of throwing; with 3 items, both Item(3) and
  ''' Item(-1) give Nothing.
  ''' </summary>
  Public ReadOnly Property Item(ByVal nIndex As Integer) As API.ProductInfo.IProductSubCategory
    Get
      If nIndex >= 0 And nIndex < Me.Items.Count Then
        Return DirectCast(MyBase.Item(nIndex), API.ProductInfo.IProductSubCategory)
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Filter is shared state, so the order matters: Reset clears earlier criteria before the two new
  ''' ones are added, which keeps repeated calls from piling up conditions. The Long id is sent as
  ''' text, so 42 becomes "42". The parameterless Fill runs last, after the filter is set.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal ProductCategoryId As Long, ByVal ProductSubCategory As String)
    Me.Filter.Reset()
    Me.Filter.Add("ProductCategoryId", CStr(ProductCategoryId))
    Me.Filter.Add("ProductSubCategory", ProductSubCategory)
    Me.Fill()
  End Sub

  ''' <summary>
  ''' Reports Count - 1 after the base Add, which is the last position in the list; a list holding 4
  ''' items before the call returns 4.
  ''' </summary>
  Public Function Add(ByVal Item As API.ProductInfo.IProductSubCategory) As Integer
    MyBase.Add(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
    Return Me.Count - 1
  End Function

  ''' <summary>
  ''' AddNew hands off to the base AddNew. CreateNew instead goes through BaseCreateNew and marks
  ''' the result as new itself before casting it.
  ''' </summary>
  Public Function AddNew() As API.ProductInfo.IProductSubCategory
    Return DirectCast(MyBase.AddNew(), API.ProductInfo.IProductSubCategory)
  End Function

  Public Function CreateNew() As API.ProductInfo.IProductSubCategory
    Dim RetVal As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
    RetVal.IsNewObjectFlag = True
    Return DirectCast(RetVal, API.ProductInfo.IProductSubCategory)
  End Function

  ''' <summary>
  ''' DirectCast raises InvalidCastException if the object passed in does not also implement
  ''' IBusinessObject.
  ''' </summary>
  Public Sub Remove(ByVal Item As API.ProductInfo.IProductSubCategory)
    MyBase.Remove(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
  End Sub
#End Region

#Region "Schema Initialization"
  ''' <summary>
  ''' Builds one schema of column descriptors and registers it only at the end. Schema.Name reads
  ''' _ListInterface, so InitializeClass must have run before this method, or FullName is read on
  ''' Nothing.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim AddedByColumn As StringValuePropertyInfo
    Dim AddedOnColumn As DateValuePropertyInfo
    Dim ChangedByColumn As StringValuePropertyInfo
    Dim ChangedOnColumn As DateValuePropertyInfo
    Dim ConcurrencyIdColumn As LongValuePropertyInfo
    Dim Schema As ISchema = New CALNENIX.API.Core.Schema
    Dim ProductCategoryIdColumn As LongValuePropertyInfo
    Dim ProductSubCategoryDescriptionColumn As StringValuePropertyInfo
    Dim ProductSubCategoryColumn As StringValuePropertyInfo
    Dim ProductSubCategoryListColumn As ObjectValuePropertyInfo

    'Specify name information
    Schema.Name = Me._ListInterface.FullName
    Schema.ItemCaption = "Product Sub Category"
    Schema.TableName = "PRODUCT_SUB_CATEGORY"
    Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    ' KeyPosition 1 here and KeyPosition 2 on ProductSubCategory together make up the composite
    ' key: category id first, then sub-category code. Values must fall between 0 and 999999999999.
    ProductCategoryIdColumn = New LongValuePropertyInfo
    With ProductCategoryIdColumn
      .Name = "ProductCategoryId"
      .ColumnName = "PRODUCT_CATEGORY_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Category"
      .Description = "This value property displays the product category ID."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 1
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    Schema.Add(CType(ProductCategoryIdColumn, IPropertyInfo))

    ' The two audit "by" columns both convert input to upper case and allow at most 20 characters.
    ' Only AddedBy is marked required; ChangedBy, ChangedOn and AddedOn are not.
    AddedByColumn = New StringValuePropertyInfo
    With AddedByColumn
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Added by"
      .Description = "This value property displays the name of the person who created the record."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.ToUpper
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    Schema.Add(CType(AddedByColumn, IPropertyInfo))

    AddedOnColumn = New DateValuePropertyInfo
    With AddedOnColumn
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Added on"
      .Description = "This value property displays the date the record was created,"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    Schema.Add(CType(AddedOnColumn, IPropertyInfo))

    ChangedByColumn = New StringValuePropertyInfo
    With ChangedByColumn
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Modified by"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.ToUpper
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    Schema.Add(CType(ChangedByColumn, IPropertyInfo))

    ChangedOnColumn = New DateValuePropertyInfo
    With ChangedOnColumn
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Modified on"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    Schema.Add(CType(ChangedOnColumn, IPropertyInfo))

    ' Uses the same 0 to 999999999999 range as the category id but is not required.
    ConcurrencyIdColumn = New LongValuePropertyInfo
    With ConcurrencyIdColumn
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Concurrency ID"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CONCURRENCY_ID"
    End With
    Schema.Add(CType(ConcurrencyIdColumn, IPropertyInfo))

    ProductSubCategoryColumn = New StringValuePropertyInfo
    With ProductSubCategoryColumn
      .Name = "ProductSubCategory"
      .ColumnName = "SUB_CATEGORY"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Sub Category"
      .Description = "This value property displays the product sub category."
      .IsValueType = True
      .IsRequired = True
      ' The code may be given a value when the row is created, but it becomes read-only on update,
      ' which fits its role as the second key part.
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 2
      .MaxLength = 24
      .Capitalization = CapitalizationRuleEnum.ToUpper
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CODE_CODE"
    End With
    Schema.Add(CType(ProductSubCategoryColumn, IPropertyInfo))

    ' This descriptor and the next have no ColumnName, unlike all the earlier ones. They describe
    ' transient values that ProductSubCategory returns from Friend fields rather than through
    ' Getter.
    ProductSubCategoryListColumn = New ObjectValuePropertyInfo
    With ProductSubCategoryListColumn
      .Name = "ProductSubCategoryList"
      .Type = GetType(ICodeList)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Sub Category"
      .Description = "This transient property displays the product sub category list."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    Schema.Add(CType(ProductSubCategoryListColumn, IPropertyInfo))

    ProductSubCategoryDescriptionColumn = New StringValuePropertyInfo
    With ProductSubCategoryDescriptionColumn
      .Name = "ProductSubCategoryDescription"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Sub Category"
      .Description = "This transient property displays Product Sub Category Description."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    Schema.Add(CType(ProductSubCategoryDescriptionColumn, IPropertyInfo))

    ' The schema joins Schemas only after every column descriptor has been added to it.
    Schemas.Add(Schema)

  End Sub
#End Region

#Region "Custom Property Descriptors"
  ''' <summary>
  ''' Looks up the runtime item type and calls its public shared PropertyDescriptors through
  ''' reflection. FlattenHierarchy also finds such a method when it is inherited. Invoke(Nothing,
  ''' Nothing) fits a shared method that takes no parameters. When no such method exists, the
  ''' standard TypeDescriptor list is returned instead.
  ''' </summary>
  Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim MethInfo As System.Reflection.MethodInfo
    Dim T As Type

    'Get a reference to our runtime generated type
    T = [Global].App.GetAPITypeForInterface(GetType(API.ProductInfo.IProductSubCategory))

    'Check to see if BusinessClass contains a shared PropertyDescriptors method
    MethInfo = T.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
    If MethInfo Is Nothing Then
      'No custom property descriptors found, return the default
      Return System.ComponentModel.TypeDescriptor.GetProperties(T)
    Else
      'Shared PropertyDescriptors method found, call it and return the results
      Return DirectCast(MethInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If
  End Function
#End Region
End Class
End Namespace
