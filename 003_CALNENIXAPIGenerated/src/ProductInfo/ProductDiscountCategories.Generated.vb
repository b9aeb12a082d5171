' Maintains a bindable list of product discount category items whose stored fields map to table
' PRODUCT_DISCOUNT_CATEGORY. InitializeClass sets the list and item interfaces and resolves their
' concrete types through Global.App. InitializeSchema then describes each column, so it relies on
' _ListInterface already being set. Fill loads by the four key values through the shared Filter,
' and the typed members cast between IProductDiscountCategory and IBusinessObject around the base
' collection. PropertyDescriptors hands binding metadata off to the item type.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo

Namespace ProductInfo

  <Global.System.Serializable(), _
   System.ComponentModel.ListBindable(True), _
   System.ComponentModel.Description("A collection of Product Discount Category objects"), _
   System.ComponentModel.Bindable(True)> _
  Public Class ProductDiscountCategories
    Inherits BusinessObjectCollection
    Implements IProductDiscountCategories


#Region " Constructors "
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Every constructor forwards to the base. This one is the deserialization constructor that the
    ''' Serializable attribute needs.
    ''' </summary>
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

#Region " Class Settings "
    Protected Overrides Sub InitializeClass()

      ' A name already given, for example through the Name/ParentObject constructor, is kept. The
      ' default name is used only when the current name is empty.
      If Name.Length = 0 Then Name = "ProductDiscountCategories"
      CALNENIXNamespace = NamespaceEnum.ProductInfo
      _ListInterface = GetType(IProductDiscountCategories)
      ' The concrete list and item types are looked up from their interfaces at run time rather
      ' than named directly in this class.
      _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IProductDiscountCategory)
      _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region " IProductDiscountCategories Implementation "
    Public ReadOnly Property Item(ByVal nIndex As Integer) As IProductDiscountCategory Implements IProductDiscountCategories.Item
      Get
        ' An out-of-range index returns Nothing instead of throwing. With 3 items, nIndex 0 to 2
        ' returns an item, while -1 or 3 returns Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then
          Item = CType(MyBase.Item(nIndex), IProductDiscountCategory)
        Else
          Item = Nothing
        End If
      End Get
    End Property

    Public Overridable Overloads Sub Fill( _
          OrganizationId As String, _
          OrganizationUnitId As String, _
          DiscountCategoryCode As String, _
          ProductId As Long _
       ) Implements IProductDiscountCategories.Fill

      ' Filter is reset first, and then the four key values are added. The parameterless Fill runs
      ' against that filter. All four values are added even when one is empty or zero.
      Filter.Reset()
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("ProductId", ProductId)
      Filter.Add("DiscountCategoryCode", DiscountCategoryCode)
      Fill()
    End Sub

    Public Function Add(ByVal Item As IProductDiscountCategory) As Integer Implements IProductDiscountCategories.Add
      MyBase.Add(CType(Item, IBusinessObject))
      ' The result is Count - 1 after the add, which is the last position. A list that held 2
      ' items returns 2. This index is right only if the base Add appends at the end.
      Return Me.Count - 1
    End Function

    Public Function AddNew() As IProductDiscountCategory Implements IProductDiscountCategories.AddNew
      AddNew = CType(MyBase.AddNew(), IProductDiscountCategory)
    End Function

    Public Function CreateNew() As IProductDiscountCategory Implements IProductDiscountCategories.CreateNew
      Dim o As IBusinessObject
      ' CreateNew builds an item through BaseCreateNew and marks it with IsNewObjectFlag. AddNew,
      ' above, leaves everything to the base AddNew.
      o = MyBase.BaseCreateNew()
      o.IsNewObjectFlag = True
      CreateNew = CType(o, IProductDiscountCategory)
    End Function

    ''' <summary>
    ''' Shadows hides the base Remove only for callers typed as this class. A call made through a
    ''' base-class reference reaches the base method.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As IProductDiscountCategory) Implements IProductDiscountCategories.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub
#End Region

#Region " Schema Definition "
    Protected Overrides Sub InitializeSchema()

      Dim aPropInfo As PropertyInfo
      Dim oSchema As ISchema
      oSchema = New Schema
      ' The schema name is the list interface's full name, so _ListInterface must be set by
      ' InitializeClass before this runs.
      oSchema.Name = _ListInterface.FullName
      oSchema.ItemCaption = "Product Discount Category"
      oSchema.TableName = "PRODUCT_DISCOUNT_CATEGORY"
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
      aPropInfo = New StringValuePropertyInfo
      With CType(aPropInfo, StringValuePropertyInfo)
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = 0
        .Caption = "Organization Id"
        .Description = "Organization Id"
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition gives each key column's place in the composite key: OrganizationId 1,
        ' OrganizationUnitId 2, DiscountCategoryCode 3, ProductId 4. The order here is not the
        ' order the properties are added in.
        .KeyPosition = 1
        .MaxLength = 8
        ' Values are limited to 8 characters and are upper-cased.
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      oSchema.Add(aPropInfo)
      aPropInfo = New StringValuePropertyInfo
      With CType(aPropInfo, StringValuePropertyInfo)
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = 0
        .Caption = "Organization Unit Id"
        .Description = "Organization Unit Id"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      oSchema.Add(aPropInfo)
      aPropInfo = New LongValuePropertyInfo
      With CType(aPropInfo, LongValuePropertyInfo)
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = 0
        .Caption = "Product Id"
        .Description = "Product Id"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 4
        ' The allowed range is plus or minus 999,999,999,999, which is twelve digits either way.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add(aPropInfo)
      aPropInfo = New StringValuePropertyInfo
      With CType(aPropInfo, StringValuePropertyInfo)
        .Name = "DiscountCategoryCode"
        .ColumnName = "DISCOUNT_CATEGORY_CODE"
        .Type = GetType(String)
        .PropertyType = 0
        .Caption = "Discount Category"
        .Description = "Discount Category"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        ' The discount category code allows up to 24 characters. Unlike the organization keys, it
        ' has no capitalization rule.
        .MaxLength = 24
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(aPropInfo)
      aPropInfo = New BooleanValuePropertyInfo
      With CType(aPropInfo, BooleanValuePropertyInfo)
        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = 0
        .Caption = "Active"
        .Description = "Active"
        .IsValueType = True
        ' Active starts as False when no value is supplied.
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(aPropInfo)
      aPropInfo = New StringValuePropertyInfo
      With CType(aPropInfo, StringValuePropertyInfo)
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = 0
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        ' AddedBy is required, yet ProductDiscountCategory exposes it read-only, so its value has
        ' to come from outside that item's own setters.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(aPropInfo)
      aPropInfo = New DateValuePropertyInfo
      With CType(aPropInfo, DateValuePropertyInfo)
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = 0
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        ' Date.Today.Date is evaluated when InitializeSchema runs. The default is therefore that
        ' day at midnight, not the day a row is later created.
        .DefaultValue = Date.Today.Date
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      oSchema.Add(aPropInfo)
      aPropInfo = New StringValuePropertyInfo
      With CType(aPropInfo, StringValuePropertyInfo)
        .Name = "ChangedBy"
        ' ChangedBy and ChangedOn are not marked required, unlike their Added counterparts.
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = 0
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(aPropInfo)
      aPropInfo = New DateValuePropertyInfo
      With CType(aPropInfo, DateValuePropertyInfo)
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = 0
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      oSchema.Add(aPropInfo)
      aPropInfo = New LongValuePropertyInfo
      With CType(aPropInfo, LongValuePropertyInfo)
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = 0
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        ' ConcurrencyId is required and defaults to 0. It uses the same twelve-digit range as
        ' ProductId.
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      oSchema.Add(aPropInfo)
      ' The finished schema takes effect only once it is added to Schemas. Properties added to
      ' oSchema after this line would still belong to it, because it is the same object.
      Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' The method looks up a public static PropertyDescriptors on the resolved item type, inherited
    ''' ones included through FlattenHierarchy. If that type is ProductDiscountCategory, its own
    ''' sorted version is found and used.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      'Get types associated with implementing class.
      Dim oType As Type = Global.App.GetAPITypeForInterface(GetType(IProductDiscountCategory))
      'If there is an special Descriptors implemented in implementing class, return special collection:
      Dim oRet As Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
      ' When no such method exists, the type's plain component-model properties are returned.
      ' Otherwise the static method is invoked with no target and no arguments.
      If oRet Is Nothing Then
        'else, no.. but still return base implementation
        Return ComponentModel.TypeDescriptor.GetProperties(oType)
      Else
        'special one exists... invoke it.
        Return oRet.Invoke(Nothing, Nothing)
      End If
    End Function

#End Region

  End Class

End Namespace
