' Typed collection of fund raising event budget records built on BusinessObjectCollection and
' mapped to table FND_EVENT_BUDGET. InitializeClass names the collection and resolves the concrete
' list and item classes from their interfaces through App. InitializeSchema then describes every
' column and relationship on a Schema object. InitializeSchema reads _ListInterface for the schema
' name, so it depends on InitializeClass having run first. The collection methods only wrap base
' calls and cast their results to IFundRaisingEventBudget, and Fill targets one record by its key.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations


Namespace FundRaisingInfo


<Serializable(), System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)>
<Global.System.ComponentModel.DescriptionAttribute("A collection of Fund Raising Event Budget objects")> _
Public Class FundRaisingEventBudgets
  Inherits BusinessObjectCollection
  Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgets

#Region " Constructors/Destructors "

  'Constructors
  '-------------------
  Public Sub New()
    ' Each constructor only forwards to the matching base constructor, and none of them does any
    ' setup of its own. The name, types and schema come from the InitializeClass and
    ' InitializeSchema overrides.
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Passes the organization and unit identifiers straight to the base; nothing here checks or
  ''' changes them.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' Hands the name and owning object to the base unchanged.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Deserialization constructor for the Serializable class. The runtime calls this exact signature
  ''' when it rebuilds the collection from a stream, so the parameter list must not change.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

#Region " Initialization "

  ''' <summary>
  ''' The default name is applied only when Name is empty, so a name that is already set is left as
  ''' it is.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    If Me.Name.Length = 0 Then Me.Name = "FundRaisingEventBudgets"
    CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
    _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgets)
    ' The list and item classes are looked up from their interfaces at run time rather than named
    ' here, so _ListType and _ItemType follow whatever App maps each interface to.
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudget)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
  End Sub

#End Region

#Region " Collection Methods "

#Region " Indexed Item Property "
  ''' <summary>
  ''' Typed indexer that returns Nothing instead of throwing when the index is out of range. For
  ''' example, with 3 items, indexes -1 and 3 both return Nothing, while 0 to 2 return the cast
  ''' item.
  ''' </summary>
  Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudget
    Get
      ' `And` evaluates both comparisons, which is harmless here because neither has side effects.
      If nIndex >= 0 And nIndex < Me.Items.Count Then
        Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudget)
      End If
      Return Nothing
    End Get
  End Property
#End Region

#Region " Fill Method "
  ''' <summary>
  ''' Loads budgets matching one FundRaisingEventBudgetId, which is the only property with a
  ''' KeyPosition in the schema below.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal FundRaisingEventBudgetId As Long)
    ' Clearing the filter first stops conditions from an earlier fill from being combined with the
    ' new id.
    MyBase.Filter.Reset()
    MyBase.Filter.Add("FundRaisingEventBudgetId", FundRaisingEventBudgetId)
    MyBase.Fill()
  End Sub
#End Region

#Region " Add Method "
  ''' <summary>
  ''' Returns the new item's index by assuming the base Add appends at the end. For example, with 2
  ''' items the count becomes 3 after the add, so the method returns 2.
  ''' </summary>
  Public Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudget) As Integer
    MyBase.Add(Item)
    Return (Count - 1)
  End Function
#End Region

#Region " AddNew Method "
  ''' <summary>
  ''' Shadows the untyped base AddNew and casts its result. If the base returns an object that does
  ''' not implement IFundRaisingEventBudget, DirectCast throws InvalidCastException.
  ''' </summary>
  Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudget
    Return DirectCast(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudget)
  End Function
#End Region

#Region " CreateNew Method "
  ''' <summary>
  ''' Builds an item through BaseCreateNew and explicitly sets IsNewObjectFlag before returning it,
  ''' which AddNew does not do.
  ''' </summary>
  Public Shadows Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudget
    Dim ReturnObject As CALNENIX.API.Core.IBusinessObject = BaseCreateNew()
    ' If BaseCreateNew returned Nothing, this line throws NullReferenceException before the cast
    ' is reached.
    ReturnObject.IsNewObjectFlag = True
    Return DirectCast(ReturnObject, CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudget)
  End Function
#End Region

#Region " Remove Method "
  ''' <summary>
  ''' Typed overload that only narrows the parameter type and delegates to the base Remove.
  ''' </summary>
  Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudget)
    MyBase.Remove(Item)
  End Sub
#End Region

#End Region

#Region " Schema Initialization "

  ''' <summary>
  ''' Builds the metadata for FND_EVENT_BUDGET. Each property info links a property name to its
  ''' column, type, limits and rules, and the finished schema is registered through Schemas.Add. The
  ''' schema name comes from _ListInterface, so it must already be set by InitializeClass.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim NewSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
    With NewSchema
      .Name = _ListInterface.FullName
      .ItemCaption = "Fund Raising Event Budget"
      .TableName = "FND_EVENT_BUDGET"
      .DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

      ' Primary key settings: the value is auto-numbered and generated upfront, it is required,
      ' and it is limited to the range 0 to 999999999999. It is stored as BIGINT.
      Dim FundRaisingEventBudgetIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo
      With FundRaisingEventBudgetIdProperty
        .Name = "FundRaisingEventBudgetId"
        .ColumnName = "FND_EVENT_BUDGET_ID"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Event Budget Id"
        .Description = "Event Budget Id"
        .IsValueType = True
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        ' The key becomes read-only on update, so it cannot change once the record exists.
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "BIGINT"
      End With
      .Add(FundRaisingEventBudgetIdProperty)

      ' Required text, at most 255 characters long.
      Dim DescriptionProperty As New CALNENIX.API.Core.StringValuePropertyInfo
      With DescriptionProperty
        .Name = "Description"
        .ColumnName = "DESCRIPTION"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Budget Description"
        .Description = "Description"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 255
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "LONG_DESCRIPTION"
      End With
      .Add(DescriptionProperty)

      ' Optional date, because it is not marked IsRequired.
      Dim LastCalculationDateProperty As New CALNENIX.API.Core.DateValuePropertyInfo
      With LastCalculationDateProperty
        .Name = "LastCalculationDate"
        .ColumnName = "LAST_CALCULATION_DATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Last Calculation Date"
        .Description = "Last Calculation Date"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      .Add(LastCalculationDateProperty)

      ' Plain value column that holds another budget's id. No relationship in this schema uses it.
      Dim PreviousYearBudgetIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo
      With PreviousYearBudgetIdProperty
        .Name = "PreviousYearBudgetId"
        .ColumnName = "PREVIOUS_FND_EVENT_BUDGET_ID"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Previous Year Budget Id"
        .Description = "Previous Year Budget Id"
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "BIGINT"
      End With
      .Add(PreviousYearBudgetIdProperty)

      ' Local side of the EventDetailInfo relationship defined below, which pairs it with the
      ' same-named property on event details.
      Dim FundRaisingEventDetailIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo
      With FundRaisingEventDetailIdProperty
        .Name = "FundRaisingEventDetailId"
        .ColumnName = "FND_EVENT_DETAIL_ID"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Event Detail Id"
        .Description = "Fund Raising Event Detail Id"
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "BIGINT"
      End With
      .Add(FundRaisingEventDetailIdProperty)

      ' The organization and unit ids are both required and forced to upper case. They are loaded
      ' with ControlledLoad priority rather than the default load priority.
      Dim OrganizationIdProperty As New CALNENIX.API.Core.StringValuePropertyInfo
      With OrganizationIdProperty
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Organization Id"
        .Description = "Organization Id"
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.ControlledLoad
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      .Add(OrganizationIdProperty)

      Dim OrganizationUnitIdProperty As New CALNENIX.API.Core.StringValuePropertyInfo
      With OrganizationUnitIdProperty
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Organization Unit Id"
        .Description = "Organization Unit Id"
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.ControlledLoad
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      .Add(OrganizationUnitIdProperty)

      ' Audit fields: AddedBy and AddedOn are required, while ChangedBy and ChangedOn are
      ' optional. The user id fields are upper-cased and limited to 20 characters.
      Dim AddedByProperty As New CALNENIX.API.Core.StringValuePropertyInfo
      With AddedByProperty
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      .Add(AddedByProperty)

      Dim AddedOnProperty As New CALNENIX.API.Core.DateValuePropertyInfo
      With AddedOnProperty
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Added Date"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      .Add(AddedOnProperty)

      Dim ChangedByProperty As New CALNENIX.API.Core.StringValuePropertyInfo
      With ChangedByProperty
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Modified By"
        .Description = "Modified By"
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      .Add(ChangedByProperty)

      Dim ChangedOnProperty As New CALNENIX.API.Core.DateValuePropertyInfo
      With ChangedOnProperty
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Modified On"
        .Description = "Modified On"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      .Add(ChangedOnProperty)

      ' Concurrency counter limited to 0 to 9999999, a much narrower range than the id columns.
      Dim ConcurrencyIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo
      With ConcurrencyIdProperty
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 9999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      .Add(ConcurrencyIdProperty)

      ' Local side of the EventBudgetTemplateInfo relationship. It is the only property in this
      ' schema flagged for advanced search.
      Dim FundRaisingEventBudgetTemplateIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo
      With FundRaisingEventBudgetTemplateIdProperty
        .Name = "FundRaisingEventBudgetTemplateId"
        .ColumnName = "FND_EVENT_BUDGET_TEMPLATE_ID"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Budget Template Id"
        .Description = "Template Id"
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "BIGINT"
        .IsAvailableforAdvancedSearch = True
      End With
      .Add(FundRaisingEventBudgetTemplateIdProperty)

      ' Child list of budget details joined one-to-many on FundRaisingEventBudgetId, and that key
      ' value is propagated to the children. It has no ColumnName because it is a relationship,
      ' not a column. Its MaxOccurs is 0, while the two one-to-one lists below use 1.
      Dim EventBudgetDetailsProperty As New CALNENIX.API.Core.ListPropertyInfo
      With EventBudgetDetailsProperty
        .Name = "EventBudgetDetails"
        .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetails)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
        .Caption = "Event Budget Details"
        .Description = "Event Budget Details"
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetails)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventBudgetId", "FundRaisingEventBudgetId", True, CALNENIX.Enumerations.ValuePropogationFlags.IsRelationshipKey))
        .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToMany
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      .Add(EventBudgetDetailsProperty)

      ' Optional one-to-one link to a budget template through FundRaisingEventBudgetTemplateId.
      ' Type is the single item interface, while TargetCollectionInterface is the collection that
      ' gets loaded.
      Dim EventBudgetTemplateInfoProperty As New CALNENIX.API.Core.ListPropertyInfo
      With EventBudgetTemplateInfoProperty
        .Name = "EventBudgetTemplateInfo"
        .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
        .Caption = "Budget Template"
        .Description = "Fund Raising Event Budget Template"
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplates)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventBudgetTemplateId", "FundRaisingEventBudgetTemplateId", True, CALNENIX.Enumerations.ValuePropogationFlags.IsRelationshipKey))
        .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      .Add(EventBudgetTemplateInfoProperty)

      ' Optional one-to-one link to the event detail through FundRaisingEventDetailId, built the
      ' same way as the template link.
      Dim EventDetailInfoProperty As New CALNENIX.API.Core.ListPropertyInfo
      With EventDetailInfoProperty
        .Name = "EventDetailInfo"
        .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
        .Caption = "Event Detail"
        .Description = "Fund Raising Event Detail"
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetails)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, CALNENIX.Enumerations.ValuePropogationFlags.IsRelationshipKey))
        .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      .Add(EventDetailInfoProperty)

      ' CanAddExpense and AllowEditBudgetTemplate have no ColumnName, so they are not mapped to
      ' table columns. Both default to False.
      Dim CanAddExpenseProperty As New CALNENIX.API.Core.BooleanValuePropertyInfo
      With CanAddExpenseProperty
        .Name = "CanAddExpense"
        .Type = GetType(Boolean)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Can Add Expense"
        .Description = "Can Add Expense"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .DefaultValue = False
      End With
      .Add(CanAddExpenseProperty)

      Dim AllowEditBudgetTemplateProperty As New CALNENIX.API.Core.BooleanValuePropertyInfo
      With AllowEditBudgetTemplateProperty
        .Name = "AllowEditBudgetTemplate"
        .Type = GetType(Boolean)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Allow to Edit Budget Template"
        .Description = "Allow to Edit Budget Template"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .DefaultValue = False
      End With
      .Add(AllowEditBudgetTemplateProperty)

    End With
    ' Registering the schema is the last step, so it is added only after all properties are
    ' attached.
    Schemas.Add(NewSchema)
  End Sub

#End Region

#Region " Property Descriptors "

  ''' <summary>
  ''' Returns the item type's property descriptors so that binding code can discover the columns
  ''' without needing an instance. It first resolves the item class through App, then looks for a
  ''' public static PropertyDescriptors method on that class or its base classes.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim DescriptorMethod As System.Reflection.MethodInfo
    Dim ItemType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudget))
    DescriptorMethod = ItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
    ' When no such method exists, it falls back to the standard TypeDescriptor reflection over the
    ' item class.
    If DescriptorMethod Is Nothing Then
      Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
    End If
    ' Invoke is called with Nothing for both the target and the arguments because the method is
    ' static and takes no parameters.
    Return DirectCast(DescriptorMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
  End Function

#End Region

End Class

End Namespace
