' Holds a list of task-template business objects and describes how they map to the
' FND_MOVES_PLAN_TASK_TEMPLATE table. InitializeClass sets the collection name and namespace and
' resolves the list and item types from their interfaces through [Global].App. InitializeSchema
' then builds the schema that maps each property to its column, with a composite key of template
' id and task name. Callers load rows with the two-key Fill overload. Item, Add, AddNew, CreateNew
' and Remove expose the base list through the template interface. PropertyDescriptors hands
' binding metadata off to the resolved item type.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

  ''' <summary>
  ''' A collection of <see cref="FundRaisingMovesPlanTaskTemplate"/> objects.
  ''' </summary>
  <Bindable(True)> _
  <ListBindable(True)> _
  <Serializable()> _
  <Description("A collection of Fund Raising Moves Plan Task Template objects")> _
  Public Class FundRaisingMovesPlanTaskTemplates
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplates

#Region " Constructors "

    ''' <summary>
    ''' Implements the default constructor.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="OrgId">Organization Id</param>
    ''' <param name="OrgUnitId">Organization Unit Id</param>
    Public Sub New(OrgId As String, OrgUnitId As String)
      ' Scopes the collection to an organization and organization unit, which the base class
      ' receives unchanged.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="Name">Collection Name</param>
    ''' <param name="ParentObject">Parent Business Object</param>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
      ' Ties the collection to a parent business object under the given name. InitializeClass
      ' keeps a non-empty Name rather than overwriting it.
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Implements the constructor required for deserialization.
    ''' </summary>
    ''' <param name="info">The information required to deserialize.</param>
    ''' <param name="context">The context holding the serialization data.</param>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Initialization / Schema "

    ''' <summary>
    ''' Only an empty Name is replaced with the default, so a name already set through a constructor
    ''' survives.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Me.Name.Length = 0 Then
        Me.Name = "FundRaisingMovesPlanTaskTemplates"
      End If
      Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
      _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplates)
      ' The concrete list and item types come from whatever [Global].App maps each interface to,
      ' not from this class. _ListInterface is also read later by InitializeSchema as the schema
      ' name, so it must be set here first.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " IFundRaisingMovesPlanTaskTemplates Implementation "

    Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplates.Item
      Get
        ' An index outside 0 to Count - 1 returns Nothing instead of throwing. For example, with 3
        ' items both -1 and 3 yield Nothing.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Filters on both key columns of the schema, template id and task name, before loading.
    ''' </summary>
    Public Overridable Overloads Sub Fill(FundRaisingMovesPlanTemplateId As Decimal, TaskName As String) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplates.Fill
      ' Clearing the filter first stops criteria from an earlier Fill from combining with the new
      ' ones.
      Me.Filter.Reset()
      ' The decimal id is passed to the filter as a string via CStr.
      Me.Filter.Add("FundRaisingMovesPlanTemplateId", CStr(FundRaisingMovesPlanTemplateId))
      Me.Filter.Add("TaskName", TaskName)
      ' The parameterless base Fill runs the query with the filter just built.
      Me.Fill()
    End Sub

    ''' <summary>
    ''' The returned index is Count - 1 after the base Add, which is the last position. For example,
    ''' adding to a list of 4 items returns 4.
    ''' </summary>
    Public Overloads Function Add(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplates.Add
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplates.AddNew
      ' The cast to BindingList(Of IBusinessObject) reaches the base AddNew that this Shadows
      ' member hides. That call creates the new item and adds it to the list before it is cast to
      ' the template interface.
      Return CType(CType(Me, BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate)
    End Function

    Public Shadows Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplates.CreateNew
      Dim bo As IBusinessObject
      ' BaseCreateNew supplies the object. Unlike AddNew, the shown code does not add it to this
      ' collection itself.
      bo = MyBase.BaseCreateNew
      ' Marks the object as new, so later handling can treat it as not yet stored.
      bo.IsNewObjectFlag = True
      Return CType(bo, CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate)
    End Function

    Public Overloads Sub Remove(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplates.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Backing field for DeleteAll. Being Friend, code elsewhere in the assembly can set it
    ''' directly without going through the property.
    ''' </summary>
    Friend _DeleteAll As Boolean

    Public Overridable Property DeleteAll() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplates.DeleteAll
      Get
        Return _DeleteAll
      End Get
      Set(Value As Boolean)
        _DeleteAll = Value
      End Set
    End Property

#End Region

#Region " Private Implementation "

    ''' <summary>
    ''' Builds a single schema in which each property info is configured in a With block and then
    ''' added in turn. The finished schema is registered at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      ' Initialize schema.

      Dim objSchema As ISchema

      'Create a new schema
      objSchema = New Schema

      With objSchema
        ' Uses the list interface's full name, so InitializeClass must already have set
        ' _ListInterface.
        .Name = _ListInterface.FullName
        .ItemCaption = "Fund Raising Moves Plan Task Template"
        .TableName = "FND_MOVES_PLAN_TASK_TEMPLATE"
        .DatabaseObjectType = DatabaseObjectTypeEnum.Table
      End With

      ' Now initialize properties and add them to the property list of the schema

      Dim objTemplateId As New DecimalValuePropertyInfo
      With objTemplateId
        .Name = "FundRaisingMovesPlanTemplateId"
        .ColumnName = "FND_MOVES_PLAN_TEMPLATE_ID"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Plan Template ID"
        .Description = "Fund Raising Moves Plan Template Id"
        .IsValueType = True
        .IsRequired = True
        ' As part of the key, the template id can be given when the row is created but cannot
        ' change on update.
        .IsReadOnly.OnUpdate = True 'Not allowed to change once set
        ' KeyPosition orders the composite key: template id first, then task name at position 2.
        .KeyPosition = 1 '1st key column
        .MinValue = 0
        ' Allows ids from 0 up to twelve nines.
        .MaxValue = 999999999999D
        .AccessModifier = AccessModifiers.Public 'Visibility of property accesor method/property
        .TypeRef = "numeric"
        .IsAvailableforAdvancedSearch = True
      End With
      CType(objSchema, IPropertyInfoList).Add(objTemplateId)

      Dim objTaskName As New StringValuePropertyInfo
      With objTaskName
        .Name = "TaskName"
        .ColumnName = "TASK_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Task Name"
        .Description = "Task Number"
        .IsValueType = True
        .IsRequired = True
        ' Like the template id, the task name is part of the key, so updates cannot change it.
        .IsReadOnly.OnUpdate = True 'Not allowed to change once set
        .KeyPosition = 2 '2nd key column
        .AccessModifier = AccessModifiers.Public 'Visibility of property accesor method/property
        .TypeRef = "varchar"
        .IsAvailableforAdvancedSearch = True
      End With
      CType(objSchema, IPropertyInfoList).Add(objTaskName)

      Dim objTaskSortOrder As New IntegerValuePropertyInfo
      With objTaskSortOrder
        .Name = "TaskSortOrder"
        .ColumnName = "TASK_SORT_ORDER"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Task Sort Order"
        .Description = "Task Sort Order"
        .IsValueType = True
        .IsRequired = True
        ' The sort order may be negative. Values run from -999 to 999.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Public 'Visibility of property accesor method/property

        .TypeRef = "SORT_ORDER"

      End With
      CType(objSchema, IPropertyInfoList).Add(objTaskSortOrder)

      Dim objTaskDescription As New StringValuePropertyInfo
      With objTaskDescription
        .Name = "TaskDescription"
        .ColumnName = "TASK_DESCR"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Task Description"
        .Description = "Task Long Description"
        .IsValueType = True
        ' Only this description has a length cap, 255; the next-task name properties set none.
        .MaxLength = 255
        .AccessModifier = AccessModifiers.Public 'Visibility of property accesor method/property
        .TypeRef = "LONG_DESCRIPTION"
      End With
      CType(objSchema, IPropertyInfoList).Add(objTaskDescription)

      Dim objDurationInDays As New IntegerValuePropertyInfo
      With objDurationInDays
        .Name = "DurationInDays"
        .ColumnName = "DURATION_IN_DAYS"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Duration In Days"
        .Description = "Duration In Days"
        .IsValueType = True
        ' Duration cannot be negative and is capped at 99999 days.
        .MinValue = 0
        .MaxValue = 99999
        .AccessModifier = AccessModifiers.Public 'Visibility of property accesor method/property
        .TypeRef = "COUNT_SMALL"

      End With
      CType(objSchema, IPropertyInfoList).Add(objDurationInDays)

      Dim objIfSuccessfulNextTaskName As New StringValuePropertyInfo
      With objIfSuccessfulNextTaskName
        ' Holds a task name as plain text. The schema declares no link to the TaskName key.
        .Name = "IfSuccessfulNextTaskName"
        .ColumnName = "IF_SUCCESSFUL_NEXT_TASK_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "If successful move to task"
        .Description = "If Successful Next Task Name"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public 'Visibility of property accesor method/property
        .TypeRef = "varchar"
      End With
      CType(objSchema, IPropertyInfoList).Add(objIfSuccessfulNextTaskName)

      Dim objIfNotSuccessfulNextTaskName As New StringValuePropertyInfo
      With objIfNotSuccessfulNextTaskName
        .Name = "IfNotSuccessfulNextTaskName"
        .ColumnName = "IF_NOT_SUCCESSFUL_NEXT_TASK_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "If unsuccessful move to task"
        .Description = "If Not Successful Next Task Name"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public 'Visibility of property accesor method/property
        .TypeRef = "varchar"
      End With
      CType(objSchema, IPropertyInfoList).Add(objIfNotSuccessfulNextTaskName)

      Dim objAddedOn As New DateValuePropertyInfo
      With objAddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public 'Visibility of property accesor method/property
        .TypeRef = "datetime"
      End With
      CType(objSchema, IPropertyInfoList).Add(objAddedOn)

      Dim objAddedBy As New StringValuePropertyInfo
      With objAddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        ' The user id is stored in upper case with at most 20 characters. ChangedBy below uses the
        ' same rule, but unlike AddedBy it is not required.
        .Capitalization = CapitalizationRuleEnum.AllUpper
        .AccessModifier = AccessModifiers.Public 'Visibility of property accesor method/property

        .TypeRef = "USER_ID" 'User name property

      End With
      CType(objSchema, IPropertyInfoList).Add(objAddedBy)

      Dim objChangedOn As New DateValuePropertyInfo
      With objChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public 'Visibility of property accesor method/property
        .TypeRef = "datetime"
      End With
      CType(objSchema, IPropertyInfoList).Add(objChangedOn)

      Dim objChangedBy As New StringValuePropertyInfo
      With objChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.AllUpper
        .AccessModifier = AccessModifiers.Public 'Visibility of property accesor method/property

        .TypeRef = "USER_ID" 'User name property

      End With
      CType(objSchema, IPropertyInfoList).Add(objChangedBy)

      Dim objConcurrencyId As New LongValuePropertyInfo
      With objConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        ' Unlike the other numeric ranges, the concurrency id allows negative values, symmetric at
        ' twelve nines.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public 'Visibility of property accesor method/property

        .TypeRef = "CONCURRENCY_ID"

      End With
      CType(objSchema, IPropertyInfoList).Add(objConcurrencyId)

      ' A code property rather than a data property. Its type is AppCode, and its column is named
      ' explicitly.
      Dim objTaskTypeCode As New CodePropertyInfo
      With objTaskTypeCode
        .Name = "TaskTypeCode"
        .ColumnName = "TASK_TYPE_CODE" 'Real column name
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Task Type"
        .Description = "Task Type Code"
        .IsRequired = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.[Public] 'Visibility of property accesor method/property
        ' Adds a CodeParameter with name Type and value TASK_TYPE to this code property.
        .Parameters.Add(New CodeParameter("Type", "TASK_TYPE", False))
      End With
      CType(objSchema, IPropertyInfoList).Add(objTaskTypeCode)

      ' No ColumnName is set for this property or the two after it, unlike every table-backed
      ' property above.
      Dim objSuccessTaskDescription As New StringValuePropertyInfo
      With objSuccessTaskDescription
        .Name = "SuccessTaskDescription"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Success Task Description"
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public 'Visibility of property accesor method/property
      End With
      CType(objSchema, IPropertyInfoList).Add(objSuccessTaskDescription)

      Dim objUnSuccessfulDescription As New StringValuePropertyInfo
      With objUnSuccessfulDescription
        .Name = "UnSuccessfulDescription"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "UnSuccessful Description"
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public 'Visibility of property accesor method/property
      End With
      CType(objSchema, IPropertyInfoList).Add(objUnSuccessfulDescription)

      ' PreventRecursion is a Boolean with no column, caption-only metadata, and no range or
      ' required flag.
      Dim objPreventRecursion As New BooleanValuePropertyInfo
      With objPreventRecursion
        .Name = "PreventRecursion"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Prevent Recursion"
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public 'Visibility of property accesor method/property
      End With
      CType(objSchema, IPropertyInfoList).Add(objPreventRecursion)

      ' Registers the schema only after all properties have been added.
      Schemas.Add(objSchema)

    End Sub
    ''' <summary>
    ''' Binding metadata comes from the item type resolved at runtime, not from this collection
    ''' type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Documentation in BusinessObject.vb

      Dim bType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate))
      ' FlattenHierarchy together with Static also finds a public static PropertyDescriptors
      ' declared on a base class of the item type.
      Dim bMethod As MethodInfo = bType.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Public Or BindingFlags.Static)

      ' If the item type has no such method, reflection-based descriptors for all of its
      ' properties are returned instead.
      If bMethod Is Nothing Then
        'Static method not found 
        Return TypeDescriptor.GetProperties(bType)
      Else
        ' Invoke gets Nothing for both target and arguments because the method is static and takes
        ' no parameters.
        Return CType(bMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class

End Namespace
