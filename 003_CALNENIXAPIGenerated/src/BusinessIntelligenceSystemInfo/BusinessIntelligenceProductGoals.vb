' A typed, bindable collection of product goal records stored in table BIS_PRODUCT_GOAL and keyed
' by the pair ProductId and CategoryKey. InitializeClass records the list and item interfaces and
' resolves their concrete types through App.GetAPITypeForInterface. InitializeSchema builds the
' column, audit, concurrency and parent-link metadata, naming the schema from _ListInterface, so
' it depends on InitializeClass having set that field first. Fill(ProductId, CategoryKey) replaces
' the filter and hands loading to the base collection. The Item, Add, AddNew, CreateNew and Remove
' members cast between IBusinessObject and IBusinessIntelligenceProductGoal around base-class
' calls.
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.BusinessIntelligenceSystemInfo
Imports CALNENIX
Imports CALNENIX.Shared

Namespace BusinessIntelligenceSystemInfo
''' <summary>
''' Serializable goes with the deserialization constructor below, and the ListBindable and Bindable
''' attributes let component-model data binding treat the collection as a bindable list.
''' </summary>
<Serializable(), System.ComponentModel.Description("A collection of Business Intelligence System Product Goal objects"),
 System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
Public Class BusinessIntelligenceProductGoals
  Inherits CALNENIX.API.Core.BusinessObjectCollection
  Implements IBusinessIntelligenceProductGoals

#Region "Initialization"

  ''' <summary>
  ''' Each constructor only forwards to the matching BusinessObjectCollection constructor and adds
  ''' no state of its own.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub


  ''' <summary>
  ''' Builds a collection scoped to an organization and organization unit, both passed as strings.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' Builds a collection with a given name under a parent business object.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Deserialization constructor, which the runtime uses to rebuild a collection serialized under
  ''' the Serializable attribute.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                 ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.new(info, context)
  End Sub

  ''' <summary>
  ''' Sets the collection's identity and type metadata. The default name is assigned only when Name
  ''' is empty, so a non-empty name that is already set is kept.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    ' Class initialization
    If Me.Name.Length = 0 Then Me.Name = "BusinessIntelligenceProductGoals"
    ' Places the collection in the BusinessIntelligenceSystemInfo namespace of the API's
    ' enumeration.
    Me.CALNENIXNamespace = Enumerations.NamespaceEnum.BusinessIntelligenceSystemInfo
    'List interface
    Me._ListInterface = GetType(IBusinessIntelligenceProductGoals)
    ' The concrete list type is looked up from the interface, so code that holds only
    ' IBusinessIntelligenceProductGoals still reaches the registered implementation.
    Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
    ' Item interface
    Me._ItemInterface = GetType(IBusinessIntelligenceProductGoal)
    ' The item type resolved here is the concrete class behind IBusinessIntelligenceProductGoal.
    Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
  End Sub

#End Region

#Region "Collection methods"

  Public ReadOnly Property Item(ByVal nIndex As Integer) As IBusinessIntelligenceProductGoal Implements IBusinessIntelligenceProductGoals.Item
    Get
      ' An index outside 0 to Count - 1 returns Nothing instead of throwing. With three items,
      ' indexes 0, 1 and 2 return items, while 3 or -1 return Nothing. The If operator evaluates
      ' Items(nIndex) only when the range test is true.
      Return DirectCast(If(nIndex >= 0 And nIndex < Me.Items.Count, Items(nIndex), Nothing), IBusinessIntelligenceProductGoal)
    End Get
  End Property


  ''' <summary>
  ''' Reset clears any earlier criteria, so repeated calls don't stack filters. The keys go in as
  ''' strings: Fill(42, 7) sets ProductId "42" and CategoryKey "7" before the parameterless base
  ''' Fill runs with that filter.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ProductId As Int64, CategoryKey As Int64) Implements IBusinessIntelligenceProductGoals.Fill
    Me.Filter.Reset()
    Me.Filter.Add("ProductId", CStr(ProductId))
    Me.Filter.Add("CategoryKey", CStr(CategoryKey))
    Fill()
  End Sub

  ''' <summary>
  ''' The returned value is Count - 1 taken after the base Add, which is the last position. Adding
  ''' to an empty collection returns 0.
  ''' </summary>
  Public Overloads Function Add(ByVal Item As IBusinessIntelligenceProductGoal) As Integer Implements IBusinessIntelligenceProductGoals.Add
    MyBase.Add(DirectCast(Item, IBusinessObject))
    Return MyBase.Count - 1
  End Function

  ''' <summary>
  ''' Lets the base AddNew create the object, then casts it to the goal interface. The cast fails if
  ''' the base returns some other type.
  ''' </summary>
  Public Overloads Function AddNew() As IBusinessIntelligenceProductGoal Implements IBusinessIntelligenceProductGoals.AddNew
    Return DirectCast(MyBase.AddNew(), IBusinessIntelligenceProductGoal)
  End Function

  ''' <summary>
  ''' Obtains an object from BaseCreateNew and marks it with IsNewObjectFlag before returning it.
  ''' Unlike Add and AddNew, this method makes no Add call of its own.
  ''' </summary>
  Public Function CreateNew() As IBusinessIntelligenceProductGoal Implements IBusinessIntelligenceProductGoals.CreateNew
    Dim objChild As IBusinessObject
    objChild = Me.BaseCreateNew
    objChild.IsNewObjectFlag = True
    Return DirectCast(objChild, IBusinessIntelligenceProductGoal)
  End Function

  ''' <summary>
  ''' Casts the goal to IBusinessObject so the base Remove receives the type it expects.
  ''' </summary>
  Public Overloads Sub Remove(ByVal Item As IBusinessIntelligenceProductGoal) Implements IBusinessIntelligenceProductGoals.Remove
    MyBase.Remove(DirectCast(Item, IBusinessObject))
  End Sub

#End Region

#Region "Schema"

  ''' <summary>
  ''' Builds one schema describing the table: two key columns, a yearly value, twelve monthly
  ''' values, two range thresholds, audit columns, a concurrency column and two parent links. The
  ''' schema is added to Schemas once every property has been added.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()

    Dim oProperty As Core.PropertyInfo
    Dim oSchema As ISchema
    Dim AddedByProperty As StringValuePropertyInfo
    Dim AddedOnProperty As DateValuePropertyInfo
    Dim ConcurrencyIdProperty As LongValuePropertyInfo
    Dim ChangedByProperty As StringValuePropertyInfo
    Dim ChangedOnProperty As DateValuePropertyInfo

    oSchema = New CALNENIX.API.Core.Schema()
    ' The schema name is the full name of the list interface, which makes _ListInterface a
    ' precondition set by InitializeClass.
    oSchema.Name = Me._ListInterface.FullName
    oSchema.ItemCaption = "Business Intelligence System Product Goal"
    oSchema.TableName = "BIS_PRODUCT_GOAL"
    ' Marks the schema as backed by a table rather than another kind of database object.
    oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

    ' Set property values
    oProperty = New Core.LongValuePropertyInfo()
    ' ProductId is the first part of the composite key (KeyPosition 1). It is required and
    ' read-only on update, so a row's product can't change once it is saved. Values run from 0 to
    ' 999999999999.
    With oProperty
      .Name = "ProductId"
      DirectCast(oProperty, ValuePropertyInfo).ColumnName = "PRODUCT_ID"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Product Id"
      .Description = "Product Id"
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      DirectCast(oProperty, ValuePropertyInfo).KeyPosition = 1
      DirectCast(oProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(oProperty, LongValuePropertyInfo).MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "NUMERIC_ID"
    End With
    oSchema.Add(oProperty)

    oProperty = New Core.LongValuePropertyInfo()
    ' CategoryKey is the second key part (KeyPosition 2). Together with ProductId it identifies
    ' one goal row, and Fill filters on exactly these two columns. It has the same required,
    ' read-only-on-update and 0 to 999999999999 rules.
    With oProperty
      .Name = "CategoryKey"
      DirectCast(oProperty, ValuePropertyInfo).ColumnName = "CATEGORY_KEY"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Category Key"
      .Description = "Category Key"
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      DirectCast(oProperty, ValuePropertyInfo).KeyPosition = 2
      DirectCast(oProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(oProperty, LongValuePropertyInfo).MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "NUMERIC_ID"
    End With
    oSchema.Add(oProperty)

    oProperty = New Core.LongValuePropertyInfo()
    ' The yearly goal is optional, ranges from 0 to 9999999999 and uses the QUANTITY type
    ' reference. These bounds are two digits shorter than the key bounds.
    With oProperty
      .Name = "YearGoalValue"
      DirectCast(oProperty, ValuePropertyInfo).ColumnName = "YEAR_GOAL_VALUE"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Year Value"
      .Description = "Year Goal Value"
      .IsValueType = True
      DirectCast(oProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(oProperty, LongValuePropertyInfo).MaxValue = 9999999999
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    oSchema.Add(oProperty)

    oProperty = New Core.LongValuePropertyInfo()
    ' The twelve monthly goals from Jan to Dec share one shape: optional, Int64, 0 to 9999999999,
    ' QUANTITY. Only the name, column and captions differ, so a change to one month's rules should
    ' be repeated across all twelve.
    With oProperty
      .Name = "JanGoalValue"
      DirectCast(oProperty, ValuePropertyInfo).ColumnName = "JAN_GOAL_VALUE"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Jan Value"
      .Description = "Jan Goal Value"
      .IsValueType = True
      DirectCast(oProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(oProperty, LongValuePropertyInfo).MaxValue = 9999999999
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    oSchema.Add(oProperty)

    oProperty = New Core.LongValuePropertyInfo()
    With oProperty
      .Name = "FebGoalValue"
      DirectCast(oProperty, ValuePropertyInfo).ColumnName = "FEB_GOAL_VALUE"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Feb Value"
      .Description = "Feb Goal Value"
      .IsValueType = True
      DirectCast(oProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(oProperty, LongValuePropertyInfo).MaxValue = 9999999999
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    oSchema.Add(oProperty)

    oProperty = New Core.LongValuePropertyInfo()
    With oProperty
      .Name = "MarGoalValue"
      DirectCast(oProperty, ValuePropertyInfo).ColumnName = "MAR_GOAL_VALUE"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Mar Value"
      .Description = "Mar Goal Value"
      .IsValueType = True
      DirectCast(oProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(oProperty, LongValuePropertyInfo).MaxValue = 9999999999
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    oSchema.Add(oProperty)

    oProperty = New Core.LongValuePropertyInfo()
    With oProperty
      .Name = "AprGoalValue"
      DirectCast(oProperty, ValuePropertyInfo).ColumnName = "APR_GOAL_VALUE"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Apr Value"
      .Description = "Apr Goal Value"
      .IsValueType = True
      DirectCast(oProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(oProperty, LongValuePropertyInfo).MaxValue = 9999999999
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    oSchema.Add(oProperty)

    oProperty = New Core.LongValuePropertyInfo()
    With oProperty
      .Name = "MayGoalValue"
      DirectCast(oProperty, ValuePropertyInfo).ColumnName = "MAY_GOAL_VALUE"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "May Value"
      .Description = "May Goal Value"
      .IsValueType = True
      DirectCast(oProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(oProperty, LongValuePropertyInfo).MaxValue = 9999999999
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    oSchema.Add(oProperty)

    oProperty = New Core.LongValuePropertyInfo()
    With oProperty
      .Name = "JunGoalValue"
      DirectCast(oProperty, ValuePropertyInfo).ColumnName = "JUN_GOAL_VALUE"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Jun Value"
      .Description = "Jun Goal Value"
      .IsValueType = True
      DirectCast(oProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(oProperty, LongValuePropertyInfo).MaxValue = 9999999999
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    oSchema.Add(oProperty)

    oProperty = New Core.LongValuePropertyInfo()
    With oProperty
      .Name = "JulGoalValue"
      DirectCast(oProperty, ValuePropertyInfo).ColumnName = "JUL_GOAL_VALUE"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Jul Value"
      .Description = "Jul Goal Value"
      .IsValueType = True
      DirectCast(oProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(oProperty, LongValuePropertyInfo).MaxValue = 9999999999
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    oSchema.Add(oProperty)

    oProperty = New Core.LongValuePropertyInfo()
    With oProperty
      .Name = "AugGoalValue"
      DirectCast(oProperty, ValuePropertyInfo).ColumnName = "AUG_GOAL_VALUE"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Aug Value"
      .Description = "Aug Goal Value"
      .IsValueType = True
      DirectCast(oProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(oProperty, LongValuePropertyInfo).MaxValue = 9999999999
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    oSchema.Add(oProperty)

    oProperty = New Core.LongValuePropertyInfo()
    With oProperty
      .Name = "SepGoalValue"
      DirectCast(oProperty, ValuePropertyInfo).ColumnName = "SEP_GOAL_VALUE"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Sep Value"
      .Description = "Sep Goal Value"
      .IsValueType = True
      DirectCast(oProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(oProperty, LongValuePropertyInfo).MaxValue = 9999999999
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    oSchema.Add(oProperty)

    oProperty = New Core.LongValuePropertyInfo()
    With oProperty
      .Name = "OctGoalValue"
      DirectCast(oProperty, ValuePropertyInfo).ColumnName = "OCT_GOAL_VALUE"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Oct Value"
      .Description = "Oct Goal Value"
      .IsValueType = True
      DirectCast(oProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(oProperty, LongValuePropertyInfo).MaxValue = 9999999999
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    oSchema.Add(oProperty)

    oProperty = New Core.LongValuePropertyInfo()
    With oProperty
      .Name = "NovGoalValue"
      DirectCast(oProperty, ValuePropertyInfo).ColumnName = "NOV_GOAL_VALUE"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Nov Value"
      .Description = "Nov Goal Value"
      .IsValueType = True
      DirectCast(oProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(oProperty, LongValuePropertyInfo).MaxValue = 9999999999
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    oSchema.Add(oProperty)

    oProperty = New Core.LongValuePropertyInfo()
    With oProperty
      .Name = "DecGoalValue"
      DirectCast(oProperty, ValuePropertyInfo).ColumnName = "DEC_GOAL_VALUE"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Dec Value"
      .Description = "Dec Goal Value"
      .IsValueType = True
      DirectCast(oProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(oProperty, LongValuePropertyInfo).MaxValue = 9999999999
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    oSchema.Add(oProperty)

    oProperty = New Core.LongValuePropertyInfo()
    ' The low threshold defaults to 50 and must lie between 0 and 100.
    With oProperty
      .Name = "GoalLowRange"
      DirectCast(oProperty, ValuePropertyInfo).ColumnName = "GOAL_LOW_RANGE"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Low Range"
      .Description = "Goal Low Range"
      .IsValueType = True
      DirectCast(oProperty, LongValuePropertyInfo).DefaultValue = 50
      DirectCast(oProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(oProperty, LongValuePropertyInfo).MaxValue = 100
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    oSchema.Add(oProperty)

    oProperty = New Core.LongValuePropertyInfo()
    ' The medium threshold defaults to 75 and is also bounded to 0 to 100. Each threshold is
    ' checked only against its own bounds, not against the other threshold.
    With oProperty
      .Name = "GoalMediumRange"
      DirectCast(oProperty, ValuePropertyInfo).ColumnName = "GOAL_MEDIUM_RANGE"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Medium Range"
      .Description = "Goal Medium Range"
      .IsValueType = True
      DirectCast(oProperty, LongValuePropertyInfo).DefaultValue = 75
      DirectCast(oProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(oProperty, LongValuePropertyInfo).MaxValue = 100
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "QUANTITY"
    End With
    oSchema.Add(oProperty)


    ' Base class properties
    AddedByProperty = New StringValuePropertyInfo
    ' AddedBy maps to column ADDOPER. It is required, limited to 20 characters and uppercased by
    ' the capitalization rule, with the USER_ID type reference.
    With AddedByProperty
      .Name = "AddedBy"
      DirectCast(AddedByProperty, ValuePropertyInfo).ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Added By"
      .Description = "Added By"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "USER_ID"
    End With
    oSchema.Add(DirectCast(AddedByProperty, IPropertyInfo))

    ' AddedOn maps to ADDDATE and is required, like AddedBy.
    AddedOnProperty = New DateValuePropertyInfo
    With AddedOnProperty
      .Name = "AddedOn"
      DirectCast(AddedOnProperty, ValuePropertyInfo).ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Added On"
      .Description = "Added On"
      .IsValueType = True
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "datetime"
    End With
    oSchema.Add(DirectCast(AddedOnProperty, IPropertyInfo))

    ChangedByProperty = New StringValuePropertyInfo
    ' ChangedBy maps to MODOPER with the same 20-character uppercase rules as AddedBy, but it is
    ' not marked required.
    With ChangedByProperty
      .Name = "ChangedBy"
      DirectCast(ChangedByProperty, ValuePropertyInfo).ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Changed By"
      .Description = "Changed By"
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "USER_ID"
    End With
    oSchema.Add(DirectCast(ChangedByProperty, IPropertyInfo))

    ChangedOnProperty = New DateValuePropertyInfo
    ' ChangedOn maps to MODDATE and, like ChangedBy, is not marked required.
    With ChangedOnProperty
      .Name = "ChangedOn"
      DirectCast(ChangedOnProperty, ValuePropertyInfo).ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Changed On"
      .Description = "Changed On"
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "datetime"
    End With
    oSchema.Add(DirectCast(ChangedOnProperty, IPropertyInfo))

    ConcurrencyIdProperty = New Core.LongValuePropertyInfo()
    ' ConcurrencyId is required and defaults to 0, within 0 to 999999999999. It is declared with
    ' its concrete LongValuePropertyInfo type, so DefaultValue is set directly rather than through
    ' a cast.
    With ConcurrencyIdProperty
      .Name = "ConcurrencyId"
      DirectCast(ConcurrencyIdProperty, ValuePropertyInfo).ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
      .Caption = "Concurrency Id"
      .Description = "Concurrency Id"
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = 0
      DirectCast(ConcurrencyIdProperty, LongValuePropertyInfo).MinValue = 0
      DirectCast(ConcurrencyIdProperty, LongValuePropertyInfo).MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "CONCURRENCY_ID"
    End With
    oSchema.Add(ConcurrencyIdProperty)

    ' get ProductInfo property
    Dim ProductInfoProp = New Core.ListPropertyInfo
    ' ProductInfo is a parent link to a product found through IProducts by matching this row's
    ' ProductId to the product's ProductId. MinOccurs 0 and MaxOccurs 1 allow zero or one parent.
    ' The None flag stops key values from being propagated along the link.
    With ProductInfoProp
      .Name = "ProductInfo"
      .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
      .PropertyType = Enumerations.PropertyTypeEnum.ParentProperty
      .Caption = "ProductInfo"
      .Description = "ProductInfo"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProductId", "ProductId",
                                                                      True, Enumerations.ValuePropogationFlags.None))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
      .AccessModifier = Enumerations.AccessModifiers.Private
    End With
    oSchema.Add(DirectCast(ProductInfoProp, IPropertyInfo))

    ' get DimCategoryInfo property
    Dim DimCategoryInfoProp = New Core.ListPropertyInfo
    ' DimCategoryInfo links each goal to at most one dimension category through CategoryKey, using
    ' the same optional, single-parent, no-propagation pattern as ProductInfo.
    With DimCategoryInfoProp
      .Name = "DimCategoryInfo"
      .Type = GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory)
      .PropertyType = Enumerations.PropertyTypeEnum.ParentProperty
      .Caption = "Dim Category Info"
      .Description = "Dim Category Info"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategories)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CategoryKey", "CategoryKey",
                                                                      True, Enumerations.ValuePropogationFlags.None))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
      .AccessModifier = Enumerations.AccessModifiers.Private
    End With
    oSchema.Add(DirectCast(DimCategoryInfoProp, IPropertyInfo))

    ' Nothing reaches Schemas until every property and relationship is on the schema.
    Me.Schemas.Add(oSchema)

  End Sub

  ''' <summary>
  ''' Returns property descriptors for the item type, not for the collection. It resolves the
  ''' concrete item class from IBusinessIntelligenceProductGoal and looks for a public static
  ''' PropertyDescriptors method. FlattenHierarchy lets the search also find one declared on a base
  ''' class.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim BaseType As Type
    Dim PDFunction As MethodInfo
    BaseType = App.GetAPITypeForInterface(GetType(IBusinessIntelligenceProductGoal))
    PDFunction = BaseType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
    If PDFunction Is Nothing Then
      ' With no such static method, the descriptors come from standard TypeDescriptor reflection
      ' over the concrete item type.
      Return ComponentModel.TypeDescriptor.GetProperties(BaseType)
    Else
      ' The static method is invoked with no instance and no arguments, and its result must be a
      ' PropertyDescriptorCollection for the cast to succeed.
      Return DirectCast(PDFunction.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If
  End Function


#End Region

End Class
End Namespace
